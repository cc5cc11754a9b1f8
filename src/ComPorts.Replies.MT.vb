' Parses one device reply to an MT (Total 1) command and applies it to the program's state. The
' branch is chosen by the first argument of the pending command in myCommandInfo. Parsed values go
' into allGiDevices or allPiDevices, usually at MainForm.CurDevInd. They are mirrored on
' MainForm's status label and on Total1Panel when that panel is open. Some branches also move
' MainForm's sync and polling sequences forward by clearing flags, restarting timers or stepping
' to the next device. The Boolean result is True only when the reply held as many fields as the
' branch expects.
Option Strict Off
Imports System.IO.Ports
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Threading.Thread
Partial Public Class ComPorts

    'MT,<arg1>,<arg2>,<arg3>
    '-------------------------------------------------------
    '             FRM_MENU.MT Help
    '-------------------------------------------------------

    'Command = MT,R       Run
    '       1 Argument only
    '       Reply =  MTR:123.34

    'Command = MT,S,<arg1>,<arg2>,<arg3>  
    '   <arg1> = Total 1 Mode
    '   <arg2> = Totalizer Start Volume (In LFU's)
    '   <arg3> = Total Volume Limit  (In TVEU’s)
    '       Reply = MTS:<arg1>,<arg2>,<arg3>

    'Command = MT,E    Enable
    '   1 Argument only
    '        Reply = MT:E

    'MT,F,<?>   Total Flow Totalizer Volume Low Flow  Limit
    '        Reply = MTF:<?>

    'MT,L,<?>  Total Flow Totalizer Volume Flow Limit 

    'MT,D     Disabled
    '   1 Argument only

    'MT,Z       Reset

    '*******************************************************************************

    Friend Function Process_MT_Message(ByVal Reply As String) As Boolean
        ' Holds the 1-based position returned by InStr, where 0 means the delimiter was not found.
        ' The "r" branch also reuses it as a loop counter.
        Dim i As Integer
        ' Starts at 0. Each branch adds one for every reply field it accepts.
        Dim ArgCount As Integer
        ' -1 until a branch accepts the request, so a wrong argument count or an unknown
        ' sub-command returns False.
        Dim TotalArgs As Integer = -1
        Dim TmpHold As String
        Dim CommandOk As Boolean = False
        ' Separates the reply prefix such as "MTS" from the data. The "s" branch then switches it
        ' to "," for the fields and to "/" for the unit string.
        Dim DELIMITER As String = ":"
        Dim Total1PanelClosed As Boolean = False
        Dim Total2PanelClosed As Boolean = False
        '
        Total1PanelClosed = (Total1Panel.panelInstance Is Nothing)
        Total2PanelClosed = (Total2Panel.panelInstance Is Nothing)
        ' The case labels are matched as written: "s", "r", "l", "f" and "z" in lower case, "E"
        ' and "D" in upper case. Any other value runs no branch, so TotalArgs stays -1 and the
        ' result is False.
        Select Case ComPorts.myCommandInfo.Arguments(0)
            Case "s"
                If ComPorts.myCommandInfo.NumOfArg = 1 Then
                    '
                    'Fail Safe
                    '
                    TotalArgs = 3
                    ' For the reply "MTS:E,10.5,200", i is 4, TmpHold is "MTS", and Reply becomes
                    ' "E,10.5,200".
                    i = InStr(Reply, DELIMITER)
                    If i > 0 Then
                        TmpHold = Left$(Reply, (i - 1))
                        If TmpHold = "MTS" Then
                            Reply = Mid(Reply, (i + 1))
                            DELIMITER = ","
                            ' In "E,10.5,200" the first comma is at 2, so the mode field TmpHold
                            ' is "E".
                            i = InStr(Reply, DELIMITER)
                            If i > 0 Then
                                TmpHold = Left$(Reply, (i - 1))
                                ' Both branches store the mode. During a sync of all devices, the
                                ' status label changes only when the device replying is the one
                                ' shown (SelectedDevInd).
                                If MainForm.SyncAllActive = False Then
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = TmpHold
                                    MainForm.ToolStripStatusLabel15.Text = "MT:" + TmpHold
                                Else
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = TmpHold
                                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then MainForm.ToolStripStatusLabel15.Text = "MT:" + TmpHold
                                End If
                                ' The radio button is checked only for the exact mode "E". Every
                                ' other mode clears it.
                                If Total1PanelClosed = False Then
                                    If TmpHold = "E" Then
                                        Total1Panel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        Total1Panel.GetInstance().RadioButton1.Checked = False
                                    End If
                                End If
                                ' A reply to MT,S ends a current-device sync, and this happens
                                ' before the remaining fields are parsed. It re-enables the menus
                                ' and, in the single-device process view, rebuilds the table for
                                ' one device and restarts tmrPIRead with the alarm holds seeded.
                                ' The sync state is cleared even if the later fields turn out to
                                ' be missing and the call returns False.
                                If MainForm.SyncCurrentActive = True Then
                                    MainForm.SyncCurrentActive = False
                                    MainForm.MenuStrip1.Enabled = True
                                    MainForm.ToolStrip1.Enabled = True
                                    If MainForm.RunPIupdateActive = True Then
                                        MainForm.TotalPIDev = 1
                                        MainForm.InitializeTableLayoutCurrent()
                                        MainForm.tmrPIRead.Enabled = True
                                        MainForm.tmrPIRead.Start()
                                        MainForm.FAlarmStatusHold = (allPiDevices(MainForm.CurDevInd).FlowAlarmReading)
                                        MainForm.TAlarmStatusHold = (allPiDevices(MainForm.CurDevInd).TempAlarmReading)
                                    End If
                                End If
                                ' During a sync of all devices, marks the device as present on the
                                ' bus and copies its alarm readings into the hold fields. It also
                                ' clears both hit-limit flags and restarts tmrSincAll. Like the
                                ' block above, this runs before the second and third fields are
                                ' checked.
                                If MainForm.SyncAllActive = True Then
                                    allPiDevices(MainForm.CurDevInd).ActuallyOnBus = True
                                    allPiDevices(MainForm.CurDevInd).FlowAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                    allPiDevices(MainForm.CurDevInd).TempAlarmStatusHold = allPiDevices(MainForm.CurDevInd).TempAlarmReading
                                    allPiDevices(MainForm.CurDevInd).Total1HitLimit = False
                                    allPiDevices(MainForm.CurDevInd).Total2HitLimit = False
                                    MainForm.tmrSincAll.Start()
                                End If
                                ' Continuing the example, Reply becomes "10.5,200", the next comma
                                ' is at 5, and TmpHold is "10.5".
                                Reply = Mid(Reply, (i + 1))
                                ArgCount = ArgCount + 1
                                i = InStr(Reply, DELIMITER)
                                If i > 0 Then
                                    TmpHold = Left$(Reply, (i - 1))
                                    If MainForm.SyncAllActive = False Then
                                        ' Val reads only the leading numeric part, so "10.5" gives
                                        ' 10.5 and non-numeric text gives 0.
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(TmpHold)
                                    Else
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(TmpHold)
                                    End If
                                    ' The panel shows CStr of the parsed number rather than the
                                    ' raw text, so "010.50" appears as "10.5".
                                    If Total1PanelClosed = False Then Total1Panel.GetInstance().txtAlarmHFL.Text = CStr(allGiDevices(MainForm.CurDevInd).StartTotal1atFlow)
                                    ArgCount = ArgCount + 1
                                    ' Everything after the second comma is the third field, "200"
                                    ' in the example. Any extra comma stays in it, and Val stops
                                    ' at that comma.
                                    TmpHold = Mid(Reply, (i + 1))
                                    If VB.Len(TmpHold) > 0 Then
                                        ArgCount = ArgCount + 1
                                        DELIMITER = "/"
                                        ' The volume limit and the third ArgCount are recorded
                                        ' whether or not the panel is open. Only the label refresh
                                        ' below needs the panel.
                                        allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(TmpHold)
                                        If Total1PanelClosed = False Then
                                            Total1Panel.GetInstance().txtAlarmLFL.Text = TmpHold
                                            DELIMITER = "/"
                                            ' Reply is reused to hold the device's flow-unit
                                            ' string. The text before "/" is the volume unit shown
                                            ' on both labels, so a value such as "L/MIN" shows
                                            ' "L".
                                            Reply = allGiDevices(MainForm.CurDevInd).VolFlowUnits
                                            i = InStr(Reply, DELIMITER)
                                            If i > 0 Then
                                                TmpHold = Left$(Reply, (i - 1))
                                                Total1Panel.GetInstance().lblTVEU.Text = TmpHold
                                                Total1Panel.GetInstance().lblLFU.Text = TmpHold
                                            Else
                                                ' Unit strings without a slash get a label only when
                                                ' they are "USER" or "%". Any other value leaves
                                                ' both labels as they were.
                                                Select Case Reply
                                                    Case "USER"
                                                        Total1Panel.GetInstance().lblTVEU.Text = "UD"
                                                        Total1Panel.GetInstance().lblLFU.Text = "UD"
                                                    Case "%"
                                                        Total1Panel.GetInstance().lblTVEU.Text = "%*s"
                                                        Total1Panel.GetInstance().lblLFU.Text = "%*s"
                                                End Select
                                            End If
                                        End If
                                    Else
                                        ' With the third field missing, ArgCount ends at 2 against
                                        ' 3, so the call returns False. The mode and start flow
                                        ' have already been stored.
                                        Console.WriteLine("Third argument for T,S is missing")
                                    End If
                                Else
                                    Console.WriteLine("Second ',' delimiter is missing")
                                End If
                            Else
                                Console.WriteLine("First ',' delimiter is missing")
                            End If
                        Else
                            Console.WriteLine("Wrong argument #1")
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            ' Expects a reply such as "MT:E" or "MT:D". Both sub-commands need exactly one
            ' argument and count one field.
            Case "E", "D"
                If ComPorts.myCommandInfo.NumOfArg = 1 Then
                    '
                    'Fail Safe
                    '
                    TotalArgs = 1
                    DELIMITER = ":"
                    i = InStr(Reply, DELIMITER)
                    If i > 0 Then
                        TmpHold = Left$(Reply, (i - 1))
                        If TmpHold = "MT" Then
                            Reply = Mid(Reply, (i + 1))
                            ' The text after the colon is stored as the mode without checking it.
                            ' In the indicators, only "D" shows red, and any other text shows a
                            ' green "E".
                            If VB.Len(Reply) > 0 Then
                                ' In the all-devices process view, the mode is stored only when
                                ' AllPI_TM1_Request is set. The device is addressed by
                                ' AllPI_TM1_Index and the indicator row by AllPI_TM1_RawIndex.
                                ' Clearing the flag applies a reply once. Without the flag,
                                ' nothing is stored, but ArgCount still counts the field.
                                If MainForm.RunAllPIupdateActive = True Then
                                    If MainForm.AllPI_TM1_Request = True Then
                                        allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode = Reply
                                        If Reply = "D" Then
                                            ' In the all-devices view, the row colour follows this
                                            ' reply only while the request flag was set.
                                            MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.Red
                                            MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "D"
                                        Else
                                            MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.GreenYellow
                                            MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "E"
                                        End If
                                        If MainForm.SelectedDevInd = MainForm.AllPI_TM1_Index Then MainForm.ToolStripStatusLabel15.Text = "MT:" + allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode
                                        MainForm.AllPI_TM1_Request = False
                                    End If
                                Else
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = Reply
                                    MainForm.ToolStripStatusLabel15.Text = "MT:" + allGiDevices(MainForm.CurDevInd).Total1Mode
                                End If
                                ' The panel reflects the mode stored for CurDevInd. In the
                                ' all-devices view, that may not be the device that was just
                                ' updated through AllPI_TM1_Index.
                                If Total1PanelClosed = False Then
                                    If allGiDevices(MainForm.CurDevInd).Total1Mode = "E" Then
                                        Total1Panel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        Total1Panel.GetInstance().RadioButton1.Checked = False
                                    End If
                                End If

                                ' In the single-device process view, the only indicator row, index
                                ' 0, is repainted unless a current-device sync is running.
                                If MainForm.RunPIupdateActive = True Then
                                    If MainForm.SyncCurrentActive = False Then
                                        If Reply = "D" Then
                                            MainForm.Tot1OnOff(0).BackColor = Color.Red
                                            MainForm.Tot1OnOff(0).Text = "D"
                                        Else
                                            MainForm.Tot1OnOff(0).BackColor = Color.GreenYellow
                                            MainForm.Tot1OnOff(0).Text = "E"
                                        End If
                                    End If
                                End If
                                ArgCount = ArgCount + 1
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                ' An early return leaves ArgCount at 0, so the result is False,
                                ' the same as reaching the final check.
                                Return CommandOk
                            End If
                        Else
                            Console.WriteLine("Command is not: T,E or T,D")
                            Return CommandOk
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CommandOk
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If
            Case "r"

                If ComPorts.myCommandInfo.NumOfArg = 1 Then
                    '
                    'Fail Safe
                    '
                    TotalArgs = 1
                    ' A communication error counts no field, so the result is False. Timer1 is
                    ' enabled and started again.
                    If Reply = "COM_ERROR" Then
                        MainForm.Timer1.Enabled = True
                        MainForm.Timer1.Start()
                    Else
                        i = InStr(Reply, DELIMITER)
                        If i > 0 Then
                            TmpHold = Left$(Reply, (i - 1))
                            If TmpHold = "MTR" Then
                                Reply = Mid(Reply, (i + 1))
                                If VB.Len(Reply) > 0 Then
                                    ' The reading is stored as the raw reply text, for example
                                    ' "123.34" from "MTR:123.34", without numeric parsing.
                                    allPiDevices(MainForm.CurDevInd).Total1Reading = Reply
                                    If Total1PanelClosed = False Then Total1Panel.GetInstance.lblToalReading.Text = Reply
                                    ' In the single-device process view, the next poll is started.
                                    ' When neither process view is running, the process-data
                                    ' controls are hidden, the form shrinks to width 780,
                                    ' tmrPIRead is disabled and EventCodeHold is reset.
                                    If MainForm.RunPIupdateActive = True Then
                                        MainForm.tmrPIRead.Start()

                                    Else
                                        If MainForm.RunAllPIupdateActive = False Then
                                            MainForm.txtEvRegister.Visible = False
                                            MainForm.tmrPIRead.Enabled = False
                                            MainForm.Width = 780
                                            MainForm.lblPIData.Visible = False
                                            MainForm.lblDEventsList.Visible = False
                                            MainForm.cmdResetDER.Visible = False
                                            MainForm.EventCodeHold = 0
                                            MainForm.btnPILogControl.Enabled = False
                                        End If
                                    End If
                                    ' In the all-devices view, which requires AllDevSynchronized,
                                    ' each good reading redraws the table and moves the round
                                    ' robin to the next device.
                                    If MainForm.RunAllPIupdateActive = True Then
                                        If MainForm.AllDevSynchronized = True Then
                                            MainForm.TableLayoutPanel1.SuspendLayout()
                                            MainForm.PITable = MainForm.GetAllPITable
                                            MainForm.TableLayoutPanel1.ResumeLayout()
                                            Dim RowColorHold As Color = MainForm.TagName(0).BackColor
                                            ' Every row's number cell is reset to the colour of
                                            ' the first tag cell. DeviceNum must have an entry for
                                            ' each of the table's RowCount rows.
                                            For i = 0 To MainForm.TableLayoutPanel1.RowCount - 1
                                                MainForm.DeviceNum(i).BackColor = RowColorHold
                                                MainForm.DeviceNum(i).ForeColor = Color.Black
                                            Next i
                                            ' The highlight is applied before AllDev advances, so
                                            ' the blue row is the device whose reply was just
                                            ' handled.
                                            MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue
                                            MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White
                                            ' Keeps the log button 14 pixels below the table,
                                            ' whose height may have changed with the rebuilt
                                            ' table.
                                            Dim yLocD As Integer = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14
                                            MainForm.btnPILogControl.Location = New Point(14, yLocD)
                                            ' A good reply clears the device's error counter.
                                            If allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0 Then
                                                allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                            End If
                                            ' With TotalPIDev 3, AllDev steps 0, 1, 2 and then
                                            ' wraps to 0. At the wrap, AllPIallRead is set to True
                                            ' to mark that every device has been read once.
                                            If MainForm.AllDev < (MainForm.TotalPIDev - 1) Then
                                                MainForm.AllDev = MainForm.AllDev + 1
                                            Else
                                                MainForm.AllDev = 0
                                                MainForm.AllPIallRead = True
                                            End If
                                            ' AllDev is a position in AllPIDevIndexes, not a
                                            ' device index. The mapped index becomes CurDevInd,
                                            ' its RS485 address becomes the current address, and
                                            ' tmrAllPIRead starts the read of that device.
                                            MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                            MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address
                                            MainForm.tmrAllPIRead.Start()
                                        End If
                                    End If
                                    ArgCount = ArgCount + 1
                                Else
                                    Console.WriteLine("MT,R reply is empty")
                                    Return CommandOk
                                End If
                            Else
                                Console.WriteLine("Not MTR command")
                                Return CommandOk
                            End If
                        Else
                            Console.WriteLine("delimiter is missing")
                            Return CommandOk
                        End If
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments for MT,R command")
                End If

            Case "l"
                ' Requires two arguments, so the request carried a value. The reply "MTL:<value>"
                ' echoes one field.
                If ComPorts.myCommandInfo.NumOfArg = 2 Then
                    '
                    'Fail Safe
                    '
                    TotalArgs = 1
                    i = InStr(Reply, DELIMITER)
                    If i > 0 Then
                        TmpHold = Left$(Reply, (i - 1))
                        If TmpHold = "MTL" Then
                            Reply = Mid(Reply, (i + 1))
                            If VB.Len(Reply) > 0 Then
                                ArgCount = ArgCount + 1
                                ' Stores the parsed limit in Total1VolLimit, the same field that
                                ' the third value of the MTS reply sets. The panel shows it in
                                ' txtAlarmLFL.
                                allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(Reply)
                                If Total1PanelClosed = False Then Total1Panel.GetInstance().txtAlarmLFL.Text = CStr(allGiDevices(MainForm.CurDevInd).Total1VolLimit)
                            Else
                                Console.WriteLine("MT,L Reply is ampty")
                            End If
                        Else
                            Console.WriteLine("Command response is not MTR")
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is not found")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "f"
                ' Follows the same pattern as "l", expecting the reply "MTF:<value>". It updates
                ' StartTotal1atFlow, the same value as the second field of the MTS reply.
                If ComPorts.myCommandInfo.NumOfArg = 2 Then
                    '
                    'Fail Safe
                    '
                    TotalArgs = 1
                    i = InStr(Reply, DELIMITER)
                    If i > 0 Then
                        TmpHold = Left$(Reply, (i - 1))
                        If TmpHold = "MTF" Then
                            Reply = Mid(Reply, (i + 1))
                            If VB.Len(Reply) > 0 Then
                                ArgCount = ArgCount + 1
                                allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(Reply)
                                If Total1PanelClosed = False Then Total1Panel.GetInstance().txtAlarmHFL.Text = CStr(allGiDevices(MainForm.CurDevInd).StartTotal1atFlow)
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                ' Unlike the other failures in this branch, an empty field returns
                                ' at once. The outcome is still False, since no field was counted.
                                Return CommandOk
                            End If
                        Else
                            Console.WriteLine("Command is not: MT,F")
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "z"
                If ComPorts.myCommandInfo.NumOfArg = 1 Then
                    '
                    'Fail Safe
                    '
                    TotalArgs = 0
                    ' The reply must be exactly "MTZ". The stored reading is then set to the text
                    ' "0.0" rather than a number.
                    If Reply = "MTZ" Then
                        allPiDevices(MainForm.CurDevInd).Total1Reading = "0.0"
                        If Total1PanelClosed = False Then Total1Panel.GetInstance.lblToalReading.Text = "0.0"
                    Else
                        Console.WriteLine("Reply is not MTZ")
                        Return CommandOk
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

        End Select
        ' ArgCount counts the reply fields each branch accepted. The result is True only when that
        ' count equals the TotalArgs set by the branch that ran.
        If ArgCount = TotalArgs Then CommandOk = True
        ' Returns False on every path where a branch rejected the reply or no branch ran.
        Return CommandOk
    End Function


End Class
