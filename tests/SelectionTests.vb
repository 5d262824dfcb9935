''' <summary>
''' Exercises the selection box outside the demo. Each test draws a dot at (100,100) in free mode,
''' selects around it with Ui.Drag, then moves, flips, mirrors, copies, cuts or pastes. A selection
''' floats above the canvas until another tool is picked, so most checks click the pencil first to
''' stamp it before reading the canvas bitmap. Undo and redo are then checked to treat each stamped
''' change as one step.
''' </summary>
Public Class SelectionTests
    Private Shared ReadOnly Black As Integer = Color.Black.ToArgb()

    Private Shared Function IsBlack(ByVal bmp As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return bmp.GetPixel(x, y).ToArgb() = Black
    End Function

    ''' <summary>Outside the demo, in free mode: one black dot at (100,100), then the selection tool.</summary>
    Private Shared Function OpenWithDot() As Form1
        Dim form As Form1 = Ui.OpenFull()
        Ui.Click(form.pbModeFree)
        ' A press and release at the same point, with no move, leaves the dot.
        Ui.Drag(form, MouseButtons.Left, New Point(100, 100))
        Ui.Click(form.pbToolSelectbox)
        Return form
    End Function

    ''' <summary>The dot's box (100,100)-(109,104) selected, with transparency on when asked, then the selection command.</summary>
    Private Shared Function SelectDotAndRun(ByVal command As Integer, Optional ByVal transparent As Boolean = False) As Form1
        Dim form As Form1 = OpenWithDot()
        If transparent Then form.mnuOptionsSelectionTransparency.PerformClick()
        ' The end point is given twice so a move reaches it before the release.
        Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(109, 104), New Point(109, 104))
        form.Run_SelectboxCommandEvent(command)
        Return form
    End Function

    <Fact>
    Public Sub DragSelectsDragInsideMovesAndToolSwitchStampsIt()
        Ui.Run(Sub()
                   Dim form As Form1 = OpenWithDot()
                   ' Selection box (90,90)-(110,110), then a drag from inside it moves it down by
                   ' 100. The canvas still shows the dot at (100,100) until the pencil click
                   ' stamps it at (100,200), and undo reverts that as one step.
                   Ui.Drag(form, MouseButtons.Left, New Point(90, 90), New Point(110, 110), New Point(110, 110))
                   Ui.Drag(form, MouseButtons.Left, New Point(95, 95), New Point(95, 195), New Point(95, 195))
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 100))
                   Ui.Click(form.pbToolPencil)
                   Assert.False(IsBlack(Ui.Canvas(form), 100, 100))
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 200))
                   form.mnuEditUndo.PerformClick()
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 100))
                   Assert.False(IsBlack(Ui.Canvas(form), 100, 200))
               End Sub)
    End Sub

    ''' <summary>
    ''' Commands 0 to 2 move the dot inside its 10 by 5 box: to its bottom edge, its right edge, or
    ''' (102,107). Commands 4 to 7 keep it and add copies mirrored across the 512 canvas, where 100
    ''' maps to 511 - 100 = 411: 4 downwards, 5 rightwards, 6 to the opposite corner, 7 to all
    ''' three.
    ''' </summary>
    <Theory>
    <InlineData(0, "100,104", "100,100")>
    <InlineData(1, "109,100", "100,100")>
    <InlineData(2, "102,107", "100,100")>
    <InlineData(4, "100,100;100,411", "411,100")>
    <InlineData(5, "100,100;411,100", "100,411")>
    <InlineData(6, "100,100;411,411", "411,100")>
    <InlineData(7, "100,100;411,100;100,411;411,411", "")>
    Public Sub SelectionCommandsChangeTheSelectionAndItsMirrorCopies(ByVal command As Integer, ByVal black As String, ByVal white As String)
        Ui.Run(Sub()
                   Dim form As Form1 = SelectDotAndRun(command)
                   Ui.Click(form.pbToolPencil)
                   Dim canvas As Bitmap = Ui.Canvas(form)
                   For Each p As String In black.Split(";"c)
                       Assert.True(IsBlack(canvas, CInt(p.Split(","c)(0)), CInt(p.Split(","c)(1))), "black at " & p)
                   Next
                   ' Empty entries are dropped because command 7 leaves no pixel expected white.
                   For Each p As String In white.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                       Assert.False(IsBlack(canvas, CInt(p.Split(","c)(0)), CInt(p.Split(","c)(1))), "white at " & p)
                   Next
               End Sub)
    End Sub

    <Theory>
    <InlineData(0, 100, 104)>
    <InlineData(1, 109, 100)>
    <InlineData(2, 102, 107)>
    Public Sub FlipAndRotateAreUndoneAndRedone(ByVal command As Integer, ByVal x As Integer, ByVal y As Integer)
        Ui.Run(Sub()
                   Dim form As Form1 = SelectDotAndRun(command)
                   Ui.Click(form.pbToolPencil)
                   form.mnuEditUndo.PerformClick()
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 100))
                   Assert.False(IsBlack(Ui.Canvas(form), x, y))
                   form.mnuEditRedo.PerformClick()
                   Assert.False(IsBlack(Ui.Canvas(form), 100, 100))
                   Assert.True(IsBlack(Ui.Canvas(form), x, y))
               End Sub)
    End Sub

    <Theory>
    <InlineData(0, 0, 4)>
    <InlineData(1, 9, 0)>
    <InlineData(2, 0, 9)>
    Public Sub CopyAfterFlipOrRotateCopiesTheSelectionAsShown(ByVal command As Integer, ByVal x As Integer, ByVal y As Integer)
        Ui.Run(Sub()
                   Dim form As Form1 = SelectDotAndRun(command, True)
                   form.mnuEditCopy.PerformClick()
                   Dim copied As Bitmap = DirectCast(Clipboard.GetImage(), Bitmap)
                   Assert.True(IsBlack(copied, x, y))
                   ' The copy keeps the right colour that transparency keys out of the shown selection.
                   Assert.Equal(Color.White.ToArgb(), copied.GetPixel(0, 0).ToArgb())
               End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub TransparencyLetsTheCanvasShowThroughTheRightColour(ByVal transparent As Boolean)
        Ui.Run(Sub()
                   Dim form As Form1 = OpenWithDot()
                   Ui.Click(form.pbToolPencil)
                   ' A vertical line at x 150 that the selection, moved down by 100, will cover at
                   ' (150,200); only with transparency does its white let the line show through.
                   Ui.Drag(form, MouseButtons.Left, New Point(150, 190), New Point(150, 210))
                   Ui.Click(form.pbToolSelectbox)
                   If transparent Then form.mnuOptionsSelectionTransparency.PerformClick()
                   Ui.Drag(form, MouseButtons.Left, New Point(90, 90), New Point(170, 110), New Point(170, 110))
                   Ui.Drag(form, MouseButtons.Left, New Point(95, 95), New Point(95, 195), New Point(95, 195))
                   Ui.Click(form.pbToolPencil)
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 200))
                   Assert.Equal(transparent, IsBlack(Ui.Canvas(form), 150, 200))
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllCopyAndPasteAsAMovableSelectionAtTheTopLeft()
        Ui.Run(Sub()
                   Dim form As Form1 = OpenWithDot()
                   Ui.Click(form.pbToolPencil)
                   form.mnuEditSelectAll.PerformClick()
                   Assert.Equal(GlobalClass.TOOL.SELECTBOX, Ui.Field(form, "currentTool"))
                   form.mnuEditCopy.PerformClick()
                   Dim copied As Bitmap = DirectCast(Clipboard.GetImage(), Bitmap)
                   Assert.Equal(New Size(512, 512), copied.Size)
                   Assert.True(IsBlack(copied, 100, 100))
                   Ui.Click(form.pbToolPencil)
                   Ui.Click(form.pbToolSelectbox)
                   ' This box starts at 95, so the dot lies 5 pixels in. Pasted at the top left it
                   ' sits at (5,5), and the drag by 300 takes it to (305,305) while the original
                   ' at (100,100) stays.
                   Ui.Drag(form, MouseButtons.Left, New Point(95, 95), New Point(104, 104), New Point(104, 104))
                   form.mnuEditCopy.PerformClick()
                   Ui.Click(form.pbToolPencil)
                   form.mnuEditPaste.PerformClick()
                   Assert.Equal(GlobalClass.TOOL.SELECTBOX, Ui.Field(form, "currentTool"))
                   ' A pasted selection has no hole, so copying it stamps no block at the last spot taken.
                   form.mnuEditCopy.PerformClick()
                   Ui.Drag(form, MouseButtons.Left, New Point(2, 2), New Point(302, 302), New Point(302, 302))
                   Ui.Click(form.pbToolPencil)
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 100))
                   Assert.True(IsBlack(Ui.Canvas(form), 305, 305))
               End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub CutAndDeleteLeaveTheRightColourAndAreUndone(ByVal cut As Boolean)
        Ui.Run(Sub()
                   Dim form As Form1 = OpenWithDot()
                   ' The box starts at (90,90), so the cut image holds the dot at (10,10); cut and
                   ' delete both leave the spot non-black until undo.
                   Ui.Drag(form, MouseButtons.Left, New Point(90, 90), New Point(110, 110), New Point(110, 110))
                   If cut Then form.mnuEditCut.PerformClick() Else form.mnuEditDelete.PerformClick()
                   Assert.False(IsBlack(Ui.Canvas(form), 100, 100))
                   If cut Then Assert.True(IsBlack(DirectCast(Clipboard.GetImage(), Bitmap), 10, 10))
                   form.mnuEditUndo.PerformClick()
                   Assert.True(IsBlack(Ui.Canvas(form), 100, 100))
               End Sub)
    End Sub
End Class
