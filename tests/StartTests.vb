''' <summary>
''' Checks the start state with a wrong key file: no dialog, both demo flags set, File &gt; Open
''' off, pencil and QUAD mode chosen, and a 512 by 512 drawing box.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub WrongKeyFileStartsInDemoWithPencilAndQuad()
        Ui.Run(Sub()
                   Dim form As Form1 = Ui.Open()
                   Assert.Empty(Ui.Dialogs)
                   Assert.True(form.isDemo)
                   Assert.True(form.SympleArt_Demo)
                   Assert.False(form.mnuFileOpen.Enabled)
                   Assert.Equal(GlobalClass.TOOL.PENCIL, Ui.Field(form, "currentTool"))
                   Assert.Equal(GlobalClass.MMODE.QUAD, Ui.Field(form, "currentMode"))
                   Assert.Equal(New Size(512, 512), form.pbDraw.Size)
               End Sub)
    End Sub
End Class
