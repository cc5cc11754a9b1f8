<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PortSettingsDialog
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbInterfaceType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbPort = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbBitRate = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbHandshaking = New System.Windows.Forms.ComboBox()
        Me.chkOpenComPortOnStartup = New System.Windows.Forms.CheckBox()
        Me.chkMonitor = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkErrorRep = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numErrEventLimit = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSampleInterval = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTxTimeInterval = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtLogSampleInterval = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtRxTimeOut = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.numErrEventLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbInterfaceType)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbPort)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbBitRate)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbHandshaking)
        Me.GroupBox1.Controls.Add(Me.chkOpenComPortOnStartup)
        Me.GroupBox1.Controls.Add(Me.chkMonitor)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(262, 190)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Port"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Interface:"
        '
        'cmbInterfaceType
        '
        Me.cmbInterfaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterfaceType.Location = New System.Drawing.Point(120, 22)
        Me.cmbInterfaceType.Name = "cmbInterfaceType"
        Me.cmbInterfaceType.Size = New System.Drawing.Size(130, 21)
        Me.cmbInterfaceType.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Port:"
        '
        'cmbPort
        '
        Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort.Location = New System.Drawing.Point(120, 49)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(130, 21)
        Me.cmbPort.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Bit Rate:"
        '
        'cmbBitRate
        '
        Me.cmbBitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBitRate.Location = New System.Drawing.Point(120, 76)
        Me.cmbBitRate.Name = "cmbBitRate"
        Me.cmbBitRate.Size = New System.Drawing.Size(130, 21)
        Me.cmbBitRate.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Handshaking:"
        '
        'cmbHandshaking
        '
        Me.cmbHandshaking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHandshaking.Location = New System.Drawing.Point(120, 103)
        Me.cmbHandshaking.Name = "cmbHandshaking"
        Me.cmbHandshaking.Size = New System.Drawing.Size(130, 21)
        Me.cmbHandshaking.TabIndex = 8
        '
        'chkOpenComPortOnStartup
        '
        Me.chkOpenComPortOnStartup.Location = New System.Drawing.Point(10, 135)
        Me.chkOpenComPortOnStartup.Name = "chkOpenComPortOnStartup"
        Me.chkOpenComPortOnStartup.Size = New System.Drawing.Size(240, 17)
        Me.chkOpenComPortOnStartup.TabIndex = 9
        Me.chkOpenComPortOnStartup.Text = "Open port on startup"
        Me.chkOpenComPortOnStartup.UseVisualStyleBackColor = True
        '
        'chkMonitor
        '
        Me.chkMonitor.Location = New System.Drawing.Point(10, 160)
        Me.chkMonitor.Name = "chkMonitor"
        Me.chkMonitor.Size = New System.Drawing.Size(240, 17)
        Me.chkMonitor.TabIndex = 10
        Me.chkMonitor.Text = "Show Tx/Rx communication monitor"
        Me.chkMonitor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkErrorRep)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.numErrEventLimit)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtSampleInterval)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtTxTimeInterval)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtLogSampleInterval)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtRxTimeOut)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(262, 180)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Control"
        '
        'chkErrorRep
        '
        Me.chkErrorRep.Location = New System.Drawing.Point(10, 22)
        Me.chkErrorRep.Name = "chkErrorRep"
        Me.chkErrorRep.Size = New System.Drawing.Size(240, 17)
        Me.chkErrorRep.TabIndex = 12
        Me.chkErrorRep.Text = "Report communication errors"
        Me.chkErrorRep.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Error limit:"
        '
        'numErrEventLimit
        '
        Me.numErrEventLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numErrEventLimit.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numErrEventLimit.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numErrEventLimit.Location = New System.Drawing.Point(170, 46)
        Me.numErrEventLimit.Name = "numErrEventLimit"
        Me.numErrEventLimit.Size = New System.Drawing.Size(80, 20)
        Me.numErrEventLimit.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "PV sample interval [ms]:"
        '
        'txtSampleInterval
        '
        Me.txtSampleInterval.Location = New System.Drawing.Point(170, 74)
        Me.txtSampleInterval.Name = "txtSampleInterval"
        Me.txtSampleInterval.Size = New System.Drawing.Size(80, 20)
        Me.txtSampleInterval.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Tx queue interval [ms]:"
        '
        'txtTxTimeInterval
        '
        Me.txtTxTimeInterval.Location = New System.Drawing.Point(170, 101)
        Me.txtTxTimeInterval.Name = "txtTxTimeInterval"
        Me.txtTxTimeInterval.Size = New System.Drawing.Size(80, 20)
        Me.txtTxTimeInterval.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Log sample interval [s]:"
        '
        'txtLogSampleInterval
        '
        Me.txtLogSampleInterval.Location = New System.Drawing.Point(170, 128)
        Me.txtLogSampleInterval.Name = "txtLogSampleInterval"
        Me.txtLogSampleInterval.Size = New System.Drawing.Size(80, 20)
        Me.txtLogSampleInterval.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Rx time-out [ms]:"
        '
        'txtRxTimeOut
        '
        Me.txtRxTimeOut.Location = New System.Drawing.Point(170, 155)
        Me.txtRxTimeOut.Name = "txtRxTimeOut"
        Me.txtRxTimeOut.Size = New System.Drawing.Size(80, 20)
        Me.txtRxTimeOut.TabIndex = 22
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        Me.GroupBox3.Controls.Add(Me.CheckBox8)
        Me.GroupBox3.Controls.Add(Me.CheckBox5)
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        Me.GroupBox3.Controls.Add(Me.CheckBox4)
        Me.GroupBox3.Controls.Add(Me.CheckBox7)
        Me.GroupBox3.Location = New System.Drawing.Point(284, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 220)
        Me.GroupBox3.TabIndex = 23
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "PI Data Log"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(10, 22)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox1.TabIndex = 24
        Me.CheckBox1.Text = "Write PI log data"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(25, 46)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox2.TabIndex = 25
        Me.CheckBox2.Text = "Flow Rate"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(25, 70)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox3.TabIndex = 26
        Me.CheckBox3.Text = "Main Totalizer"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.Location = New System.Drawing.Point(25, 94)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox8.TabIndex = 27
        Me.CheckBox8.Text = "Pilot Totalizer"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(25, 118)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox5.TabIndex = 28
        Me.CheckBox5.Text = "Flow Alarm"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(25, 142)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox6.TabIndex = 29
        Me.CheckBox6.Text = "Temperature"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(25, 166)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox4.TabIndex = 30
        Me.CheckBox4.Text = "Temperature Alarm"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(25, 190)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox7.TabIndex = 31
        Me.CheckBox7.Text = "Diagnostic Events"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(304, 365)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 23)
        Me.cmdOK.TabIndex = 32
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(396, 365)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 33
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'PortSettingsDialog
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(496, 400)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PortSettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Port Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numErrEventLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbInterfaceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbHandshaking As System.Windows.Forms.ComboBox
    Friend WithEvents chkOpenComPortOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkErrorRep As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numErrEventLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSampleInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTxTimeInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtLogSampleInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRxTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

End Class
