''' <summary>
''' Checks the demo and key handling at start-up and in the Help menu. Each test writes a key file,
''' or none, through Ui.Open, then checks the dialogs recorded, the window's demo flags and the key
''' file left on disk. Where no key file exists the key prompt opens while the window starts, so its
''' handler is queued before Open.
''' </summary>
Public Class LicenseTests
    Private Shared Function KeyFile() As String
        ' Open makes its new folder current, so this is the key file it wrote for the window under
        ' test.
        Return IO.Path.Combine(IO.Directory.GetCurrentDirectory(), "SympleArt.win")
    End Function

    <Fact>
    Public Sub DemoDrawsOnlyWithThePencilAndDisablesWhatItRefuses()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   ' Picking the brush in the demo shows one dialog with a caption and no text;
                   ' after it the drag leaves the 512 by 512 area all white.
                   Ui.Click(form.pbToolBrush)
                   Ui.Drag(form, MouseButtons.Left, New Point(100, 100), New Point(140, 100))
                   Assert.Equal({"SympleArt: Demo"}, Ui.Dialogs)
                   Assert.True(Ui.Ink(Ui.Canvas(form), New Rectangle(0, 0, 512, 512)).IsEmpty)
                   For Each item As ToolStripMenuItem In {form.mnuFileOpen, form.mnuEditCut, form.mnuEditCopy, form.mnuEditPaste,
                                                          form.mnuEditDelete, form.mnuEditSelectAll, form.mnuOptionsSelectionTransparency}
                       Assert.False(item.Enabled, item.Text)
                   Next
               End Sub)
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("ABC")>
    <InlineData("ABCDE-FGHIJ-KLMNP-QRSTU-VWXYZ-1234")>
    <InlineData("ABCD-EFGH-JKLM-NPQR-STUV-WXYZ1")>
    Public Sub WrongKeyFileLeavesTheDemoAndSavesNothing(ByVal key As String)
        Ui.Run(Sub()
                   ' A key file exists, so no prompt appears at start for any of these keys; its
                   ' content stays unchanged and the window remains in the demo.
                   Dim form As Form1 = Ui.Open(key)
                   Assert.Empty(Ui.Dialogs)
                   Assert.True(form.isDemo)
                   Assert.True(form.SympleArt_Demo)
                   Assert.Equal(key, IO.File.ReadAllText(KeyFile()))
               End Sub)
    End Sub

    <Theory>
    <InlineData(Nothing)>
    <InlineData("ABCDE-FGHIJ-KLMNP-QRSTU-VWXYZ-1234")>
    Public Sub WrongKeyAtThePromptLeavesTheDemoAndSavesNothing(ByVal typed As String)
        Ui.Run(Sub()
                   ' With no key file the prompt opens during start-up. Cancel or a wrong key
                   ' keeps the demo and writes no file, and the typed text, or an empty string on
                   ' Cancel, is kept as the user key.
                   Ui.Answers.Enqueue(Sub(d)
                                          If typed Is Nothing Then
                                              Ui.Press(d, "Cancel")
                                          Else
                                              d.Controls.OfType(Of TextBox)().Single().Text = typed
                                              Ui.Press(d, "OK")
                                          End If
                                      End Sub)
                   Dim form As Form1 = Ui.Open(Nothing)
                   Assert.Single(Ui.Dialogs)
                   Assert.True(form.isDemo)
                   Assert.False(IO.File.Exists(KeyFile()))
                   Assert.Equal(If(typed, ""), form.SympleArt_UserKey)
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpMenuShowsLicenseRegisterAboutAndTheMissingUsersGuide()
        Ui.Run(Sub()
                   ' Each click shows one dialog, cancelled for lack of a handler, and Ui.Dialogs
                   ' keeps them in click order; clearing the demo flag switches the last two texts
                   ' to the full version.
                   Dim form As Form1 = Ui.Open("WRONG-KEY")
                   form.mnuHelpLicense.PerformClick()
                   form.mnuHelpRegister.PerformClick()
                   form.mnuHelpAbout.PerformClick()
                   form.mnuHelpUsersGuide.PerformClick()
                   form.SympleArt_Demo = False
                   form.mnuHelpLicense.PerformClick()
                   form.mnuHelpAbout.PerformClick()
                   Assert.Contains("DEMONSTRATION VERSION", Ui.Dialogs(0))
                   Assert.Contains("PRODUCT KEY:  WRONG-KEY", Ui.Dialogs(1))
                   Assert.StartsWith("ABOUT --- Symple Art v1.0 DEMO:", Ui.Dialogs(2))
                   Assert.EndsWith("Unable to find the User's Guide", Ui.Dialogs(3))
                   Assert.Contains("SINGLE USER LICENSE AGREEMENT", Ui.Dialogs(4))
                   Assert.StartsWith("ABOUT --- Symple Art v1.0 :", Ui.Dialogs(5))
                   Assert.Contains("BMP, JPG, GIF, TIF and PNG formats.", Ui.Dialogs(5))
               End Sub)
    End Sub
End Class
