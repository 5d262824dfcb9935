''' <summary>
''' Holds a pair of ImageSpot objects, each built from a bitmap and a point, and forwards image,
''' spot and dispose calls to the first or second of them. The getters return Object, since no
''' return type is declared.
''' </summary>
Public Class DoubleIS

#Region "Variables"

    Private first As ImageSpot
    Private second As ImageSpot

#End Region
#Region "Create"

    ''' <summary>
    ''' Both halves start as Nothing. CreateFirst and CreateSecond must run before any getter or
    ''' dispose call on that half.
    ''' </summary>
    Public Sub New()
        Me.first = Nothing
        Me.second = Nothing
    End Sub
    Public Sub New(ByRef fimg As Bitmap, ByRef fspot As Point, ByRef simg As Bitmap, ByRef sspot As Point)
        Me.first = New ImageSpot(fimg, fspot)
        Me.second = New ImageSpot(simg, sspot)
    End Sub

    Public Sub CreateFirst(ByRef bmp As Bitmap, ByRef spot As Point)
        Me.first = New ImageSpot(bmp, spot)
    End Sub
    Public Sub CreateSecond(ByRef bmp As Bitmap, ByRef spot As Point)
        Me.second = New ImageSpot(bmp, spot)
    End Sub

#End Region

#Region "Get"

    Public Function FirstGetImage()
        Return first.GetImage
    End Function

    Public Function SecondGetImage()
        Return second.GetImage
    End Function

    Public Function FirstGetSpot()
        Return first.GetSpot
    End Function

    Public Function SecondGetSpot()
        Return second.GetSpot
    End Function

#End Region

#Region "Dispose"

    Public Sub Dispose()
        first.Dispose()
        second.Dispose()
    End Sub
    Public Sub FirstDispose()
        first.Dispose()
    End Sub
    Public Sub SecondDispose()
        second.Dispose()
    End Sub

#End Region

End Class
