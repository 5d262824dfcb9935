''' <summary>
''' Drives Form1 through mouse events and button clicks, then checks pixels of the committed canvas,
''' the pbDraw preview image and private fields read by name. Coordinates follow one mirror rule: a
''' canvas point p has its mirror at 511 - p, so 100 pairs with 411 and 120 with 391. The pencil is
''' expected to write to the canvas only on release, with the left colour starting black and the
''' right colour starting white. Shapes show on the preview while dragging and reach the canvas,
''' mirrored, on release.
''' </summary>
Public Class DrawingTests
    ''' <summary>
    ''' ARGB integers are compared rather than Color values, because a Color read from a Bitmap is
    ''' not equal to the named Color.White even when its channels match.
    ''' </summary>
    Private Shared ReadOnly White As Integer = Color.White.ToArgb()
    Private Shared ReadOnly Black As Integer = Color.Black.ToArgb()

    ''' <summary>
    ''' Index 0 to 3 picks Free, Vert, Hori or Quad, the same numbering the mode theory uses in its
    ''' InlineData.
    ''' </summary>
    Private Shared Function ModeBox(ByVal form As Form1, ByVal mode As Integer) As Control
        Return {form.pbModeFree, form.pbModeVert, form.pbModeHori, form.pbModeQuad}(mode)
    End Function

    <Fact>
    Public Sub PencilDrawsLeftAndRightColoursOnTheCanvasOnRelease()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.Mouse(form.pbDraw, "Down", MouseButtons.Left, 100, 100)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.Left, 140, 100)
                   ' (120,100) is the midpoint of the stroke; it stays white while the button is
                   ' held because the pencil writes to the canvas only on release.
                   Assert.Equal(White, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
                   Ui.Mouse(form.pbDraw, "Up", MouseButtons.Left, 140, 100)
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
                   ' The right button paints the right colour, white at start, over the same
                   ' segment, so the midpoint turns back to white.
                   Ui.Drag(form, MouseButtons.Right, New Point(100, 100), New Point(140, 100))
                   Assert.Equal(White, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
               End Sub)
    End Sub

    ''' <summary>
    ''' Vertical mirroring flips y (100 to 411), horizontal flips x (120 to 391) and quad adds the
    ''' diagonal copy (391,411); free mode leaves all three mirror points white.
    ''' </summary>
    <Theory>
    <InlineData(0, False, False, False)>
    <InlineData(1, True, False, False)>
    <InlineData(2, False, True, False)>
    <InlineData(3, True, True, True)>
    Public Sub PencilDrawsOnlyTheMirrorPointsOfTheMode(ByVal mode As Integer, ByVal mirrorY As Boolean, ByVal mirrorX As Boolean, ByVal mirrorXY As Boolean)
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Click(ModeBox(form, mode))
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Dim canvas As Bitmap = Ui.Canvas(form)
                   Assert.Equal(Black, canvas.GetPixel(120, 100).ToArgb())
                   Assert.Equal(mirrorY, canvas.GetPixel(120, 411).ToArgb() = Black)
                   Assert.Equal(mirrorX, canvas.GetPixel(391, 100).ToArgb() = Black)
                   Assert.Equal(mirrorXY, canvas.GetPixel(391, 411).ToArgb() = Black)
               End Sub)
    End Sub

    <Fact>
    Public Sub ModeButtonsSetTheModeOutsideTheDemoAndOnlyQuadInIt()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   ' In demo mode, picking Vert records a dialog whose text ends in ": Demo" and
                   ' leaves the mode on QUAD with only the Quad button pressed.
                   Ui.Click(form.pbModeVert)
                   Assert.Contains(Ui.Dialogs, Function(d) d.EndsWith(": Demo"))
                   Assert.Equal(GlobalClass.MMODE.QUAD, Ui.Field(form, "currentMode"))
                   Assert.True(CBool(Ui.Field(Ui.Field(form, "btn_modeQuad"), "pressed")))
                   Assert.False(CBool(Ui.Field(Ui.Field(form, "btn_modeVert"), "pressed")))

                   ' With demo off, the same click switches to VERT, updates lblMode and releases
                   ' the Quad button.
                   form.isDemo = False
                   Ui.Click(form.pbModeVert)
                   Assert.Equal(GlobalClass.MMODE.VERT, Ui.Field(form, "currentMode"))
                   Assert.Equal("Mode Mirror Vertical", form.lblMode.Text)
                   Assert.False(CBool(Ui.Field(Ui.Field(form, "btn_modeQuad"), "pressed")))
               End Sub)
    End Sub

    ''' <summary>
    ''' The stamp is centred on the click with integer division, so a 3-by-6 vertical chalk at
    ''' (100,100) gives Rectangle(99, 97, 3, 6).
    ''' </summary>
    <Theory>
    <InlineData(GlobalClass.BRUSHTYPE.SQUARE, 3, 3)>
    <InlineData(GlobalClass.BRUSHTYPE.CIRCLE, 3, 3)>
    <InlineData(GlobalClass.BRUSHTYPE.CHALKVERT, 3, 6)>
    <InlineData(GlobalClass.BRUSHTYPE.CHALKHORI, 6, 3)>
    Public Sub BrushClickStampsItsShape(ByVal brush As GlobalClass.BRUSHTYPE, ByVal width As Integer, ByVal height As Integer)
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Click(form.pbToolBrush)
                   ' The brush type is set through the form's public handler rather than by
                   ' clicking an option.
                   form.Run_BrushChangeEvent(brush)
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100))
                   Dim stamp As Rectangle = Ui.Ink(Ui.Canvas(form), New Rectangle(90, 90, 20, 20))
                   Assert.Equal(New Rectangle(100 - width \ 2, 100 - height \ 2, width, height), stamp)
                   ' The search box at 402 surrounds the quad mirror point 411 = 511 - 100; only
                   ' the size of the ink found there is compared, not its position.
                   Assert.Equal(stamp.Size, Ui.Ink(Ui.Canvas(form), New Rectangle(402, 402, 20, 20)).Size)
               End Sub)
    End Sub

    <Fact>
    Public Sub BrushDragStampsAlongTheLineAndItsMirrors()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Click(form.pbToolBrush)
                   Ui.Click(form.pbModeHori)
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 120))
                   Dim canvas As Bitmap = Ui.Canvas(form)
                   ' A 3-wide brush stamped from x=100 to x=140 spans 99 to 141, which is 43
                   ' pixels; horizontal mode copies it into the right half at the same width, and
                   ' the lower half must stay empty.
                   Assert.Equal(43, Ui.Ink(canvas, New Rectangle(0, 0, 256, 256)).Width)
                   Assert.Equal(43, Ui.Ink(canvas, New Rectangle(256, 0, 256, 256)).Width)
                   Assert.True(Ui.Ink(canvas, New Rectangle(0, 256, 512, 256)).IsEmpty)
               End Sub)
    End Sub

    <Theory>
    <InlineData(0, 126, 100)>
    <InlineData(1, 100, 120)>
    <InlineData(2, 100, 120)>
    <InlineData(3, 125, 120)>
    <InlineData(4, 100, 120)>
    <InlineData(5, 126, 100)>
    Public Sub ShapesPreviewWhileDraggingAndCommitMirroredOnRelease(ByVal shape As Integer, ByVal x As Integer, ByVal y As Integer)
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Click(form.pbToolShapebox)
                   Ui.Click({form.pbOptionShapeboxTriangle, form.pbOptionShapeboxRectangle, form.pbOptionShapeboxDiamond,
                             form.pbOptionShapeboxLine, form.pbOptionShapeboxCircle, form.pbOptionShapeboxStar}(shape))
                   ' Each option shifts the toolbox's pos_npout by 32 pixels, so option 5 sits at
                   ' X=160.
                   Assert.Equal(32 * shape, CType(Ui.Field(Ui.Field(form, "btn_toolShapebox"), "pos_npout"), Point).X)
                   Dim clipped As Image = Clipboard.GetImage()
                   Ui.Mouse(form.pbDraw, "Down", MouseButtons.Left, 100, 100)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.Left, 150, 140)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.Left, 150, 140)
                   ' While dragging, the shape appears only on the pbDraw preview; the canvas
                   ' pixel at the same point must still be white.
                   Assert.Equal(Black, DirectCast(form.pbDraw.Image, Bitmap).GetPixel(x, y).ToArgb())
                   Assert.Equal(White, Ui.Canvas(form).GetPixel(x, y).ToArgb())
                   Ui.Mouse(form.pbDraw, "Up", MouseButtons.Left, 150, 140)
                   ' Drawing a shape leaves the clipboard as it was.
                   Assert.Same(clipped, Clipboard.GetImage())
                   Dim canvas As Bitmap = Ui.Canvas(form)
                   Assert.Equal(Black, canvas.GetPixel(x, y).ToArgb())
                   ' The 3-by-3 box around (511 - x, 511 - y) allows one pixel of slack, e.g.
                   ' shape 0 at (126,100) looks for ink in x 384..386, y 410..412.
                   Assert.False(Ui.Ink(canvas, New Rectangle(511 - x - 1, 511 - y - 1, 3, 3)).IsEmpty)
               End Sub)
    End Sub

    <Fact>
    Public Sub ShapeClickWithoutDragAddsNothing()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Click(form.pbToolShapebox)
                   ' A press and release at one point with the shape tool must leave the whole
                   ' 512-by-512 canvas white.
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100))
                   Assert.True(Ui.Ink(Ui.Canvas(form), New Rectangle(0, 0, 512, 512)).IsEmpty)
               End Sub)
    End Sub

    <Fact>
    Public Sub EyedropperTakesTheCanvasColourForTheButtonsSide()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Ui.Click(form.pbToolEyedropper)
                   ' Right-clicking the black stroke's midpoint takes black for the right colour;
                   ' left-clicking blank canvas at (120,200) takes white for the left colour.
                   Ui.Drag(form, MouseButtons.Right, New Point(120, 100))
                   Ui.Drag(form, MouseButtons.Left, New Point(120, 200))
                   Assert.Equal(White, CType(Ui.Field(form, "currentLeftColor"), Color).ToArgb())
                   Assert.Equal(Black, CType(Ui.Field(form, "currentRightColor"), Color).ToArgb())
                   ' The right colour button's bmp_draw swatch at (15,15) shows the picked colour.
                   Assert.Equal(Black, DirectCast(Ui.Field(Ui.Field(form, "btn_rightColor"), "bmp_draw"), Bitmap).GetPixel(15, 15).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub ColourButtonsOpenTheDialogAndOkSetsTheColour()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Dim chosen As Color
                   ' The left button's dialog gets the first queued answer and the right button's
                   ' dialog the second; cancelling must leave the right colour at its starting
                   ' white, and a dialog count of 2 shows both buttons opened one.
                   Ui.Answers.Enqueue(Sub(d) chosen = Ui.PickColour(d))
                   Ui.Click(form.pbLeftColor)
                   Assert.Equal(chosen.ToArgb(), CType(Ui.Field(form, "currentLeftColor"), Color).ToArgb())
                   Assert.Equal(chosen.ToArgb(), DirectCast(Ui.Field(Ui.Field(form, "btn_leftColor"), "bmp_draw"), Bitmap).GetPixel(15, 15).ToArgb())
                   Ui.Answers.Enqueue(Sub(d) Ui.Press(d, "Cancel"))
                   Ui.Click(form.pbRightColor)
                   Assert.Equal(2, Ui.Dialogs.Count)
                   Assert.Equal(White, CType(Ui.Field(form, "currentRightColor"), Color).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub LineSizePickerOpensClosesAndSetsTheWidth()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   ' pbLinesize toggles the picker: the first click shows the size options, the
                   ' second hides them, and choosing size 5 hides them too.
                   Ui.Click(form.pbLinesize)
                   Assert.True(form.pbLinesizeSelection5.Visible)
                   Ui.Click(form.pbLinesize)
                   Assert.False(form.pbLinesizeSelection5.Visible)
                   Ui.Click(form.pbLinesize)
                   Ui.Click(form.pbLinesizeSelection5)
                   Assert.False(form.pbLinesizeSelection5.Visible)
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   ' A one-pixel-wide column across the stroke at x=120 measures its thickness.
                   Assert.Equal(5, Ui.Ink(Ui.Canvas(form), New Rectangle(120, 90, 1, 20)).Height)
               End Sub)
    End Sub

    <Fact>
    Public Sub SimpleDrawFollowsTheMouseFromARightClickUntilALeftPressOrLeavingTheBox()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   ' After a right click turns simple draw on, moving with no button only tracks
                   ' the mouse; the left press at (140,100) commits the segment from (100,100).
                   form.mnuOptionsSimpleDraw.PerformClick()
                   Ui.Mouse(form.pbDraw, "Down", MouseButtons.Right, 100, 100)
                   Ui.Mouse(form.pbDraw, "Up", MouseButtons.Right, 100, 100)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.None, 140, 100)
                   Assert.Equal(White, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
                   Ui.Mouse(form.pbDraw, "Down", MouseButtons.Left, 140, 100)
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
                   Ui.Mouse(form.pbDraw, "Up", MouseButtons.Left, 140, 100)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.None, 140, 150)
                   ' Leaving the box commits the segment from (140,100) down to (140,150), so its
                   ' midpoint (140,125) turns black.
                   Ui.Raise(form.pbDraw, "OnMouseLeave", EventArgs.Empty)
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(140, 125).ToArgb())
                   ' Leaving also ends simple draw, so this move and the next leave draw nothing,
                   ' keeping (140,175) white.
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.None, 140, 200)
                   Ui.Raise(form.pbDraw, "OnMouseLeave", EventArgs.Empty)
                   Assert.Equal(White, Ui.Canvas(form).GetPixel(140, 175).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub OtherButtonDuringAStrokeThrowsItAway()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.Mouse(form.pbDraw, "Down", MouseButtons.Left, 100, 100)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.Left, 140, 100)
                   ' Mono lists every button held, so the second press comes as Left Or Right.
                   Ui.Mouse(form.pbDraw, "Down", MouseButtons.Left Or MouseButtons.Right, 140, 100)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.Left Or MouseButtons.Right, 140, 140)
                   ' After both buttons are released and the mouse moves on, the canvas and the
                   ' pbDraw preview must both be empty, so the discarded stroke is neither
                   ' committed nor redrawn.
                   Ui.Mouse(form.pbDraw, "Up", MouseButtons.Left, 140, 140)
                   Ui.Mouse(form.pbDraw, "Up", MouseButtons.Right, 140, 140)
                   Ui.Mouse(form.pbDraw, "Move", MouseButtons.None, 180, 140)
                   Assert.True(Ui.Ink(Ui.Canvas(form), New Rectangle(0, 0, 512, 512)).IsEmpty)
                   Assert.True(Ui.Ink(DirectCast(form.pbDraw.Image, Bitmap), New Rectangle(0, 0, 512, 512)).IsEmpty)
                   ' A fresh drag at y=300 shows the pencil still draws normally after a stroke
                   ' was thrown away.
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 300), New Point(140, 300))
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(120, 300).ToArgb())
               End Sub)
    End Sub
End Class
