''' <summary>
''' Reads the colour of one pixel of a stored bitmap, which ClickProcedure returns. The point must
''' lie inside the bitmap, or GetPixel throws.
''' </summary>
Public Class Eyedropper

#Region "Variables"
    Private pb_draw As PictureBox
    Private bmp_draw As Bitmap
#End Region


#Region "Create/Settings"
    Public Sub New(ByRef pb As PictureBox, ByRef bmp As Bitmap)
        pb_draw = pb
        bmp_draw = bmp
    End Sub

    Public Sub Settings()

    End Sub
#End Region

    Public Function ClickProcedure(ByRef pnt As Point)
        Dim clr As Color = bmp_draw.GetPixel(pnt.X, pnt.Y)

        Return clr

    End Function

End Class
