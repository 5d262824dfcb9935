''' <summary>
''' A dialog that collects the background colour and canvas size for a new project and writes them
''' straight into shared fields on Form1 (new_backcolor, new_size) as the user edits. The OK button
''' only closes the form. Each size box is clamped to the range 512 to Form1.max_size when it loses
''' focus. The default checkbox locks both boxes at 512 by 512.
''' </summary>
Public Class NewProject

    Private Sub NewProject_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Private Sub Event_btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    Private Sub Event_pbNewColor_Click(sender As Object, e As EventArgs) Handles pbNewColor.Click
        Dim ColorSet As New ColorDialog()

        ' Form1 and the preview box change only when the user picks OK; cancelling leaves both as
        ' they were.
        If ColorSet.ShowDialog = DialogResult.OK Then
            Form1.new_backcolor = ColorSet.Color
            pbNewColor.BackColor = ColorSet.Color
        End If
    End Sub

    Private Sub chkDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefault.CheckedChanged
        ' Unchecking only re-enables the boxes, so new_size keeps 512 by 512 until a box loses
        ' focus.
        lblWidth.Enabled = Not chkDefault.Checked
        txtWidth.Enabled = Not chkDefault.Checked
        lblHeight.Enabled = Not chkDefault.Checked
        txtHeight.Enabled = Not chkDefault.Checked
        If chkDefault.Checked Then
            txtWidth.Text = "512"
            txtHeight.Text = "512"

            Form1.new_size.X = 512
            Form1.new_size.Y = 512
        End If
    End Sub

    Private Sub txtWidth_LostFocus(sender As Object, e As EventArgs) Handles txtWidth.LostFocus

        ' Worked values: "abc" fails to parse and becomes 512, "300" is raised to 512, and
        ' anything above max_size.X drops to that limit.
        Dim parsed_num As Integer = 512
        If ConvertStringToNumber(parsed_num, txtWidth.Text) Then
            txtWidth.Text = "512"
            parsed_num = 512
        End If

        If parsed_num < 512 Then
            txtWidth.Text = "512"
            parsed_num = 512
        End If

        If parsed_num > Form1.max_size.X Then
            parsed_num = Form1.max_size.X
            txtWidth.Text = Form1.max_size.X
        End If

        Form1.new_size.X = parsed_num
    End Sub

    Private Sub txtHeight_LostFocus(sender As Object, e As EventArgs) Handles txtHeight.LostFocus

        Dim parsed_num As Integer = 512
        ' The same clamping as for the width applies, but against max_size.Y.
        If ConvertStringToNumber(parsed_num, txtHeight.Text) Then
            txtHeight.Text = "512"
            parsed_num = 512
        End If

        If parsed_num < 512 Then
            txtHeight.Text = "512"
            parsed_num = 512
        End If

        If parsed_num > Form1.max_size.Y Then
            parsed_num = Form1.max_size.Y
            txtHeight.Text = Form1.max_size.Y
        End If

        Form1.new_size.Y = parsed_num
    End Sub

    Private Function ConvertStringToNumber(ByRef num As Integer, ByVal str As String)

        ' The sense is inverted: it returns True when parsing fails, and on success num holds the
        ' parsed value.
        If Integer.TryParse(str, num) = False Then
            Return True
        End If

        Return False

    End Function
End Class
