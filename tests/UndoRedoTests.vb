''' <summary>
''' Tests of the form's undo and redo history. Each test runs its steps inside Ui.Run, performs
''' drags or tool clicks on a form from Ui, clicks the Edit menu's Undo and Redo items, and checks
''' the canvas afterwards. A stroke's presence is judged by a single pixel in its row.
''' </summary>
Public Class UndoRedoTests
    ''' <summary>
    ''' True only when the pixel at column 120 of row y is exactly black by ARGB value. Column 120
    ''' lies midway between the x endpoints 100 and 140 that every drag here uses.
    ''' </summary>
    Private Shared Function Stroke(ByVal form As Form1, ByVal y As Integer) As Boolean
        Return Ui.Canvas(form).GetPixel(120, y).ToArgb() = Color.Black.ToArgb()
    End Function

    <Fact>
    Public Sub UndoTwiceAndRedoTwiceWalkBackAndForthOverTwoStrokes()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 120), New Point(140, 120))
                   ' With strokes at rows 100 and 120, the first undo removes only the later one,
                   ' at row 120. The second undo removes row 100, and two redos restore both.
                   form.mnuEditUndo.PerformClick()
                   Assert.True(Stroke(form, 100))
                   Assert.False(Stroke(form, 120))
                   form.mnuEditUndo.PerformClick()
                   Assert.False(Stroke(form, 100))
                   form.mnuEditRedo.PerformClick()
                   form.mnuEditRedo.PerformClick()
                   Assert.True(Stroke(form, 100))
                   Assert.True(Stroke(form, 120))
               End Sub)
    End Sub

    <Fact>
    Public Sub NewEditAfterUndoDropsTheRedo()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 120), New Point(140, 120))
                   form.mnuEditUndo.PerformClick()
                   ' This drag follows an undo, so the redo of row 120 is discarded. Both redos
                   ' then change nothing. The two undos remove row 140 and then row 100.
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 140), New Point(140, 140))
                   form.mnuEditRedo.PerformClick()
                   form.mnuEditRedo.PerformClick()
                   Assert.False(Stroke(form, 120))
                   form.mnuEditUndo.PerformClick()
                   form.mnuEditUndo.PerformClick()
                   Assert.False(Stroke(form, 140))
                   Assert.False(Stroke(form, 100))
               End Sub)
    End Sub

    <Fact>
    Public Sub MoreThanTwentyEditsDropTheOldest()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   ' The loop makes 21 drags, on rows 10 through 210. After 25 undos, row 10
                   ' survives while row 20 is gone. So only the newest 20 edits are undoable, and
                   ' the extra clicks do nothing.
                   For i As Integer = 0 To 20
                       Ui.Drag(form, MouseButtons.Left, New Point(100, 10 + 10 * i), New Point(140, 10 + 10 * i))
                   Next
                   For i As Integer = 1 To 25
                       form.mnuEditUndo.PerformClick()
                   Next
                   Assert.True(Stroke(form, 10))
                   Assert.False(Stroke(form, 20))
               End Sub)
    End Sub

    <Fact>
    Public Sub BrushAndShapeEditsAreUndone()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Click(form.pbToolBrush)
                   Ui.Drag(form, MouseButtons.Left, New Point(120, 100))
                   Ui.Click(form.pbToolShapebox)
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 150), New Point(150, 190), New Point(150, 190))
                   ' A single undo reverts only the shape, leaving the brush mark at row 100. The
                   ' second undo leaves the whole 512 by 512 area without ink.
                   form.mnuEditUndo.PerformClick()
                   Assert.True(Stroke(form, 100))
                   Assert.True(Ui.Ink(Ui.Canvas(form), New Rectangle(90, 140, 70, 60)).IsEmpty)
                   form.mnuEditUndo.PerformClick()
                   Assert.True(Ui.Ink(Ui.Canvas(form), New Rectangle(0, 0, 512, 512)).IsEmpty)
               End Sub)
    End Sub
End Class
