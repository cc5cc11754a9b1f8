<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyFilePanel
    Inherits MelsaNia.TaskPanelBase

    'Расстановка компонентов требуется конструктору форм Windows.
    Private components As System.ComponentModel.IContainer

    Public Shared panelInstance As CopyFilePanel
    ' Примечание: следующая процедура является обязательной для конструктора форм Windows
    ' Для ее изменения используйте конструктор форм Windows.  
    ' Не изменяйте ее в редакторе исходного кода.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblModelNumber = New System.Windows.Forms.Label()
        Me.lblTagNumber = New System.Windows.Forms.Label()
        Me.lblFlowingFluid = New System.Windows.Forms.Label()
        Me.lblDeviceFunction = New System.Windows.Forms.Label()
        Me.lblMeterFullScale = New System.Windows.Forms.Label()
        Me.lblTPOption = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblFlowLinearizer = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblRTD_Option = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(6, 19)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(388, 60)
        Me.DescriptionTextBox.Text = "General Device Information (read only)."
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Location = New System.Drawing.Point(57, 274)
        '
        'ResetValuesButton
        '
        Me.ResetValuesButton.Location = New System.Drawing.Point(225, 274)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblRTD_Option)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lblFlowLinearizer)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblTPOption)
        Me.GroupBox2.Controls.Add(Me.lblMeterFullScale)
        Me.GroupBox2.Controls.Add(Me.lblDeviceFunction)
        Me.GroupBox2.Controls.Add(Me.lblFlowingFluid)
        Me.GroupBox2.Controls.Add(Me.lblTagNumber)
        Me.GroupBox2.Controls.Add(Me.lblModelNumber)
        Me.GroupBox2.Controls.Add(Me.lblSerialNumber)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label7, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblSerialNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblModelNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTagNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblFlowingFluid, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDeviceFunction, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblMeterFullScale, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTPOption, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label8, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label9, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label10, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label11, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblFlowLinearizer, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label12, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblRTD_Option, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Serial Number:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Model Number:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "User Tag Name:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(36, 179)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Flow Measurement Mode:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(36, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Fluid STD Density:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Device Full Scale:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(36, 248)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Device Calibration Date:"
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.AutoSize = True
        Me.lblSerialNumber.BackColor = System.Drawing.Color.White
        Me.lblSerialNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSerialNumber.Location = New System.Drawing.Point(225, 54)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(49, 15)
        Me.lblSerialNumber.TabIndex = 11
        Me.lblSerialNumber.Text = "**********"
        Me.lblSerialNumber.UseCompatibleTextRendering = True
        '
        'lblModelNumber
        '
        Me.lblModelNumber.AutoSize = True
        Me.lblModelNumber.BackColor = System.Drawing.Color.White
        Me.lblModelNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModelNumber.Location = New System.Drawing.Point(225, 80)
        Me.lblModelNumber.Name = "lblModelNumber"
        Me.lblModelNumber.Size = New System.Drawing.Size(49, 15)
        Me.lblModelNumber.TabIndex = 12
        Me.lblModelNumber.Text = "**********"
        Me.lblModelNumber.UseCompatibleTextRendering = True
        '
        'lblTagNumber
        '
        Me.lblTagNumber.AutoSize = True
        Me.lblTagNumber.BackColor = System.Drawing.Color.White
        Me.lblTagNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTagNumber.Location = New System.Drawing.Point(225, 107)
        Me.lblTagNumber.Name = "lblTagNumber"
        Me.lblTagNumber.Size = New System.Drawing.Size(49, 15)
        Me.lblTagNumber.TabIndex = 13
        Me.lblTagNumber.Text = "**********"
        Me.lblTagNumber.UseCompatibleTextRendering = True
        '
        'lblFlowingFluid
        '
        Me.lblFlowingFluid.AutoSize = True
        Me.lblFlowingFluid.BackColor = System.Drawing.Color.White
        Me.lblFlowingFluid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowingFluid.Location = New System.Drawing.Point(225, 179)
        Me.lblFlowingFluid.Name = "lblFlowingFluid"
        Me.lblFlowingFluid.Size = New System.Drawing.Size(49, 15)
        Me.lblFlowingFluid.TabIndex = 14
        Me.lblFlowingFluid.Text = "**********"
        Me.lblFlowingFluid.UseCompatibleTextRendering = True
        '
        'lblDeviceFunction
        '
        Me.lblDeviceFunction.AutoSize = True
        Me.lblDeviceFunction.BackColor = System.Drawing.Color.White
        Me.lblDeviceFunction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDeviceFunction.Location = New System.Drawing.Point(225, 156)
        Me.lblDeviceFunction.Name = "lblDeviceFunction"
        Me.lblDeviceFunction.Size = New System.Drawing.Size(49, 15)
        Me.lblDeviceFunction.TabIndex = 15
        Me.lblDeviceFunction.Text = "**********"
        Me.lblDeviceFunction.UseCompatibleTextRendering = True
        '
        'lblMeterFullScale
        '
        Me.lblMeterFullScale.AutoSize = True
        Me.lblMeterFullScale.BackColor = System.Drawing.Color.White
        Me.lblMeterFullScale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMeterFullScale.Location = New System.Drawing.Point(225, 132)
        Me.lblMeterFullScale.Name = "lblMeterFullScale"
        Me.lblMeterFullScale.Size = New System.Drawing.Size(49, 15)
        Me.lblMeterFullScale.TabIndex = 16
        Me.lblMeterFullScale.Text = "**********"
        Me.lblMeterFullScale.UseCompatibleTextRendering = True
        '
        'lblTPOption
        '
        Me.lblTPOption.AutoSize = True
        Me.lblTPOption.BackColor = System.Drawing.Color.White
        Me.lblTPOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTPOption.Location = New System.Drawing.Point(225, 248)
        Me.lblTPOption.Name = "lblTPOption"
        Me.lblTPOption.Size = New System.Drawing.Size(49, 15)
        Me.lblTPOption.TabIndex = 17
        Me.lblTPOption.Text = "**********"
        Me.lblTPOption.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(310, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 13)
        Me.Label8.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(299, 134)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "L/min"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(305, 158)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "g/litr"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(36, 202)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Flow Meter Linearizer:"
        '
        'lblFlowLinearizer
        '
        Me.lblFlowLinearizer.AutoSize = True
        Me.lblFlowLinearizer.BackColor = System.Drawing.Color.White
        Me.lblFlowLinearizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowLinearizer.Location = New System.Drawing.Point(225, 202)
        Me.lblFlowLinearizer.Name = "lblFlowLinearizer"
        Me.lblFlowLinearizer.Size = New System.Drawing.Size(49, 15)
        Me.lblFlowLinearizer.TabIndex = 22
        Me.lblFlowLinearizer.Text = "**********"
        Me.lblFlowLinearizer.UseCompatibleTextRendering = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(36, 225)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "RTD Option:"
        '
        'lblRTD_Option
        '
        Me.lblRTD_Option.AutoSize = True
        Me.lblRTD_Option.BackColor = System.Drawing.Color.White
        Me.lblRTD_Option.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRTD_Option.Location = New System.Drawing.Point(225, 225)
        Me.lblRTD_Option.Name = "lblRTD_Option"
        Me.lblRTD_Option.Size = New System.Drawing.Size(49, 15)
        Me.lblRTD_Option.TabIndex = 24
        Me.lblRTD_Option.Text = "**********"
        Me.lblRTD_Option.UseCompatibleTextRendering = True
        '
        'CopyFilePanel
        '
        Me.Name = "CopyFilePanel"
        Me.Size = New System.Drawing.Size(410, 448)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblTPOption As System.Windows.Forms.Label
    Friend WithEvents lblMeterFullScale As System.Windows.Forms.Label
    Friend WithEvents lblDeviceFunction As System.Windows.Forms.Label
    Friend WithEvents lblFlowingFluid As System.Windows.Forms.Label
    Friend WithEvents lblTagNumber As System.Windows.Forms.Label
    Friend WithEvents lblModelNumber As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblFlowLinearizer As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblRTD_Option As System.Windows.Forms.Label
End Class
