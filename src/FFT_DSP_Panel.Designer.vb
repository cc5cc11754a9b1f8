<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFT_DSP_Panel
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
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.numFFT_TL = New System.Windows.Forms.NumericUpDown()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.lblSR = New System.Windows.Forms.Label()
        Me.numFFTtrigLevel = New System.Windows.Forms.NumericUpDown()
        Me.numFFT_MNT = New System.Windows.Forms.NumericUpDown()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numFFT_TL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFFTtrigLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFFT_MNT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the FFT DSP: attenuation mode and target level, sample rate, trigger " & _
            "level, noise threshold, FFT mode and damping mode."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.numFFT_MNT)
        Me.GroupBox2.Controls.Add(Me.numFFTtrigLevel)
        Me.GroupBox2.Controls.Add(Me.lblSR)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.numFFT_TL)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Text = "FFT DSP"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Automatic", "Manual"})
        Me.ComboBox2.Location = New System.Drawing.Point(20, 25)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox2.TabIndex = 0
        '
        'numFFT_TL
        '
        Me.numFFT_TL.Location = New System.Drawing.Point(160, 25)
        Me.numFFT_TL.Maximum = New Decimal(New Integer() {4095, 0, 0, 0})
        Me.numFFT_TL.Name = "numFFT_TL"
        Me.numFFT_TL.Size = New System.Drawing.Size(70, 20)
        Me.numFFT_TL.TabIndex = 1
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.ComboBox1.Location = New System.Drawing.Point(20, 60)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox1.TabIndex = 2
        '
        'lblSR
        '
        Me.lblSR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSR.Location = New System.Drawing.Point(160, 60)
        Me.lblSR.Name = "lblSR"
        Me.lblSR.Size = New System.Drawing.Size(100, 20)
        Me.lblSR.TabIndex = 3
        '
        'numFFTtrigLevel
        '
        Me.numFFTtrigLevel.Location = New System.Drawing.Point(20, 95)
        Me.numFFTtrigLevel.Maximum = New Decimal(New Integer() {4095, 0, 0, 0})
        Me.numFFTtrigLevel.Name = "numFFTtrigLevel"
        Me.numFFTtrigLevel.Size = New System.Drawing.Size(70, 20)
        Me.numFFTtrigLevel.TabIndex = 4
        '
        'numFFT_MNT
        '
        Me.numFFT_MNT.Location = New System.Drawing.Point(160, 95)
        Me.numFFT_MNT.Maximum = New Decimal(New Integer() {4095, 0, 0, 0})
        Me.numFFT_MNT.Name = "numFFT_MNT"
        Me.numFFT_MNT.Size = New System.Drawing.Size(70, 20)
        Me.numFFT_MNT.TabIndex = 5
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(20, 135)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton1.TabIndex = 6
        Me.RadioButton1.Text = "FFT Mode Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton4)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 165)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 45)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Damping"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(10, 19)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Damping Enabled"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'FFT_DSP_Panel
        '
        Me.Name = "FFT_DSP_Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numFFT_TL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFFTtrigLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFFT_MNT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents numFFT_TL As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSR As System.Windows.Forms.Label
    Friend WithEvents numFFTtrigLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFFT_MNT As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton

End Class
