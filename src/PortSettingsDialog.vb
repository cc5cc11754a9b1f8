Imports System.IO.Ports

''' <summary>
''' Port Settings dialog. MainForm keeps one instance (MyPortSettingsDialog); on OK the dialog
''' raises its Shared events, and MainForm's handlers apply the port and control settings.
''' </summary>
Public Class PortSettingsDialog

    Friend Shared Event UserInterfaceData As ComPorts.UserInterfaceDataEventHandler
    Friend Shared Event UserInterfacePortSettings(ByVal userPort As String, ByVal userBitRate As Integer, ByVal userHandshake As Handshake, ByVal userInterfaceType As Boolean, ByVal userTxRxMonitor As Boolean)
    Friend Shared Event UserInterfaceControlSettings(ByVal userErrorRep As Boolean, ByVal userNumOfErrors As Integer, ByVal userPVSampleInt As Integer, ByVal userLogSampleInt As Integer, ByVal userRxTimeOut As Integer, ByVal userPIlogMask As Integer, ByVal userTxTimeInterval As Integer)

    Friend ParameterChanged As Boolean
    Friend ControlParameterChanged As Boolean
    Friend oldPortName As String = ""
    Private oldPortSettings As String = ""
    Private oldControlSettings As String = ""

    Public Sub New()
        InitializeComponent()
        cmbInterfaceType.Items.AddRange(New Object() {"RS-232", "RS-485"})
        cmbBitRate.Items.AddRange(New Object() {1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200})
        For Each h As Handshake In [Enum].GetValues(GetType(Handshake))
            cmbHandshaking.Items.Add(h)
        Next
        cmbInterfaceType.SelectedIndex = 0
        cmbBitRate.SelectedItem = 9600
        cmbHandshaking.SelectedItem = Handshake.None
        DisplayComPorts()
    End Sub

    ''' <summary>
    ''' Looks for the ports and lists them in ComPorts.myPortNames order, keeping the selection.
    ''' </summary>
    Friend Sub DisplayComPorts()
        Dim selected As String = CStr(cmbPort.SelectedItem)
        ComPorts.FindComPorts()
        cmbPort.Items.Clear()
        If ComPorts.comPortExists Then
            cmbPort.Items.AddRange(ComPorts.myPortNames)
            SelectComPort(selected)
        End If
    End Sub

    ''' <summary>
    ''' Selects the named port, or the first one when that port is not there.
    ''' </summary>
    Friend Sub SelectComPort(ByVal portName As String)
        Dim index As Integer = -1
        For i As Integer = 0 To cmbPort.Items.Count - 1
            If String.Compare(CStr(cmbPort.Items(i)), portName, True) = 0 Then index = i
        Next
        If index < 0 AndAlso cmbPort.Items.Count > 0 Then index = 0
        cmbPort.SelectedIndex = index
    End Sub

    Friend Sub SelectBitRate(ByVal bitRate As Integer)
        If Not cmbBitRate.Items.Contains(bitRate) Then cmbBitRate.Items.Add(bitRate)
        cmbBitRate.SelectedItem = bitRate
    End Sub

    Friend Sub SelectHandshaking(ByVal handshake As Handshake)
        cmbHandshaking.SelectedItem = handshake
    End Sub

    ''' <summary>
    ''' True selects RS-485, False RS-232.
    ''' </summary>
    Friend Sub SelectInterfaceType(ByVal value As Boolean)
        cmbInterfaceType.SelectedIndex = If(value, 1, 0)
    End Sub

    ''' <summary>
    ''' Bits 0 to 6: flow rate, main totalizer, pilot totalizer, flow alarm, temperature,
    ''' temperature alarm, diagnostic events (the order MainForm.UpdatePI_Mask reads them in).
    ''' </summary>
    Friend Function GetPIlogMask() As Integer
        Dim boxes() As CheckBox = PIlogBoxes()
        Dim mask As Integer = 0
        For i As Integer = 0 To boxes.Length - 1
            If boxes(i).Checked Then mask = mask Or (1 << i)
        Next
        Return mask
    End Function

    Private Function PIlogBoxes() As CheckBox()
        Return {CheckBox2, CheckBox3, CheckBox8, CheckBox5, CheckBox6, CheckBox4, CheckBox7}
    End Function

    Private Function PortSettingsText() As String
        Return CStr(cmbPort.SelectedItem) & "|" & CStr(cmbBitRate.SelectedItem) & "|" & CStr(cmbHandshaking.SelectedItem) & "|" & CStr(cmbInterfaceType.SelectedItem) & "|" & chkMonitor.Checked & "|" & chkOpenComPortOnStartup.Checked
    End Function

    Private Function ControlSettingsText() As String
        Return chkErrorRep.Checked & "|" & numErrEventLimit.Value & "|" & txtSampleInterval.Text & "|" & txtLogSampleInterval.Text & "|" & txtRxTimeOut.Text & "|" & GetPIlogMask() & "|" & txtTxTimeInterval.Text & "|" & CheckBox1.Checked
    End Function

    ''' <summary>
    ''' Keeps the port settings now shown, so that OK can tell whether they were changed.
    ''' </summary>
    Friend Sub SavePortParameters()
        oldPortName = CStr(cmbPort.SelectedItem)
        oldPortSettings = PortSettingsText()
    End Sub

    Friend Sub SaveControlParameters()
        oldControlSettings = ControlSettingsText()
    End Sub

    ''' <summary>
    ''' True when the box holds a whole number from 1 to max (a timer's interval); otherwise says so,
    ''' naming the field, and puts the focus on the box.
    ''' </summary>
    Private Function IntervalInRange(ByVal box As TextBox, ByVal field As Label, ByVal max As Integer) As Boolean
        Dim value As Integer
        If Integer.TryParse(box.Text, value) AndAlso value >= 1 AndAlso value <= max Then Return True
        MsgBox(field.Text.TrimEnd(":"c) & " Value is out of the range [1-" & max & "]: " & box.Text & vbCrLf & "Please correct the value and try again!", MsgBoxStyle.Exclamation, "Interval")
        box.Focus()
        Return False
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The log sample interval is in seconds, so its timer takes it times 1000.
        If Not (IntervalInRange(txtSampleInterval, Label6, Integer.MaxValue) AndAlso IntervalInRange(txtTxTimeInterval, Label7, Integer.MaxValue) AndAlso
                IntervalInRange(txtLogSampleInterval, Label8, Integer.MaxValue \ 1000) AndAlso IntervalInRange(txtRxTimeOut, Label9, Integer.MaxValue)) Then Return
        If cmbPort.SelectedIndex > -1 Then
            ParameterChanged = PortSettingsText() <> oldPortSettings
            ControlParameterChanged = ControlSettingsText() <> oldControlSettings
            RaiseEvent UserInterfacePortSettings(CStr(cmbPort.SelectedItem), CInt(cmbBitRate.SelectedItem), DirectCast(cmbHandshaking.SelectedItem, Handshake), CStr(cmbInterfaceType.SelectedItem) <> "RS-232", chkMonitor.Checked)
            RaiseEvent UserInterfaceControlSettings(chkErrorRep.Checked, CInt(numErrEventLimit.Value), CInt(Val(txtSampleInterval.Text)), CInt(Val(txtLogSampleInterval.Text)), CInt(Val(txtRxTimeOut.Text)), GetPIlogMask(), CInt(Val(txtTxTimeInterval.Text)))
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        End If
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel (Esc, the close box) puts back the settings kept at the last OK or at start, so that
    ''' the dialog holds the settings in force (MainForm saves the dialog's values at exit).
    ''' </summary>
    Private Sub PortSettingsDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.OK OrElse oldPortSettings = "" OrElse oldControlSettings = "" Then Return
        Dim p() As String = oldPortSettings.Split("|"c)
        Dim c() As String = oldControlSettings.Split("|"c)
        SelectComPort(p(0))
        SelectBitRate(CInt(p(1)))
        SelectHandshaking(CType([Enum].Parse(GetType(Handshake), p(2)), Handshake))
        cmbInterfaceType.SelectedItem = p(3)
        chkMonitor.Checked = CBool(p(4))
        chkOpenComPortOnStartup.Checked = CBool(p(5))
        chkErrorRep.Checked = CBool(c(0))
        numErrEventLimit.Value = CDec(c(1))
        txtSampleInterval.Text = c(2)
        txtLogSampleInterval.Text = c(3)
        txtRxTimeOut.Text = c(4)
        Dim boxes() As CheckBox = PIlogBoxes()
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Checked = (CInt(c(5)) And (1 << i)) <> 0
        Next
        txtTxTimeInterval.Text = c(6)
        CheckBox1.Checked = CBool(c(7))
    End Sub

End Class
