<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PresAlarmPanel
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
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtAlarmLPL = New System.Windows.Forms.TextBox()
        Me.txtAlarmHPL = New System.Windows.Forms.TextBox()
        Me.lblPAlarmStatus = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the pressure alarm: mode, low and high pressure limits. Shows the " & _
            "alarm status (N, L, H or D)."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPAlarmStatus)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHPL)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLPL)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Text = "Pressure Alarm"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(20, 30)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Alarm Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'txtAlarmLPL
        '
        Me.txtAlarmLPL.Location = New System.Drawing.Point(20, 70)
        Me.txtAlarmLPL.Name = "txtAlarmLPL"
        Me.txtAlarmLPL.Size = New System.Drawing.Size(100, 20)
        Me.txtAlarmLPL.TabIndex = 1
        '
        'txtAlarmHPL
        '
        Me.txtAlarmHPL.Location = New System.Drawing.Point(20, 105)
        Me.txtAlarmHPL.Name = "txtAlarmHPL"
        Me.txtAlarmHPL.Size = New System.Drawing.Size(100, 20)
        Me.txtAlarmHPL.TabIndex = 2
        '
        'lblPAlarmStatus
        '
        Me.lblPAlarmStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPAlarmStatus.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPAlarmStatus.Location = New System.Drawing.Point(20, 145)
        Me.lblPAlarmStatus.Name = "lblPAlarmStatus"
        Me.lblPAlarmStatus.Size = New System.Drawing.Size(100, 20)
        Me.lblPAlarmStatus.TabIndex = 3
        '
        'PresAlarmPanel
        '
        Me.Name = "PresAlarmPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtAlarmLPL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHPL As System.Windows.Forms.TextBox
    Friend WithEvents lblPAlarmStatus As System.Windows.Forms.Label

End Class
