Imports System.IO
Imports System.IO.Ports
Imports System.IO.File
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Attributes, definitions and enumeration types"


    Private Sub SetPortParameters(ByVal userPort As String, ByVal userBitRate As Integer, ByVal userHandshake As System.IO.Ports.Handshake, ByVal userInterfaceType As Boolean, ByVal userTxRxMonitor As Boolean)


        'If the autoOpenPortOCnStartup is selected, the port will be opened even though the Port Settings dialog is not displayed (in frmMain.Load event).

        Try
            If ComPorts.comPortExists Then ' Make sure there is actually a port connected.

                ' The Tx queue timer starts whenever a port exists, even if no parameter changed.
                tmrTxQueue.Start()

                ' When the dialog reports no change, only ParameterChanged is cleared. Port, menus
                ' and monitor are left as they are.
                If MyPortSettingsDialog.ParameterChanged = True Then


                    ' Port names compare without regard to case. Only a real rename closes the old
                    ' port, keeps it in PreviousPort and sets PortChanged.
                    If String.Compare(MyPortSettingsDialog.oldPortName, userPort, True) <> 0 Then 'If port selection has changed, set the new port name. This will force the old connection to close properly when it opens next time.

                        UserPort1.PreviousPort = UserPort1.SelectedPort
                        UserPort1.CloseComPort(UserPort1.SelectedPort)
                        UserPort1.SelectedPort.PortName = userPort
                        UserPort1.PortChanged = True 'Use this in CommonPortSettingsDialog.cmdOK.Click sub to make sure that the previous port is properly closed.

                    End If
                    UserPort1.SelectedPort.BaudRate = userBitRate
                    UserPort1.SelectedPort.Handshake = userHandshake

                    ' userInterfaceType True means RS-485. False selects RS-232 and disables the
                    ' bus-only menu items.
                    RS232 = Not userInterfaceType

                    If RS232 Then
                        SynchroniseAllToolStripMenuItem.Enabled = False
                        RunPIUpdateAllToolStripMenuItem.Enabled = False
                        RS485BusConfigurationToolStripMenuItem.Enabled = False
                        HWRS485AddressToolStripMenuItem.Enabled = False
                        GlobalToolStripMenuItem.Enabled = False
                        ToolStripComboBox1.Enabled = False
                        Settings.Default.InterfaceType = False

                    Else
                        SynchroniseAllToolStripMenuItem.Enabled = True
                        RunPIUpdateAllToolStripMenuItem.Enabled = True
                        RS485BusConfigurationToolStripMenuItem.Enabled = True
                        HWRS485AddressToolStripMenuItem.Enabled = True
                        GlobalToolStripMenuItem.Enabled = True
                        ToolStripComboBox1.Enabled = True
                        Settings.Default.InterfaceType = True
                    End If

                    grbTRmonitor.Visible = userTxRxMonitor

                    MyPortSettingsDialog.SavePortParameters() 'Save port parameters in Properties.Settings.Default variable (in CommonPortSettingsDialog.cmdOK.Click sub).

                    UserPort1.ParameterChanged = True
                Else
                    UserPort1.ParameterChanged = False
                End If
            End If

        Catch ex2 As InvalidOperationException
            ' Every failure caught here still sets ParameterChanged True. Only
            ' UnauthorizedAccessException also closes the port.
            UserPort1.ParameterChanged = True
            DisplayException(ModuleName, ex2)

        Catch ex3 As UnauthorizedAccessException
            UserPort1.ParameterChanged = True
            DisplayException(ModuleName, ex3)
            UserPort1.CloseComPort(UserPort1.SelectedPort)

        Catch ex4 As IOException
            UserPort1.ParameterChanged = True
            DisplayException(ModuleName, ex4)
        End Try

    End Sub


    Private Sub TrimTextBoxContents()

        'Put the last half of the textbox contents into a buffer. Clear the text box. Put contents of buffer back into the text box.

        Dim MyTempRichTextBox As New RichTextBox
        ' Only the end of the text is kept, copied as RTF so the colours survive. Example: with a
        ' limit of 10000 and 12000 characters, half is 5000 and the selection starts at 7001 and
        ' runs to the end. The text must be longer than half the limit; otherwise the start is
        ' negative and Select throws.
        Dim keptLength As Integer = maximumTextBoxLength \ 2

        rtbMonitor.Select(rtbMonitor.TextLength - keptLength + 1, keptLength)

        MyTempRichTextBox.Rtf = rtbMonitor.SelectedRtf
        ' Clear and the Rtf assignment both raise TextChanged, so ProcessTextboxInput runs for
        ' each of them.
        rtbMonitor.Clear()
        rtbMonitor.Rtf = MyTempRichTextBox.Rtf

        MyTempRichTextBox = Nothing


        rtbMonitor.SelectionStart = rtbMonitor.TextLength

    End Sub

    Private Sub UpdateStatusLabel(ByVal status As String)

        ToolStripStatusLabel4.Text = status
        StatusStrip1.Text = status
        ' Update repaints the strip at once, so the text shows even if the UI thread stays busy
        ' afterwards.
        StatusStrip1.Update()

    End Sub

    Private Sub UsePreferencesToSelectParameters()
        'Set the saved parameters (all port connectivity parameters)

        MyPortSettingsDialog.SelectComPort(UserPort1.SavedPortName)
        MyPortSettingsDialog.SelectBitRate(UserPort1.SavedBitRate)
        UserPort1.SelectedPort.BaudRate = UserPort1.SavedBitRate
        MyPortSettingsDialog.SelectHandshaking(UserPort1.SavedHandshake)
        UserPort1.SelectedPort.Handshake = UserPort1.SavedHandshake

        MyPortSettingsDialog.chkOpenComPortOnStartup.Checked = savedOpenPortOnStartup
        'Note: Same check box is used for both options (Check or Uncheck)

        MyPortSettingsDialog.chkMonitor.Checked = savedTxRxMonitor
        MyPortSettingsDialog.SelectInterfaceType(UserPort1.SavedInterface)

        MyPortSettingsDialog.chkErrorRep.Checked = savedErrorRep
        MyPortSettingsDialog.numErrEventLimit.Value = savedNumOfErrors
        MyPortSettingsDialog.txtSampleInterval.Text = savedPVSampleInt
        MyPortSettingsDialog.txtTxTimeInterval.Text = savedTxTimeInterval
        MyPortSettingsDialog.txtLogSampleInterval.Text = savedLogSampleInt
        MyPortSettingsDialog.txtRxTimeOut.Text = savedRxTimeOut
        UpdatePI_Mask(savedPIlogMask)


        ' These take the saved values at once, so they must be positive.
        tmrTxQueue.Interval = savedTxTimeInterval
        tmrPIRead.Interval = savedPVSampleInt

    End Sub

    Private Sub UpdatePI_Mask(ByVal logMask As Integer)

        Dim MyBitMask As Integer
        Dim maskedBit As Integer
        Dim i As Byte = 0
        Dim NumOfSavedPI_Bits As Integer = 0

        Do

            ' Bits 0 to 6 of logMask map to CheckBox2, 3, 8, 5, 6, 4 and 7 in that order, and
            ' higher bits are ignored. Example: 5 (binary 101) checks CheckBox2 and CheckBox8.
            MyBitMask = 1 << i 'https://msdn.microsoft.com/en-us/library/e37x0w58.aspx
            maskedBit = MyBitMask And logMask

            ' Boxes are only ever checked here, never cleared. A zero bit leaves an already
            ' checked box as it is.
            If maskedBit > 0 Then
                Select Case i

                    Case 0
                        MyPortSettingsDialog.CheckBox2.Checked = True

                    Case 1
                        MyPortSettingsDialog.CheckBox3.Checked = True

                    Case 2
                        MyPortSettingsDialog.CheckBox8.Checked = True

                    Case 3
                        MyPortSettingsDialog.CheckBox5.Checked = True

                    Case 4
                        MyPortSettingsDialog.CheckBox6.Checked = True

                    Case 5
                        MyPortSettingsDialog.CheckBox4.Checked = True

                    Case 6
                        MyPortSettingsDialog.CheckBox7.Checked = True

                End Select
                NumOfSavedPI_Bits += 1

            End If

            i += 1

        Loop While i <= 6

    End Sub

