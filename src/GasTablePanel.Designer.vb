<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GasTablePanel
    Inherits TaskPanelBase

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblLTU = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDateCalibrationDue = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtKalfactor = New System.Windows.Forms.TextBox()
        Me.txtFluidSTDdensity = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLowFlowCutOff = New System.Windows.Forms.TextBox()
        Me.txtOperatingFluidName = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = "Sets / reads device calibration parameters. NOTE:  If Calibration Factor paramete" & _
    "r is change it is required device power cycle for changes to take effect.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtOperatingFluidName)
        Me.GroupBox2.Controls.Add(Me.txtLowFlowCutOff)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtFluidSTDdensity)
        Me.GroupBox2.Controls.Add(Me.txtKalfactor)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblDateCalibrationDue)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblLTU)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDateCalibrationDue, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtKalfactor, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtFluidSTDdensity, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtLowFlowCutOff, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtOperatingFluidName, 0)
        '
        'lblLTU
        '
        Me.lblLTU.AutoSize = True
        Me.lblLTU.Location = New System.Drawing.Point(272, 181)
        Me.lblLTU.Name = "lblLTU"
        Me.lblLTU.Size = New System.Drawing.Size(57, 13)
        Me.lblLTU.TabIndex = 24
        Me.lblLTU.Text = "Gram/cm3"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 181)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Operating Fluid STD Density:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Meter K-Factor:"
        '
        'lblDateCalibrationDue
        '
        Me.lblDateCalibrationDue.AutoSize = True
        Me.lblDateCalibrationDue.Location = New System.Drawing.Point(272, 118)
        Me.lblDateCalibrationDue.Name = "lblDateCalibrationDue"
        Me.lblDateCalibrationDue.Size = New System.Drawing.Size(77, 13)
        Me.lblDateCalibrationDue.TabIndex = 32
        Me.lblDateCalibrationDue.Text = "Pulses / Galon"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Operating Fluid Name:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(101, 78)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Flow Linearizer"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(8, 50)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton2.TabIndex = 39
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Disabled"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton1.TabIndex = 38
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'txtKalfactor
        '
        Me.txtKalfactor.BackColor = System.Drawing.Color.White
        Me.txtKalfactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKalfactor.Location = New System.Drawing.Point(176, 115)
        Me.txtKalfactor.Name = "txtKalfactor"
        Me.txtKalfactor.Size = New System.Drawing.Size(79, 20)
        Me.txtKalfactor.TabIndex = 37
        '
        'txtFluidSTDdensity
        '
        Me.txtFluidSTDdensity.BackColor = System.Drawing.Color.White
        Me.txtFluidSTDdensity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFluidSTDdensity.Location = New System.Drawing.Point(176, 179)
        Me.txtFluidSTDdensity.Name = "txtFluidSTDdensity"
        Me.txtFluidSTDdensity.Size = New System.Drawing.Size(79, 20)
        Me.txtFluidSTDdensity.TabIndex = 38
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Low Flow Cut Off:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(272, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "% F.S."
        '
        'txtLowFlowCutOff
        '
        Me.txtLowFlowCutOff.BackColor = System.Drawing.Color.White
        Me.txtLowFlowCutOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLowFlowCutOff.Location = New System.Drawing.Point(176, 147)
        Me.txtLowFlowCutOff.Name = "txtLowFlowCutOff"
        Me.txtLowFlowCutOff.Size = New System.Drawing.Size(79, 20)
        Me.txtLowFlowCutOff.TabIndex = 41
        '
        'txtOperatingFluidName
        '
        Me.txtOperatingFluidName.BackColor = System.Drawing.Color.White
        Me.txtOperatingFluidName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOperatingFluidName.Location = New System.Drawing.Point(176, 213)
        Me.txtOperatingFluidName.MaxLength = 19
        Me.txtOperatingFluidName.Name = "txtOperatingFluidName"
        Me.txtOperatingFluidName.Size = New System.Drawing.Size(133, 20)
        Me.txtOperatingFluidName.TabIndex = 42
        Me.txtOperatingFluidName.Text = "Water"
        '
        'GasTablePanel
        '
        Me.Name = "GasTablePanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblLTU As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDateCalibrationDue As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFluidSTDdensity As System.Windows.Forms.TextBox
    Friend WithEvents txtKalfactor As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtLowFlowCutOff As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOperatingFluidName As System.Windows.Forms.TextBox
End Class
