<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PulseOutput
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
        Me.txtStartFlow = New System.Windows.Forms.TextBox()
        Me.txtAlarmHFL = New System.Windows.Forms.TextBox()
        Me.lblHFU = New System.Windows.Forms.Label()
        Me.txtAlarmLFL = New System.Windows.Forms.TextBox()
        Me.lblPoutQueue = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the pulse output: mode, start flow, units per pulse and pulse active " & _
            "time. Shows the pulse queue."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPoutQueue)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLFL)
        Me.GroupBox2.Controls.Add(Me.lblHFU)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHFL)
        Me.GroupBox2.Controls.Add(Me.txtStartFlow)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Text = "Pulse Output"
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
        Me.RadioButton1.Text = "Pulse Output Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'txtStartFlow
        '
        Me.txtStartFlow.Location = New System.Drawing.Point(20, 65)
        Me.txtStartFlow.Name = "txtStartFlow"
        Me.txtStartFlow.Size = New System.Drawing.Size(100, 20)
        Me.txtStartFlow.TabIndex = 1
        '
        'txtAlarmHFL
        '
        Me.txtAlarmHFL.Location = New System.Drawing.Point(20, 100)
        Me.txtAlarmHFL.Name = "txtAlarmHFL"
        Me.txtAlarmHFL.Size = New System.Drawing.Size(100, 20)
        Me.txtAlarmHFL.TabIndex = 2
        '
        'lblHFU
        '
        Me.lblHFU.AutoSize = True
        Me.lblHFU.Location = New System.Drawing.Point(130, 103)
        Me.lblHFU.Name = "lblHFU"
        Me.lblHFU.Size = New System.Drawing.Size(0, 13)
        Me.lblHFU.TabIndex = 3
        '
        'txtAlarmLFL
        '
        Me.txtAlarmLFL.Location = New System.Drawing.Point(20, 135)
        Me.txtAlarmLFL.Name = "txtAlarmLFL"
        Me.txtAlarmLFL.Size = New System.Drawing.Size(100, 20)
        Me.txtAlarmLFL.TabIndex = 4
        '
        'lblPoutQueue
        '
        Me.lblPoutQueue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPoutQueue.Location = New System.Drawing.Point(20, 175)
        Me.lblPoutQueue.Name = "lblPoutQueue"
        Me.lblPoutQueue.Size = New System.Drawing.Size(100, 20)
        Me.lblPoutQueue.TabIndex = 5
        '
        'PulseOutput
        '
        Me.Name = "PulseOutput"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtStartFlow As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHFL As System.Windows.Forms.TextBox
    Friend WithEvents lblHFU As System.Windows.Forms.Label
    Friend WithEvents txtAlarmLFL As System.Windows.Forms.TextBox
    Friend WithEvents lblPoutQueue As System.Windows.Forms.Label

End Class
