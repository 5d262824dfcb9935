<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: runs every test on one UI thread with its own message loop, starts the program's
''' main window as Main does, drives pbDraw's own mouse events and answers the modal dialogs that
''' the program opens.
''' </summary>
Friend Module Ui
    Private host As Control
    Private ReadOnly gate As New Object
    Private WithEvents ticker As Timer
    Private ReadOnly answered As New List(Of Form)

    ''' <summary>Handlers for the next modal dialogs, in order; a dialog with none is cancelled.</summary>
    Public ReadOnly Answers As New Queue(Of Action(Of Form))
    ''' <summary>"caption: text" of each modal dialog seen since the last Open.</summary>
    Public ReadOnly Dialogs As New List(Of String)

    Public Sub Run(ByVal action As Action)
        SyncLock gate
            If host Is Nothing Then
                Dim ready As New Threading.ManualResetEvent(False)
                Dim thread As New Threading.Thread(
                    Sub()
                        host = New Control()
                        host.CreateControl()
                        ticker = New Timer()
                        ticker.Interval = 50
                        ticker.Start()
                        ready.Set()
                        Application.Run()
                    End Sub)
                thread.IsBackground = True
                thread.SetApartmentState(Threading.ApartmentState.STA)
                thread.Start()
                ready.WaitOne()
            End If
        End SyncLock
        host.Invoke(action)
    End Sub

    ''' <summary>
    ''' A fresh main window, shown as Main shows it, started in a new folder whose SympleArt.win
    ''' holds key (no file when key is Nothing).
    ''' </summary>
    Public Function Open(Optional ByVal key As String = "WRONG-KEY-0000") As Form1
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "SympleArtTest" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        If key IsNot Nothing Then IO.File.WriteAllText(IO.Path.Combine(folder, "SympleArt.win"), key)
        IO.Directory.SetCurrentDirectory(folder)
        Global.SympleArt.My.Forms.Form1 = Nothing
        Dialogs.Clear()
        Global.SympleArt.My.Forms.SplashScreen1.Show()
        Global.SympleArt.My.Forms.Form1.Show()
        Application.DoEvents()
        Return Global.SympleArt.My.Forms.Form1
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Function Canvas(ByVal form As Form1) As Bitmap
        Return DirectCast(Field(form, "bmp_canvas"), Bitmap)
    End Function

    ''' <summary>Raises control's own mouse event (Down, Move, Up) with the pointer at (x, y) over it.</summary>
    Public Sub Mouse(ByVal control As Control, ByVal name As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        Cursor.Position = control.PointToScreen(New Point(x, y))
        Raise(control, "OnMouse" & name, New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    Public Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>Presses button on pbDraw at the first point, moves through the rest and releases at the last.</summary>
    Public Sub Drag(ByVal form As Form1, ByVal button As MouseButtons, ByVal ParamArray points() As Point)
        Mouse(form.pbDraw, "Down", button, points(0).X, points(0).Y)
        For Each p As Point In points.Skip(1)
            Mouse(form.pbDraw, "Move", button, p.X, p.Y)
        Next
        Dim last As Point = points(points.Length - 1)
        Mouse(form.pbDraw, "Up", button, last.X, last.Y)
    End Sub

    ''' <summary>A left or right press and release of a palette button's picture box.</summary>
    Public Sub Click(ByVal box As Control, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Mouse(box, "Down", button, 5, 5)
        Mouse(box, "Up", button, 5, 5)
    End Sub

    ''' <summary>Clicks the button of dialog whose text is text (ignoring the access-key &amp;).</summary>
    Public Sub Press(ByVal dialog As Control, ByVal text As String)
        For Each c As Control In dialog.Controls
            If TypeOf c Is System.Windows.Forms.Button AndAlso c.Text.Replace("&", "") = text Then
                DirectCast(c, System.Windows.Forms.Button).PerformClick()
                Return
            End If
            Press(c, text)
        Next
    End Sub

    ''' <summary>Bounding box of the pixels in area of bmp that are not white; Empty when there are none.</summary>
    Public Function Ink(ByVal bmp As Bitmap, ByVal area As Rectangle) As Rectangle
        Dim found As Rectangle = Rectangle.Empty
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If bmp.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then
                    found = If(found.IsEmpty, New Rectangle(x, y, 1, 1), Rectangle.Union(found, New Rectangle(x, y, 1, 1)))
                End If
            Next
        Next
        Return found
    End Function

    ''' <summary>The main window outside the demo, as a test of a tool the demo refuses sets it.</summary>
    Public Function OpenFull() As Form1
        Dim form As Form1 = Open()
        form.isDemo = False
        For Each item As ToolStripMenuItem In {form.mnuFileOpen, form.mnuEditCut, form.mnuEditCopy, form.mnuEditPaste,
                                               form.mnuEditDelete, form.mnuEditSelectAll, form.mnuOptionsSelectionTransparency}
            item.Enabled = True
        Next
        Return form
    End Function

    ''' <summary>Answers a Save As or Open dialog as a user does: file type, file name, then its button.</summary>
    Public Sub FileDialog(ByVal dialog As Form, ByVal type As Integer, ByVal file As String, ByVal button As String)
        Dim boxes As List(Of ComboBox) = dialog.Controls.OfType(Of ComboBox)().ToList()
        boxes(0).SelectedIndex = type
        boxes(1).Text = file
        Press(dialog, button)
    End Sub

    ''' <summary>File > New through the New Project dialog: the typed size, or the default size when width is Nothing.</summary>
    Public Sub NewCanvas(ByVal form As Form1, ByVal width As String, ByVal height As String)
        Answers.Enqueue(Sub(d)
                            Dim np As NewProject = DirectCast(d, NewProject)
                            np.chkDefault.Checked = (width Is Nothing)
                            If width IsNot Nothing Then
                                np.txtWidth.Text = width
                                Raise(np.txtWidth, "OnLostFocus", EventArgs.Empty)
                                np.txtHeight.Text = height
                                Raise(np.txtHeight, "OnLostFocus", EventArgs.Empty)
                            End If
                            np.btnOK.PerformClick()
                        End Sub)
        form.mnuFileNew.PerformClick()
    End Sub

    ''' <summary>Picks a base colour cell of a colour dialog, presses OK and returns the colour.</summary>
    Public Function PickColour(ByVal dialog As Form) As Color
        Dim cell As Control = dialog.Controls.OfType(Of Control)().First(Function(c) c.GetType().Name = "BaseColorControl").Controls(20)
        Raise(cell, "OnClick", EventArgs.Empty)
        Press(dialog, "OK")
        Return CType(Field(cell, "internalcolor"), Color)
    End Function

    Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        answered.RemoveAll(Function(d) Not d.Visible)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If dialog.Modal AndAlso dialog.Visible AndAlso Not answered.Contains(dialog) Then
                answered.Add(dialog)
                Dim body As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dialogs.Add(dialog.Text & ": " & If(body Is Nothing, "", CStr(body.GetValue(dialog))))
                ' Answered from the message loop, not inside Tick, so that a dialog the answer opens is
                ' answered in turn.
                Dim answer As Action(Of Form) = If(Answers.Count > 0, Answers.Dequeue(), Sub(d) d.DialogResult = DialogResult.Cancel)
                host.BeginInvoke(answer, dialog)
            End If
        Next
    End Sub
End Module
