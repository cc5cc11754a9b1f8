Partial Class FindDirectoriesPanel
    Inherits TaskPanelBase

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Public WithEvents cmbVolUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbTimeBase As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUDUfactor As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUDKfactor As System.Windows.Forms.TextBox
    Friend WithEvents numNRFtimeInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents chbUseDensity As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents numNRFnumOfSamples As System.Windows.Forms.NumericUpDown

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbVolUnits = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbTimeBase = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chbUseDensity = New System.Windows.Forms.CheckBox()
        Me.txtUDUfactor = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.numNRFnumOfSamples = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtUDKfactor = New System.Windows.Forms.TextBox()
        Me.numNRFtimeInterval = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.numNRFnumOfSamples, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.numNRFtimeInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 19)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(384, 58)
        Me.DescriptionTextBox.Text = "Select desired measuring units and Flow Measurment Mode. The Noise Reduction Filt" & _
            "er [NRF] parameters only applicable to the ""Pulse Width"" measurement mode. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbVolUnits)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbVolUnits, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(198, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Measuring Units:"
        '
        'cmbVolUnits
        '
        Me.cmbVolUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolUnits.FormattingEnabled = True
        Me.cmbVolUnits.Location = New System.Drawing.Point(300, 25)
        Me.cmbVolUnits.Name = "cmbVolUnits"
        Me.cmbVolUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbVolUnits.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "K-Factor:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(156, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Pulse Measure Interval:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(223, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Time Base:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(133, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "litr"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "NRF Time Interval:"
        '
        'cmbTimeBase
        '
        Me.cmbTimeBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeBase.FormattingEnabled = True
        Me.cmbTimeBase.Location = New System.Drawing.Point(289, 18)
        Me.cmbTimeBase.Name = "cmbTimeBase"
        Me.cmbTimeBase.Size = New System.Drawing.Size(73, 21)
        Me.cmbTimeBase.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chbUseDensity)
        Me.GroupBox3.Controls.Add(Me.txtUDUfactor)
        Me.GroupBox3.Controls.Add(Me.cmbTimeBase)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 52)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(376, 79)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "User Defined Unit"
        '
        'chbUseDensity
        '
        Me.chbUseDensity.AutoSize = True
        Me.chbUseDensity.Location = New System.Drawing.Point(66, 56)
        Me.chbUseDensity.Name = "chbUseDensity"
        Me.chbUseDensity.Size = New System.Drawing.Size(83, 17)
        Me.chbUseDensity.TabIndex = 15
        Me.chbUseDensity.Text = "Use Density"
        Me.chbUseDensity.UseVisualStyleBackColor = True
        '
        'txtUDUfactor
        '
        Me.txtUDUfactor.BackColor = System.Drawing.Color.White
        Me.txtUDUfactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDUfactor.Location = New System.Drawing.Point(66, 19)
        Me.txtUDUfactor.Name = "txtUDUfactor"
        Me.txtUDUfactor.Size = New System.Drawing.Size(61, 20)
        Me.txtUDUfactor.TabIndex = 14
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.numNRFnumOfSamples)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.txtUDKfactor)
        Me.GroupBox4.Controls.Add(Me.numNRFtimeInterval)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 137)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(376, 113)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Flow Measurement Mode and NRF Settings"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(342, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "s"
        '
        'numNRFnumOfSamples
        '
        Me.numNRFnumOfSamples.BackColor = System.Drawing.Color.White
        Me.numNRFnumOfSamples.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numNRFnumOfSamples.ForeColor = System.Drawing.Color.Black
        Me.numNRFnumOfSamples.Location = New System.Drawing.Point(284, 85)
        Me.numNRFnumOfSamples.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.numNRFnumOfSamples.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNRFnumOfSamples.Name = "numNRFnumOfSamples"
        Me.numNRFnumOfSamples.Size = New System.Drawing.Size(52, 20)
        Me.numNRFnumOfSamples.TabIndex = 20
        Me.numNRFnumOfSamples.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(156, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(127, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "NRF Number of Samples:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(342, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "ms"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(140, 81)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Mode"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(10, 50)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(109, 17)
        Me.RadioButton2.TabIndex = 18
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Pulse Width [PW]"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(10, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(105, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Pulse Count [PC]"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'txtUDKfactor
        '
        Me.txtUDKfactor.BackColor = System.Drawing.Color.White
        Me.txtUDKfactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDKfactor.Location = New System.Drawing.Point(273, 22)
        Me.txtUDKfactor.Name = "txtUDKfactor"
        Me.txtUDKfactor.Size = New System.Drawing.Size(63, 20)
        Me.txtUDKfactor.TabIndex = 15
        '
        'numNRFtimeInterval
        '
        Me.numNRFtimeInterval.BackColor = System.Drawing.Color.White
        Me.numNRFtimeInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numNRFtimeInterval.ForeColor = System.Drawing.Color.Black
        Me.numNRFtimeInterval.Location = New System.Drawing.Point(284, 55)
        Me.numNRFtimeInterval.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numNRFtimeInterval.Name = "numNRFtimeInterval"
        Me.numNRFtimeInterval.Size = New System.Drawing.Size(52, 20)
        Me.numNRFtimeInterval.TabIndex = 13
        Me.numNRFtimeInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FindDirectoriesPanel
        '
        Me.Name = "FindDirectoriesPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.numNRFnumOfSamples, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.numNRFtimeInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
