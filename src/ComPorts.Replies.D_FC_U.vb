' Parses device replies to the D, FC and U commands and writes what they carry into the per-device
' records, indexed by MainForm.CurDevInd, and into the status bar and any open panels. Each method
' checks the tag in front of a delimiter, then splits the rest with InStr, Left and Mid. Which
' branch runs depends on myCommandInfo, so it must describe the command that produced the reply
' before the call. The MainForm flags SyncAllActive, RunAllPIupdateActive and AllDevSynchronized,
' together with SelectedDevInd, decide whether the visible UI follows a reply or only the record
' changes. Malformed replies are logged to the console and return False.
Imports System.IO.Ports
Imports Microsoft.Win32


Partial Public Class ComPorts


#Region "Global definitions"

#End Region '***********************************


#Region "Global functions"


#Region "Command Parsing"
    ''' <summary>
    ''' Parses a D reply. When the sent D command had no arguments, it stores the event register
    ''' text and, if the AER panel is open, shows its low ten bits as labels. It then stores what
    ''' follows the second comma as LCD_Diagnostic. When the command had an argument, the reply body
    ''' is only checked to be non-empty, and LCD_Diagnostic is set from the argument instead.
    ''' </summary>
    Friend Function Process_D_Message(Reply As String) As Boolean
        'D:{111},147.47,99.4,0.0
        '0:d,<enabled_event_register>
        'return - <current_event_register>,<board_temp>,<current_temp>,<line_freq>
        Dim pos As Integer, posL As Integer, pos_c As Integer, Temp As String
        ' Result is never changed in this method, so the final check leaves parsedOK False and
        ' False is returned on every path, a full parse included.
        Dim Result As Integer = 0, ELMENIAReply As Integer, intELMENIAReply_L As Integer
        Dim parsedOK As Boolean = False
        Dim delimiter As String = ":"
        Dim FUC_PanelClosed As Boolean = False
        Dim AER_PanelClosed As Boolean = False
        Dim fieldText As String
        Const allGoodFlag = 1
        Dim D_sFields As String

        ' Whether each panel is open is sampled once, here. Later steps use these flags rather
        ' than checking the panel again.
        AER_PanelClosed = (AER_Panel.panelInstance Is Nothing)
        FUC_PanelClosed = (FUC_Panel.panelInstance Is Nothing)  'find device SN
        'find ":" position
        pos = InStr(Reply, delimiter)
        ' pos is 1-based from InStr. A reply such as "D:..." gives pos = 2, so Left(Reply, 1) =
        ' "D" and Mid(Reply, 3) is the body. A reply with no ":" at all is rejected before any
        ' record is touched.
        If pos > 0 Then
            Temp = Microsoft.VisualBasic.Left(Reply, pos - 1)
            If Temp = "D" Then
                D_sFields = Microsoft.VisualBasic.Mid(Reply, pos + 1)    ' Get second segment
                If Len(D_sFields) > 0 Then  'second part exists
                    ' With no arguments on the sent command, the body is read as comma-separated
                    ' fields. The first field must be present with a comma after it, or only the
                    ' "Argument#2" message is logged.
                    If myCommandInfo.NumOfArg = 0 Then
                        delimiter = ","
                        posL = InStr(D_sFields, delimiter)
                        If posL > 0 Then
                            Temp = Microsoft.VisualBasic.Left(D_sFields, posL - 1)
                            ' The text is stored before it is converted, so a value that is not
                            ' hexadecimal is still kept in the record.
                            allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = Temp

                            fieldText = Temp
                            Temp = "&H" & fieldText
                            ' CInt on "&H" plus the field reads it as hexadecimal. For example,
                            ' "3FF" gives 1023 (bits 0 to 9 set) and "0A" gives 10 (bits 1 and 3).
                            ' A field with a character that is not a hex digit is logged and the
                            ' reply is not parsed further.
                            If Not IsNumeric(Temp) Then
                                Console.WriteLine("Argument#1 is not hexadecimal for 'D' command")
                                Return parsedOK
                            End If
                            ELMENIAReply = CInt(Temp)

                            ' The labels are only touched when the panel was open at entry. The
                            ' register value is still parsed and checked when the panel is closed.
                            If Not AER_PanelClosed Then
                                'Display Register states as 10 labels
                                Dim flipBitLoop As Byte
                                Dim bitVal As Integer
                                ' Only bits 0 to 9 are examined, so any higher bits in the
                                ' register are ignored. With ELMENIAReply = 10, bitVal 2 and 8
                                ' match and labels 1 and 3 show a red X. The other eight labels
                                ' show a green O.
                                For flipBitLoop = 0 To 9 Step 1
                                    bitVal = 1 << flipBitLoop
                                    intELMENIAReply_L = bitVal And ELMENIAReply
                                    If intELMENIAReply_L > 0 Then
                                        AER_Panel.GetInstance().Ulabels(flipBitLoop).Text = "X"
                                        AER_Panel.GetInstance().Ulabels(flipBitLoop).ForeColor = Color.Red
                                    Else
                                        AER_Panel.GetInstance().Ulabels(flipBitLoop).Text = "O"
                                        AER_Panel.GetInstance().Ulabels(flipBitLoop).ForeColor = Color.Green
                                    End If
                                Next
                            End If

                            ' Drops the first field and its comma, so the next InStr finds the
                            ' comma that ends the second field.
                            D_sFields = Microsoft.VisualBasic.Mid(D_sFields, posL + 1)
                            posL = InStr(D_sFields, delimiter)
                            If posL > 0 Then
                                Temp = Microsoft.VisualBasic.Left(D_sFields, posL - 1)
                                fieldText = Temp
                                pos_c = InStr(fieldText, ":")
                                If pos_c > 0 Then
                                    fieldText = Microsoft.VisualBasic.Mid(fieldText, pos_c + 1)
                                Else
                                    Console.WriteLine("Second Delimiter for 'D' command ':' is missing")
                                End If
                                ' Everything after the second comma is kept whole, later commas
                                ' included. For example, "D:0A,147.47,99.4,0.0" leaves "99.4,0.0"
                                ' here. Along the way it logs the missing-":" message for
                                ' "147.47".
                                D_sFields = Microsoft.VisualBasic.Mid(D_sFields, posL + 1)
                                If Len(D_sFields) > 0 Then
                                    allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = D_sFields
                                    If Not FUC_PanelClosed Then
                                    End If
                                Else
                                    Console.WriteLine("Argument#4 is missing for 'D' command")
                                End If
                            Else
                                Console.WriteLine("Argument#3 is missing for 'D' command")
                            End If

                        Else   'first delimiter was not found
                            Console.WriteLine("Argument#2 is missing for 'D' command")
                        End If

                    Else    'if command has parameters
                        ' When the sent command had an argument, only "E"/"e" or "D"/"d" set
                        ' LCD_Diagnostic to "E" or "D". Any other argument leaves the record
                        ' unchanged, and the reply fields are not read.
                        Select Case myCommandInfo.Arguments(0)
                            Case "E", "e"
                                allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = "E"
                                If Not FUC_PanelClosed Then
                                End If

                            Case "D", "d"
                                allGiDevices(MainForm.CurDevInd).LCD_Diagnostic = "D"
                                If Not FUC_PanelClosed Then
                                End If
                        End Select


                    End If
                Else
                    Console.WriteLine("Argument#1 is missing for 'D' command")
                    Return parsedOK
                End If
            Else
                Console.WriteLine("Command is not: D")
                Return parsedOK
            End If
        Else
            Console.WriteLine("Delimiter for 'D' command ':' is missing")
            Return parsedOK
        End If
        If Result = allGoodFlag Then
            parsedOK = True
        End If

        Return parsedOK
    End Function


    ''' <summary>
    ''' Parses an FC reply. The spaced form "FC &lt;value&gt;" sets FlowUnitsConditions to "S" for
    ''' exactly "STD" and to "A" for anything else, such as "ACF" or "OP3". The spaceless form is
    ''' read for a "#" suffix and adjusts only the T/P option. The sent command's first argument
    ''' picks between the full update with its sync-mode rules and a plain update of the
    ''' flow-conditions field and label.
    ''' </summary>
    Friend Function Process_FC_Message(Reply As String) As Boolean
        'FC s STD (FC STD, FC ACF, FC OP3, FC ACF)
        Dim Temp As String, pos As Integer
        ' Result is never set in this method, so the final check leaves parsedOK False and every
        ' path returns False.
        Dim Result As Integer = 0
        Dim parsedOK As Boolean = False
        Dim delimiter As String = " "
        Dim FUC_PanelClosed As Boolean = False
        Dim FC_sAPP As String
        Const allGoodFlag = 1

        FUC_PanelClosed = (FUC_Panel.panelInstance Is Nothing)
        '*******
        'find " " position
        pos = InStr(Reply, delimiter)
        ' A space splits tag from value. "FC ACF" gives Temp = "FC" and FC_sAPP = "ACF". Only a
        ' reply with no space at all reaches the "#" branch further down, so "FC #3" is taken as
        ' the value "#3" and treated as non-STD.
        If pos > 0 Then
            Temp = Microsoft.VisualBasic.Left(Reply, pos - 1)
            If Temp = "FC" Then
                FC_sAPP = Microsoft.VisualBasic.Mid(Reply, pos + 1)    ' Get second segment
                If Len(FC_sAPP) > 0 Then  'second part exists
                    ' Arguments(0) is read without checking NumOfArg, so myCommandInfo must hold
                    ' at least one argument whenever a spaced FC reply arrives.
                    If myCommandInfo.Arguments(0) = "s" Then
                        If FC_sAPP = "STD" Then
                            ' There are three update modes. With no sync and no all-PI update, the
                            ' current device and the status bar are updated. During sync alone,
                            ' they are updated only when SelectedDevInd equals CurDevInd. During
                            ' the all-PI update, the blocks further down decide.
                            If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                                MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                            ElseIf Not MainForm.RunAllPIupdateActive Then
                                If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                    MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                                    MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                    allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                    MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                                End If
                            End If

                            ' When both sync and the all-PI update are active, the two blocks
                            ' above do nothing. Only TPoption is set here, and the all-PI block
                            ' below handles the conditions field.
                            If MainForm.SyncAllActive And MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                            End If
                        Else    'FC not STD
                            If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                                MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                            ElseIf Not MainForm.RunAllPIupdateActive Then
                                If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                    MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                                    MainForm.ToolStripStatusLabel16.Text = "T/P: Yes"
                                    allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                                    MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = True
                                End If
                            End If

                            If MainForm.SyncAllActive And MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                            End If

                        End If
                        ' During an all-PI update that has not yet synchronized every device, the
                        ' current device's conditions and TPoption are stored. The status label
                        ' changes only when that device is the one selected.
                        If MainForm.RunAllPIupdateActive Then
                            If Not MainForm.AllDevSynchronized Then
                                If FC_sAPP = "STD" Then
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                Else
                                    allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                End If
                                If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                    If FC_sAPP = "STD" Then
                                        allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                                    Else
                                        allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                                    End If
                                    MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                                End If
                                allGiDevices(MainForm.CurDevInd).TPoption = "Y"
                            End If
                        End If
                        If Not FUC_PanelClosed Then
                        End If
                    Else    'for application other than "s"

                        ' For any first argument other than "s", only FlowUnitsConditions and
                        ' label 17 change, whatever the sync flags are. TPoption, label 16 and the
                        ' calibration menu item keep their previous state.
                        If FC_sAPP = "STD" Then
                            allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "S"
                            MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                        Else
                            allGiDevices(MainForm.CurDevInd).FlowUnitsConditions = "A"
                            MainForm.ToolStripStatusLabel17.Text = "FC:" & FC_sAPP
                        End If

                    End If
                Else
                    Console.WriteLine("Reply Argument is missing for 'FC' command")
                    Return parsedOK
                End If
            Else
                Console.WriteLine("Command is not: FC")
                Return parsedOK
            End If

        Else    '" " can be absent in STD meter
            ' The text before "#" is not checked, so any non-empty reply without a space is
            ' handled here. A reply with neither a space nor a "#" still clears the T/P option.
            If Len(Reply) > 0 Then
                delimiter = "#"
                pos = InStr(Reply, delimiter)
                If pos > 0 Then
                    FC_sAPP = Microsoft.VisualBasic.Mid(Reply, pos + 1)    ' Get second segment
                    ' Only a suffix of exactly "3" also rewrites the status labels to "T/P: No"
                    ' and "FC:STD". Any other suffix changes the record and menu item but leaves
                    ' the labels showing the previous values.
                    If FC_sAPP = "3" Then   'new addition - adjust T/P flag

                        MainForm.ToolStripStatusLabel16.Text = "T/P: No"
                        allGiDevices(MainForm.CurDevInd).TPoption = "N"
                        MainForm.ToolStripStatusLabel17.Text = "FC:STD"
                        MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False

                        If Not FUC_PanelClosed Then
                        End If
                    Else
                        allGiDevices(MainForm.CurDevInd).TPoption = "N"    'new addition - adjust T/P flag only
                        MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False 'new addition - adjust T/P flag only
                    End If
                Else
                    allGiDevices(MainForm.CurDevInd).TPoption = "N"    'new addition - adjust T/P flag only
                    MainForm.TempSensorCalibrationToolStripMenuItem.Enabled = False 'new addition - adjust T/P flag only
                End If
            Else
                Console.WriteLine("Wrong responce on 'FC' command")
                Return parsedOK
            End If

        End If

        If Result = allGoodFlag Then
            parsedOK = True
        End If

        Return parsedOK
    End Function

    ''' <summary>
    ''' Parses a U reply carrying engineering units. With at most one argument on the sent command,
    ''' the whole body is the unit text. That path also serves the RS485 address search and the
    ''' address-change check, and it is the only path that returns True. With more arguments, the
    ''' body is split into unit, K-factor, time base and a fourth field stored as UDUnitUseDensity.
    ''' </summary>
    Friend Function Process_U_Message(Reply As String) As Boolean
        'U:MMO,F1,F2,F3 or U:F1,F2,F3 or U:,,
        ' F1 = user spelling
        ' F2 = rate; F3 = conversion numerator 1=1,2=60,3=3600,4=86400,0=unknown
        ' (1 = Sec, 60 = Min, 3600 = Hr, 86400 = Day)
        Dim pos As Integer, pos_c As Integer, Temp As String
        Dim Result As Integer = 0, ELMENIAReply As String
        Dim parsedOK As Boolean = False
        Dim delimiter As String = ":"
        Dim closeFormI_Flag As Boolean = False
        Dim closeTotal1Flag As Boolean = False
        Const allGoodFlag = 1
        Dim UD_sKF, UD_sBAS As String

        'find ":" position
        pos = InStr(Reply, delimiter)
        ' Panel open state is captured once, before any parsing. A panel opened while this runs is
        ' not updated.
        closeFormI_Flag = (FindDirectoriesPanel.panelInstance Is Nothing)
        closeTotal1Flag = (Total1Panel.panelInstance Is Nothing)
        If pos > 0 Then
            Temp = Microsoft.VisualBasic.Left(Reply, pos - 1)
            If Temp = "U" Then

                ELMENIAReply = Microsoft.VisualBasic.Mid(Reply, pos + 1)    ' Get second segment
                If Len(ELMENIAReply) > 0 Then  'second part exists
                    ' NumOfArg of 0 or 1 takes the body as a single value. "U:GAL/MIN" gives
                    ' ELMENIAReply = "GAL/MIN".
                    If myCommandInfo.NumOfArg <= 1 Then
                        ' An active address search takes priority. The new-address confirmation
                        ' only runs when no search is active, and its request flag is cleared, so
                        ' it reports once.
                        If HW_RS485Find.SearchAddress_Active Then
                            HW_RS485Find.AddressFound = True
                            HW_RS485Find.lblReply.Text = Reply
                        Else
                            If HW_RS485Find.NewAddressCheck_Request Then
                                HW_RS485Find.AddressChanged_Success = True
                                HW_RS485Find.lblNotify1.ForeColor = Color.Green
                                HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
                                HW_RS485Find.lblNotify1.Visible = True
                                HW_RS485Find.NewAddressCheck_Request = False
                            End If
                        End If
                        ' This is the only place Result is raised. Result reaches allGoodFlag only
                        ' here, so a U reply returns True only on this single-value path.
                        Result += 1
                        ' Unit storage follows the same three modes as the FC reply: no sync, sync
                        ' alone with the selected device, and the all-PI blocks below.
                        If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                            allGiDevices(MainForm.CurDevInd).VolFlowUnits = ELMENIAReply
                            MainForm.ToolStripStatusLabel13.Text = "EU:" & ELMENIAReply    'new for EU
                        ElseIf Not MainForm.RunAllPIupdateActive Then
                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = ELMENIAReply
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & ELMENIAReply    'new for EU
                            End If
                        End If
                        If MainForm.RunAllPIupdateActive Then
                            If Not MainForm.AllDevSynchronized Then
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = ELMENIAReply
                                If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).VolFlowUnits = ELMENIAReply
                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & ELMENIAReply    'new for EU
                                End If
                            End If
                        End If
                        If MainForm.RunAllPIupdateActive Then
                            ' The forced read is one-shot. The unit is stored for AllPI_EU_Index,
                            ' and the status bar follows only when that device is the one shown.
                            ' Then the request and its command text are cleared.
                            If MainForm.AllPI_EU_Request Then ' forced read of device parameters for All PI devices 
                                If MainForm.SelectedDevInd = MainForm.AllPI_EU_Index Then
                                    allGiDevices(MainForm.AllPI_EU_Index).VolFlowUnits = ELMENIAReply
                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & ELMENIAReply    'new for EU
                                Else
                                    allGiDevices(MainForm.AllPI_EU_Index).VolFlowUnits = ELMENIAReply
                                End If
                                MainForm.EU_All_PI_Command = ""
                                MainForm.AllPI_EU_Request = False
                            End If
                        End If
                        ' ValidationField is set on the single-value path only. The multi-field
                        ' path leaves it unchanged.
                        myCommandInfo.ValidationField = "U"   'key field to validate received command
                        If Not closeFormI_Flag Then
                            Temp = allGiDevices(MainForm.CurDevInd).VolFlowUnits
                            ' The stored unit text, not the raw reply, has every space removed
                            ' before it is matched against the combo items. "GAL / MIN" becomes
                            ' "GAL/MIN". In sync modes the stored value may come from an earlier
                            ' reply, because the blocks above can skip the update.
                            Do
                                pos_c = InStr(Temp, " ")
                                If pos_c <> 0 Then Temp = Microsoft.VisualBasic.Left(Temp, pos_c - 1) & Microsoft.VisualBasic.Mid(Temp, pos_c + 1)
                            Loop Until pos_c = 0
                            FindDirectoriesPanel.panelInstance.cmbVolUnits.SelectedItem = Temp

                        End If

                        ' The part before "/" labels both totals. "GAL/MIN" shows "GAL".
                        If Not closeTotal1Flag Then
                            delimiter = "/"
                            ELMENIAReply = allGiDevices(MainForm.CurDevInd).VolFlowUnits
                            pos_c = InStr(ELMENIAReply, delimiter)
                            If pos_c > 0 Then
                                Temp = Microsoft.VisualBasic.Left(ELMENIAReply, pos_c - 1)
                                Total1Panel.GetInstance().lblTVEU.Text = Temp
                                Total1Panel.GetInstance().lblLFU.Text = Temp
                            Else
                                ' Values without "/" other than "USER" and "%" leave both total
                                ' labels as they were.
                                Select Case ELMENIAReply
                                    Case "USER"
                                        Total1Panel.GetInstance().lblTVEU.Text = "UD"
                                        Total1Panel.GetInstance().lblLFU.Text = "UD"
                                    Case "%"
                                        Total1Panel.GetInstance().lblTVEU.Text = "%*s"
                                        Total1Panel.GetInstance().lblLFU.Text = "%*s"
                                End Select
                            End If
                        End If

                    Else    'if more than one parameter for 'U' command
                        ' Each field is cut at the next comma and the rest kept. "U:USER,1.5,3,0"
                        ' gives sU = "USER", UD_sKF = "1.5", UD_sBAS = "3" and a density field of
                        ' "0". Any missing comma only logs a message, and nothing is stored.
                        delimiter = ","
                        pos_c = InStr(ELMENIAReply, delimiter)
                        If pos_c > 0 Then
                            Temp = Microsoft.VisualBasic.Left(ELMENIAReply, pos_c - 1)
                            Dim sU As String = Temp 'EU
                            ELMENIAReply = Microsoft.VisualBasic.Mid(ELMENIAReply, pos_c + 1)
                            pos_c = InStr(ELMENIAReply, delimiter)  'Second ','
                            If pos_c > 0 Then
                                Temp = Microsoft.VisualBasic.Left(ELMENIAReply, pos_c - 1)
                                UD_sKF = Temp   'K-factor
                                ELMENIAReply = Microsoft.VisualBasic.Mid(ELMENIAReply, pos_c + 1)
                                pos_c = InStr(ELMENIAReply, delimiter)  'Third ','
                                If pos_c > 0 Then
                                    Temp = Microsoft.VisualBasic.Left(ELMENIAReply, pos_c - 1)
                                    UD_sBAS = Temp  'timebase
                                    ELMENIAReply = Microsoft.VisualBasic.Mid(ELMENIAReply, pos_c + 1)
                                    ' The fourth field must be non-empty. If a trailing comma
                                    ' leaves it empty, the unit, K-factor and time base already
                                    ' split out are all discarded.
                                    If Len(ELMENIAReply) > 0 Then
                                        If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                            allGiDevices(MainForm.CurDevInd).VolFlowUnits = sU
                                            MainForm.ToolStripStatusLabel13.Text = "EU:" & sU    'new for EU
                                            allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = ELMENIAReply
                                            allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = UD_sBAS
                                            allGiDevices(MainForm.CurDevInd).UDUnitKfactor = UD_sKF
                                        ElseIf Not MainForm.RunAllPIupdateActive Then
                                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = sU
                                                MainForm.ToolStripStatusLabel13.Text = "EU:" & sU    'new for EU
                                                allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = ELMENIAReply
                                                allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = UD_sBAS
                                                allGiDevices(MainForm.CurDevInd).UDUnitKfactor = UD_sKF
                                            End If
                                        End If
                                        ' In the all-PI update only the unit text can change, and
                                        ' only for the selected device. The K-factor, time base
                                        ' and density fields are stored only in the non-all-PI
                                        ' modes above.
                                        If MainForm.RunAllPIupdateActive Then
                                            If Not MainForm.AllDevSynchronized Then
                                                If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                                    allGiDevices(MainForm.CurDevInd).VolFlowUnits = sU
                                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & sU    'new for EU
                                                End If
                                            End If
                                        End If
                                        If MainForm.RunAllPIupdateActive Then
                                            ' Unlike the single-value path, the forced read stores
                                            ' the unit only when AllPI_EU_Index is the selected
                                            ' device. The request is still cleared either way, so
                                            ' a non-selected device's unit is not updated by it.
                                            If MainForm.AllPI_EU_Request Then ' forced read of device parameters for All PI devices 
                                                If MainForm.SelectedDevInd = MainForm.AllPI_EU_Index Then
                                                    allGiDevices(MainForm.AllPI_EU_Index).VolFlowUnits = sU
                                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & sU    'new for EU
                                                End If
                                                MainForm.EU_All_PI_Command = ""
                                                MainForm.AllPI_EU_Request = False
                                            End If
                                        End If
                                    Else
                                        Console.WriteLine("Last Argument#4 is missing for UD EU command")
                                    End If
                                Else
                                    Console.WriteLine("Third Delimiter ',' is missing for UD units command")
                                End If
                            Else
                                Console.WriteLine("Second Delimiter ',' is missing for UD units command")
                            End If
                        Else    'no ','
                            ' Without a comma, the body is taken as the unit text. The second
                            ' check compares SelectedDevInd with AllPI_EU_Index regardless of
                            ' whether an all-PI update or request is active.
                            If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = ELMENIAReply
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & ELMENIAReply    'new for EU
                            End If
                            If MainForm.SelectedDevInd = MainForm.AllPI_EU_Index Then
                                allGiDevices(MainForm.AllPI_EU_Index).VolFlowUnits = ELMENIAReply
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & ELMENIAReply
                            End If
                        End If
                    End If
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return parsedOK
                End If
            Else
                Console.WriteLine("Command is not: U")
                Return parsedOK
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return parsedOK
        End If

        ' Result equals 1 only after the single-value branch, so every multi-field or failed reply
        ' returns False.
        If Result = allGoodFlag Then
            parsedOK = True
        End If

        Return parsedOK
    End Function

#End Region   'Command Parsing

#End Region

End Class
