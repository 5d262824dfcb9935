''' <summary>
''' Declares the same drawing fields and Send delegate as Button, but Setup takes no arguments and
''' sets none of them, and no mouse or paint handlers are defined.
''' </summary>
Public Class Button_DropDown

#Region "Variables"
    Private bmp_pics As Bitmap
    Private WithEvents pb_draw As PictureBox
    Private bmp_draw As Bitmap
    Private gfx_draw As Graphics

    Private pos_npout As Point
    Private pos_npover As Point
    Private pos_pout As Point
    Private pos_pover As Point


    Private loc_zero As Point
    Private size_btn As Point


    Private pressed As Boolean

    Private runPaint As Boolean

    Private btn_value As Integer

    Private ref As Send
#End Region

    Public Delegate Sub Send(ByVal value As Integer)

    Public Sub Setup()

    End Sub


End Class
