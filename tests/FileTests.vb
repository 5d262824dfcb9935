''' <summary>
''' Drives the main window's File menu end to end on the shared UI thread. Each test opens a fresh
''' window with Ui.Open or Ui.OpenFull, queues handlers in Ui.Answers for the modal dialogs the
''' command will show, clicks the menu item, then checks the canvas bitmap, the shown image, the
''' scroll bars or the file written. Handlers are taken in the order dialogs appear, so they are
''' queued before the click and in that order. A dialog with no handler is cancelled, and Ui.Dialogs
''' gives the count shown.
''' </summary>
Public Class FileTests
    Private Shared ReadOnly Black As Integer = Color.Black.ToArgb()

    ''' <summary>A path in a folder of its own, so the file dialogs open on a folder without images.</summary>
    Private Shared Function TempFile(ByVal name As String) As String
        ' Relative to the current directory, which Ui.Open has just moved to a new temporary
        ' folder, so this must be called after Open and each test starts with an empty folder.
        Return IO.Path.Combine(IO.Directory.CreateDirectory("files").FullName, name)
    End Function

    ''' <summary>The colour of a pixel of the image saved in file, read without keeping the file open.</summary>
    Private Shared Function SavedPixel(ByVal file As String, ByVal x As Integer, ByVal y As Integer) As Integer
        Using saved As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(file)))
            Return saved.GetPixel(x, y).ToArgb()
        End Using
    End Function

    <Fact>
    Public Sub NewWithDefaultSizeGivesA512CanvasInThePickedBackground()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Dim chosen As Color
                   ' The first dialog is New Project. Clicking its colour box opens a colour
                   ' dialog from inside this handler, and the ticker answers it with the next
                   ' queued handler before btnOK is pressed; the default size is left on.
                   Ui.Answers.Enqueue(Sub(d)
                                          Ui.Raise(DirectCast(d, NewProject).pbNewColor, "OnClick", EventArgs.Empty)
                                          DirectCast(d, NewProject).btnOK.PerformClick()
                                      End Sub)
                   Ui.Answers.Enqueue(Sub(d) chosen = Ui.PickColour(d))
                   form.mnuFileNew.PerformClick()
                   ' 512 by 512 is the default, and the picked colour must fill both the canvas
                   ' bitmap and the image pbDraw shows; at width 512 there is nothing to scroll.
                   Assert.Equal(New Size(512, 512), Ui.Canvas(form).Size)
                   Assert.Equal(chosen.ToArgb(), Ui.Canvas(form).GetPixel(300, 300).ToArgb())
                   Assert.Equal(chosen.ToArgb(), DirectCast(form.pbDraw.Image, Bitmap).GetPixel(300, 300).ToArgb())
                   Assert.False(form.hsbCanvas.Enabled)
               End Sub)
    End Sub

    ''' <summary>
    ''' Rows trace the bounds: width 1000 is kept and the unreadable height "abc" falls back to 512;
    ''' width 100 is raised to 512 and height 99999 is capped at 4096. A bar is enabled only for a
    ''' side longer than the 512-pixel view.
    ''' </summary>
    <Theory>
    <InlineData("1000", "abc", 1000, 512)>
    <InlineData("100", "99999", 512, 4096)>
    Public Sub NewTakesTheTypedSizeWithinItsBounds(ByVal width As String, ByVal height As String, ByVal w As Integer, ByVal h As Integer)
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.NewCanvas(form, width, height)
                   Assert.Equal(New Size(w, h), Ui.Canvas(form).Size)
                   Assert.Equal(w > 512, form.hsbCanvas.Enabled)
                   Assert.Equal(h > 512, form.vsbCanvas.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ScrollingShowsThatPartAndStrokesLandAtTheirCanvasPosition()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.NewCanvas(form, "1000", "512")
                   Ui.Drag(form, MouseButtons.Left, New Point(450, 100), New Point(470, 100))
                   ' Setting Value does not raise Scroll, so the event is raised by hand to redraw
                   ' the view from column 300; view x 160 then shows canvas x 460, which lies on
                   ' the first stroke.
                   form.hsbCanvas.Value = 300
                   Ui.Raise(form.hsbCanvas, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 300))
                   Assert.Equal(Black, DirectCast(form.pbDraw.Image, Bitmap).GetPixel(160, 100).ToArgb())
                   ' Scrolled by 300, view x 100 to 140 draws at canvas x 400 to 440, so canvas x
                   ' 420 turns black while canvas x 120 stays untouched.
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 200), New Point(140, 200))
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(420, 200).ToArgb())
                   Assert.NotEqual(Black, Ui.Canvas(form).GetPixel(120, 200).ToArgb())
               End Sub)
    End Sub

    ''' <summary>
    ''' The first two bytes are the standard signatures of BMP, JPEG, GIF, little-endian TIFF and
    ''' PNG, matching file types 0 to 4.
    ''' </summary>
    <Theory>
    <InlineData(0, "424D")>
    <InlineData(1, "FFD8")>
    <InlineData(2, "4749")>
    <InlineData(3, "4949")>
    <InlineData(4, "8950")>
    Public Sub SaveAsWritesTheCanvasInEachFormat(ByVal type As Integer, ByVal magic As String)
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   ' The name has no extension and the save may add one for the picked type, so
                   ' the file is found by prefix; Single also asserts exactly one was written.
                   Dim file As String = TempFile("picture" & type)
                   Ui.Answers.Enqueue(Sub(d) Ui.FileDialog(d, type, file, "Save"))
                   form.mnuFileSaveAs.PerformClick()
                   Dim written As String = IO.Directory.GetFiles(IO.Path.GetDirectoryName(file), "picture" & type & "*").Single()
                   Dim bytes() As Byte = IO.File.ReadAllBytes(written)
                   Assert.Equal(magic, BitConverter.ToString(bytes, 0, 2).Replace("-", ""))
                   Using saved As New Bitmap(written)
                       Assert.Equal(New Size(512, 512), saved.Size)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsksLikeSaveAsFirstAndAfterwardsWritesWithoutAsking()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Dim file As String = TempFile("picture.png")
                   Ui.Answers.Enqueue(Sub(d) Ui.FileDialog(d, 4, file, "Save"))
                   ' With no file name yet, Save shows the Save As dialog; the second Save must
                   ' reuse that name, so the count stays at one while the file gains the stroke.
                   form.mnuFileSave.PerformClick()
                   Assert.Single(Ui.Dialogs)
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   form.mnuFileSave.PerformClick()
                   Assert.Single(Ui.Dialogs)
                   Assert.Equal(Black, SavedPixel(file, 120, 100))
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenLoadsAnImageOnACanvasOfAtLeast512InTheBackgroundColour()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Dim file As String = TempFile("small.png")
                   ' A red 300 by 600 image: the loaded canvas is widened to 512 and keeps its
                   ' height of 600, which turns on the vertical bar.
                   Using image As New Bitmap(300, 600)
                       Graphics.FromImage(image).Clear(Color.Red)
                       image.Save(file, Imaging.ImageFormat.Png)
                   End Using
                   Ui.Answers.Enqueue(Sub(d) Ui.FileDialog(d, 0, file, "Open"))
                   form.mnuFileOpen.PerformClick()
                   Dim canvas As Bitmap = Ui.Canvas(form)
                   Assert.Equal(New Size(512, 600), canvas.Size)
                   ' The image sits at the top left, so (10, 590) is red while (400, 10), right of
                   ' its 300 columns, is white background.
                   Assert.Equal(Color.Red.ToArgb(), canvas.GetPixel(10, 590).ToArgb())
                   Assert.Equal(Color.White.ToArgb(), canvas.GetPixel(400, 10).ToArgb())
                   Assert.True(form.vsbCanvas.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenOfAFileThatIsNoImageShowsItsErrorAndKeepsTheCanvas()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.OpenFull()
                   Dim file As String = TempFile("notes.png")
                   IO.File.WriteAllText(file, "no image")
                   ' Drawing first marks the picture changed, so Open asks to save (answered No),
                   ' shows the file dialog, then the load error, which has no handler and is
                   ' cancelled: three dialogs.
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Ui.Answers.Enqueue(Sub(d) Ui.Press(d, "No"))
                   Ui.Answers.Enqueue(Sub(d) Ui.FileDialog(d, 0, file, "Open"))
                   form.mnuFileOpen.PerformClick()
                   Assert.Equal(3, Ui.Dialogs.Count)
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 150), New Point(140, 150))
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(120, 150).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub NewAfterDrawingAsksAndCancelKeepsThePictureWhileNoGoesOn()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   ' Cancel on the save question stops File > New before New Project appears, so
                   ' only one dialog is counted.
                   Ui.Answers.Enqueue(Sub(d) Ui.Press(d, "Cancel"))
                   form.mnuFileNew.PerformClick()
                   Assert.Single(Ui.Dialogs)
                   Assert.Equal(Black, Ui.Canvas(form).GetPixel(120, 100).ToArgb())
                   Ui.Answers.Enqueue(Sub(d) Ui.Press(d, "No"))
                   ' No is queued before NewCanvas queues its New Project handler, matching the
                   ' order those dialogs appear; with the earlier one that makes three.
                   Ui.NewCanvas(form, Nothing, Nothing)
                   Assert.Equal(3, Ui.Dialogs.Count)
                   Assert.True(Ui.Ink(Ui.Canvas(form), New Rectangle(0, 0, 512, 512)).IsEmpty)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAfterDrawingAsksCancelKeepsTheWindowAndExitWithYesSaves()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Dim file As String = TempFile("picture.png")
                   ' Save As before drawing gives the window a file name, so Yes at exit saves
                   ' there without a file dialog.
                   Ui.Answers.Enqueue(Sub(d) Ui.FileDialog(d, 4, file, "Save"))
                   form.mnuFileSaveAs.PerformClick()
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Ui.Answers.Enqueue(Sub(d) Ui.Press(d, "Cancel"))
                   form.Close()
                   Assert.False(form.IsDisposed)
                   Ui.Answers.Enqueue(Sub(d) Ui.Press(d, "Yes"))
                   form.mnuFileExit.PerformClick()
                   Assert.True(form.IsDisposed)
                   Assert.Equal(Black, SavedPixel(file, 120, 100))
               End Sub)
    End Sub
End Class