#End Region

#Region "Form initialization and closing"

    Private Sub MainForm_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Show()    'Show the mainform screen first. Otherwise, the form opens at improper screen location in Windows 7.

        ProductionVersion = False

        toolTip1.AutomaticDelay = 500
        toolTip1.SetToolTip(btnPILogControl, "Turn Data Log On or Off")

        'This section is used in different versions
#Region "You must comment out this region for PRODUCTION version"
        TempSensorCalibrationToolStripMenuItem.Enabled = False

        CurDevInd = 0
#End Region

        btnPILogControl.Visible = False
        btnPILogControl.Enabled = False
        GroupBox1.Visible = False

        Me.Width = 780
        GroupBox1.Width = 608
        ' The right padding equals the vertical scrollbar width, so a scrollbar does not cover the
        ' right edge of the content.
        TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0) 'Padding property description. In Windows Forms, you can use the Padding property to add space between the outside edge of a control and its contents. 
        TableLayoutPanel1.Width = 750


        SelectedDevInd = CurDevInd
        GlobalTotalizerRequest = ""
        GlobalAlarmRequest = ""
        GlobalPTotalizerRequest = ""
        ReadTemperatureToolStripMenuItem.Enabled = False

        'One-Time action flags
        TableLayoutInitialized = False
        PILogFileOpened = False
        PILogFileHeader = False
        PILogRecActive = False
        AlarmLogFileOpened = False

        ' UserPort1 must exist before ReadyToTransmit is set below and before the saved settings
        ' are loaded.
        UserPort1 = New ComPorts

        SyncCurrentActive = False
        SyncAllActive = False

        MyPortSettingsDialog = New PortSettingsDialog

        txtEvRegister.Visible = False
        lblPIData.Visible = False
        lblDEventsList.Visible = False

        cmdResetDER.Visible = False

        tmrLookForPortChanges.Interval = 1000
        tmrLookForPortChanges.Stop()

        tmrRxTimeOut.Interval = 2000
        tmrRealTime.Interval = 1000
        tmrRealTime.Start()
        tmrRxTimeOut.Stop()

        ' These are start values only. The saved intervals replace them at the end of Load.
        tmrTxQueue.Interval = 200 'May have to adjust this interval up or down.

        tmrPIRead.Interval = 200

        TableExsist = False

        lblStanby.Text = ""
        lblStanby.Visible = False
        rtbMonitor.Visible = False

        ToolStripStatusLabel5.ForeColor = Color.Black
        UserPort1.ReadyToTransmit = False
        CommErrorCounter = 0
        ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        ToolStripStatusLabel9.Text = DateTime.Now.ToString
        MixtureActive = False

        TAlarmStatusHold = "N"

        'The InitializeDisplayElements sub looks for previously saved user parameters stored in the hidden data file.
        InitializeDisplayElements()
        'Capture all port parameters previously saved in Properties.Settings.Default.
        SetInitialPortParameters()

        CF_Export.EE_Export_Active = False

        If ComPorts.comPortExists Then
            'Some Comm Port Available
            RS485BusTable = BusSettingsDialog.GetBusTable

            If Not TableExsist Then
                ' Without a bus table the counts show as 1/0, and the current device is the combo
                ' box index plus one.
                ToolStripStatusLabel8.Text = "Total Devices: " & 1 & "/" & 0
                ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1
            Else

                Dim key As DataColumn() = RS485BusTable.PrimaryKey
                Dim row As DataRow
                Dim TotalDev As Integer = RS485BusTable.Rows.Count
                Dim TotalActiveDev As Integer = 0
                Dim Cntr As Integer = 0
                BusSettingsDialog.ActiveDeviceNumber = 0

                ' Rows map to allGiDevices by position, so the table must not hold more rows than
                ' that array. An Active value of "0" marks an absent device. Any other value marks
                ' the device present and copies its Address.
                For Each row In RS485BusTable.Rows

                    If row.Item("Active").ToString = "0" Then
                        ComPorts.allGiDevices(Cntr).PresentOnBus = False
                    Else
                        TotalActiveDev += 1
                        BusSettingsDialog.ActiveDeviceNumber += 1
                        ComPorts.allGiDevices(Cntr).PresentOnBus = True
                        ComPorts.allGiDevices(Cntr).RS485Address = row.Item("Address").ToString
                    End If

                    Cntr += 1

                Next row

                ToolStripStatusLabel8.Text = "Total Devices: " & TotalDev & "/" & TotalActiveDev
                DisplayDeviceAddresses()
                ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1


            End If

            ' The port name is picked by combo box index, so cmbPort must list ports in
            ' myPortNames order and have a selection. An index of -1 fails.
            UserPort1.SelectedPort.PortName = ComPorts.myPortNames(MyPortSettingsDialog.cmbPort.SelectedIndex)
            tqBackColor = ToolStripStatus_TQ.BackColor

            If (MyPortSettingsDialog.chkOpenComPortOnStartup.Checked = True) Then

                ' Opening here marks the port ready to transmit at once.
                UserPort1.PortOpen = UserPort1.OpenComPort
                UserPort1.ReadyToTransmit = True

                AccessForm("DisplayCurrentSettings", "", Color.Black)

                AccessForm("DisplayStatus", "", Color.Black)

            Else
                DisplayCurrentSettings()
            End If

            tmrTxQueue.Start()

            If (MyPortSettingsDialog.chkMonitor.Checked = True) Then
                grbTRmonitor.Visible = True
            Else
                grbTRmonitor.Visible = False
            End If

        End If


        'Add method for delegate 'UserInterfaceData' (data sent from sub running on port communication thread to the main thread) to this sub.
        AddHandler ComPorts.UserInterfaceData, AddressOf AccessFormMarshal
        'Add method for delegate 'UserInterfaceData' (data sent from sub running on port communication thread to the main thread) to this sub.
        AddHandler PortSettingsDialog.UserInterfaceData, AddressOf AccessFormMarshal
        'Add method for delegate 'UserInterfacePortSettings' to this sub.
        AddHandler PortSettingsDialog.UserInterfacePortSettings, AddressOf SetPortParameters
        'Add method for delegate 'UserInterfaceControlSettings' to this sub.
        AddHandler PortSettingsDialog.UserInterfaceControlSettings, AddressOf SetControlParameters


        ' The saved intervals override the 200 ms defaults set above. Timer.Interval rejects 0 or
        ' less, so saved values must be positive.
        tmrTxQueue.Interval = savedTxTimeInterval
        tmrPIRead.Interval = savedPVSampleInt

        FormLoaded = True

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If PIlogStream IsNot Nothing Then

            'Close current files

            PIsw.Close()
            PIlogStream.Close()

        End If

        If AlarmLogStream IsNot Nothing Then

            'Close current file
            ALsw.Close()
            AlarmLogStream.Close()

            mnuFile_Read.Text = "Open Alarm Log File"
            AlarmLogFileOpened = False
            AlarmLogFileName = ""

        End If


        ' The port is closed and preferences saved only after the log files, on every way the form
        ' closes.
        UserPort1.CloseComPort(UserPort1.SelectedPort)
        SavePreferences()  'Save the current parameters.

    End Sub

