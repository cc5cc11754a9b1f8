<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalogOutCalDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblInterfaceType = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnFlowOffset = New System.Windows.Forms.Button()
        Me.btnFlowSpan = New System.Windows.Forms.Button()
        Me.btnFlowUp = New System.Windows.Forms.Button()
        Me.btnFlowDown = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.numFlowTest = New System.Windows.Forms.NumericUpDown()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblFlowReading = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnTempOffset = New System.Windows.Forms.Button()
        Me.btnTempSpan = New System.Windows.Forms.Button()
        Me.btnTempUp = New System.Windows.Forms.Button()
        Me.btnTempDown = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numTempTest = New System.Windows.Forms.NumericUpDown()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTempReading = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numFlowTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numTempTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Output Type:"
        '
        'lblInterfaceType
        '
        Me.lblInterfaceType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInterfaceType.Location = New System.Drawing.Point(90, 12)
        Me.lblInterfaceType.Name = "lblInterfaceType"
        Me.lblInterfaceType.Size = New System.Drawing.Size(80, 17)
        Me.lblInterfaceType.TabIndex = 1
        Me.lblInterfaceType.Text = "0-5 Vdc"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(396, 240)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(388, 214)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "Flow Output"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnFlowOffset)
        Me.GroupBox1.Controls.Add(Me.btnFlowSpan)
        Me.GroupBox1.Controls.Add(Me.btnFlowUp)
        Me.GroupBox1.Controls.Add(Me.btnFlowDown)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 90)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Output Calibration"
        '
        'btnFlowOffset
        '
        Me.btnFlowOffset.Location = New System.Drawing.Point(15, 22)
        Me.btnFlowOffset.Name = "btnFlowOffset"
        Me.btnFlowOffset.Size = New System.Drawing.Size(110, 25)
        Me.btnFlowOffset.TabIndex = 0
        Me.btnFlowOffset.Text = "Offset (0%)"
        Me.btnFlowOffset.UseVisualStyleBackColor = True
        '
        'btnFlowSpan
        '
        Me.btnFlowSpan.Location = New System.Drawing.Point(15, 55)
        Me.btnFlowSpan.Name = "btnFlowSpan"
        Me.btnFlowSpan.Size = New System.Drawing.Size(110, 25)
        Me.btnFlowSpan.TabIndex = 1
        Me.btnFlowSpan.Text = "Span (100%)"
        Me.btnFlowSpan.UseVisualStyleBackColor = True
        '
        'btnFlowUp
        '
        Me.btnFlowUp.Location = New System.Drawing.Point(150, 22)
        Me.btnFlowUp.Name = "btnFlowUp"
        Me.btnFlowUp.Size = New System.Drawing.Size(75, 25)
        Me.btnFlowUp.TabIndex = 2
        Me.btnFlowUp.Text = "Up"
        Me.btnFlowUp.UseVisualStyleBackColor = True
        '
        'btnFlowDown
        '
        Me.btnFlowDown.Location = New System.Drawing.Point(150, 55)
        Me.btnFlowDown.Name = "btnFlowDown"
        Me.btnFlowDown.Size = New System.Drawing.Size(75, 25)
        Me.btnFlowDown.TabIndex = 3
        Me.btnFlowDown.Text = "Down"
        Me.btnFlowDown.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.numFlowTest)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblFlowReading)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 100)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "0-5Vdc Output Test"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Test Value [%F.S.]:"
        '
        'numFlowTest
        '
        Me.numFlowTest.Location = New System.Drawing.Point(130, 28)
        Me.numFlowTest.Name = "numFlowTest"
        Me.numFlowTest.Size = New System.Drawing.Size(70, 20)
        Me.numFlowTest.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(220, 25)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 25)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Test"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 65)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Reading [Vdc]"
        '
        'lblFlowReading
        '
        Me.lblFlowReading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowReading.Location = New System.Drawing.Point(130, 64)
        Me.lblFlowReading.Name = "lblFlowReading"
        Me.lblFlowReading.Size = New System.Drawing.Size(70, 17)
        Me.lblFlowReading.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(388, 214)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Temperature Output"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnTempOffset)
        Me.GroupBox4.Controls.Add(Me.btnTempSpan)
        Me.GroupBox4.Controls.Add(Me.btnTempUp)
        Me.GroupBox4.Controls.Add(Me.btnTempDown)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(376, 90)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Output Calibration"
        '
        'btnTempOffset
        '
        Me.btnTempOffset.Location = New System.Drawing.Point(15, 22)
        Me.btnTempOffset.Name = "btnTempOffset"
        Me.btnTempOffset.Size = New System.Drawing.Size(110, 25)
        Me.btnTempOffset.TabIndex = 0
        Me.btnTempOffset.Text = "Offset (0%)"
        Me.btnTempOffset.UseVisualStyleBackColor = True
        '
        'btnTempSpan
        '
        Me.btnTempSpan.Location = New System.Drawing.Point(15, 55)
        Me.btnTempSpan.Name = "btnTempSpan"
        Me.btnTempSpan.Size = New System.Drawing.Size(110, 25)
        Me.btnTempSpan.TabIndex = 1
        Me.btnTempSpan.Text = "Span (100%)"
        Me.btnTempSpan.UseVisualStyleBackColor = True
        '
        'btnTempUp
        '
        Me.btnTempUp.Location = New System.Drawing.Point(150, 22)
        Me.btnTempUp.Name = "btnTempUp"
        Me.btnTempUp.Size = New System.Drawing.Size(75, 25)
        Me.btnTempUp.TabIndex = 2
        Me.btnTempUp.Text = "Up"
        Me.btnTempUp.UseVisualStyleBackColor = True
        '
        'btnTempDown
        '
        Me.btnTempDown.Location = New System.Drawing.Point(150, 55)
        Me.btnTempDown.Name = "btnTempDown"
        Me.btnTempDown.Size = New System.Drawing.Size(75, 25)
        Me.btnTempDown.TabIndex = 3
        Me.btnTempDown.Text = "Down"
        Me.btnTempDown.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.numTempTest)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.lblTempReading)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 104)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(376, 100)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "0-5Vdc Output Test"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Test Value [%F.S.]:"
        '
        'numTempTest
        '
        Me.numTempTest.Location = New System.Drawing.Point(130, 28)
        Me.numTempTest.Name = "numTempTest"
        Me.numTempTest.Size = New System.Drawing.Size(70, 20)
        Me.numTempTest.TabIndex = 1
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(220, 25)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 25)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "Test"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Reading [Vdc]"
        '
        'lblTempReading
        '
        Me.lblTempReading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTempReading.Location = New System.Drawing.Point(130, 64)
        Me.lblTempReading.Name = "lblTempReading"
        Me.lblTempReading.Size = New System.Drawing.Size(70, 17)
        Me.lblTempReading.TabIndex = 4
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(12, 290)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(120, 25)
        Me.Button10.TabIndex = 3
        Me.Button10.Text = "Save Calibration"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(288, 290)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 25)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'AnalogOutCalDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 327)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblInterfaceType)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnalogOutCalDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Analog Output Calibration"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numFlowTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numTempTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblInterfaceType As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFlowOffset As System.Windows.Forms.Button
    Friend WithEvents btnFlowSpan As System.Windows.Forms.Button
    Friend WithEvents btnFlowUp As System.Windows.Forms.Button
    Friend WithEvents btnFlowDown As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents numFlowTest As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblFlowReading As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnTempOffset As System.Windows.Forms.Button
    Friend WithEvents btnTempSpan As System.Windows.Forms.Button
    Friend WithEvents btnTempUp As System.Windows.Forms.Button
    Friend WithEvents btnTempDown As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numTempTest As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTempReading As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Timer3 As System.Windows.Forms.Timer

End Class
