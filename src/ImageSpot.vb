' <<CONTAINING INFORMATION>>

Public Class ImageSpot
    ''' <summary>
    ''' The Get functions have no declared type, so they return Object and callers need a cast
    ''' or late binding.
    ''' </summary>
    Private image As Bitmap
    Private spot As Point

    ''' <summary>
    ''' Keeps its own copy of the bitmap, since the tools dispose theirs right after handing it over.
    ''' </summary>
    Public Sub New(ByRef bmp As Bitmap, ByRef spot As Point)
        Me.image = New Bitmap(bmp)
        Me.spot = spot
    End Sub

    Public Function GetImage()
        Return image
    End Function

    Public Function GetSpot()
        Return spot
    End Function

    Public Function GetSpotX()
        Return spot.X
    End Function

    Public Function GetSpotY()
        Return spot.Y
    End Function

    Public Function GetSize()
        Return image.Size
    End Function

    Public Function GetWidth()
        Return image.Width
    End Function

    Public Function GetHeight()
        Return image.Height
    End Function

    'Memory Form Leak
    Public Sub Dispose()
        ' Releases the bitmap's GDI+ resources. Calling any size getter afterwards uses a
        ' disposed image.
        image.Dispose()
    End Sub

End Class
