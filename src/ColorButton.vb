''' <summary>
''' Draws a picture-box button from a sprite sheet with a colour swatch painted over it, and reports
''' an integer value when pressed. Setup stores the sheet, four tile origins, the value, the Send
''' delegate and the starting colour, and creates an off-screen bitmap the size of the box. Every
''' redraw copies a tile into that bitmap, fills an 18 by 18 square at (7, 7) with the current
''' colour, and reassigns the bitmap as the box's Image. ChangeColor swaps the colour and redraws at
''' once. The value is sent on mouse down, not on release.
''' </summary>
Public Class ColorButton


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


    ''' <summary>
    ''' Only the first Paint reads this flag, to pick the pressed tile. No handler in this class
    ''' changes it.
    ''' </summary>
    Private pressed As Boolean

    ''' <summary>
    ''' Lets Paint draw just once after Setup. Assigning Image repaints the box, so without this
    ''' flag the tile would be redrawn on every Paint.
    ''' </summary>
    Private runPaint As Boolean

    Private btn_value As Integer
    Private btn_color As Color

    Private ref As Send
#End Region

    Public Delegate Sub Send(ByVal value As Integer)

#Region "Setup"
    ''' <summary>
    ''' The four points pick the cells of the not-pressed, not-pressed hover, pressed and pressed
    ''' hover tiles in bmp; each tile is the picture box's size.
    ''' </summary>
    Public Sub Setup(ByVal value As Integer, ByVal send As Send, ByRef bmp As Bitmap, ByRef pb As PictureBox, ByVal npout As Point, ByVal npover As Point, ByVal pout As Point, ByVal pover As Point, ByVal press As Boolean, ByVal clr As Color)
        btn_value = value
        ref = send
        bmp_pics = bmp
        pb_draw = pb
        pos_npout = npout
        pos_npover = npover
        pos_pout = pout
        pos_pover = pover
        pressed = press
        btn_color = clr
        loc_zero = New Point(0, 0)
        size_btn = New Point(pb.Width, pb.Height)
        bmp_draw = New Bitmap(pb.Width, pb.Height)
        gfx_draw = Graphics.FromImage(bmp_draw)
        runPaint = True
    End Sub
#End Region

#Region "Color Functions"
    Public Sub ChangeColor(ByVal clr As Color)

        btn_color = clr

        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)


        ' The unpressed tile is drawn whatever the pressed flag holds. It goes down before the
        ' fill so the swatch sits on top.
        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)

        ' The square spans pixels 7 to 24 on both axes, so a box narrower or shorter than 25
        ' pixels clips it.
        gfx_draw.FillRectangle(New SolidBrush(btn_color), 7, 7, 18, 18)

        pb_draw.Image = bmp_draw

    End Sub

#End Region
#Region "Draw Functions"
    Private Sub pb_draw_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb_draw.Paint

        If runPaint Then

            Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
            Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

            If pressed Then
                rect_bmppics.Location = pos_pout
            End If

            gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
            gfx_draw.FillRectangle(New SolidBrush(btn_color), 7, 7, 18, 18)
            pb_draw.Image = bmp_draw

            runPaint = False
        End If

    End Sub

    Private Sub pb_draw_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pb_draw.MouseEnter
        Dim rect_bmppics As New Rectangle(pos_npover, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)


        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        ' The brush holds a GDI+ handle, so here it is disposed right after the fill.
        Dim brush_swatch As New SolidBrush(btn_color)
        gfx_draw.FillRectangle(brush_swatch, 7, 7, 18, 18)
        brush_swatch.Dispose()
        pb_draw.Image = bmp_draw
    End Sub
    Private Sub pb_draw_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pb_draw.MouseLeave
        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        Dim brush_swatch As New SolidBrush(btn_color)
        gfx_draw.FillRectangle(brush_swatch, 7, 7, 18, 18)
        brush_swatch.Dispose()
        pb_draw.Image = bmp_draw
    End Sub

    Private Sub pb_draw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                            Handles pb_draw.MouseDown

        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        ' The value is sent before the redraw. The unpressed tile is drawn rather than a pressed
        ' one, so the button shows no pressed look while held.
        Set_Value()

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        gfx_draw.FillRectangle(New SolidBrush(btn_color), 7, 7, 18, 18)
        pb_draw.Image = bmp_draw

    End Sub
    Private Sub pb_draw_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                                                            Handles pb_draw.MouseUp

        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)


        ' On release the unpressed tile is repainted, not a hover tile, even though the pointer is
        ' still over the box.
        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        gfx_draw.FillRectangle(New SolidBrush(btn_color), 7, 7, 18, 18)
        pb_draw.Image = bmp_draw

    End Sub
#End Region
#Region "Value Functions"
    Private Sub Set_Value()
        ref.Invoke(btn_value)
    End Sub

#End Region

End Class
