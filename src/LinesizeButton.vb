''' <summary>
''' Draws a two-state toggle button in a PictureBox by copying one tile the size of the picture box
''' from the sheet bmp_pics into its own bitmap bmp_draw and showing that bitmap. Setup must run
''' before anything else, since it supplies the sheet, the four tile positions, the tile size and
''' the drawing surface every other member uses. The pressed flag chooses between the pressed and
''' not-pressed tiles, and mouse hover chooses the hover variant. Only a mouse press flips the flag
''' and reports it through the Send delegate, while Set_Pressed changes it without reporting.
''' </summary>
Public Class LinesizeButton

    Private bmp_pics As Bitmap

    WithEvents pb_draw As PictureBox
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

    Private ref As Send

    ''' <summary>
    ''' Sets the state from outside without calling the delegate, clears to white and draws the
    ''' non-hover tile for that state.
    ''' </summary>
    Public Sub Set_Pressed(ByVal bool As Boolean)

        pressed = bool

        gfx_draw.Clear(Color.White)

        Dim rect1, rect2 As Rectangle

        rect1 = New Rectangle(pos_npout, size_btn)
        rect2 = New Rectangle(loc_zero, size_btn)
        If bool Then

            rect1.Location = pos_pout

        End If

        gfx_draw.DrawImage(bmp_pics, rect2, rect1, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Public Sub Set_X(ByVal val As Integer)
        ' Moves all four tiles to column val of the sheet and keeps their rows: with a button 30
        ' pixels wide, val 2 puts them at X 60. Setup must have set size_btn first.
        pos_npout.X = size_btn.X * val
        pos_npover.X = size_btn.X * val
        pos_pout.X = size_btn.X * val
        pos_pover.X = size_btn.X * val
    End Sub

    Private Sub pb_draw_Paint(sender As Object, e As PaintEventArgs) Handles pb_draw.Paint

        Dim rect1, rect2 As Rectangle

        ' runPaint lets only the first Paint after Setup draw; later redraws come from the mouse
        ' handlers and Set_Pressed.
        If runPaint Then

            rect1 = New Rectangle(pos_npout, size_btn)
            rect2 = New Rectangle(loc_zero, size_btn)

            If pressed Then
                rect1.Location = pos_pout
            End If

            gfx_draw.DrawImage(bmp_pics, rect2, rect1, GraphicsUnit.Pixel)

            pb_draw.Image = bmp_draw

            runPaint = False

        End If

    End Sub

    Private Sub pb_draw_MouseEnter(sender As Object, e As EventArgs) Handles pb_draw.MouseEnter

        Dim rect1, rect2 As Rectangle

        rect1 = New Rectangle(pos_npover, size_btn)
        rect2 = New Rectangle(loc_zero, size_btn)

        ' Hover tile for the current state.
        If pressed Then
            rect1.X = pos_pover.X
            rect1.Y = pos_pover.Y
        End If

        gfx_draw.DrawImage(bmp_pics, rect2, rect1, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseLeave(sender As Object, e As EventArgs) Handles pb_draw.MouseLeave

        Dim rect1, rect2 As Rectangle

        rect1 = New Rectangle(pos_npout, size_btn)
        rect2 = New Rectangle(loc_zero, size_btn)

        ' Back to the non-hover tile for the current state.
        If pressed Then
            rect1.X = pos_pout.X
            rect1.Y = pos_pout.Y
        End If

        gfx_draw.DrawImage(bmp_pics, rect2, rect1, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_draw.MouseDown

        Dim rect1, rect2 As Rectangle

        rect1 = New Rectangle(pos_npover, size_btn)
        rect2 = New Rectangle(loc_zero, size_btn)

        ' Toggles the state; the tile drawn is the hover variant of the new state, since the
        ' cursor is over the button.
        If pressed Then
            pressed = False
        Else
            pressed = True
            rect1.X = pos_pover.X
            rect1.Y = pos_pover.Y
        End If

        ' Runs before the redraw, so the delegate receives the new state.
        Set_Value()

        gfx_draw.DrawImage(bmp_pics, rect2, rect1, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub pb_draw_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_draw.MouseUp

        Dim rect1, rect2 As Rectangle

        rect1 = New Rectangle(pos_npover, size_btn)
        rect2 = New Rectangle(loc_zero, size_btn)

        If pressed Then
            rect1.X = pos_pover.X
            rect1.Y = pos_pover.Y
        End If

        gfx_draw.DrawImage(bmp_pics, rect2, rect1, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw

    End Sub

    Private Sub Set_Value()
        ' CInt(True) is -1 in Visual Basic, so receivers get -1 when pressed and 0 when not.
        ref.Invoke(CInt(pressed))
    End Sub

    Public Delegate Sub Send(ByVal value As Integer)

#Region "Setup"
    ''' <summary>
    ''' The four points pick the cells of the not-pressed, not-pressed hover, pressed and pressed
    ''' hover tiles in bmp; each tile is the picture box's size.
    ''' </summary>
    Public Sub Setup(ByVal send As Send, ByRef bmp As Bitmap, ByRef pb As PictureBox, ByVal npout As Point, ByVal npover As Point, ByVal pout As Point, ByVal pover As Point, ByVal press As Boolean)
        ref = send
        bmp_pics = bmp
        pb_draw = pb
        pos_npout = npout
        pos_npover = npover
        pos_pout = pout
        pos_pover = pover
        pressed = press
        loc_zero = New Point(0, 0)
        ' Tile size comes from the picture box, so each tile in the sheet must match its size.
        size_btn = New Point(pb.Width, pb.Height)
        bmp_draw = New Bitmap(pb.Width, pb.Height)
        gfx_draw = Graphics.FromImage(bmp_draw)
        runPaint = True
    End Sub
#End Region

End Class
