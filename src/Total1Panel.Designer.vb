<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Total1Panel
    Inherits MelsaNia.TaskPanelBase

    'UserControl overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblToalReading = New System.Windows.Forms.Label()
        Me.lblTVEU = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAlarmHFL = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAlarmLFL = New System.Windows.Forms.TextBox()
        Me.lblLFU = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the Main Totalizer: mode, the flow [%F.S.] above which it totalizes a" & _
            "nd the volume limit. Shows the totalizer reading, which can be reset to zero."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHFL)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLFL)
        Me.GroupBox2.Controls.Add(Me.lblLFU)
        Me.GroupBox2.Text = "Main Totalizer"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Location = New System.Drawing.Point(19, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(171, 75)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totalizer Mode"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(15, 22)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(15, 45)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Disabled"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblToalReading)
        Me.GroupBox4.Controls.Add(Me.lblTVEU)
        Me.GroupBox4.Controls.Add(Me.btnReset)
        Me.GroupBox4.Location = New System.Drawing.Point(210, 19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(170, 75)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Totalizer Reading"
        '
        'lblToalReading
        '
        Me.lblToalReading.BackColor = System.Drawing.Color.White
        Me.lblToalReading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblToalReading.Location = New System.Drawing.Point(15, 20)
        Me.lblToalReading.Name = "lblToalReading"
        Me.lblToalReading.Size = New System.Drawing.Size(95, 20)
        Me.lblToalReading.TabIndex = 0
        Me.lblToalReading.Text = "0.0"
        Me.lblToalReading.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTVEU
        '
        Me.lblTVEU.AutoSize = True
        Me.lblTVEU.Location = New System.Drawing.Point(115, 24)
        Me.lblTVEU.Name = "lblTVEU"
        Me.lblTVEU.Size = New System.Drawing.Size(0, 13)
        Me.lblTVEU.TabIndex = 1
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(15, 46)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(95, 22)
        Me.btnReset.TabIndex = 2
        Me.btnReset.Text = "Reset to Zero"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Start Totalizing at Flow:"
        '
        'txtAlarmHFL
        '
        Me.txtAlarmHFL.Location = New System.Drawing.Point(210, 112)
        Me.txtAlarmHFL.Name = "txtAlarmHFL"
        Me.txtAlarmHFL.Size = New System.Drawing.Size(80, 20)
        Me.txtAlarmHFL.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(300, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "%FS"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Volume Limit:"
        '
        'txtAlarmLFL
        '
        Me.txtAlarmLFL.Location = New System.Drawing.Point(210, 142)
        Me.txtAlarmLFL.Name = "txtAlarmLFL"
        Me.txtAlarmLFL.Size = New System.Drawing.Size(80, 20)
        Me.txtAlarmLFL.TabIndex = 7
        '
        'lblLFU
        '
        Me.lblLFU.AutoSize = True
        Me.lblLFU.Location = New System.Drawing.Point(300, 145)
        Me.lblLFU.Name = "lblLFU"
        Me.lblLFU.Size = New System.Drawing.Size(0, 13)
        Me.lblLFU.TabIndex = 8
        '
        'Total1Panel
        '
        Me.Name = "Total1Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblToalReading As System.Windows.Forms.Label
    Friend WithEvents lblTVEU As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAlarmHFL As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAlarmLFL As System.Windows.Forms.TextBox
    Friend WithEvents lblLFU As System.Windows.Forms.Label

End Class
