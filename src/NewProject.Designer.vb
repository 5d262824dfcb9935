<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewProject
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pbNewColor = New System.Windows.Forms.PictureBox()
        Me.lblBackgroundColor = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        CType(Me.pbNewColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtWidth
        '
        Me.txtWidth.Enabled = False
        Me.txtWidth.Location = New System.Drawing.Point(56, 21)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(50, 20)
        Me.txtWidth.TabIndex = 0
        Me.txtWidth.Text = "512"
        '
        'txtHeight
        '
        Me.txtHeight.Enabled = False
        Me.txtHeight.Location = New System.Drawing.Point(56, 47)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(50, 20)
        Me.txtHeight.TabIndex = 1
        Me.txtHeight.Text = "512"
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.Checked = True
        Me.chkDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDefault.Location = New System.Drawing.Point(12, 78)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(105, 17)
        Me.chkDefault.TabIndex = 2
        Me.chkDefault.Text = "Use Default Size"
        Me.chkDefault.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(76, 105)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pbNewColor
        '
        Me.pbNewColor.BackColor = System.Drawing.Color.White
        Me.pbNewColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbNewColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbNewColor.Location = New System.Drawing.Point(144, 21)
        Me.pbNewColor.Name = "pbNewColor"
        Me.pbNewColor.Size = New System.Drawing.Size(46, 46)
        Me.pbNewColor.TabIndex = 4
        Me.pbNewColor.TabStop = False
        '
        'lblBackgroundColor
        '
        Me.lblBackgroundColor.Location = New System.Drawing.Point(123, 79)
        Me.lblBackgroundColor.Name = "lblBackgroundColor"
        Me.lblBackgroundColor.Size = New System.Drawing.Size(100, 23)
        Me.lblBackgroundColor.TabIndex = 5
        Me.lblBackgroundColor.Text = "Background Color"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Enabled = False
        Me.lblWidth.Location = New System.Drawing.Point(12, 24)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(38, 13)
        Me.lblWidth.TabIndex = 6
        Me.lblWidth.Text = "Width:"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Enabled = False
        Me.lblHeight.Location = New System.Drawing.Point(12, 50)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(41, 13)
        Me.lblHeight.TabIndex = 7
        Me.lblHeight.Text = "Height:"
        '
        'NewProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(226, 139)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.lblBackgroundColor)
        Me.Controls.Add(Me.pbNewColor)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.txtHeight)
        Me.Controls.Add(Me.txtWidth)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewProject"
        Me.Text = "New Project"
        CType(Me.pbNewColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pbNewColor As System.Windows.Forms.PictureBox
    Friend WithEvents lblBackgroundColor As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
End Class