#End Region

    ''' <summary>
    ''' This also fires for the Clear and Rtf assignment in TrimTextBoxContents, not only for
    ''' received characters.
    ''' </summary>
    Private Sub rtbMonitor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbMonitor.TextChanged

        'When characters have been received this subroutine processes the raw input.
        'This subroutine is called everytime text has been put into 'rtbMonitor.Text'(data displayed in the terminal screen).
        ProcessTextboxInput()

    End Sub

    ''' <summary>
    ''' Sends what the user types into the terminal to the port. Typed text is inserted at the caret
    ''' in the transmit colour; received text is appended in the receive colour and trimming
    ''' replaces the whole text, so neither is sent. Enter sends a CR.
    ''' </summary>
    Private Sub ProcessTextboxInput()
        Dim added As Integer = rtbMonitor.TextLength - monitorTextLength
        monitorTextLength = rtbMonitor.TextLength
        If added <= 0 OrElse added > rtbMonitor.SelectionStart Then Exit Sub
        If rtbMonitor.SelectionColor.ToArgb <> colorTransmit.ToArgb Then Exit Sub
        UserPort1.WriteToComPort(rtbMonitor.Text.Substring(rtbMonitor.SelectionStart - added, added).Replace(vbLf, vbCr))
    End Sub

    Private Sub tmrLookForPortChanges_Tick(sender As Object, e As EventArgs) Handles tmrLookForPortChanges.Tick

        ComPorts.FindComPorts()

        If ComPorts.comPortExists Then ' If a port is found in the List go inside.
            ' Polling stops at the first tick that finds a port. The saved settings go into the
            ' dialog before SetPortParameters reads them.
            tmrLookForPortChanges.Stop()
            DisplayStatus("COM port(s) found.", Color.Black)

            MyPortSettingsDialog.DisplayComPorts()
            ' As at a start with a port: all saved parameters go into the dialog and the port, the
            ' port being the one the dialog shows, and the dialog keeps them to detect changes.
            UsePreferencesToSelectParameters()
            UserPort1.SelectedPort.PortName = CStr(MyPortSettingsDialog.cmbPort.SelectedItem)
            MyPortSettingsDialog.SavePortParameters()
            MyPortSettingsDialog.SaveControlParameters()
            grbTRmonitor.Visible = MyPortSettingsDialog.chkMonitor.Checked

            SetPortParameters(UserPort1.SavedPortName, UserPort1.SavedBitRate, UserPort1.SavedHandshake, UserPort1.SavedInterface, UserPort1.SavedTxRxMonitor)

            DisplayCurrentSettings()

            ' SetPortParameters clears ParameterChanged when the dialog reports no change. It is
            ' forced True here so the saved settings count as applied to the newly found port.
            UserPort1.ParameterChanged = True


        End If

    End Sub

#Region "Process received data"

    Private Sub MakeData(Data As String)
        'After a carriage return is received by ProcessRxMessage this sub removes remaining cr characters, special characters, and
        'non-printing characters from the data for display purposes only
        Dim J As Integer
        Dim dataLength As Integer
        Dim DaChar As Char
        Dim charCode As Integer
        Dim DaK As String
        DaK = ">"

        blFlagCR = False

        'For Filtering the Data coming in -----------------------------------------------------------------------
        If RS232 Then
            ' Every ">" is stripped only in RS-232 mode; on RS-485 it stays in the reply.
            J = InStr(Data, DaK)
            Do While J > 0
                Data = Strings.Left(Data, J - 1) & Mid$(Data, J + 1)
                J = InStr(Data, DaK)
            Loop
        End If

        J = InStr(Data, vbLf)

        Do While J > 0
            Data = Strings.Left(Data, J - 1) & Mid$(Data, J + 1)
            J = InStr(Data, vbLf)
        Loop

        J = InStr(Data, vbCr)
        ' Each CR marks the end of a reply. It stops the Rx timeout and clears the error counter,
        ' so a device that answers in time never builds up errors. The status is cleared once for
        ' every CR found, not once per call.
        Do While J <> 0
            Data = Strings.Left(Data, J - 1) & Mid$(Data, J + 1)
            J = InStr(Data, vbCr)
            blFlagCR = True
            tmrRxTimeOut.Stop()
            AccessForm("DisplayStatus", "", Color.Black)

            CommErrorCounter = 0
            ToolStripStatusLabel5.ForeColor = Color.Black
            ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        Loop

        dataLength = Len(Data)
        ' From the end back, so a removal shifts only characters already looked at.
        For J = dataLength To 1 Step -1
            DaChar = CChar(Mid$(Data, J, 1))
            charCode = Asc(DaChar)
            'Instructs the Statement to look at a list of Characters needing to be Filtered Out
            If charCode > 126 Or charCode < 32 Then
                If J Then
                    Data = Strings.Left(Data, J - 1) & Mid$(Data, J + 1)
                End If
            End If
        Next J

        'all Characters in the Rx stream that are needing to be filtered are removed

        ' Text without a CR is only appended to strRxTerm, so fragments build up across calls
        ' until a CR arrives. Example: "12.5" followed by "3" & vbCr & vbLf gives the single reply
        ' "12.53" on the second call.
        strRxTerm = strRxTerm & Data
        If blFlagCR Then


            UserPort1.RxString = strRxTerm

            ' ProcessRxMessage runs only while ReadyToTransmit is False. A complete reply that
            ' arrives while it is True is shown in lblRs but not processed. Either way
            ' ReadyToTransmit ends up True.
            If Not UserPort1.ReadyToTransmit Then
                UserPort1.ProcessRxMessage(strRxTerm)
            End If

            UserPort1.ReadyToTransmit = True

            lblRs.Text = strRxTerm
            ToolStripStatus_TQ.BackColor = tqBackColor
            Debug.Print("Filtered - " & strRxTerm)
            strRxTerm = ""

        End If


    End Sub

    Private Sub tmrRxTimeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRxTimeOut.Tick

        Dim question, title As String
        Dim mint As Integer
        Dim mystyle As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim noReplyStatus As String

        question = "Slave Responce Time Out!" & vbCrLf & "Do you want to continue?"
        mystyle = MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2
        title = "Communication Error"

        If RunAllPIupdateActive Then 'This is the All PI update from the RS485Bus Dialog
            If AllDevSynchronized Then
                Try


                    noReplyStatus = "No Responce from Slave Device: " & CurDevInd.ToString & "  Address: " & strCurrentAddress


                    ComPorts.allPiDevices(CurDevInd).AllPIErrorCounter += 1
                    DisplayStatus(noReplyStatus, Color.Red)

                    ' The device is dropped on its third miss counted in AllPIErrorCounter. After
                    ' the first and second misses polling just moves on to the next device.
                    If ComPorts.allPiDevices(CurDevInd).AllPIErrorCounter < 3 Then

                        'If not last Dev then increment AllDev
                        If AllDev < TotalPIDev - 1 Then
                            ' This is a round robin over AllPIDevIndexes. AllDev wraps to 0 after
                            ' TotalPIDev - 1, so with 4 devices it runs 0, 1, 2, 3, 0.
                            AllDev += 1
                        Else
                            AllDev = 0
                        End If

                        CurDevInd = AllPIDevIndexes(AllDev)
                        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address

                    Else

                        ' The PI list is rebuilt from scratch. All 64 slots are set to -1, then
                        ' filled in index order with devices that are both PresentOnBus and still
                        ' ActuallyOnBus. LastPIIndex ends on the highest such index.
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        'This device is not responding, re-build the PI update list of devices found to be responsive 
                        For mint = 0 To 63
                            AllPIDevIndexes(mint) = -1
                        Next mint

                        NumOfControllers = 0
                        TotalPIDev = 0
                        Dim Indexer As Integer = 0
                        Dim Indexer2 As Integer = 0

                        'Look for devices that are known to be attached to the bus. (user may have changed over time).
                        'Then, for these identified devices, PresentonBus from prior searching, look for hw index, address, 
                        'or allDevices etc. that where not where previous thought to be.
                        'Needs to process correctly, ie not loose traces of the working devices on the bus.
                        Do While Indexer2 <= 63

                            'Check devices identified to be particpating.
                            If ComPorts.allGiDevices(Indexer2).PresentOnBus Then
                                'Has the PI responsiveness established just now.
                                If ComPorts.allPiDevices(Indexer2).ActuallyOnBus Then

                                    AllPIDevIndexes(Indexer) = Indexer2
                                    Indexer = Indexer + 1

                                    'Count number of TP or controllers so that complex graphics not drawn when not needed.
                                    If ComPorts.allGiDevices(Indexer2).TPoption = "Y" Then
                                        NumOfControllers = NumOfControllers + 1
                                    End If
                                    LastPIIndex = Indexer2
                                    TotalPIDev = TotalPIDev + 1

                                End If

                            End If
                            Indexer2 = Indexer2 + 1
                        Loop

                        'Re-Establish Table layout as more or less devices are now part of the PI updates.
                        InitializeTableLayout()

                        AllDev = 0 ' Reset the counter

                        ' With no responsive device left, CurDevInd keeps its old value and
                        ' tmrAllPIRead is not restarted below.
                        If TotalPIDev > 0 Then
                            CurDevInd = AllPIDevIndexes(AllDev) 'Start from a clean slate
                        End If

                        ' Retrieve the address of the current device being handled.
                        If (CurDevInd >= 0 And CurDevInd < 64) Then ' Check to see if device index in range.
                            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                        End If



                    End If
                    ' If we have at least one device responding then resume
                    If TotalPIDev > 0 Then tmrAllPIRead.Start()

                Catch ex As Exception
                    DisplayException(ModuleName, ex)
                End Try
            Else
                DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Color.Red)

                If CommErrorCounter >= savedNumOfErrors Then
                    tmrSincAll.Start()
                End If

            End If

        Else
            DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Color.Red) ' "COM Port Rx Time Out"
        End If

        ' The global counter goes up on every timeout, whatever mode is active. It returns to 0
        ' when MakeData sees a CR, or below when it reaches savedNumOfErrors.
        CommErrorCounter += 1
        If CommErrorCounter > 0 Then ToolStripStatusLabel5.ForeColor = Color.Red
        ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        tmrRxTimeOut.Stop()

        ' Only when savedNumOfErrors timeouts are reached is an active synchronization asked about
        ' or stopped. Below that count the next transmit is simply allowed. With savedNumOfErrors
        ' at 0 or less, every timeout takes this branch.
        If CommErrorCounter >= savedNumOfErrors Then
            If SyncAllActive Then
                question = "No Responce from Slave Device: " & CurDevInd + 1 & "  Address: " & strCurrentAddress & vbCrLf & "Do you want to continue All Devices Synchronization?"

                ' A progress bar at its maximum means Sync All had already reached the last
                ' device. Sync All ends here and the device selected before it (SelectedDevInd) is
                ' restored.
                If ProgressBar1.Value > (ProgressBar1.Maximum - 1) Then 'at end without a failure

                    SyncAllActive = False

                    CurDevInd = SelectedDevInd
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address

                End If

                ' With savedErrorRep off nothing is asked. Synchronization stops as for a No
                ' answer, except that the device is not marked off the bus.
                If savedErrorRep Then

                    response = MsgBox(question, mystyle, title)

                    If response = vbYes Then
                        ' A Yes answer sets the queue tail back to 0 (shown as TQ:0) before the
                        ' Sync All timer restarts.
                        ComPorts.TxQueueTailIndex = 0
                        UserPort1.ReadyToTransmit = True
                        tmrSincAll.Start()
                    Else

                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        SyncAllActive = False

                        CurDevInd = SelectedDevInd
                        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address

                        lblStanby.Text = ""
                        MenuStrip1.Enabled = True
                        ToolStrip1.Enabled = True
                        lblStanby.Visible = False
                        ProgressBar1.Visible = False
                        If RunAllPIupdateActive Then RunStopPIUpdateAll()
                        UserPort1.ReadyToTransmit = True
                    End If

                Else
                    SyncAllActive = False

                    CurDevInd = SelectedDevInd
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
                    lblStanby.Text = ""
                    MenuStrip1.Enabled = True
                    ToolStrip1.Enabled = True
                    lblStanby.Visible = False
                    ProgressBar1.Visible = False
                    If RunAllPIupdateActive Then RunStopPIUpdateAll()
                    UserPort1.ReadyToTransmit = True
                End If


            Else
                If SyncCurrentActive Then
                    question = "No Responce from Slave Device: " & CurDevInd + 1 & "  Address: " & strCurrentAddress & vbCrLf _
                    & "Do you want to continue Device Synchronization?"

                    If savedErrorRep Then
                        response = MsgBox(question, mystyle, title)
                        If response = vbYes Then
                            UserPort1.ReadyToTransmit = True
                        Else

                            SyncCurrentActive = False

                            ComPorts.TxQueueTailIndex = 0
                            ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                            MenuStrip1.Enabled = True
                            ToolStrip1.Enabled = True
                            ProgressBar1.Visible = False

                            If RunPIupdateActive Then RunStopPIUpdateCurrent()

                            UserPort1.ReadyToTransmit = True

                        End If

                    Else

                        SyncCurrentActive = False

                        ComPorts.TxQueueTailIndex = 0
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        MenuStrip1.Enabled = True
                        ToolStrip1.Enabled = True
                        ProgressBar1.Visible = False

                        If RunPIupdateActive Then RunStopPIUpdateCurrent()

                        UserPort1.ReadyToTransmit = True

                    End If
                Else
                    UserPort1.ReadyToTransmit = True
                End If
            End If

            ToolStripStatusLabel5.ForeColor = Color.Black
            CommErrorCounter = 0
            ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        Else

            UserPort1.ReadyToTransmit = True
        End If


    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click

        UserPort1.CloseComPort(UserPort1.SelectedPort)
        SavePreferences()

        If Not PIlogStream Is Nothing Then
            'Close current file
            PIsw.Close()
            PIlogStream.Close()
        End If

        ' Me.Close raises FormClosing, which closes the port and saves preferences a second time.
        Me.Close()
    End Sub

    Private Sub mnuCommands_OpenOrClosePort1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommands_OpenOrClosePort1.Click


        ' Is compares string references, not contents. This relies on Text holding the very
        ' instance ButtonTextOpenPort, as the assignments below keep it. An equal string set from
        ' elsewhere takes the close branch.
        If mnuCommands_OpenOrClosePort1.Text Is ButtonTextOpenPort Then ' Find out which text is in the label of the Open/Close Port button.

            ' This is where the user clicks to open the com port.
            UserPort1.OpenComPort()

            If UserPort1.SelectedPort.IsOpen Then 'If the comport is open, set the button label to "Close Port". Otherwise, leave it as it is, showing "Open Port".
                mnuCommands_OpenOrClosePort1.Text = ButtonTextClosePort
            End If

        Else ' This is where the user clicks to close the com port.
            'If the label of the Open/Close Port button is "Close Port", close the port and set the button label to "Open Port".

            UserPort1.CloseComPort(UserPort1.SelectedPort)

            If Not UserPort1.SelectedPort.IsOpen Then
                mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
                'close the Terminal I/O Window
                mnu_Commands_OpenTerminal.Text = "Open Terminal"
                rtbMonitor.Visible = False
            End If


        End If

    End Sub

    Private Sub mnuProperties_PortSettings1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProperties_PortSettings1.Click
        ComPortSettings()
    End Sub

    Private Sub ComPortSettings()
        'This is where the user sets communications parameters for the comport.
        MyPortSettingsDialog.DisplayComPorts()

        MyPortSettingsDialog.SelectComPort(UserPort1.SelectedPort.PortName)

        MyPortSettingsDialog.SelectBitRate(UserPort1.SelectedPort.BaudRate)
        MyPortSettingsDialog.SelectHandshaking(UserPort1.SelectedPort.Handshake)

        'Set a mark on the ComPorts object so, when the Options box closes, it can be determined whether the port parameters have actually changed.
        UserPort1.ParameterChanged = False 'This variable is set to "TRUE" in CommonPortSettingsDialog.cmdOK_Click.

        MyPortSettingsDialog.ShowDialog() 'Display the dialog box for setting communication parameters.


    End Sub

    Private Sub SetControlParameters(ByVal userErrorRep As Boolean, ByVal userNumOfErrors As Integer, ByVal userPVSampleInt As Integer, ByVal userLogSampleInt As Integer, ByVal userRxTimeOut As Integer, ByVal userPIlogMask As Integer, ByVal userTxTimeInterval As Integer)
        ' Values are applied only when the dialog flags a change. The Rx timeout takes effect at
        ' once. The new Tx and PV intervals are only stored in the saved fields and are not pushed
        ' into tmrTxQueue or tmrPIRead here.
        If MyPortSettingsDialog.ControlParameterChanged Then
            savedErrorRep = userErrorRep
            savedNumOfErrors = userNumOfErrors
            savedPVSampleInt = userPVSampleInt
            savedTxTimeInterval = userTxTimeInterval
            savedLogSampleInt = userLogSampleInt
            ' Timer.Interval rejects 0 or less, so userRxTimeOut must be positive.
            tmrRxTimeOut.Interval = userRxTimeOut
            savedPIlogMask = userPIlogMask

            MyPortSettingsDialog.SaveControlParameters() 'Save control parameters.

        End If

    End Sub

    Private Sub mnu_Commands_OpenTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Commands_OpenTerminal.Click


        OpenTerminalWindow()

    End Sub

    Private Sub OpenTerminalWindow()

        If rtbMonitor.Visible Then
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
            rtbMonitor.Visible = False
            ToolStripButton2.Checked = False
        Else
            mnu_Commands_OpenTerminal.Text = "Close Terminal"
            rtbMonitor.Visible = True
            rtbMonitor.Focus()
            ToolStripButton2.Checked = True
        End If

    End Sub

    Private Sub tmrRealTime_Tick(sender As Object, e As EventArgs) Handles tmrRealTime.Tick
        ToolStripStatusLabel9.Text = DateTime.Now.ToString
    End Sub

    Private Sub tmrTxQueue_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTxQueue.Tick

        UserPort1.ProcessTxQueue()
        ' TQ shows TxQueueTailIndex after each pass of the queue.
        ToolStripStatus_TQ.Text = "TQ:" & ComPorts.TxQueueTailIndex

    End Sub

    Private Sub mnuFile_Create_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Create.Click
        CreateRS485DatabaseFile()
    End Sub



#End Region

End Class
