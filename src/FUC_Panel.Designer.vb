<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FUC_Panel
    Inherits MelsaNia.TaskPanelBase

    Private Sub InitializeComponent()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMaintTimer = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUserTagName = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 69)
        Me.DescriptionTextBox.Text = "Sets/Reads General Device Settings" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: Setting LCD Back Light Level to lowe" & _
    "r number may improve LCD LED Back Light long term endurance. User Tag Name is sav" & _
    "ed in the internal EEPROM." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtUserTagName)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Text = "General Settings"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.NumericUpDown1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtUserTagName, 0)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnReset)
        Me.GroupBox5.Controls.Add(Me.btnRead)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.lblMaintTimer)
        Me.GroupBox5.Location = New System.Drawing.Point(225, 28)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(155, 92)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Maintenance Timer"
        '
        'btnReset
        '
        Me.btnReset.AutoSize = True
        Me.btnReset.Location = New System.Drawing.Point(85, 52)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(61, 21)
        Me.btnReset.TabIndex = 14
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnRead
        '
        Me.btnRead.AutoSize = True
        Me.btnRead.Location = New System.Drawing.Point(6, 52)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(61, 21)
        Me.btnRead.TabIndex = 13
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(114, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Hours"
        '
        'lblMaintTimer
        '
        Me.lblMaintTimer.BackColor = System.Drawing.Color.White
        Me.lblMaintTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMaintTimer.Location = New System.Drawing.Point(18, 25)
        Me.lblMaintTimer.Name = "lblMaintTimer"
        Me.lblMaintTimer.Size = New System.Drawing.Size(90, 17)
        Me.lblMaintTimer.TabIndex = 11
        Me.lblMaintTimer.Text = "0.0"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(225, 146)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(54, 20)
        Me.NumericUpDown1.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "LCD BackLight Level:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 193)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "User Defined Tag Name:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(294, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "%"
        '
        'txtUserTagName
        '
        Me.txtUserTagName.BackColor = System.Drawing.Color.White
        Me.txtUserTagName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUserTagName.Location = New System.Drawing.Point(225, 190)
        Me.txtUserTagName.MaxLength = 19
        Me.txtUserTagName.Name = "txtUserTagName"
        Me.txtUserTagName.Size = New System.Drawing.Size(155, 20)
        Me.txtUserTagName.TabIndex = 16
        '
        'FUC_Panel
        '
        Me.Name = "FUC_Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMaintTimer As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserTagName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown

End Class
