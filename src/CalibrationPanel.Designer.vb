<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalibrationPanel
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
        Me.txtHFcutOff = New System.Windows.Forms.TextBox()
        Me.txtFSrange = New System.Windows.Forms.TextBox()
        Me.numPUDelay = New System.Windows.Forms.NumericUpDown()
        Me.txtLowFlowCO = New System.Windows.Forms.TextBox()
        Me.lblCalTimer = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numPUDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the calibration settings: high frequency cut-off, full scale range, " & _
            "power-up delay and low flow cut-off. Shows the calibration timer."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblCalTimer)
        Me.GroupBox2.Controls.Add(Me.txtLowFlowCO)
        Me.GroupBox2.Controls.Add(Me.numPUDelay)
        Me.GroupBox2.Controls.Add(Me.txtFSrange)
        Me.GroupBox2.Controls.Add(Me.txtHFcutOff)
        Me.GroupBox2.Text = "Calibration"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'txtHFcutOff
        '
        Me.txtHFcutOff.Location = New System.Drawing.Point(20, 30)
        Me.txtHFcutOff.Name = "txtHFcutOff"
        Me.txtHFcutOff.Size = New System.Drawing.Size(100, 20)
        Me.txtHFcutOff.TabIndex = 0
        '
        'txtFSrange
        '
        Me.txtFSrange.Location = New System.Drawing.Point(20, 65)
        Me.txtFSrange.Name = "txtFSrange"
        Me.txtFSrange.Size = New System.Drawing.Size(100, 20)
        Me.txtFSrange.TabIndex = 1
        '
        'numPUDelay
        '
        Me.numPUDelay.Location = New System.Drawing.Point(20, 100)
        Me.numPUDelay.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numPUDelay.Name = "numPUDelay"
        Me.numPUDelay.Size = New System.Drawing.Size(60, 20)
        Me.numPUDelay.TabIndex = 2
        '
        'txtLowFlowCO
        '
        Me.txtLowFlowCO.Location = New System.Drawing.Point(20, 135)
        Me.txtLowFlowCO.Name = "txtLowFlowCO"
        Me.txtLowFlowCO.Size = New System.Drawing.Size(100, 20)
        Me.txtLowFlowCO.TabIndex = 3
        '
        'lblCalTimer
        '
        Me.lblCalTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCalTimer.Location = New System.Drawing.Point(20, 175)
        Me.lblCalTimer.Name = "lblCalTimer"
        Me.lblCalTimer.Size = New System.Drawing.Size(100, 20)
        Me.lblCalTimer.TabIndex = 4
        Me.lblCalTimer.Text = "0.0"
        '
        'CalibrationPanel
        '
        Me.Name = "CalibrationPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numPUDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtHFcutOff As System.Windows.Forms.TextBox
    Friend WithEvents txtFSrange As System.Windows.Forms.TextBox
    Friend WithEvents numPUDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtLowFlowCO As System.Windows.Forms.TextBox
    Friend WithEvents lblCalTimer As System.Windows.Forms.Label

End Class
