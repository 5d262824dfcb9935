''' <summary>
''' Turns a PictureBox into a clickable button drawn from a sprite sheet. Setup stores the sheet,
''' the target box, four tile origins and an integer value, and builds an off-screen bitmap the size
''' of the box. Each mouse handler copies one tile from the sheet into that bitmap and reassigns the
''' bitmap as the box's Image. MouseUp then hands the stored value to the Send delegate. Setup must
''' run before any other member, since every handler uses the graphics object and delegate that it
''' creates.
''' </summary>
Public Class Button

#Region "Varaibles"
    Private bmp_pics As Bitmap
    Private WithEvents pb_draw As PictureBox
    Private bmp_draw As Bitmap
    Private gfx_draw As Graphics

    ''' <summary>
    ''' These are the top-left corners of the four tiles in the sheet. Set_X rewrites only their X,
    ''' so each tile keeps its own row.
    ''' </summary>
    Private pos_npout As Point
    Private pos_npover As Point
    Private pos_pout As Point
    Private pos_pover As Point


    Private loc_zero As Point
    Private size_btn As Point


    ''' <summary>
    ''' The flag flips on every mouse press. Only the first Paint and Set_Pressed read it, to choose
    ''' between the pressed and not-pressed tile. The hover handlers ignore it.
    ''' </summary>
    Private pressed As Boolean

    ''' <summary>
    ''' The flag is True from Setup until the first Paint. Assigning Image makes the box repaint, so
    ''' without this flag every Paint would draw the tile again.
    ''' </summary>
    Private runPaint As Boolean

    Private btn_value As Integer

    Private ref As Send
#End Region

    Public Delegate Sub Send(ByVal value As Integer)

#Region "Setup"
    ''' <summary>
    ''' The four points pick the cells of the not-pressed, not-pressed hover, pressed and pressed
    ''' hover tiles in bmp; each tile is the picture box's size.
    ''' </summary>
    Public Sub Setup(ByVal value As Integer, ByVal send As Send, ByRef bmp As Bitmap, ByRef pb As PictureBox, ByVal npout As Point, ByVal npover As Point, ByVal pout As Point, ByVal pover As Point, ByVal press As Boolean)
        btn_value = value
        ref = send
        bmp_pics = bmp
        pb_draw = pb
        pos_npout = npout
        pos_npover = npover
        pos_pout = pout
        pos_pover = pover
        pressed = press
        loc_zero = New Point(0, 0)
        size_btn = New Point(pb.Width, pb.Height)
        bmp_draw = New Bitmap(pb.Width, pb.Height)
        gfx_draw = Graphics.FromImage(bmp_draw)
        runPaint = True
    End Sub
#End Region

#Region "Mouse Functions"
    Public Sub Set_Pressed(ByVal bool As Boolean)
        pressed = bool
        ' Clearing first means transparent pixels in the tile show white rather than the previous
        ' tile, which the mouse handlers leave underneath.
        gfx_draw.Clear(Color.White)
        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        If bool = True Then
            rect_bmppics.Location = pos_pout
        End If

        ' DrawImage takes the destination rectangle before the source: rect_bmpdraw is where the
        ' tile goes, and rect_bmppics picks it from the sheet.
        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw
    End Sub
#End Region


#Region "Draw Functions"
    Public Sub Set_X(ByVal val As Integer)
        ' Tiles are laid out in columns of the box's width. With a 32-pixel-wide box and val 3,
        ' all four origins move to X = 96. Nothing is redrawn here, so the new column appears at
        ' the next mouse event or Set_Pressed.
        Me.pos_npout.X = size_btn.X * val
        Me.pos_npover.X = size_btn.X * val

        Me.pos_pout.X = size_btn.X * val
        Me.pos_pover.X = size_btn.X * val
    End Sub

    Private Sub pb_draw_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pb_draw.Paint

        If runPaint Then

            Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
            Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

            If pressed Then
                rect_bmppics.Location = pos_pout
            End If

            gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
            pb_draw.Image = bmp_draw

            runPaint = False
        End If

    End Sub

    Private Sub pb_draw_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pb_draw.MouseEnter
        Dim rect_bmppics As New Rectangle(pos_npover, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)


        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw
    End Sub
    Private Sub pb_draw_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pb_draw.MouseLeave
        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw
    End Sub

    Private Sub pb_draw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                            Handles pb_draw.MouseDown

        Dim rect_bmppics As New Rectangle(pos_pover, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)


        ' The flag flips on each press, yet the pressed-hover tile is drawn either way. The
        ' picture only tells the two states apart after Set_Pressed.
        If pressed Then
            pressed = False
        Else
            pressed = True
        End If

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw

    End Sub
    Private Sub pb_draw_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                                                                    Handles pb_draw.MouseUp
        Dim rect_bmppics As New Rectangle(pos_npover, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        ' The value is sent before the hover tile is redrawn, so the receiver runs while the
        ' pressed-hover tile is still shown.
        Set_Value()

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw
    End Sub
#End Region

#Region "Value Functions"
    Private Sub Set_Value()
        ref.Invoke(btn_value)
    End Sub
#End Region

End Class
