' Handles text replies from a serial device for the partial ComPorts class. ProcessRxMessage
' removes a framing prefix when MainForm.RS232 is False, then hands the payload to one parser,
' chosen by the command name held in myCommandInfo.Command. Process_MI_Message splits a
' comma-separated reply into four settings and stores them in allGiDevices at MainForm.CurDevInd.
' It also mirrors them to the status bar and to any open copy panel, config editor or analog
' calibration dialog, depending on the MainForm update and sync flags. Process_S_Message reads a
' set point reply and stores it in allGiDevices and allPiDevices. The parsers depend on
' myCommandInfo and MainForm.CurDevInd already describing the command and device that the reply
' belongs to.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.Ports
Imports Microsoft.Win32


Partial Public Class ComPorts


    ''' <summary>
    ''' Returns True only when the chosen parser reports success. A reply for an unknown command, or
    ''' when no command is pending, returns False.
    ''' </summary>
    Friend Function ProcessRxMessage(ByVal ReplyString As String) As Boolean

        Dim dlmPos As Integer
        Dim TmpChar As Char
        Dim tmpStr As String
        Dim dlmChar As String
        Dim cmdTmp As String
        Dim processed As Boolean

        ' Starts as False, so any early return or parser that gives no result reports the reply as
        ' not processed.
        processed = False
        dlmChar = ","

        ' When RS232 is False, the reply is framed: it must start with "!" and contain a comma.
        ' Only the text after the first comma is parsed. For example, "!03,10.000,Y,V,C" gives
        ' tmpStr "10.000,Y,V,C". A reply without the "!" or the comma is rejected at once with
        ' False.
        If MainForm.RS232 = False Then
            TmpChar = ReplyString(0)
            If (TmpChar = "!"c) Then
                ' InStr is 1-based and returns 0 when the comma is absent, so a value above 0
                ' means a delimiter was found.
                dlmPos = InStr(ReplyString, dlmChar)
                If (dlmPos > 0) Then
                    ' With no length argument, Mid returns everything after the first comma. Any
                    ' later commas stay in the payload for the parser to split.
                    tmpStr = Mid(ReplyString, dlmPos + 1)
                Else
                    Return processed
                End If
            Else
                Return processed
            End If
        Else
            ' On RS232 the whole reply is the payload, with no prefix check.
            tmpStr = ReplyString
        End If

        ' An empty command skips dispatch, so the reply returns False. Matching is exact and
        ' case-sensitive. The branch for "z" takes no action, so that reply is accepted silently
        ' but still reports False.
        If (Len(myCommandInfo.Command) > 0) Then
            cmdTmp = myCommandInfo.Command
            ' Only the "t", "nr" and "co" parsers feed their result into the return value. Every
            ' other parser is called for its side effects, and this function returns False for
            ' those commands even when the parse succeeds.
            If (cmdTmp = "f") Then
                Call Process_F_Message(tmpStr)
            ElseIf (cmdTmp = "t") Then
                processed = Process_T_Message(tmpStr)
            ElseIf (cmdTmp = "nr") Then
                processed = Process_NR_Message(tmpStr)
            ElseIf (cmdTmp = "fl") Then
                Call Process_FL_Message(tmpStr)
            ElseIf (cmdTmp = "co") Then
                processed = Process_CO_Message(tmpStr)
            ElseIf (cmdTmp = "u") Then
                Call Process_U_Message(tmpStr)
            ElseIf (cmdTmp = "i") Then
                Call Process_I_Message(tmpStr)
            ElseIf (cmdTmp = "mm") Then
                Call Process_MM_Message(tmpStr)
            ElseIf (cmdTmp = "fc") Then
                Call Process_FC_Message(tmpStr)
            ElseIf (cmdTmp = "fd") Then
                Call Process_FD_Message(tmpStr)
            ElseIf (cmdTmp = "mr") Then
                Call Process_MR_Message(tmpStr)
            ElseIf (cmdTmp = "fa") Then
                Call Process_FA_Message(tmpStr)
            ElseIf (cmdTmp = "ta") Then
                Call Process_TA_Message(tmpStr)
            ElseIf (cmdTmp = "pa") Then
                Call Process_PA_Message(tmpStr)
            ElseIf (cmdTmp = "mt") Then
                Call Process_MT_Message(tmpStr)
            ElseIf (cmdTmp = "pt") Then
                Call Process_PT_Message(tmpStr)
            ElseIf (cmdTmp = "o") Then
                Call Process_O_Message(tmpStr)
            ElseIf (cmdTmp = "mw") Then
                Call Process_MW_Message(tmpStr)
            ElseIf (cmdTmp = "bl") Then
                Call Process_BL_Message(tmpStr)
            ElseIf (cmdTmp = "ps") Then
                Call Process_PS_Message(tmpStr)
            ElseIf (cmdTmp = "fp") Then
                Call Process_FP_Message(tmpStr)
            ElseIf (cmdTmp = "k") Then
                Call Process_K_Message(tmpStr)
            ElseIf (cmdTmp = "n") Then
                Call Process_N_Message(tmpStr)
            ElseIf (cmdTmp = "de") Then
                Call Process_DE_Message(tmpStr)
            ElseIf (cmdTmp = "c") Then
                Call Process_C_Message(tmpStr)
            ElseIf (cmdTmp = "z") Then
            ElseIf (cmdTmp = "dm") Then
                Call Process_DM_Message(tmpStr)
            ElseIf (cmdTmp = "sl") Then
                Call Process_SL_Message(tmpStr)
            ElseIf (cmdTmp = "mi") Then
                ' The Boolean from Process_MI_Message is discarded here, so an "mi" reply always
                ' makes this function return False.
                Call Process_MI_Message(tmpStr)
            ElseIf (cmdTmp = "dl") Then
                'Error Message: *DL,R
                Call Process_DL_Message(tmpStr)
            ElseIf (cmdTmp = "read") Then
                Call Process_READ_Message(tmpStr)
            End If
        End If

        Return processed

    End Function


    ''' <summary>
    ''' Parses a reply of the form "fullscale,rtd,flowOut,tempOut", for example "10.000,Y,V,C". Each
    ''' field is stored on the current device before the next one is split off, so a reply cut short
    ''' keeps the fields read so far. It returns True only when all four fields are present.
    ''' </summary>
    Friend Function Process_MI_Message(ByVal Reply As String) As Boolean

        Dim FSStr As String
        Dim cmdCnt As Integer
        Dim dlmPos As Integer
        Dim totalCmd As Integer
        Dim newFS As Double
        Dim dlmChar As String
        Dim processed As Boolean
        Dim tmpStr As String
        Dim FSflowRounded As String
        Dim CopyPanelLoaded As Boolean

        processed = False
        dlmChar = ","
        CopyPanelLoaded = False
        ' totalCmd is the number of fields expected. cmdCnt starts at 0, the Integer default, and
        ' must reach this count for success.
        totalCmd = 4

        ' The copy panel's state is checked once here and reused for all three label updates
        ' below.
        If CopyFilePanel.panelInstance Is Nothing Then
            CopyPanelLoaded = False
        Else
            CopyPanelLoaded = True
        End If

        ' An empty reply is rejected before any parsing.
        If Len(Reply) > 0 Then
            'Get full scale
            dlmChar = ","
            dlmPos = InStr(Reply, dlmChar)
            If (dlmPos > 0) Then
                ' The full scale is the text before the first comma. It is stored unchanged as a
                ' string, and the rounded form is used only for display.
                FSStr = Microsoft.VisualBasic.Left(Reply, dlmPos - 1)
                allGiDevices(MainForm.CurDevInd).FullScaleFlow = FSStr
                ' Val reads leading numeric characters and returns 0 when there are none. For
                ' example, "10" becomes 10.0, and "abc" becomes 0.
                newFS = Val(FSStr)
                ' "F3" fixes three decimals, so 10.0 displays as "10.000" and 2.5 as "2.500".
                FSflowRounded = newFS.ToString("F3")

                ' The status bar changes in two cases. The first is when neither an all-device
                ' update nor a sync is running. The second is during a sync, when the reply
                ' belongs to the device being shown (SelectedDevInd). During an all-device update
                ' without a sync it is left alone.
                If (MainForm.RunAllPIupdateActive = False) Then
                    If MainForm.SyncAllActive = False Then
                        MainForm.ToolStripStatusLabel12.Text = "FS: " + FSflowRounded + " L/min"
                    Else
                        If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                            MainForm.ToolStripStatusLabel12.Text = "FS: " + FSflowRounded + " L/min"
                        End If
                    End If
                Else
                    If MainForm.SyncAllActive = True Then
                        If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                            MainForm.ToolStripStatusLabel12.Text = "FS: " + FSflowRounded + " L/min"
                        End If
                    End If
                End If

                If CopyPanelLoaded = True Then
                    CopyFilePanel.GetInstance.lblMeterFullScale.Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
                End If

                ' The config editor's fourth text box is refreshed only while the editor is ready
                ' to read stored settings.
                If EditConfig.ReadyToReadEE = True Then
                    EditConfig.txtBoxes(3).Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
                End If

                'Get RTD option
                tmpStr = Mid(Reply, dlmPos + 1)
                ' This counts the full-scale field. Each later increment counts the field parsed
                ' just before it, so the four increments match the four fields.
                cmdCnt = cmdCnt + 1
                dlmPos = InStr(tmpStr, dlmChar)
                If (dlmPos > 0) Then
                    FSStr = Microsoft.VisualBasic.Left(tmpStr, dlmPos - 1)
                    ' The RTD field is the text between the first and second commas.
                    allGiDevices(MainForm.CurDevInd).TPoption = FSStr

                    ' The status bar is updated under the same conditions as for the full scale.
                    ' Only "Y" enables the temperature menu items, and any other value disables
                    ' them.
                    If (MainForm.RunAllPIupdateActive = False) Then
                        If MainForm.SyncAllActive = False Then
                            MainForm.ToolStripStatusLabel16.Text = "RTD: " + FSStr
                            If FSStr = "Y" Then
                                MainForm.ReadTemperatureToolStripMenuItem.Enabled = True
                                MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                            Else
                                MainForm.ReadTemperatureToolStripMenuItem.Enabled = False
                                MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False
                            End If
                        Else
                            ' During a sync, only the read-temperature item follows the RTD flag.
                            ' The temperature calibration item is left unchanged.
                            If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel16.Text = "RTD: " + FSStr
                                If FSStr = "Y" Then
                                    MainForm.ReadTemperatureToolStripMenuItem.Enabled = True
                                Else
                                    MainForm.ReadTemperatureToolStripMenuItem.Enabled = False
                                End If
                            End If
                        End If
                    Else
                        If MainForm.SyncAllActive = True Then
                            If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel16.Text = "RTD: " + FSStr
                                If FSStr = "Y" Then
                                    MainForm.ReadTemperatureToolStripMenuItem.Enabled = True
                                Else
                                    MainForm.ReadTemperatureToolStripMenuItem.Enabled = False
                                End If
                            End If
                        End If
                    End If

                    If CopyPanelLoaded = True Then
                        CopyFilePanel.GetInstance.lblRTD_Option.Text = allGiDevices(MainForm.CurDevInd).TPoption
                    End If

                    'Get analog output	interface type
                    tmpStr = Mid(tmpStr, dlmPos + 1)
                    ' Counts the RTD field. The flow output type is the text up to the next comma.
                    cmdCnt = cmdCnt + 1
                    dlmPos = InStr(tmpStr, dlmChar)
                    If (dlmPos > 0) Then
                        FSStr = Microsoft.VisualBasic.Left(tmpStr, dlmPos - 1)
                        allGiDevices(MainForm.CurDevInd).FOutputType = FSStr

                        If (MainForm.RunAllPIupdateActive = False) Then
                            If MainForm.SyncAllActive = False Then
                                MainForm.ToolStripStatusLabel17.Text = "FO: " + FSStr

                                ' The analog calibration dialog is refreshed only outside
                                ' all-device updates and syncs, while calibration is active and
                                ' the flow tab (TabPage2) is selected.
                                If MainForm.AnalogCalActive = True Then
                                    AnalogOutCalDialog.AnalogInterfaceOut = allGiDevices(MainForm.CurDevInd).FOutputType
                                    If AnalogOutCalDialog.TabControl1.SelectedTab Is AnalogOutCalDialog.TabPage2 Then
                                        ' "V" selects the 0-5 Vdc labels and "C" selects the 4-20
                                        ' mA labels.
                                        If AnalogOutCalDialog.AnalogInterfaceOut = "V" Then
                                            AnalogOutCalDialog.Button2.Enabled = True
                                            AnalogOutCalDialog.Button10.Enabled = True
                                            AnalogOutCalDialog.Label6.Text = "Reading [Vdc]"
                                            AnalogOutCalDialog.GroupBox2.Text = "0-5Vdc Output Test"
                                            AnalogOutCalDialog.Label13.Text = "Test Value [%F.S.]:"
                                            AnalogOutCalDialog.lblInterfaceType.Text = "0-5 Vdc"
                                            AnalogOutCalDialog.Text = "Flow Analog Output Calibration: 0-5 Vdc"
                                        ElseIf AnalogOutCalDialog.AnalogInterfaceOut = "C" Then
                                            AnalogOutCalDialog.lblInterfaceType.Text = "4-20 mA"
                                            AnalogOutCalDialog.Button2.Enabled = True
                                            AnalogOutCalDialog.Button10.Enabled = True
                                            AnalogOutCalDialog.Label6.Text = "Reading [mA]"
                                            AnalogOutCalDialog.GroupBox2.Text = "4-20 mA Output Test"
                                            AnalogOutCalDialog.Label13.Text = "Test Value [%F.S.]:"
                                            AnalogOutCalDialog.lblInterfaceType.Text = "4-20 mA"
                                            AnalogOutCalDialog.Text = "Flow Analog Output Calibration: 4-20 mA"
                                        Else
                                            ' Any code other than "V" or "C" falls back to the
                                            ' same 0-5 Vdc labels as "V".
                                            AnalogOutCalDialog.Button2.Enabled = True
                                            AnalogOutCalDialog.Button10.Enabled = True
                                            AnalogOutCalDialog.lblInterfaceType.Text = "0-5 Vdc"
                                            AnalogOutCalDialog.Label6.Text = "Reading [Vdc]"
                                            AnalogOutCalDialog.GroupBox2.Text = "0-5Vdc Output Test"
                                            AnalogOutCalDialog.Label13.Text = "Test Value [%F.S.]:"
                                            AnalogOutCalDialog.Text = "Flow Analog Output Calibration: 0-5 Vdc"
                                        End If
                                    End If
                                End If
                            Else
                                If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                    MainForm.ToolStripStatusLabel17.Text = "FO: " + FSStr
                                End If
                            End If
                        Else
                            If MainForm.SyncAllActive = True Then
                                If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                    MainForm.ToolStripStatusLabel17.Text = "FO: " + FSStr
                                End If
                            End If
                        End If

                        If CopyPanelLoaded = True Then
                            CopyFilePanel.GetInstance.lblTPOption.Text = allGiDevices(MainForm.CurDevInd).TPoption
                        End If

                        'Get analog output temperature	interface type
                        tmpStr = Mid(tmpStr, dlmPos + 1)
                        ' Counts the flow output field. The remaining text, including any further
                        ' commas, becomes the temperature output type. For example, "C,x" is
                        ' stored as "C,x".
                        cmdCnt = cmdCnt + 1
                        If (Len(tmpStr) > 0) Then
                            ' The fourth field needs no trailing comma. Its presence gives the
                            ' fourth count, so a full reply ends with cmdCnt = 4.
                            FSStr = tmpStr
                            allGiDevices(MainForm.CurDevInd).TOutputType = FSStr
                            cmdCnt = cmdCnt + 1

                            If (MainForm.RunAllPIupdateActive = False) Then
                                If MainForm.SyncAllActive = False Then
                                    MainForm.ToolStripStatusLabel10.Text = "TO: " + FSStr
                                    ' This mirrors the flow-output handling above, but it updates
                                    ' the temperature tab (TabPage1) and the temperature group and
                                    ' label controls.
                                    If MainForm.AnalogCalActive = True Then
                                        AnalogOutCalDialog.TAnalogInterfaceOut = allGiDevices(MainForm.CurDevInd).TOutputType
                                        If AnalogOutCalDialog.TabControl1.SelectedTab Is AnalogOutCalDialog.TabPage1 Then
                                            If AnalogOutCalDialog.TAnalogInterfaceOut = "V" Then
                                                AnalogOutCalDialog.Button6.Enabled = True
                                                AnalogOutCalDialog.Button10.Enabled = True
                                                AnalogOutCalDialog.Label4.Text = "Reading [Vdc]"
                                                AnalogOutCalDialog.GroupBox3.Text = "0-5Vdc Output Test"
                                                AnalogOutCalDialog.Label1.Text = "Test Value [%F.S.]:"
                                                AnalogOutCalDialog.lblInterfaceType.Text = "0-5 Vdc"
                                                AnalogOutCalDialog.Text = "Temp. Analog Output Calibration: 0-5 Vdc"
                                            ElseIf AnalogOutCalDialog.TAnalogInterfaceOut = "C" Then
                                                AnalogOutCalDialog.lblInterfaceType.Text = "4-20 mA"
                                                AnalogOutCalDialog.Button6.Enabled = True
                                                AnalogOutCalDialog.Button10.Enabled = True
                                                AnalogOutCalDialog.Label4.Text = "Reading [mA]"
                                                AnalogOutCalDialog.GroupBox3.Text = "4-20 mA Output Test"
                                                AnalogOutCalDialog.Label1.Text = "Test Value [%F.S.]:"
                                                AnalogOutCalDialog.lblInterfaceType.Text = "4-20 mA"
                                                AnalogOutCalDialog.Text = "Temp. Analog Output Calibration: 4-20 mA"
                                            Else
                                                AnalogOutCalDialog.Button6.Enabled = True
                                                AnalogOutCalDialog.Button10.Enabled = True
                                                AnalogOutCalDialog.Label4.Text = "Reading [Vdc]"
                                                AnalogOutCalDialog.GroupBox3.Text = "0-5Vdc Output Test"
                                                AnalogOutCalDialog.Label1.Text = "Test Value [%F.S.]:"
                                                AnalogOutCalDialog.lblInterfaceType.Text = "0-5 Vdc"
                                                AnalogOutCalDialog.Text = "Temp. Analog Output Calibration: 0-5 Vdc"
                                            End If
                                        End If
                                    End If
                                Else
                                    If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel10.Text = "TO: " + FSStr
                                    End If
                                End If
                            Else
                                If MainForm.SyncAllActive = True Then
                                    If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel10.Text = "TO: " + FSStr
                                    End If
                                End If
                            End If
                        Else
                            ' Each missing field returns False at once. Fields before the missing
                            ' one have already been written to the device and the display.
                            Console.WriteLine("Argument#4 is missing")
                            Return processed
                        End If

                    Else
                        Console.WriteLine("Argument#3 is missing")
                        Return processed
                    End If
                Else
                    Console.WriteLine("Argument#2 is missing")
                    Return processed
                End If
            Else
                Console.WriteLine("Argument#1 is missing")
                Return processed
            End If
        Else
            ' Reached only for an empty reply, since the checks for missing commas return earlier.
            Console.WriteLine("Delimiter ':' is missing")
            Return processed
        End If

        ' Tracing "10.000,Y,V,C", cmdCnt is raised at each of the four increments and reaches 4,
        ' so the result is True.
        If (cmdCnt = totalCmd) Then
            processed = True
        End If
        Return processed

    End Function

    ''' <summary>
    ''' Parses a set point reply of the form "S:value", or "S:value,S" when the pending command has
    ''' more than one argument. It returns True when the expected number of fields is read.
    ''' </summary>
    Friend Function Process_S_Message(ByVal Reply As String) As Boolean

        Dim FSStr As String
        Dim SeStr As String
        Dim cmdCnt As Integer
        Dim dlmPos As Integer
        Dim processed As Boolean
        Dim totalCmd As Integer
        Dim dlmChar As String
        Dim tmpControl As Control
        Dim SPunits As String
        Dim FFPanelLoaded As Boolean
        Dim tmpIndex As Integer

        processed = False
        ' The command name is separated from its data by a colon. The data fields are separated by
        ' a comma further down.
        dlmChar = ":"
        FFPanelLoaded = False

        ' The FF panel's state is captured here, but the shown code never reads FFPanelLoaded.
        If FF_Panel.panelInstance Is Nothing Then
            FFPanelLoaded = False
        Else
            FFPanelLoaded = True
        End If

        'Reply format: S
        dlmPos = InStr(Reply, dlmChar)
        If (dlmPos > 0) Then
            FSStr = Microsoft.VisualBasic.Left(Reply, dlmPos - 1)
            ' The text before the colon must be exactly "S". Any other prefix is rejected.
            If (FSStr = "S") Then
                ' The data is everything after the first colon. A reply such as "S:" leaves this
                ' empty and is rejected as missing field 1.
                SeStr = Microsoft.VisualBasic.Mid(Reply, dlmPos + 1)
                If (Len(SeStr) > 0) Then
                    ' Zero or one argument means the reply carries only the set point value. More
                    ' arguments mean a value followed by ",S".
                    If (myCommandInfo.NumOfArg <= 1) Then

                        ' Only one field is expected. The shared increment after this branch
                        ' brings cmdCnt to 1.
                        totalCmd = 1

                        ' During an all-device update, a one-argument reply is stored only if an
                        ' all-device set point request is pending. It goes to AllPI_SP_Index, not
                        ' CurDevInd.
                        If (MainForm.RunAllPIupdateActive = True) Then
                            If (myCommandInfo.NumOfArg = 1) Then
                                'Set Point command initiated by All PI Set Point request
                                If (MainForm.AllPISPRequest = True) Then
                                    allGiDevices(MainForm.AllPI_SP_Index).SavedSetPoint = SeStr
                                    allPiDevices(MainForm.AllPI_SP_Index).SetPoint = SeStr
                                    ' The request flag is cleared, so only one reply is taken per
                                    ' request. Later one-argument replies are ignored until the
                                    ' flag is set again.
                                    MainForm.AllPISPRequest = False
                                End If
                            Else
                                ' A reply for a command with zero arguments during an all-device
                                ' update goes to the current device.
                                allGiDevices(MainForm.CurDevInd).SavedSetPoint = SeStr
                                allPiDevices(MainForm.CurDevInd).SetPoint = SeStr
                            End If
                        Else
                            ' Outside all-device updates, the current device is updated only when
                            ' no mixture is active. Mixture devices are handled by the block
                            ' below.
                            If (MainForm.MixtureActive = False) Then
                                allGiDevices(MainForm.CurDevInd).SavedSetPoint = SeStr
                                allPiDevices(MainForm.CurDevInd).SetPoint = SeStr
                            End If
                        End If

                        'Reply of the initiated command: Set Point from the main GUI
                        If (MainForm.RunPIupdateActive = True) Then
                            'If the StepSP control got focus out, update its text box
                            tmpControl = MainForm.FindFocussedControl(MainForm)
                            'If its tab index is NOT 50, the focus was on a SP text box on the graph
                            If (tmpControl.TabIndex <> 50) Then
                                MainForm.SetPoint(0).Text = SeStr
                            End If
                        End If

                        ' numDevNum holds a 1-based device number, so 3 maps to index 2. A value
                        ' of 0 gives -1 and is skipped by the check below.
                        If Mixture.MixtureConfLoaded = True Then
                            tmpIndex = CInt(Mixture.numDevNum(Mixture.MixDevInd).Value) - 1
                            If tmpIndex >= 0 Then
                                allPiDevices(tmpIndex).SetPoint = SeStr
                                allGiDevices(tmpIndex).SavedSetPoint = SeStr
                            End If
                        End If

                    Else
                        ' Two fields are expected: the value and a trailing "S" marker. Each adds
                        ' one to cmdCnt.
                        totalCmd = 2
                        dlmChar = ","
                        ' The set point is the text before the first comma. Everything after that
                        ' comma must be exactly "S".
                        dlmPos = InStr(SeStr, dlmChar)
                        If (dlmPos > 0) Then
                            SPunits = Microsoft.VisualBasic.Mid(SeStr, dlmPos + 1)
                            FSStr = Microsoft.VisualBasic.Left(SeStr, dlmPos - 1)
                            ' A suffix such as "S,1" fails this exact match, and the reply is
                            ' rejected as missing field 3.
                            If (SPunits = "S") Then
                                allPiDevices(MainForm.CurDevInd).SetPoint = FSStr
                                cmdCnt = cmdCnt + 1
                            Else
                                Console.WriteLine("Data Field #3 is missing")
                                processed = False
                                Return processed
                            End If

                        Else
                            Console.WriteLine("Data Field #2 is missing")
                            processed = False
                            Return processed
                        End If
                    End If
                    ' Counts the value field in both branches. For "S:50.0,S" with two arguments,
                    ' cmdCnt becomes 2, which equals totalCmd.
                    cmdCnt = cmdCnt + 1
                Else
                    Console.WriteLine("Data Field #1 is missing")
                    processed = False
                    Return processed
                End If
            Else
                Console.WriteLine("Command is not: S")
                processed = False
                Return processed
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            processed = False
            Return processed
        End If
        ' Tracing "S:50.0" with one argument gives cmdCnt 1 and totalCmd 1, so the result is True.
        If (cmdCnt = totalCmd) Then
            processed = True
        End If

        Return processed

    End Function

End Class
