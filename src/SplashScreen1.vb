Partial Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' Runs when the form loads, before it is first shown, so the title label is filled in before
    ''' the splash appears.
    ''' </summary>
    Private Sub SplashScreen1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Set up the dialog text at runtime according to the application's assembly information.  

        '...Assembly Title.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
            ' Each appended part is preceded by a carriage return, so the title is followed by
            ' "for" and then "Windows".
            ApplicationTitle.Text &= vbCr & "for"
            ApplicationTitle.Text &= vbCr & "Windows"
        Else
            ' With an empty assembly title, the assembly name minus any extension is used instead,
            ' with the same two suffixes.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
            ApplicationTitle.Text &= vbCr & "for"
            ApplicationTitle.Text &= vbCr & "Windows"
        End If


    End Sub

    Private Sub MainLayoutPanel_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MainLayoutPanel.Paint

    End Sub
End Class
