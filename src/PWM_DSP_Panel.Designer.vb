<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PWM_DSP_Panel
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
        Me.numNRF_SN = New System.Windows.Forms.NumericUpDown()
        Me.numNRF_TL = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numNRF_SN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNRF_TL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the PWM DSP noise rejection filter: time limit (1-99) and number of " & _
            "samples (1-32)."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.numNRF_TL)
        Me.GroupBox2.Controls.Add(Me.numNRF_SN)
        Me.GroupBox2.Text = "PWM DSP"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'numNRF_SN
        '
        Me.numNRF_SN.Location = New System.Drawing.Point(20, 65)
        Me.numNRF_SN.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.numNRF_SN.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNRF_SN.Name = "numNRF_SN"
        Me.numNRF_SN.Size = New System.Drawing.Size(60, 20)
        Me.numNRF_SN.TabIndex = 1
        Me.numNRF_SN.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numNRF_TL
        '
        Me.numNRF_TL.Location = New System.Drawing.Point(20, 30)
        Me.numNRF_TL.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numNRF_TL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNRF_TL.Name = "numNRF_TL"
        Me.numNRF_TL.Size = New System.Drawing.Size(60, 20)
        Me.numNRF_TL.TabIndex = 0
        Me.numNRF_TL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PWM_DSP_Panel
        '
        Me.Name = "PWM_DSP_Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numNRF_SN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNRF_TL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents numNRF_SN As System.Windows.Forms.NumericUpDown
    Friend WithEvents numNRF_TL As System.Windows.Forms.NumericUpDown

End Class
