' Shows live process readings for the device at CurDevInd, polls devices over the serial command
' queue, and writes a tab-separated PI log and an alarm log. Either tmrPIRead (one device) or
' tmrAllPIRead (all devices) queues read commands through SendComandToTxQueue. The single-device
' tick then refreshes the labels through GetPITable and recolours alarms through CheckAlarms.
' GetPITable writes the PI log heading once per opened file and adds alarm-log lines when states
' change. tmrPIRecord adds sample rows whose columns follow the same bits of savedPIlogMask as the
' heading, so the heading and rows must be changed together. OpenPIdataLogFile and
' RunStopPIUpdateAll each toggle on every call, so one handler both starts and stops.
Option Strict On
Imports MelsaNia.ComPorts
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'This code updates the real time PI data for a single ELMENIA Interface
    Public Function GetPITable() As System.Data.DataTable
        ' No rows or columns are ever added to this table; callers get an empty table, and the
        ' real output is the label text and log lines written below.
        Dim myDataTable As New DataTable
        Dim myDataItem(1, 1) As String
        Dim i, j, x As Integer
        Dim bitMask As Integer
        Dim sDateTime, sDateTimeUnits, sUnderScoreLine, sWriteAL As String

        ' The device number is shown one-based. If setting it throws, the message is shown, the
        ' index falls back to the first device and the label is set again, so the lookups below
        ' use index 0.
        Try
            DeviceNum(0).Text = CStr(CurDevInd + 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            CurDevInd = 0
            DeviceNum(0).Text = CStr(CurDevInd + 1)
        End Try
        TagName(0).Text = myDeviceName(CurDevInd)
        ' allPiDevices holds the live readings and allGiDevices the configuration. Both are
        ' indexed by the same CurDevInd, so the flow value and its units come from one device.
        FlowRate(0).Text = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        ' Worked out once and reused for both totalizer labels and for the heading units row
        ' below.
        Dim TotalUnits As String = GetTotalUnitsAllPI(CurDevInd)
        Totalizer(0).Text = allPiDevices(CurDevInd).Total1Reading & " " & TotalUnits
        Totalizer2(0).Text = allPiDevices(CurDevInd).Total2Reading & " " & TotalUnits
        FlowAlarm(0).Text = allPiDevices(CurDevInd).FlowAlarmReading
        ' Without the temperature option the temperature labels are left untouched and keep
        ' whatever text they had.
        If allGiDevices(CurDevInd).TPoption = "Y" Then
            TempReading(0).Text = allPiDevices(CurDevInd).TempReading
            TempAlarm(0).Text = allPiDevices(CurDevInd).TempAlarmReading
        End If
        'this code writes data to the PILog file
        If PILogFileOpened Then
            'See if the PILog data is enabled
            If MyPortSettingsDialog.CheckBox1.Checked Then
                ' The heading goes out on the first refresh after a file is opened;
                ' OpenPIdataLogFile clears this flag. The units row uses the device current at
                ' that moment.
                If PILogFileHeader = False Then
                    ' PILogFileHeader is set to True at the end of this block either way, so a
                    ' missing stream gives one message per opened file, not one per refresh.
                    If IsNothing(PIlogStream) = False Then 'Okay to write to the Log file
                        'Write the PILog heading to the PILog file
                        'set count variable to reset to 0
                        j = 0
                        ' The heading is built from bits 0–6 of savedPIlogMask in bit order, and j
                        ' counts the selected bits so that a tab goes before every column except
                        ' the first. With mask 5 (bits 0 and 2) the first row becomes "Date and
                        ' Time", two tabs, "Flow Rate  ", a tab, then "P Totalizer ".
                        sDateTime = "Date and Time" & Chr(9) & Chr(9)
                        sDateTimeUnits = "             " & Chr(9) & Chr(9)
                        sUnderScoreLine = "---------"
                        ' Bits above 6 in the mask are never looked at.
                        For i = 0 To 6
                            bitMask = 1 << i
                            x = bitMask And savedPIlogMask
                            If x > 0 Then
                                Select Case i
                                    Case 0 'flow rate
                                        If j > 0 Then
                                            sDateTime = sDateTime & Chr(9)
                                            sDateTimeUnits = sDateTimeUnits & Chr(9)
                                        End If
                                        sDateTime = sDateTime & "Flow Rate  "
                                        ' The units row gets units only for flow rate and the two
                                        ' totalizers; alarm, temperature and diagnostic columns
                                        ' add nothing to it.
                                        sDateTimeUnits = sDateTimeUnits & allGiDevices(CurDevInd).VolFlowUnits
                                    Case 1 'M totalizer
                                        If j > 0 Then
                                            sDateTime = sDateTime & Chr(9)
                                            sDateTimeUnits = sDateTimeUnits & Chr(9)
                                        End If
                                        sDateTime = sDateTime & "M Totalizer "
                                        sDateTimeUnits = sDateTimeUnits & Chr(9) & TotalUnits
                                    Case 2 'P totalizer
                                        If j > 0 Then sDateTime = sDateTime & Chr(9)
                                        sDateTime = sDateTime & "P Totalizer "
                                        ' Four tabs always go before the P totalizer unit,
                                        ' whatever j is, unlike the single tab used for the M
                                        ' totalizer.
                                        sDateTimeUnits = sDateTimeUnits & Chr(9) & Chr(9) & Chr(9) & Chr(9) & TotalUnits
                                    Case 3 'flow alarm
                                        If j > 0 Then sDateTime = sDateTime & Chr(9)
                                        sDateTime = sDateTime & "F Alarm "
                                    Case 4 'temperature
                                        ' With the temperature option off, bits 4 and 5 add no
                                        ' text, but j is still counted at the end of the If, so
                                        ' the next column still gets its leading tab.
                                        If allGiDevices(CurDevInd).TPoption = "Y" Then
                                            If j > 0 Then sDateTime = sDateTime & Chr(9)
                                            sDateTime = sDateTime & "Temperature"
                                        End If
                                    Case 5 't alarm
                                        If allGiDevices(CurDevInd).TPoption = "Y" Then
                                            If j > 0 Then sDateTime = sDateTime & Chr(9)
                                            sDateTime = sDateTime & "Temp. Alarm"
                                        End If
                                    Case 6 'Diag events
                                        If j > 0 Then sDateTime = sDateTime & Chr(9)
                                        sDateTime = sDateTime & "Diagnostic Events"
                                End Select
                                j = j + 1
                            End If
                        Next 'increment bit position in mask
                        ' The underline is the nine starting dashes plus Len+1 more, because the
                        ' loop runs from 0 to x inclusive. A 30-character heading gives 9 + 31 =
                        ' 40 dashes. Each tab counts as one character.
                        x = Len(sDateTime)
                        For i = 0 To x
                            sUnderScoreLine = sUnderScoreLine & "-"
                        Next
                        ' With no bits 0–6 selected nothing is written. The flag is still set
                        ' below, so this file gets no heading later even if the mask changes.
                        If j > 0 Then
                            PIsw.WriteLine(sDateTime)
                            PIsw.WriteLine(sDateTimeUnits)
                            PIsw.WriteLine(sUnderScoreLine)
                            PIsw.WriteLine(" ")
                        End If
                    Else
                        MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                    End If
                    PILogFileHeader = True
                End If 'PI lofg file header check
            End If 'logfile enabled check
            ' Recording can be started whenever a log file is open, whether or not the log
            ' checkbox is ticked.
            btnPILogControl.Enabled = True
            'See if PI log data recording is enabled
            If PILogRecActive Then
            End If
        End If 'PI File open Check
        ' Alarm-log lines are written only when a state changes. Each line is the timestamp, a
        ' tab, a label, a tab and the raw reading, for example "<MM/dd/yyyy HH:mm:ss>\t Flow
        ' Alarm: \tH". The hold variables remember the last state that was logged.
        If AlarmLogFileOpened Then
            'Take the latest flow alarm (if active) or any cange in flow alarm status and write it to a file
            If FAlarmStatusHold <> allPiDevices(CurDevInd).FlowAlarmReading Then 'there was a  change in flow alarm status since the last reading
                'get current date and time
                sDateTime = ""
                sDateTime = Date.Now().ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)
                sWriteAL = sDateTime & " Flow Alarm: " & Chr(9) & allPiDevices(CurDevInd).FlowAlarmReading
                ALsw.WriteLine(sWriteAL)
                FAlarmStatusHold = allPiDevices(CurDevInd).FlowAlarmReading
            End If
            If allGiDevices(CurDevInd).TPoption = "Y" Then
                ' RunStopPIUpdateAll sets TAlarmStatusHold to "D", so the first temperature-alarm
                ' reading that differs from "D" after a start is logged.
                If TAlarmStatusHold <> allPiDevices(CurDevInd).TempAlarmReading Then    'there was a change in temp alarm status since the last reading
                    sDateTime = ""
                    sDateTime = Date.Now().ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)
                    sWriteAL = sDateTime & " Temp Alarm: " & Chr(9) & allPiDevices(CurDevInd).TempAlarmReading
                    ALsw.WriteLine(sWriteAL)
                    TAlarmStatusHold = allPiDevices(CurDevInd).TempAlarmReading
                End If
            End If
            ' Totalizer limit logging applies only in mode "E" with a positive limit. Val reads
            ' the leading number of the reading, and text that is not numeric counts as 0.
            If allGiDevices(CurDevInd).Total1Mode = "E" Then
                If allGiDevices(CurDevInd).Total1VolLimit > 0 Then
                    ' Total1HitLimit latches after one line, so the crossing is logged once. With
                    ' limit 100 and readings 95, 101, 150, 0, 102, lines are written at 101 and at
                    ' 102.
                    If Val(allPiDevices(CurDevInd).Total1Reading) >= allGiDevices(CurDevInd).Total1VolLimit And Total1HitLimit = False Then
                        sDateTime = ""
                        sDateTime = Date.Now().ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)

                        sWriteAL = sDateTime & " M Total: " & Chr(9) & allPiDevices(CurDevInd).Total1Reading
                        ALsw.WriteLine(sWriteAL)
                        Total1HitLimit = True
                    End If
                    If Total1HitLimit Then
                        ' The latch resets only when the reading drops back below the limit, for
                        ' example after the totalizer is reset, which allows the next crossing to
                        ' be logged.
                        If Val(allPiDevices(CurDevInd).Total1Reading) < allGiDevices(CurDevInd).Total1VolLimit Then Total1HitLimit = False
                    End If
                End If
            End If
            ' Same latching scheme as the M totalizer, using the P totalizer reading, its limit
            ' and Total2HitLimit.
            If allGiDevices(CurDevInd).Total2Mode = "E" Then
                If allGiDevices(CurDevInd).Total2VolLimit > 0 Then
                    If Val(allPiDevices(CurDevInd).Total2Reading) >= allGiDevices(CurDevInd).Total2VolLimit And Total2HitLimit = False Then
                        sDateTime = ""
                        sDateTime = Date.Now().ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)

                        sWriteAL = sDateTime & " P Total: " & Chr(9) & allPiDevices(CurDevInd).Total2Reading
                        ALsw.WriteLine(sWriteAL)
                        Total2HitLimit = True
                    End If
                    If Total2HitLimit Then
                        If Val(allPiDevices(CurDevInd).Total2Reading) < allGiDevices(CurDevInd).Total2VolLimit Then Total2HitLimit = False
                    End If
                End If
            End If
        End If

        Return myDataTable


    End Function
    Private Sub tmrPIRead_Tick(sender As System.Object, e As System.EventArgs) Handles tmrPIRead.Tick
        ' The timer is stopped first so a slow handler cannot run again before it finishes.
        tmrPIRead.Stop()
        'first see if there is a response from last trip in the rx queue
        If TxQueueTailIndex > 17 Then
            tmrPIRead.Start()
            Exit Sub
        End If
        ' On this path the handler leaves tmrPIRead stopped and does not restart it itself.
        QueuePIReads()
        'Refresh labels
        If TableLayoutInitialized Then PITable = GetPITable()
        'check alarms
        CheckAlarms()

        ' When single-device updating has been switched off, the event widgets are hidden, the
        ' form shrinks back and EventCodeHold is cleared so a later start redraws the event list.
        If RunPIupdateActive = False Then
            txtEvRegister.Visible = False
            tmrPIRead.Enabled = False
            Me.Width = 680
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            cmdResetDER.Visible = False
            EventCodeHold = 0
            btnPILogControl.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Run PI Update (All): each tick serves at most one pending row request (ProcessTxQueue routes
    ''' only the first pending kind to its row's address), then reads the device being polled. The
    ''' mt,r reply refreshes the table, moves to the next device and restarts this timer.
    ''' </summary>
    Private Sub tmrAllPIRead_Tick(sender As System.Object, e As System.EventArgs) Handles tmrAllPIRead.Tick
        tmrAllPIRead.Stop()
        If TxQueueTailIndex > 17 Then
            tmrAllPIRead.Start()
            Exit Sub
        End If
        ' The stop branch of RunStopPIUpdateAll does not stop this timer; this check ends polling
        ' by returning with the timer already stopped.
        If Not RunAllPIupdateActive Then Exit Sub
        ' At most one setting request is sent per tick, in this priority order: M total, P total,
        ' units, flow alarm, temperature alarm. The flags are not cleared here.
        If AllPI_TM1_Request Then
            SendComandToTxQueue("mt," & AllPI_TM1_Value)
        ElseIf AllPI_TM2_Request Then
            SendComandToTxQueue("pt," & AllPI_TM2_Value)
        ElseIf AllPI_EU_Request Then
            If EU_All_PI_Command = "UD" Then
                ' Never blanks: k-factor 1.0, minutes and no density unless the device holds valid ones.
                With allGiDevices(AllPI_EU_Index)
                    ' With a k-factor of "2.5", time base "S" and an empty density flag, the
                    ' command is "u," + AllPI_EU_Value + ",2.5,S,N". A zero, negative or
                    ' non-numeric k-factor becomes "1.0", and any time base other than S or H
                    ' becomes "M".
                    SendComandToTxQueue("u," & AllPI_EU_Value & "," & If(Val(.UDUnitKfactor) > 0.0, .UDUnitKfactor, "1.0") & "," &
                                        If(.UDUnitTimeBase = "S" Or .UDUnitTimeBase = "H", .UDUnitTimeBase, "M") & "," & If(.UDUnitUseDensity = "Y", "Y", "N"))
                End With
            Else
                SendComandToTxQueue("u," & AllPI_EU_Value)
            End If
        ElseIf AllPI_Alm_Request Then
            SendComandToTxQueue("fa," & AllPI_Alm_Value)
        ElseIf AllPI_TAlm_Request Then
            SendComandToTxQueue("ta," & AllPI_TAlm_Value)
        End If
        ' Reads are queued for CurDevInd on every tick, after any request above.
        QueuePIReads()
    End Sub

    ''' <summary>Queues the reads of device CurDevInd, temperature only when fitted, mt,r last.</summary>
    Private Sub QueuePIReads()
        'read flow rate
        SendComandToTxQueue("f")
        SendComandToTxQueue("fa,r")
        ' The temperature reads are queued under the same TPoption test that GetPITable uses to
        ' show temperature.
        If allGiDevices(CurDevInd).TPoption = "Y" Then
            SendComandToTxQueue("t")
            SendComandToTxQueue("ta,r")
        End If
        'read totalizer
        SendComandToTxQueue("de")
        SendComandToTxQueue("pt,r")
        SendComandToTxQueue("mt,r")
    End Sub

    Private Sub dataGridView1_CellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        ' Only the timer of the active mode is stopped; neither timer is restarted here.
        If RunPIupdateActive Then tmrPIRead.Stop()
        If RunAllPIupdateActive Then tmrAllPIRead.Stop()
    End Sub

    Private Sub CheckAlarms()
        Dim tmp, sevenSegCode, EventCode As Integer
        Dim x, y As Integer
        Dim z As Byte
        ' These starting values are overwritten before they are read; tmp is reused as the bit
        ' test in the loop below.
        tmp = 3
        sevenSegCode = 4
        ' An empty reading leaves the label colour as it was. "L" or "H" shows red, and any other
        ' non-empty value shows black.
        If Len(allPiDevices(CurDevInd).FlowAlarmReading) > 0 Then
            If allPiDevices(CurDevInd).FlowAlarmReading = "L" Or allPiDevices(CurDevInd).FlowAlarmReading = "H" Then
                FlowAlarm(0).ForeColor = Color.Red
            Else
                FlowAlarm(0).ForeColor = Color.Black
            End If
        End If
        If Len(allPiDevices(CurDevInd).TempAlarmReading) > 0 Then
            If allPiDevices(CurDevInd).TempAlarmReading = "L" Or allPiDevices(CurDevInd).TempAlarmReading = "H" Then
                TempAlarm(0).ForeColor = Color.Red
            Else
                TempAlarm(0).ForeColor = Color.Black
            End If
        End If
        If Len(allPiDevices(CurDevInd).PressAlarmReading) > 0 Then
            If allPiDevices(CurDevInd).PressAlarmReading = "L" Or allPiDevices(CurDevInd).PressAlarmReading = "H" Then
                PressAlarm(0).ForeColor = Color.Red
            Else
                PressAlarm(0).ForeColor = Color.Black
            End If
        End If

        If Len(allPiDevices(CurDevInd).DiagnosticEventReg) > 0 Then
            ' The register is read as hexadecimal. CInt throws on text that is not valid hex, and
            ' nothing here catches it. An eight-digit value with the top bit set, such as
            ' "FFFFFFFF", becomes negative and is treated as no events.
            If CInt("&H" & allPiDevices(CurDevInd).DiagnosticEventReg) > 0 Then
                EventCode = CInt("&H" & allPiDevices(CurDevInd).DiagnosticEventReg)
                ' The list is rebuilt only when the code changes, but the visibility below is set
                ' on every call.
                If EventCodeHold <> EventCode Then
                    'Dispaly all Error Codes  
                    txtEvRegister.Text = ""
                    y = 0
                    ' Only bits 0–15 are listed. Bit z is shown as number z+1 with
                    ' EventCodeDesc(z), so "0005" lists 1 and 3.
                    For z = 0 To 15
                        x = 1 << z
                        tmp = x And EventCode
                        If tmp > 0 Then
                            'dispaly code in a string buffer and flash


                            'Append Text to the Logging rich Txt box
                            txtEvRegister.AppendText(CStr(z + 1) & Chr(9) & EventCodeDesc(z) & vbCrLf)
                            txtEvRegister.ScrollToCaret()
                            y = y + 1
                        End If
                    Next
                    txtEvRegister.ForeColor = Color.Red
                    ' The box grows in steps with the number of listed events: fewer than 4 gives
                    ' 45, fewer than 8 gives 90, fewer than 12 gives 135, and otherwise 155. Five
                    ' events give 90.
                    Select Case y
                        Case Is < 4
                            txtEvRegister.Height = 3 * 15
                        Case Is < 8
                            txtEvRegister.Height = 6 * 15
                        Case Is < 12
                            txtEvRegister.Height = 9 * 15
                        Case Else
                            txtEvRegister.Height = 155
                    End Select
                    EventCodeHold = EventCode
                End If
                txtEvRegister.Visible = True
                lblDEventsList.Visible = True
                cmdResetDER.Visible = True
            Else
                txtEvRegister.Visible = False
                lblDEventsList.Visible = False
                cmdResetDER.Visible = False
            End If
        End If
    End Sub
    Private Sub RunPIUpdateAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RunPIUpdateAllToolStripMenuItem.Click
        ' A false InterfaceType is treated as RS-232 and refused, because all-device polling is
        ' only started on RS-485.
        If Settings.Default.InterfaceType Then
            RunStopPIUpdateAll()
        Else
            MessageBox.Show("Default Communication interface is RS-232." & vbNewLine & "Please change settings to RS-485 and try again!")
        End If

    End Sub
    Private Sub RunStopPIUpdateAll()
        Dim tmp As Integer
        ' The same method both starts and stops all-device polling, depending on
        ' RunAllPIupdateActive.
        If RunAllPIupdateActive = False Then
            'clear Global Totalizer threads
            GlobalTotalizerRequest = ""
            GlobalAlarmRequest = ""
            GlobalPTotalizerRequest = ""
            RunAllPIupdateActive = True
            rtbMonitor.Visible = False
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
            RunPIUpdateAllToolStripMenuItem.Text = "Stop PI Update (All)"
            ' While polling runs, menus and toolbar buttons that could send other commands or
            ' change settings are disabled.
            ToolsToolStripMenuItem1.Enabled = False
            PropertiesToolStripMenuItem.Enabled = False
            mnuCommands_OpenOrClosePort1.Enabled = False
            mnu_Commands_OpenTerminal.Enabled = False
            RunPIUpdateCurrentToolStripMenuItem.Enabled = False
            ReadFlowToolStripMenuItem.Enabled = False
            Label11.Visible = False
            ToolStripComboBox1.Enabled = False
            ToolStripButton1.Enabled = False
            ToolStripButton11.Enabled = False
            OpenToolStripButton.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton3.Enabled = False
            ToolStripButton4.Enabled = False
            ToolStripButton5.Enabled = False
            ToolStripButton6.Enabled = False
            ToolStripButton7.Enabled = False
            ToolStripButton8.Enabled = False
            ToolStripButton9.Enabled = False
            ToolStripButton10.Enabled = False
            AllDevSynchronized = False
            SynchroniseCurrentToolStripMenuItem.Enabled = False
            SynchroniseAllToolStripMenuItem.Enabled = False
            FileToolStripMenuItem.Enabled = False
            ' All 64 slots are marked empty with -1 before SyncAllActiveDev runs.
            For tmp = 0 To 63
                AllPIDevIndexes(tmp) = -1
            Next
            SyncAllActiveDev()
            ' The poll interval is the saved sample interval when it is at least 150 ms, and 250
            ' ms otherwise: 100 becomes 250, and 500 stays 500.
            If savedPVSampleInt >= 150 Then
                tmrAllPIRead.Interval = savedPVSampleInt
            Else
                tmrAllPIRead.Interval = 250
            End If
            AllPIallRead = False
            EventCodeHold = 0
            If PILogFileOpened Then
                btnPILogControl.Visible = True
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.Location = New Point(14, 198)
            End If
            ' "D" is a starting value that makes the next real alarm state count as a change.
            TAlarmStatusHold = "D"
            PAlarmStatusHold = "D"
            Me.Width = 800
            GroupBox1.Width = 768
            ' Right padding the width of a vertical scroll bar keeps the last table column from
            ' sitting under the scroll bar.
            TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)

        Else
            RunAllPIupdateActive = False
            GlobalTotalizerRequest = ""
            GlobalPTotalizerRequest = ""
            GlobalAlarmRequest = ""
            GroupBox1.Visible = False
            GroupBox1.Width = 608
            Me.Width = 680
            RunPIUpdateAllToolStripMenuItem.Text = "Run PI Update (All)"
            ToolsToolStripMenuItem1.Enabled = True
            PropertiesToolStripMenuItem.Enabled = True
            mnuCommands_OpenOrClosePort1.Enabled = True
            mnu_Commands_OpenTerminal.Enabled = True
            SynchroniseCurrentToolStripMenuItem.Enabled = True
            ToolStripComboBox1.Enabled = True
            ToolStripButton1.Enabled = True
            ToolStripButton11.Enabled = True
            OpenToolStripButton.Enabled = True
            RunPIUpdateCurrentToolStripMenuItem.Enabled = True
            ReadFlowToolStripMenuItem.Enabled = True
            ToolStripButton2.Enabled = True
            ToolStripButton3.Enabled = True
            ToolStripButton4.Enabled = True
            ToolStripButton5.Enabled = True
            ToolStripButton6.Enabled = True
            ToolStripButton7.Enabled = True
            ToolStripButton8.Enabled = True
            ToolStripButton9.Enabled = True
            ToolStripButton10.Enabled = True
            ' The all-device and RS-485 items are re-enabled only when the interface setting is
            ' RS-485.
            If Settings.Default.InterfaceType Then
                SynchroniseAllToolStripMenuItem.Enabled = True
                RS485BusConfigurationToolStripMenuItem.Enabled = True
                HWRS485AddressToolStripMenuItem.Enabled = True
                GlobalToolStripMenuItem.Enabled = True
                ToolStripComboBox1.Enabled = True
            End If
            FileToolStripMenuItem.Enabled = True
            txtEvRegister.Visible = False
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            cmdResetDER.Visible = False
            EventCodeHold = 0
            btnPILogControl.Location = New Point(14, 198)
            btnPILogControl.Visible = False
            btnPILogControl.Enabled = False
            AllPILogRecActive = False
            ' Recording stops with polling, but an open log file stays open.
            tmrAllPIRecord.Stop()
            tmrAllPIRecord.Enabled = False
            ' Single-device work goes back to the device selected before polling, and
            ' strCurrentAddress points commands at it again.
            CurDevInd = SelectedDevInd
            strCurrentAddress = allGiDevices(CurDevInd).RS485Address
        End If
    End Sub
 
    ''' <summary>
    ''' For mode "V", user-defined units ("USER", "User " or "User  ") give "UD"; otherwise the
    ''' result is the text before the first "/" of the volume units, so "L/min" gives "L", and the
    ''' literal "%*s" is returned when there is no slash. Any other mode cuts the mass units the
    ''' same way and gives " " when there is no slash.
    ''' </summary>
    Function GetTotalUnits(Mode As String) As String
        Dim tmp As Integer
        Dim s1 As String = "/"
        Dim TotalUnits As String
        If Mode = "V" Then
            If allGiDevices(CurDevInd).VolFlowUnits = "USER" Or allGiDevices(CurDevInd).VolFlowUnits = "User " Or allGiDevices(CurDevInd).VolFlowUnits = "User  " Then
                TotalUnits = "UD"
            Else
                tmp = InStr(allGiDevices(CurDevInd).VolFlowUnits, s1)
                If tmp > 0 Then
                    TotalUnits = Strings.Left(allGiDevices(CurDevInd).VolFlowUnits, tmp - 1)
                Else
                    TotalUnits = "%*s"
                End If
            End If
        Else
            tmp = InStr(allGiDevices(CurDevInd).MassFlowUnits, s1)
            If tmp > 0 Then
                TotalUnits = Strings.Left(allGiDevices(CurDevInd).MassFlowUnits, tmp - 1)
            Else
                TotalUnits = " "
            End If
        End If
        Return TotalUnits
    End Function
    ''' <summary>
    ''' Same volumetric rule as GetTotalUnits with Mode "V", but for the device at PIindex, which
    ''' lets the all-device table use each row's own units.
    ''' </summary>
    Function GetTotalUnitsAllPI(PIindex As Integer) As String
        Dim tmp As Integer
        Dim s1 As String = "/"
        Dim TotalUnits As String = "%*s"
        Dim TempUnits As String
        If allGiDevices(PIindex).VolFlowUnits = "USER" Or allGiDevices(PIindex).VolFlowUnits = "User " Or allGiDevices(PIindex).VolFlowUnits = "User  " Then
            TotalUnits = "UD"
        Else
            ' Writes the raw units to the debug output only; the result does not depend on it.
            System.Diagnostics.Debug.Print(allGiDevices(PIindex).VolFlowUnits)
            tmp = InStr(allGiDevices(PIindex).VolFlowUnits, s1)
            If tmp > 0 Then
                TotalUnits = Strings.Left(allGiDevices(PIindex).VolFlowUnits, tmp - 1)
            Else
                TempUnits = allGiDevices(PIindex).VolFlowUnits
                TotalUnits = "%*s"
            End If
        End If
        Return TotalUnits
    End Function

    Private Sub cmdResetDER_Click(sender As System.Object, e As System.EventArgs) Handles cmdResetDER.Click
        ' This goes through the same transmit queue as the polling reads.
        SendComandToTxQueue("de,r")       'is needed to set the correct device address
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' The menu item and OpenToolStripButton both call this toggle, and their text shows
        ' whether a file is open.
        OpenPIdataLogFile()
    End Sub
    Private Sub OpenPIdataLogFile()
        Dim i As Integer
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim s1 As String = "/"
        Dim t As Integer
        If PILogFileOpened = False Then
            saveFileDialog1.Filter = "ELMENIA PI Log Files (*.PPI)|*.ppi|All Files (*.*)|*.*"
            saveFileDialog1.FilterIndex = 1
            saveFileDialog1.RestoreDirectory = True
            ' Clearing this flag makes the next GetPITable call write the heading into the new
            ' file.
            PILogFileHeader = False
            Dim sFileName As String = allGiDevices(CurDevInd).SerialNumber
            ' Every "*" is removed from the serial number, so "AB*1*2" becomes "AB12".
            Do
                i = InStr(sFileName, "*")
                If i <> 0 Then
                    sFileName = Strings.Left(sFileName, i - 1) & Mid(sFileName, i + 1)
                End If
            Loop Until i = 0
            ' A timestamp in _MM-dd-yyyy_HH-mm-ss form is appended. An empty serial number leaves
            ' the timestamp alone, without the leading underscore.
            If Len(sFileName) > 0 Then
                sFileName = sFileName & Date.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                sFileName = Date.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            Dim sDialogName As String = sFileName
            ' Everything up to the last ":" is dropped. The timestamp uses dashes, so only colons
            ' in the serial number are affected; "X:AB12_…" becomes "AB12_…".
            Do
                t = InStr(sDialogName, ":")
                If t <> 0 Then
                    sDialogName = Mid(sDialogName, t + 1)
                End If
            Loop Until t = 0
            saveFileDialog1.FileName = sDialogName & "_PILog"
            If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try
                    ' OpenFile creates or overwrites the file the user chose, and the StreamWriter
                    ' below is the only writer used for the log.
                    PIlogStream = saveFileDialog1.OpenFile()
                    If IsNothing(PIlogStream) = False Then
                        PIsw = New StreamWriter(PIlogStream)
                        PILogFileName = saveFileDialog1.FileName
                        PILogFileOpened = True
                        ToolStripMenuItem1.Text = "Close PI Log File"
                        Me.OpenToolStripButton.Text = "ClosePI"
                        OpenToolStripButton.Checked = True
                    Else
                        MessageBox.Show("Error opening File: " & saveFileDialog1.FileName & "   Can not open!")
                    End If
                Catch Ex As Exception
                    MessageBox.Show(Ex.Message)
                End Try
            Else

            End If
        Else
            ' Closing does not stop tmrPIRecord, but its tick writes nothing once PILogFileOpened
            ' is False.
            PIsw.Close()
            PIlogStream.Close()
            ToolStripMenuItem1.Text = "Open PI Log File"
            Me.OpenToolStripButton.Text = "OpenPI"
            OpenToolStripButton.Checked = False
            PILogFileOpened = False
            PILogFileName = ""
            ' Cleared so the next opened file gets its own heading.
            PILogFileHeader = False
        End If
    End Sub
        Private Sub btnPILogControl_Click(sender As System.Object, e As System.EventArgs) Handles btnPILogControl.Click
        ' The mode decides which recording timer this button controls: tmrAllPIRecord while all
        ' devices are polled, tmrPIRecord otherwise.
        If RunAllPIupdateActive Then
            If AllPILogRecActive = False Then
                AllPILogRecActive = True
                btnPILogControl.Text = "Stop PI Log"
                ' savedLogSampleInt is in seconds, so 5 gives 5000 ms. A value of 0 gives an
                ' interval below 1 ms, which the Windows Forms Timer rejects with an exception.
                tmrAllPIRecord.Interval = savedLogSampleInt * 1000
                tmrAllPIRecord.Start()
                btnPILogControl.BackColor = Color.Pink
                Beep()
            Else
                tmrAllPIRecord.Stop()
                AllPILogRecActive = False
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.BackColor = Color.Beige
                Beep()
            End If
        Else
            If PILogRecActive = False Then
                PILogRecActive = True
                btnPILogControl.Text = "Stop PI Log"
                tmrPIRecord.Interval = savedLogSampleInt * 1000
                tmrPIRecord.Start()
                btnPILogControl.BackColor = Color.Pink
                Beep()
            Else
                tmrPIRecord.Stop()
                PILogRecActive = False
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.BackColor = Color.Beige
                Beep()
            End If
        End If
    End Sub

    Private Sub tmrPIRecord_Tick(sender As System.Object, e As System.EventArgs) Handles tmrPIRecord.Tick
        Dim bitMask, bitIndex, count, x As Integer
        Dim sSampleData As String = ""
        Dim timeStampPrefix As String

        ' Writes one row per tick, with columns in the same bit order as the heading from
        ' GetPITable.
        If PILogFileOpened Then
            'See if PI log data recording is enabled
            If PILogRecActive Then
                'See if the PI is active, wtite the current data variables to the file
                If IsNothing(PIlogStream) = False Then 'Okay to write to the file
                    'write the sample data string
                    count = 0   'reset data count variable
                    sSampleData = ""
                    'get current date and time
                    timeStampPrefix = Date.Now().ToString("MM/dd/yyyy HH:mm:ss") & Chr(9)
                    For bitIndex = 0 To 6
                        bitMask = 1 << bitIndex
                        x = bitMask And savedPIlogMask
                        If x > 0 Then
                            Select Case bitIndex
                                Case 0 'flow rate
                                    If count > 0 Then sSampleData = sSampleData & Chr(9)
                                    sSampleData = sSampleData & allPiDevices(CurDevInd).VolFlow
                                Case 1 'M totalizer
                                    ' Totalizer, temperature and diagnostic values get two tabs
                                    ' before them when they are not first. With mask 3 a row reads
                                    ' timestamp, tab, flow, two tabs, M total.
                                    If count > 0 Then sSampleData = sSampleData & Chr(9) & Chr(9)
                                    sSampleData = sSampleData & allPiDevices(CurDevInd).Total1Reading
                                Case 2 'P totalizer
                                    If count > 0 Then sSampleData = sSampleData & Chr(9) & Chr(9)
                                    sSampleData = sSampleData & allPiDevices(CurDevInd).Total2Reading
                                Case 3 'flow alarm
                                    If count > 0 Then sSampleData = sSampleData & Chr(9)
                                    ' The flow alarm is wrapped in tabs on both sides, plus one
                                    ' more before it when it is not first.
                                    sSampleData = sSampleData & Chr(9) & allPiDevices(CurDevInd).FlowAlarmReading & Chr(9)
                                Case 4 'temperature
                                    ' As in the heading, temperature bits add nothing without the
                                    ' option but still count, so later columns keep their
                                    ' separators.
                                    If allGiDevices(CurDevInd).TPoption = "Y" Then
                                        If count > 0 Then sSampleData = sSampleData & Chr(9) & Chr(9)
                                        sSampleData = sSampleData & allPiDevices(CurDevInd).TempReading
                                    End If
                                Case 5 't alarm
                                    If allGiDevices(CurDevInd).TPoption = "Y" Then
                                        If count > 0 Then sSampleData = sSampleData & Chr(9)
                                        sSampleData = sSampleData & allPiDevices(CurDevInd).TempAlarmReading
                                    End If
                                Case 6 'Diag events
                                    If count > 0 Then sSampleData = sSampleData & Chr(9) & Chr(9)
                                    sSampleData = sSampleData & allPiDevices(CurDevInd).DiagnosticEventReg
                            End Select
                            count = count + 1
                        End If
                    Next
                    'write the sample data string to the file
                    If count > 0 Then
                        sSampleData = timeStampPrefix & sSampleData
                        PIsw.WriteLine(sSampleData)
                    End If
                Else
                    ' Unlike the heading, this message repeats on every tick while the stream is
                    ' missing.
                    MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                End If
            End If
        End If

    End Sub


    Private Sub RS485BusConfigurationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RS485BusConfigurationToolStripMenuItem.Click
        RS485BusConfiguration()
    End Sub
    Private Sub RS485BusConfiguration()
        ' Shown modally through the default form instance, so this waits until the dialog closes.
        My.Forms.BusSettingsDialog.ShowDialog()
    End Sub
    Private Sub ToolStripButton11_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton11.Click
        ' Opens or closes the alarm log that GetPITable writes through ALsw.
        OpenCloseAlarmLogFile()
    End Sub
    Private Sub OpenToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles OpenToolStripButton.Click
        OpenPIdataLogFile()
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ' Toolbar shortcuts from here down each call the same routine as the matching menu
        ' command.
        OpenTerminalWindow()

    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        SyncCurrent()

    End Sub

    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        ' Toggles single-device updating, which is driven by tmrPIRead.
        RunStopPIUpdateCurrent()

    End Sub

   
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        RS485BusConfiguration()

    End Sub

    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        ComPortSettings()

    End Sub

    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        MeterSettings()

    End Sub

    Private Sub ToolStripButton8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton8.Click
        ExportConfigFile()

    End Sub

End Class
