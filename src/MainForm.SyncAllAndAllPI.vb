' Runs a "synchronise all" pass over up to 64 RS-485 device slots, then keeps a live table and log
' files for the devices that answered. SyncAllActiveDev opens the port if needed and finds the
' present slots. It queues 14 read commands for slot 0 and leaves tmrSincAll_Tick to step through
' the later slots. When the pass passes LastIndex it restores the user's device and the UI. If
' RunAllPIupdateActive is set, it packs the answering slots into AllPIDevIndexes, writes the PI
' log header once and starts tmrAllPIRead. GetAllPITable and tmrAllPIRecord_Tick then read that
' list, bounded by TotalPIDev, together with savedPIlogMask and TotalRecPVNumber.
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.IO.Ports


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------------
    Friend MyPortSettingsDialog As PortSettingsDialog

    ''' <summary>
    ''' Highest slot index marked PresentOnBus, set by SyncAllActiveDev; tmrSincAll_Tick ends the
    ''' pass once CurDevInd goes past it.
    ''' </summary>
    Friend LastIndex As Integer
    ''' <summary>
    ''' Highest slot that was both present and ActuallyOnBus when the last pass ended.
    ''' </summary>
    Friend LastPIIndex As Integer

    ''' <summary>
    ''' Number of valid entries at the front of AllPIDevIndexes; the header, table and record loops
    ''' all run from 0 to TotalPIDev - 1.
    ''' </summary>
    Friend TotalPIDev As Integer
    ''' <summary>
    ''' Count of listed devices whose TPoption is "Y", rebuilt from zero at the end of each pass.
    ''' </summary>
    Friend NumOfControllers As Integer
    ''' <summary>
    ''' Position in AllPIDevIndexes, not a slot number; reset to 0 before tmrAllPIRead is started.
    ''' </summary>
    Friend AllDev As Integer
    ''' <summary>
    ''' Number of set bits among bits 0 to 2 of savedPIlogMask (0 to 3), fixed when the header is
    ''' written; tmrAllPIRecord_Tick uses it to choose tab padding so values line up under the
    ''' header.
    ''' </summary>
    Friend TotalRecPVNumber As Integer

    '---------------------------------------------------------

    Private savedPIlogMask As Integer
    '--------------------------------------------------------------------------------------
    '
    Friend PIlogStream As Stream
    ''' <summary>
    ''' Used here only to name the file in error messages.
    ''' </summary>
    Friend PILogFileName As String
    ''' <summary>
    ''' Receives both the header lines and the record lines; both writers first check that
    ''' PIlogStream is not Nothing.
    ''' </summary>
    Friend PIsw As System.IO.StreamWriter

    '-----------------------------------------------------------------
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Disabled together with MenuStrip1 while a synchronise pass runs, and re-enabled when
    ''' tmrSincAll_Tick ends the pass.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Shows "FA:" plus the last global flow-alarm request that GetAllPITable consumed.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel14 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Shows "MT:", the last global totalizer 1 request and the start percentage of the selected
    ''' device.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel15 As System.Windows.Forms.ToolStripStatusLabel
    '========================================================================================================

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click

        ImportConfigurationFile()
    End Sub
    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click

        EditConfiguration()
    End Sub
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        CreateRS485DatabaseFile()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.AboutBox1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the help file from the application's startup folder; any exception is shown in a
    ''' message box instead of escaping the handler.
    ''' </summary>
    Private Sub ViewHelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewHelpToolStripMenuItem.Click
        Try
            System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\ELMENIA-HELP.chm")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same action as the Help menu item, reached from the toolbar.
    ''' </summary>
    Private Sub HelpToolStripButton_Click(sender As Object, e As EventArgs) Handles HelpToolStripButton.Click
        Try
            System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\ELMENIA-HELP.chm")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '===========================================================================================
    Private Sub DataLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataLogToolStripMenuItem.Click
        ' Opens the port only if it is closed; ReadyToTransmit and the status refresh run only on
        ' that path, so an already open port is left as it is before the data-log dialog is shown.
        If Not (UserPort1.PortOpen) Then

            UserPort1.PortOpen = UserPort1.OpenComPort
            '------------------------------------------
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
            '-----------------------------------------
        End If
        '----------------------------------------
        My.Forms.DL_FromFile.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the event log dialog without touching the port.
    ''' </summary>
    Private Sub EventLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EventLogToolStripMenuItem.Click
        My.Forms.EL_FromFile.ShowDialog()
    End Sub

    Private Sub SynchroniseAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SynchroniseAllToolStripMenuItem.Click
        SyncAllActiveDev()
    End Sub
    ' Application takes control of port and executes 
    Private Sub SyncAllActiveDev()
        ' Starts a synchronise pass: resets per-slot bus state, counts present slots, sets up the
        ' progress bar and locks the menus. It then handles slot 0 directly; tmrSincAll_Tick
        ' handles every later slot. With no present slot it does nothing beyond opening the port.
        Dim j As Integer

        ' LastIndex and the counter j are rebuilt from scratch on each pass, so a bus with no
        ' present slots leaves LastIndex at 0 and j at 0.
        LastIndex = 0
        j = 0
        ' Same lazy port opening as the data-log handler, so the queued commands have an open
        ' port.
        If Not (UserPort1.PortOpen) Then

            UserPort1.PortOpen = UserPort1.OpenComPort
            '------------------------------------------
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
            '-----------------------------------------
        End If
        '----------------------------------------------------------------
        For DevIndex As Integer = 0 To 63
            ' Every slot's ActuallyOnBus flag and error counter are cleared before the pass; at
            ' the end, tmrSincAll_Tick lists only the slots whose flag is True again.
            With ComPorts.allPiDevices(DevIndex)
                .ActuallyOnBus = False
                .AllPIErrorCounter = 0

            End With
            ' LastIndex ends as the highest present slot. Example: slots 2, 5 and 9 present give
            ' LastIndex 9 and j 3.
            If ComPorts.allGiDevices(DevIndex).PresentOnBus Then
                LastIndex = DevIndex
                j = j + 1
            End If
        Next

        ' With j = 0 there is no progress bar, SyncAllActive stays unchanged and no timer is
        ' started.
        If j > 0 Then

            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ' Sized for 14 commands per present device plus one. Example: j = 3 gives Maximum 43,
            ' counting up from 1 in steps of 1.
            ProgressBar1.Maximum = 14 * j + 1
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            lblStanby.Text = "Synchronizing Devices on RS-485 Bus. Please Standby… "
            lblStanby.Visible = True
            ' Menus and toolbar stay disabled until tmrSincAll_Tick passes LastIndex, so no other
            ' command can be started from them during the pass.
            MenuStrip1.Enabled = False
            ToolStrip1.Enabled = False
            '------------------------------------------------------------------------
            SyncAllActive = True
            ' The user's current device is saved and restored when the pass ends; the pass itself
            ' always starts at slot 0.
            SelectedDevInd = CurDevInd
            CurDevInd = 0
            ' strCurrentAddress is kept in step with CurDevInd each time the pass moves to a new
            ' slot.
            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
            ' If slot 0 is present, its 14 reads are queued and this method does not start
            ' tmrSincAll itself. If it is absent, the timer is started and its first tick moves on
            ' to slot 1.
            If ComPorts.allGiDevices(CurDevInd).PresentOnBus Then
                '********* 14 steps *************************************
                ComPorts.SendComandToTxQueue("mr,1")          ' read present Flow rate 
                ComPorts.SendComandToTxQueue("mi")            ' read present Flow MASS
                ComPorts.SendComandToTxQueue("u")             ' Read present configuration
                ComPorts.SendComandToTxQueue("de")            ' read Meter Diagnostic Events
                ComPorts.SendComandToTxQueue("dm")            ' read Meter Diagnostic Mask 

                ComPorts.SendComandToTxQueue("fa,s")          ' read Flow Rate Alarm value
                ComPorts.SendComandToTxQueue("ta,s")          ' read temp Rate Alarm value
                ComPorts.SendComandToTxQueue("o,1,s")         ' read Meter Total Count 1
                ComPorts.SendComandToTxQueue("o,2,s")         ' read Meter Total Count 2
                ComPorts.SendComandToTxQueue("mr,1000")       ' read Meter Flow Temperature 
                ComPorts.SendComandToTxQueue("pt,r")           ' read Pulse rate at current flow rate display
                ComPorts.SendComandToTxQueue("pt,s")           ' read Pulse Rate at start-up setup
                ComPorts.SendComandToTxQueue("mt,r")           ' read Modbus Pulse Vs Flowrate display text 
                ComPorts.SendComandToTxQueue("mt,s")           ' read Modbus Pulse Vs Flowrate setup
                '***************************************
            Else
                '******* start up polling timer *********************
                tmrSincAll.Start()

            End If


        End If

    End Sub
    ''' <summary>
    ''' Advances the pass by one slot per call. A present slot gets the same 14 reads as slot 0. An
    ''' absent slot only restarts the timer, so each absent slot costs one tick interval. Once
    ''' CurDevInd passes LastIndex, the pass ends and the optional all-device setup runs.
    ''' </summary>
    Private Sub tmrSincAll_Tick(sender As Object, e As EventArgs) Handles tmrSincAll.Tick
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim LocTotalUnit As String = ""

        ' Stopped before any work, so this timer never fires again by itself. Here it is restarted
        ' only for absent slots.
        tmrSincAll.Stop()

        ' Example: with LastIndex 9 and CurDevInd 9, this step makes it 10 and the Else branch
        ' below ends the pass.
        CurDevInd = CurDevInd + 1
        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
        '-----------------------------------------------------------
        If CurDevInd <= LastIndex Then

            ' Same command set and order as in SyncAllActiveDev, so every present device gets an
            ' identical read sequence.
            If ComPorts.allGiDevices(CurDevInd).PresentOnBus Then
                '********* 14 steps *************************************
                ComPorts.SendComandToTxQueue("mr,1")          ' read present Flow rate 
                ComPorts.SendComandToTxQueue("mi")            ' read present Flow MASS
                ComPorts.SendComandToTxQueue("u")             ' Read present configuration
                ComPorts.SendComandToTxQueue("de")            ' read Meter Diagnostic Events
                ComPorts.SendComandToTxQueue("dm")            ' read Meter Diagnostic Mask 

                ComPorts.SendComandToTxQueue("fa,s")          ' read Flow Rate Alarm value
                ComPorts.SendComandToTxQueue("ta,s")          ' read temp Rate Alarm value
                ComPorts.SendComandToTxQueue("o,1,s")         ' read Meter Total Count 1
                ComPorts.SendComandToTxQueue("o,2,s")         ' read Meter Total Count 2
                ComPorts.SendComandToTxQueue("mr,1000")       ' read Meter Flow Temperature 
                ComPorts.SendComandToTxQueue("pt,r")           ' read Pulse rate at current flow rate display
                ComPorts.SendComandToTxQueue("pt,s")           ' read Pulse Rate at start-up setup
                ComPorts.SendComandToTxQueue("mt,r")           ' read Modbus Pulse Vs Flowrate display text 
                ComPorts.SendComandToTxQueue("mt,s")           ' read Modbus Pulse Vs Flowrate setup
                '***************************************
            Else
                '******* start up polling timer *********************
                tmrSincAll.Start()

            End If

        Else
            ' End of pass: clears the flag, returns to the device that was selected before the
            ' pass and unlocks the UI.
            SyncAllActive = False
            CurDevInd = SelectedDevInd
            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
            lblStanby.Text = ""
            MenuStrip1.Enabled = True
            ToolStrip1.Enabled = True
            lblStanby.Visible = False
            ProgressBar1.Visible = False


            ' The table, log header and polling are set up only when RunAllPIupdateActive is set;
            ' otherwise the pass ends with the UI restore above.
            If RunAllPIupdateActive Then
                ' Packs the answering slots in ascending order from index 0. Example: slots 2 and
                ' 9 present and answering give AllPIDevIndexes(0) = 2, AllPIDevIndexes(1) = 9,
                ' TotalPIDev 2 and LastPIIndex 9. Entries past TotalPIDev - 1 keep their old
                ' values.
                NumOfControllers = 0
                TotalPIDev = 0
                j = 0
                For i = 0 To 63
                    If ComPorts.allGiDevices(i).PresentOnBus Then
                        If ComPorts.allPiDevices(i).ActuallyOnBus Then
                            AllPIDevIndexes(j) = i
                            j = j + 1
                            ' Only listed devices count, so NumOfControllers never exceeds
                            ' TotalPIDev.
                            If (ComPorts.allGiDevices(i).TPoption = "Y") Then
                                NumOfControllers = NumOfControllers + 1
                            End If
                            LastPIIndex = i
                            TotalPIDev = TotalPIDev + 1
                        End If
                    End If
                Next
                '---------------------------------------------------------------------------
                GroupBox1.Visible = True
                '-----------------------------------
                InitializeTableLayout()
                ' The header is written at most once per log file. It needs an open file, the
                ' checkbox ticked and PILogFileHeader False. PILogFileHeader is set True even when
                ' the stream was missing and only the error was shown.
                If PILogFileOpened Then
                    If MyPortSettingsDialog.CheckBox1.Checked Then
                        If (PILogFileHeader = False) Then

                            If Not (PIlogStream Is Nothing) Then
                                Dim Mk As Integer
                                Dim DashLine As String
                                Dim BitMask As Integer
                                Dim MaskedBit As Integer
                                Dim DevNum As Integer

                                Dim NameLine As String
                                Dim TitleLine As String
                                Dim UnitLine As String
                                Dim DevNameLen As Integer


                                ' NameLine holds device names, TitleLine column titles and UnitLine
                                ' units. Each device's column group is padded with tabs so it sits
                                ' over the values written by tmrAllPIRecord_Tick.
                                Mk = 0
                                NameLine = "Device ID:   " & vbTab & vbTab
                                TitleLine = "Date and Time" & vbTab & vbTab
                                UnitLine = "             " & vbTab & vbTab
                                DashLine = "---------"


                                ' Mk counts the selected columns in the low three mask bits;
                                ' higher bits are ignored. Example: mask 5 (bits 0 and 2) gives Mk
                                ' 2.
                                For i = 0 To 2
                                    BitMask = 1 << i
                                    MaskedBit = BitMask And savedPIlogMask
                                    If (MaskedBit > 0) Then
                                        Mk = Mk + 1
                                    End If
                                Next
                                ' Saved for tmrAllPIRecord_Tick, which pads each value according
                                ' to this count rather than re-counting the mask.
                                TotalRecPVNumber = Mk

                                ' One column group per listed device, in AllPIDevIndexes order,
                                ' which is the same order tmrAllPIRecord_Tick writes values in.
                                For k = 0 To TotalPIDev - 1
                                    If k > 0 Then
                                        NameLine = NameLine & vbTab
                                    End If
                                    DevNum = AllPIDevIndexes(k)

                                    ' The label uses the slot number as stored (0-based), while
                                    ' GetAllPITable shows slot + 1.
                                    NameLine = NameLine & "Device# " & AllPIDevIndexes(k).ToString & " : " & myDeviceName(DevNum)

                                    ' Padding after the name widens with the number of columns
                                    ' under it: none for Mk 1, one tab for Mk 2, three tabs
                                    ' otherwise.
                                    If (Mk = 1) Then
                                    ElseIf (Mk = 2) Then
                                        NameLine = NameLine & vbTab
                                    Else
                                        NameLine = NameLine & vbTab & vbTab & vbTab

                                    End If

                                    ' Fetched once per device and used for both totalizer unit
                                    ' cells.
                                    LocTotalUnit = GetTotalUnitsAllPI(AllPIDevIndexes(k))
                                    j = 0
                                    For i = 0 To 2
                                        BitMask = 1 << i
                                        MaskedBit = BitMask And savedPIlogMask
                                        If (MaskedBit > 0) Then
                                            ' Columns are emitted in bit order: bit 0 flow rate,
                                            ' bit 1 M totalizer, bit 2 P totalizer. The separator
                                            ' tabs before each title depend on Mk and on whether
                                            ' this is the first device.
                                            Select Case i
                                                Case 0

                                                    ' The first device's flow title follows the "Date
                                                    ' and Time" title directly; later devices get
                                                    ' separators whose width depends on Mk.
                                                    If (k > 0) Then
                                                        If (Mk = 1) Then
                                                            TitleLine = TitleLine & vbTab & vbTab
                                                            UnitLine = UnitLine & vbTab & vbTab
                                                        ElseIf (Mk = 2) Then
                                                            TitleLine = TitleLine & vbTab & vbTab
                                                            UnitLine = UnitLine & vbTab & vbTab & vbTab
                                                        Else
                                                            TitleLine = TitleLine & vbTab
                                                            UnitLine = UnitLine & vbTab & vbTab

                                                        End If

                                                    End If


                                                    TitleLine = TitleLine & "Flow Rate  "
                                                    UnitLine = UnitLine & ComPorts.allGiDevices(AllPIDevIndexes(k)).VolFlowUnits

                                                Case 1
                                                    ' For the first device, one title tab and three unit
                                                    ' tabs always come first, whether the date title or
                                                    ' a flow title precedes this one.
                                                    If (k > 0) Then
                                                        If (Mk > 0) Then
                                                            If (Mk = 1) Then
                                                                TitleLine = TitleLine & vbTab & vbTab
                                                                UnitLine = UnitLine & vbTab & vbTab
                                                            ElseIf (Mk = 2) Then
                                                                TitleLine = TitleLine & vbTab
                                                                UnitLine = UnitLine & vbTab & vbTab
                                                            Else
                                                                TitleLine = TitleLine & vbTab
                                                                UnitLine = UnitLine & vbTab & vbTab

                                                            End If

                                                        End If

                                                    Else
                                                        TitleLine = TitleLine & vbTab
                                                        UnitLine = UnitLine & vbTab & vbTab & vbTab

                                                    End If
                                                    UnitLine = UnitLine & LocTotalUnit
                                                    TitleLine = TitleLine & "M Totalizer  "


                                                Case 2
                                                    ' Mk is at least 1 whenever this branch runs, so the
                                                    ' P totalizer title always gets one leading tab and
                                                    ' its unit three.
                                                    If (Mk > 0) Then
                                                        TitleLine = TitleLine & vbTab
                                                        UnitLine = UnitLine & vbTab & vbTab & vbTab

                                                    End If
                                                    TitleLine = TitleLine & "P Totalizer  "
                                                    UnitLine = UnitLine & LocTotalUnit

                                            End Select
                                            j = j + 1

                                        End If
                                    Next

                                Next
                                ' Tabs count as one character each in Len. Example: a NameLine of 50
                                ' characters gives 9 + 61 = 70 dashes.
                                DevNameLen = Len(NameLine)

                                For i = 0 To DevNameLen + 10
                                    DashLine = DashLine & "-"
                                Next

                                ' With no column selected nothing is written, but PILogFileHeader
                                ' is still set below, so the header is not tried again for this
                                ' file.
                                If (Mk > 0) Then
                                    PIsw.WriteLine(NameLine)
                                    PIsw.WriteLine(TitleLine)
                                    PIsw.WriteLine(UnitLine)
                                    PIsw.WriteLine(DashLine)
                                    PIsw.WriteLine(" ")
                                End If
                            Else
                                MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                            End If
                            PILogFileHeader = True
                        End If

                    End If

                    ' The log control button is enabled whenever a log file is open, whether or
                    ' not the header checkbox is ticked.
                    btnPILogControl.Enabled = True
                    If (PILogRecActive) Then
                    End If
                End If
                '----------------------------------------------------------------------------------------
                AllDevSynchronized = True
                ' CurDevInd was restored from SelectedDevInd at the end of the pass, so this keeps
                ' the same device as the selection.
                SelectedDevInd = CurDevInd

                AllDev = 0
                ' With no device answering the table stays empty and nothing is polled.
                If TotalPIDev > 0 Then
                    ' Polling starts at the first listed device; AllDev is the list position and
                    ' CurDevInd the matching slot number.
                    CurDevInd = AllPIDevIndexes(AllDev)
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address

                    tmrAllPIRead.Start()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a DataTable with eight string columns and one row per valid list entry, in
    ''' AllPIDevIndexes order. It writes the same values into the row controls indexed by list
    ''' position j, so control row j always shows device AllPIDevIndexes(j). It also logs alarm and
    ''' limit changes and applies any pending global enable/disable requests once.
    ''' </summary>
    Public Function GetAllPITable() As DataTable
        Dim j As Integer
        Dim PITable As DataTable = New DataTable()
        Dim DataRow As System.Data.DataRow
        Dim MyArray(,) As String = New String(1, 1) {}

        Dim DevNum As Integer
        Dim CellId As Integer

        Dim TotalUnits As String
        Dim logTextString As String
        '------------------------------------------
        PITable.Columns.Add("Device", System.Type.GetType("System.String"))
        PITable.Columns.Add("Tag Name", System.Type.GetType("System.String"))
        PITable.Columns.Add("Set Point", System.Type.GetType("System.String"))
        PITable.Columns.Add("Vol. Flow", System.Type.GetType("System.String"))
        PITable.Columns.Add("Totalizer #1", System.Type.GetType("System.String"))
        PITable.Columns.Add("Totalizer #2", System.Type.GetType("System.String"))
        PITable.Columns.Add("F Alarm", System.Type.GetType("System.String"))
        PITable.Columns.Add("D Events", System.Type.GetType("System.String"))




        For j = 0 To TotalPIDev - 1

            DevNum = AllPIDevIndexes(j)
            ' A negative entry gets no row and no alarm log line, and its row controls keep their
            ' old text.
            If DevNum >= 0 Then

                DataRow = PITable.NewRow
                CellId = 0
                ' Devices are shown 1-based: slot 0 appears as "1" in both the table and the
                ' control.
                DataRow.Item("Device") = CStr(DevNum + 1)
                DeviceNum(j).Text = CStr(DevNum + 1)

                ' The table takes the user tag name, while the on-screen control takes
                ' myDeviceName for the same device.
                DataRow.Item("Tag Name") = ComPorts.allGiDevices(DevNum).UserTagName
                TagName(j).Text = myDeviceName(DevNum)

                DataRow.Item("Set Point") = ComPorts.allPiDevices(DevNum).SetPoint


                ' Reading and unit are joined with one space, e.g. "12.5" and a unit give "12.5 "
                ' followed by that unit.
                DataRow.Item("Vol. Flow") = ComPorts.allPiDevices(DevNum).VolFlow & " " & ComPorts.allGiDevices(DevNum).VolFlowUnits
                FlowRate(j).Text = ComPorts.allPiDevices(DevNum).VolFlow & " " & ComPorts.allGiDevices(DevNum).VolFlowUnits
                '=======================================================================
                '=======================================================================

                TotalUnits = GetTotalUnitsAllPI(DevNum)
                DataRow.Item("Totalizer #1") = ComPorts.allPiDevices(DevNum).Total1Reading & " " & TotalUnits
                Totalizer(j).Text = ComPorts.allPiDevices(DevNum).Total1Reading & " " & TotalUnits
                DataRow.Item("Totalizer #2") = ComPorts.allPiDevices(DevNum).Total2Reading & " " & TotalUnits
                Totalizer2(j).Text = ComPorts.allPiDevices(DevNum).Total2Reading & " " & TotalUnits

                DataRow.Item("F Alarm") = ComPorts.allPiDevices(DevNum).FlowAlarmReading
                FlowAlarm(j).Text = ComPorts.allPiDevices(DevNum).FlowAlarmReading
                DataRow.Item("D Events") = ComPorts.allPiDevices(DevNum).DiagnosticEventReg

                ' Temperature controls are updated only for TPoption "Y"; rows for other devices
                ' keep whatever text they had.
                If ComPorts.allGiDevices(DevNum).TPoption = "Y" Then
                    TempReading(j).Text = ComPorts.allPiDevices(DevNum).TempReading
                    TempAlarm(j).Text = ComPorts.allPiDevices(DevNum).TempAlarmReading
                    ' The colour changes only for a non-empty reading: "L" or "H" turns it red,
                    ' any other text black, and an empty reading leaves the previous colour.
                    If Len(ComPorts.allPiDevices(DevNum).TempAlarmReading) > 0 Then
                        If ComPorts.allPiDevices(DevNum).TempAlarmReading = "L" Or ComPorts.allPiDevices(DevNum).TempAlarmReading = "H" Then
                            TempAlarm(j).ForeColor = Color.Red
                        Else
                            TempAlarm(j).ForeColor = Color.Black
                        End If
                    End If

                End If


                If Len(ComPorts.allPiDevices(DevNum).FlowAlarmReading) > 0 Then
                    If ComPorts.allPiDevices(DevNum).FlowAlarmReading = "L" Or ComPorts.allPiDevices(DevNum).FlowAlarmReading = "H" Then
                        FlowAlarm(j).ForeColor = Color.Red
                    Else
                        FlowAlarm(j).ForeColor = Color.Black
                    End If
                End If

                PITable.Rows.Add(DataRow)
            End If

            ' Alarm logging needs an open alarm log, a valid slot and AllPIallRead. Each check
            ' below is edge-triggered: a line is written only when a state changes, so a reading
            ' that stays the same is logged once.
            If AlarmLogFileOpened AndAlso DevNum >= 0 Then
                If AllPIallRead Then
                    ' The held value is updated right after logging, so the next call logs only if
                    ' the reading changes again.
                    If ComPorts.allPiDevices(DevNum).FlowAlarmStatusHold <> ComPorts.allPiDevices(DevNum).FlowAlarmReading Then
                        logTextString = "Device: " & (DevNum + 1).ToString & vbTab
                        logTextString = logTextString & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                        logTextString = logTextString & " Flow Alarm: " & vbTab & ComPorts.allPiDevices(DevNum).FlowAlarmReading
                        ALsw.WriteLine(logTextString)
                        ComPorts.allPiDevices(DevNum).FlowAlarmStatusHold = ComPorts.allPiDevices(DevNum).FlowAlarmReading
                    End If
                    ' Limit logging runs only for mode "E" with a positive limit. Total1HitLimit
                    ' latches after the first line and clears when the reading falls back below
                    ' the limit. Example: limit 100 and readings 90, 105, 110, 95, 101 log at 105
                    ' and again at 101.
                    If ComPorts.allGiDevices(DevNum).Total1Mode = "E" Then
                        If ComPorts.allGiDevices(DevNum).Total1VolLimit > 0 Then
                            ' Val parses the leading number of the reading text; text with no
                            ' leading number gives 0 and so never reaches a positive limit.
                            If (Val(ComPorts.allPiDevices(DevNum).Total1Reading) >= ComPorts.allGiDevices(DevNum).Total1VolLimit) And Not (ComPorts.allPiDevices(DevNum).Total1HitLimit) Then
                                logTextString = "Device: " & (DevNum + 1).ToString & vbTab
                                logTextString = logTextString & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                                logTextString = logTextString & " Total#1: " & vbTab & ComPorts.allPiDevices(DevNum).Total1Reading
                                ALsw.WriteLine(logTextString)
                                ComPorts.allPiDevices(DevNum).Total1HitLimit = True
                            End If

                            If (ComPorts.allPiDevices(DevNum).Total1HitLimit) Then
                                If (Val(ComPorts.allPiDevices(DevNum).Total1Reading) < ComPorts.allGiDevices(DevNum).Total1VolLimit) Then
                                    ComPorts.allPiDevices(DevNum).Total1HitLimit = False
                                End If
                            End If
                        End If
                    End If

                    ' Same latch and re-arm rule as totalizer 1, using the second totalizer's
                    ' mode, limit and flag.
                    If ComPorts.allGiDevices(DevNum).Total2Mode = "E" Then
                        If ComPorts.allGiDevices(DevNum).Total2VolLimit > 0 Then
                            If (Val(ComPorts.allPiDevices(DevNum).Total2Reading) >= ComPorts.allGiDevices(DevNum).Total2VolLimit) And Not (ComPorts.allPiDevices(DevNum).Total2HitLimit) Then
                                logTextString = "Device: " & (DevNum + 1).ToString & vbTab
                                logTextString = logTextString & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                                logTextString = logTextString & " Total#2: " & vbTab & ComPorts.allPiDevices(DevNum).Total2Reading
                                ALsw.WriteLine(logTextString)
                                ComPorts.allPiDevices(DevNum).Total2HitLimit = True

                            End If

                            If ComPorts.allPiDevices(DevNum).Total2HitLimit Then
                                If (Val(ComPorts.allPiDevices(DevNum).Total2Reading) < ComPorts.allGiDevices(DevNum).Total2VolLimit) Then
                                    ComPorts.allPiDevices(DevNum).Total2HitLimit = False
                                End If
                            End If
                        End If
                    End If
                    ' Temperature alarm changes are logged only for TPoption "Y" devices, with the
                    ' same hold-and-compare rule as the flow alarm.
                    If ComPorts.allGiDevices(DevNum).TPoption = "Y" Then
                        If ComPorts.allPiDevices(DevNum).TempAlarmStatusHold <> ComPorts.allPiDevices(DevNum).TempAlarmReading Then
                            logTextString = "Device: " & (DevNum + 1).ToString & vbTab
                            logTextString = logTextString & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                            logTextString = logTextString & "Temp Alarm: " & vbTab & ComPorts.allPiDevices(DevNum).TempAlarmReading
                            ALsw.WriteLine(logTextString)
                            ComPorts.allPiDevices(DevNum).TempAlarmStatusHold = ComPorts.allPiDevices(DevNum).TempAlarmReading

                        End If
                    End If
                End If
            End If

        Next

        ' A pending global request is applied to every listed row and then cleared, so it takes
        ' effect once. "D" gives red and "D", "E" gives green-yellow and "E". Any other non-empty
        ' value leaves the rows but still reaches the status label and is cleared.
        If Not (GlobalAlarmRequest = "") Then
            For j = 0 To TotalPIDev - 1
                If GlobalAlarmRequest = "D" Then
                    AlmOnOff(j).BackColor = Color.Red
                    AlmOnOff(j).Text = "D"
                ElseIf GlobalAlarmRequest = "E" Then
                    AlmOnOff(j).BackColor = Color.GreenYellow
                    AlmOnOff(j).Text = "E"
                End If


            Next
            ToolStripStatusLabel14.Text = "FA:" & GlobalAlarmRequest
            GlobalAlarmRequest = ""
        End If
        ' Same consume-once handling for the totalizer 1 buttons.
        If Not (GlobalTotalizerRequest = "") Then
            For j = 0 To TotalPIDev - 1
                If GlobalTotalizerRequest = "D" Then
                    Tot1OnOff(j).BackColor = Color.Red
                    Tot1OnOff(j).Text = "D"
                ElseIf GlobalTotalizerRequest = "E" Then
                    Tot1OnOff(j).BackColor = Color.GreenYellow
                    Tot1OnOff(j).Text = "E"
                End If
            Next
            ' The start percentage comes from the device in SelectedDevInd, not from each row.
            ToolStripStatusLabel15.Text = "MT:" & GlobalTotalizerRequest & "," & CStr(ComPorts.allGiDevices(SelectedDevInd).StartTotal1atFlow) & "%FS"
            GlobalTotalizerRequest = ""
        End If

        ' Same consume-once handling for the totalizer 2 buttons, reported with the "PT:" prefix.
        If Not (GlobalPTotalizerRequest = "") Then
            For j = 0 To TotalPIDev - 1
                If GlobalPTotalizerRequest = "D" Then
                    Tot2OnOff(j).BackColor = Color.Red
                    Tot2OnOff(j).Text = "D"
                ElseIf GlobalPTotalizerRequest = "E" Then
                    Tot2OnOff(j).BackColor = Color.GreenYellow
                    Tot2OnOff(j).Text = "E"
                End If
            Next
            ToolStripStatusLabel18.Text = "PT:" & GlobalPTotalizerRequest
            GlobalPTotalizerRequest = ""
        End If

        Return PITable

    End Function

    ''' <summary>
    ''' Appends one line per tick while the PI log is open and recording is active. The line starts
    ''' with a timestamp, then for each listed device the selected values in bit order (flow,
    ''' Total1, Total2). Each value is padded with tabs to sit under the header columns.
    ''' </summary>
    Private Sub tmrAllPIRecord_Tick(sender As Object, e As EventArgs) Handles tmrAllPIRecord.Tick
        Dim Mk As Integer
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim Line As String
        Dim RecTime As String
        Dim i As Integer
        Dim k As Integer
        Dim ValueLen As Integer


        If PILogFileOpened Then
            If AllPILogRecActive Then
                If Not (PIlogStream Is Nothing) Then
                    Mk = 0
                    Line = ""

                    ' Same timestamp format as the alarm log, followed by a tab so the values
                    ' start under the header's two-tab date column.
                    RecTime = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab

                    For k = 0 To TotalPIDev - 1

                        b = 0
                        For i = 0 To 2
                            c = 1 << i
                            a = c And savedPIlogMask
                            If (a > 0) Then
                                Select Case i
                                    Case 0
                                        ' Padding depends on TotalRecPVNumber and on whether the
                                        ' value is shorter than 9 characters. Example: with one
                                        ' column, "12.5" (4 characters) gets three tabs, while a
                                        ' 10-character value gets two.
                                        ValueLen = Len(ComPorts.allPiDevices(AllPIDevIndexes(k)).VolFlow)

                                        If (Mk > 0) Then
                                        End If
                                        Line = Line & ComPorts.allPiDevices(AllPIDevIndexes(k)).VolFlow
                                        If (TotalRecPVNumber = 1) Then
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab & vbTab
                                            End If

                                        ElseIf TotalRecPVNumber = 2 Then
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab
                                            End If

                                        Else
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab
                                            End If

                                        End If

                                        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                    Case 1
                                        ' Same padding rule as the flow value, applied to
                                        ' totalizer 1.
                                        ValueLen = Len(ComPorts.allPiDevices(AllPIDevIndexes(k)).Total1Reading)

                                        If (Mk > 0) Then

                                        End If
                                        Line = Line & ComPorts.allPiDevices(AllPIDevIndexes(k)).Total1Reading

                                        If (TotalRecPVNumber = 1) Then
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab & vbTab
                                            End If

                                        ElseIf TotalRecPVNumber = 2 Then
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab
                                            End If

                                        Else
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab
                                            End If

                                        End If
                                        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                                    Case 2
                                        ' Same padding rule again, applied to totalizer 2.
                                        ValueLen = Len(ComPorts.allPiDevices(AllPIDevIndexes(k)).Total2Reading)
                                        If (Mk > 0) Then

                                        End If
                                        Line = Line & ComPorts.allPiDevices(AllPIDevIndexes(k)).Total2Reading

                                        If (TotalRecPVNumber = 1) Then
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab & vbTab
                                            End If

                                        ElseIf TotalRecPVNumber = 2 Then
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab
                                            End If

                                        Else
                                            If ValueLen < 9 Then
                                                Line = Line & vbTab & vbTab
                                            Else
                                                Line = Line & vbTab
                                            End If

                                        End If

                                End Select
                                ' Mk counts the values appended across all devices, not the
                                ' columns per device as in the header pass.
                                Mk = Mk + 1
                                b = b + 1
                            End If
                        Next

                    Next
                    ' Nothing is written when no mask bit is set or the list is empty, so the file
                    ' never gets a line holding only a timestamp.
                    If (Mk > 0) Then
                        Line = RecTime & Line

                        PIsw.WriteLine(Line)
                    End If
                Else
                    ' A missing stream shows this message on every tick for as long as recording
                    ' stays active.
                    MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                End If

            End If

        End If


    End Sub

End Class
