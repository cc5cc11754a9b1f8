<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SEL_Panel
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
        Me.lblSEL_CI = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.lblSEL_RC = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblEventCode = New System.Windows.Forms.Label()
        Me.lblEventDesc = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Reads the event log: current index and record count, one record (date, time, " & _
            "event code and description). Sets/Reads the log loop mode."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.lblEventDesc)
        Me.GroupBox2.Controls.Add(Me.lblEventCode)
        Me.GroupBox2.Controls.Add(Me.lblTime)
        Me.GroupBox2.Controls.Add(Me.lblDate)
        Me.GroupBox2.Controls.Add(Me.lblSEL_RC)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.lblSEL_CI)
        Me.GroupBox2.Text = "Event Log"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'lblSEL_CI
        '
        Me.lblSEL_CI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSEL_CI.Location = New System.Drawing.Point(20, 30)
        Me.lblSEL_CI.Name = "lblSEL_CI"
        Me.lblSEL_CI.Size = New System.Drawing.Size(80, 20)
        Me.lblSEL_CI.TabIndex = 0
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(120, 30)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown1.TabIndex = 1
        '
        'lblSEL_RC
        '
        Me.lblSEL_RC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSEL_RC.Location = New System.Drawing.Point(220, 30)
        Me.lblSEL_RC.Name = "lblSEL_RC"
        Me.lblSEL_RC.Size = New System.Drawing.Size(80, 20)
        Me.lblSEL_RC.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDate.Location = New System.Drawing.Point(20, 70)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(100, 20)
        Me.lblDate.TabIndex = 3
        '
        'lblTime
        '
        Me.lblTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTime.Location = New System.Drawing.Point(130, 70)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(100, 20)
        Me.lblTime.TabIndex = 4
        '
        'lblEventCode
        '
        Me.lblEventCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEventCode.Location = New System.Drawing.Point(240, 70)
        Me.lblEventCode.Name = "lblEventCode"
        Me.lblEventCode.Size = New System.Drawing.Size(60, 20)
        Me.lblEventCode.TabIndex = 5
        '
        'lblEventDesc
        '
        Me.lblEventDesc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEventDesc.Location = New System.Drawing.Point(20, 100)
        Me.lblEventDesc.Name = "lblEventDesc"
        Me.lblEventDesc.Size = New System.Drawing.Size(360, 20)
        Me.lblEventDesc.TabIndex = 6
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(20, 140)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton1.TabIndex = 7
        Me.RadioButton1.Text = "Loop Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(160, 140)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton2.TabIndex = 8
        Me.RadioButton2.Text = "Loop Disabled"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'SEL_Panel
        '
        Me.Name = "SEL_Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblSEL_CI As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSEL_RC As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblEventCode As System.Windows.Forms.Label
    Friend WithEvents lblEventDesc As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton

End Class
