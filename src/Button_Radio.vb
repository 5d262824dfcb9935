''' <summary>
''' Runs a picture-box button as one member of a radio group. It draws sprite-sheet tiles the way
''' Button does, but stays pressed until another member clears it. The group is a Collection of
''' Button_Radio objects passed to Setup. When this button becomes pressed, it calls ResetRadio on
''' every member, which releases the pressed one and redraws it unpressed. MouseDown and ManualPress
''' send the value through the Send delegate, while PressButton changes the state without calling
''' it. Hover tiles follow the pressed flag, so a selected button keeps its pressed look.
''' </summary>
Public Class Button_Radio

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
    ''' <summary>
    ''' These are the group members that ResetFriends releases. Every item must be a Button_Radio,
    ''' because the loop casts each one.
    ''' </summary>
    Private radio_collection As Collection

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
    Public Sub Setup(ByVal value As Integer, ByVal send As Send, ByRef bmp As Bitmap, ByRef pb As PictureBox, ByVal npout As Point, ByVal npover As Point, ByVal pout As Point, ByVal pover As Point, ByVal press As Boolean, ByRef radios As Collection)
        btn_value = value
        ref = send
        bmp_pics = bmp
        pb_draw = pb
        pos_npout = npout
        pos_npover = npover
        pos_pout = pout
        pos_pover = pover
        pressed = press
        radio_collection = radios
        loc_zero = New Point(0, 0)
        size_btn = New Point(pb.Width, pb.Height)
        bmp_draw = New Bitmap(pb.Width, pb.Height)
        gfx_draw = Graphics.FromImage(bmp_draw)
        runPaint = True
    End Sub
#End Region

#Region "Draw Functions"

    Public Sub Set_X(ByVal value As Integer)
        Me.pos_npout.X = size_btn.X * value
        Me.pos_npover.X = size_btn.X * value

        Me.pos_pout.X = size_btn.X * value
        Me.pos_pover.X = size_btn.X * value

        ' Unlike Button.Set_X, this method draws the new column at once, using the pressed or
        ' unpressed tile to match the current state.
        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        If pressed Then
            rect_bmppics.Location = pos_pout
        End If
        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw
    End Sub

    Private Sub pb_draw_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
                                                                                Handles pb_draw.Paint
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

        If pressed Then
            rect_bmppics.Location = pos_pover
        End If
        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw
    End Sub
    Private Sub pb_draw_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pb_draw.MouseLeave
        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)
        If pressed Then
            rect_bmppics.Location = pos_pout
        End If
        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)

        pb_draw.Image = bmp_draw
    End Sub

    Private Sub pb_draw_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                                                            Handles pb_draw.MouseDown

        Dim rect_bmppics As New Rectangle(pos_pover, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        ' Pressing a button that is already selected does nothing: no value is sent and nothing is
        ' redrawn.
        If pressed Then
            Exit Sub
        Else
            pressed = True
        End If

        ' Friends are reset after pressed is set, and the check below reads the flag again. If the
        ' collection includes this button, ResetRadio clears its flag, and the pressed tile is
        ' then not drawn.
        ResetFriends()
        Set_Value()

        If pressed Then
            gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
            pb_draw.Image = bmp_draw
        End If

    End Sub
#End Region

#Region "Radio Functions"
    Private Sub ResetFriends()
        ' With an empty group the loop is skipped, and only this button changes.
        If radio_collection.Count > 0 Then
            For Each btn As Button_Radio In radio_collection
                btn.ResetRadio()
            Next
        End If

    End Sub

    Public Sub ManualPress()
        Dim rect_bmppics As New Rectangle(pos_pout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        ' The value goes out before the pressed check. A call on a button that is already pressed
        ' therefore still sends it, though nothing is redrawn.
        Set_Value()

        If pressed Then
            Exit Sub
        Else
            pressed = True
        End If

        ResetFriends()

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw

    End Sub
    Public Sub ResetRadio()
        Dim rect_bmppics As New Rectangle(pos_npout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        ' Members that are already unpressed return at once, so resetting a group redraws only the
        ' one that was selected.
        If pressed = False Then
            Exit Sub
        Else
            pressed = False
        End If

        gfx_draw.DrawImage(bmp_pics, rect_bmpdraw, rect_bmppics, GraphicsUnit.Pixel)
        pb_draw.Image = bmp_draw

    End Sub
    Public Sub PressButton()

        ' This works the same as ManualPress except that the Send delegate is never invoked. It
        ' selects the button and clears the group without calling the receiver.
        Dim rect_bmppics As New Rectangle(pos_pout, size_btn)
        Dim rect_bmpdraw As New Rectangle(loc_zero, size_btn)

        If pressed Then
            Exit Sub
        Else
            pressed = True
        End If

        ResetFriends()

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
