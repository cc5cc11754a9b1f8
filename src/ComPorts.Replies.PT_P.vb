' Parses the device's text replies to PT and P commands and writes the values into the device
' records and the open panels. The branch is chosen by myCommandInfo.Arguments(0). Each reply is
' split with InStr, Left and Mid: the header before the first ':' must match the command's echo,
' and the data after it is one field or several separated by ','. Results go into allGiDevices, or
' allPiDevices for readings, at MainForm.CurDevInd, and are mirrored onto Total2Panel, PulseOutput
' and MainForm controls. Every branch sets an expected field count and increments an actual count
' for each field it parses, and each handler returns whether the two counts match. PFStoENG scales
' a value either by 100 or by FullScaleFlow and the VolFlowUnitFactors entry.
Partial Public Class ComPorts

#Region "Process Reply for PT Command"

    ''' <summary>
    ''' Handles the reply to a PT command. Returns True only when the parsed field count equals the
    ''' count the branch expects. A reply that fails a check partway returns False, but fields
    ''' parsed before the failure have already been written to the device record and the panel. If
    ''' Arguments(0) matches no case, both counts stay 0 and the result is True.
    ''' </summary>
    Friend Function Process_PT_Message(ByVal Reply As String) As Boolean
        Dim posD As Integer
        Dim PosC As Integer

        Dim ExpectedFieldCounter, ActualFieldCounter As Integer
        Dim RetVal As Boolean = False
        Dim DataField, Delim As String
        Dim DataStr As String

        Dim Total1PanelClosed As Boolean
        Dim Total2PanelClosed As Boolean

        Delim = ":"  'Init

        Total1PanelClosed = False
        Total2PanelClosed = False

        ' Panel state is read once here. The branches call Total2Panel.GetInstance only when
        ' panelInstance was not Nothing on entry, so they work only with a panel that already
        ' existed when the reply arrived.
        Total1PanelClosed = (Total1Panel.panelInstance Is Nothing)
        Total2PanelClosed = (Total2Panel.panelInstance Is Nothing)


        ' Arguments are matched exactly as written: lower-case s, r, l, f and z, and upper-case E
        ' and D.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                If myCommandInfo.NumOfArg = 1 Then
                    ' The expected form is PTS:mode,flow,limit. For PTS:E,12.5,100, PosC is 4 and
                    ' the header is PTS. The mode E, the StartTotal2atFlow value 12.5 and the
                    ' Total2VolLimit value 100 follow, and the count reaches 3 so the result is
                    ' True.
                    ExpectedFieldCounter = 3
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PTS" Then
                            ' Only the first ':' separates the header from the data, so any later
                            ' colons stay inside DataStr and become part of the fields.
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            Delim = ","
                            PosC = InStr(DataStr, Delim)
                            If PosC > 0 Then
                                DataField = Left(DataStr, PosC - 1)
                                ' The record is written in both modes. During sync-all the status
                                ' line changes only when the device being synced is the one shown
                                ' (SelectedDevInd).
                                If MainForm.SyncAllActive = False Then
                                    ' Total2Mode stores the raw first field, which need not be E
                                    ' or D. Any text is stored and shown after the PT: prefix.
                                    allGiDevices(MainForm.CurDevInd).Total2Mode = DataField 'Set Integrator #2 value
                                    MainForm.ToolStripStatusLabel18.Text = "PT:" & DataField
                                Else
                                    allGiDevices(MainForm.CurDevInd).Total2Mode = DataField
                                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel18.Text = "PT:" & DataField
                                    End If
                                End If
                                If Total2PanelClosed = False Then
                                    ' Only E checks RadioButton1. D and any other value uncheck
                                    ' it.
                                    Select Case DataField
                                        Case "E"
                                            Total2Panel.GetInstance.RadioButton1.Checked = True
                                        Case Else      'D
                                            Total2Panel.GetInstance.RadioButton1.Checked = False
                                    End Select
                                End If
                                ' DataStr drops the consumed field and its comma, so the next
                                ' InStr finds the following separator rather than the same one.
                                DataStr = Mid(DataStr, PosC + 1)
                                ActualFieldCounter += 1
                                PosC = InStr(DataStr, Delim)
                                If PosC > 0 Then
                                    DataField = Left(DataStr, PosC - 1)
                                    If MainForm.SyncAllActive = False Then
                                        ' Val reads the leading numeric part with '.' as the
                                        ' decimal point and gives 0 when there is none. So 12.5
                                        ' stays 12.5, while an empty or non-numeric field becomes
                                        ' 0 without raising an error.
                                        allGiDevices(MainForm.CurDevInd).StartTotal2atFlow = Val(DataField)
                                    Else
                                        allGiDevices(MainForm.CurDevInd).StartTotal2atFlow = Val(DataField)
                                        If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                        End If
                                    End If
                                    If Total2PanelClosed = False Then
                                        ' The panel shows the text of the stored Double after Val,
                                        ' not the raw field. Non-numeric input therefore appears
                                        ' as 0.
                                        Total2Panel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).StartTotal2atFlow
                                    End If
                                    ActualFieldCounter += 1
                                    ' The third field is everything after the second comma, so
                                    ' extra fields stay inside it. For PTS:E,1,2,3 it is 2,3,
                                    ' which Val turns into 2 in the record.
                                    DataField = Mid(DataStr, PosC + 1)
                                    ' An empty third field, as in PTS:E,1, leaves the count at 2
                                    ' and the result False, even though the mode and flow were
                                    ' already stored.
                                    If Len(DataField) > 0 Then
                                        ActualFieldCounter += 1
                                        Delim = "/"                  'IN this field next delimiter is '/'

                                        allGiDevices(MainForm.CurDevInd).Total2VolLimit = Val(DataField)
                                        If Total2PanelClosed = False Then
                                            ' The panel gets the raw field text while the record
                                            ' gets its Val, so the two can differ for input such
                                            ' as 100abc.
                                            Total2Panel.GetInstance.txtAlarmLFL.Text = DataField
                                            Delim = "/"
                                            ' VolFlowUnits is split at its first '/'. For L/min,
                                            ' both unit labels show L.
                                            DataStr = allGiDevices(MainForm.CurDevInd).VolFlowUnits    'Get T2 Eng Unit from GiTable
                                            posD = InStr(DataStr, Delim)
                                            If posD > 0 Then
                                                DataField = Left(DataStr, posD - 1)        'Volume Unit
                                                Total2Panel.GetInstance.lblTVEU.Text = DataField
                                                Total2Panel.GetInstance.lblLFU.Text = DataField
                                            Else
                                                ' When there is no '/', only USER and % change the
                                                ' labels. Any other unit text leaves them as they
                                                ' were.
                                                Select Case DataStr
                                                    Case "USER"
                                                        Total2Panel.GetInstance.lblTVEU.Text = "UD"
                                                        Total2Panel.GetInstance.lblLFU.Text = "UD"
                                                    Case "%"
                                                        Total2Panel.GetInstance.lblTVEU.Text = "%*s"
                                                        Total2Panel.GetInstance.lblLFU.Text = "%*s"
                                                End Select
                                            End If
                                        End If
                                    
                                    Else
                                        Console.WriteLine("Third argument for PT,S is missing")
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
            ' The expected form is PT:E or PT:D. Everything after ':' is taken as the mode, and
            ' this branch expects one field.
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedFieldCounter = 1
                    Delim = ":"
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PT" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            If Len(DataStr) > 0 Then

                                ' During the all-PI update the reply belongs to AllPI_TM2_Index
                                ' rather than CurDevInd. It is applied only while
                                ' AllPI_TM2_Request is set, and that flag is cleared after use. A
                                ' reply arriving with the flag clear is still counted and returns
                                ' True, but nothing is stored.
                                If MainForm.RunAllPIupdateActive Then
                                    If MainForm.AllPI_TM2_Request Then
                                        allGiDevices(MainForm.AllPI_TM2_Index).Total2Mode = DataStr

                                        ' Only D shows red. E or any other text shows GreenYellow
                                        ' with the text E, while the record keeps the raw text.
                                        ' Tot2OnOff rows are indexed by AllPI_TM2_RawIndex, which
                                        ' is kept separately from the device index.
                                        If DataStr = "D" Then
                                            MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).BackColor = Color.Red
                                            MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).Text = "D"
                                        Else
                                            MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).BackColor = Color.GreenYellow
                                            MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).Text = "E"
                                        End If

                                        ' The status label follows this reply only when the device
                                        ' being shown is the one being updated.
                                        If MainForm.SelectedDevInd = MainForm.AllPI_TM2_Index Then
                                            MainForm.ToolStripStatusLabel18.Text = "PT:" & allGiDevices(MainForm.AllPI_TM2_Index).Total2Mode
                                        End If
                                        MainForm.AllPI_TM2_Request = False
                                    End If
                                Else
                                    ' Outside the all-PI update, the reply goes to CurDevInd and
                                    ' always updates the status label.
                                    allGiDevices(MainForm.CurDevInd).Total2Mode = DataStr
                                    MainForm.ToolStripStatusLabel18.Text = "PT:" & allGiDevices(MainForm.CurDevInd).Total2Mode
                                End If


                                If Total2PanelClosed = False Then
                                    ' The radio button reflects the Total2Mode of CurDevInd. In
                                    ' the all-PI path that is the current device's stored value,
                                    ' not the reply just processed, unless the two indexes are
                                    ' equal.
                                    Select Case allGiDevices(MainForm.CurDevInd).Total2Mode
                                        Case "E"
                                            Total2Panel.GetInstance.RadioButton1.Checked = True
                                        Case Else      'D
                                            Total2Panel.GetInstance.RadioButton1.Checked = False
                                    End Select
                                End If
                                '------------------------------------------- SLOW UPDATE PI LIST ONLY --------------------------------------------------
                                If MainForm.RunPIupdateActive Then

                                    ' Row 0 of Tot2OnOff is updated from the reply only during the
                                    ' slow PI update, and not while SyncCurrentActive is set. This
                                    ' happens in addition to any all-PI row update above.
                                    If MainForm.SyncCurrentActive = False Then


                                        Select Case DataStr
                                            Case "D"
                                                MainForm.Tot2OnOff(0).BackColor = Color.Red
                                                MainForm.Tot2OnOff(0).Text = "D"

                                            Case Else
                                                MainForm.Tot2OnOff(0).BackColor = Color.GreenYellow
                                                MainForm.Tot2OnOff(0).Text = "E"
                                        End Select
                                    End If

                                End If
                                '-----------------------------------------------------------------------------------------------------------------------


                                ActualFieldCounter += 1
                      
                            Else
                                Console.WriteLine("PT: Argument#1 is missing")
                                Return RetVal
                            End If

                        Else
                            Console.WriteLine("Command is not: PT,E or PT,D")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("PT Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("PT: Wrong number of arguments")
                End If

            ' The expected form is PTR:reading. The reading is kept as text in allPiDevices, a
            ' collection separate from allGiDevices, at the same CurDevInd index.
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedFieldCounter = 1
                    ' Delim is still ':' from its initialisation, because only the s branch
                    ' changes it and only one branch runs per call.
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PTR" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY or DATASTR
                            If Len(DataStr) > 0 Then
                                allPiDevices(MainForm.CurDevInd).Total2Reading = DataStr  'Set Meas reading  

                                If Total2PanelClosed = False Then
                                    ' The panel label shows the same unparsed text that was
                                    ' stored, so the device's formatting is kept.
                                    Total2Panel.GetInstance.lblToalReading.Text = DataStr
                                End If

                                ActualFieldCounter += 1
                      
                            Else
                                Console.WriteLine("PT,R reply is empty")
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Not PTR command")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("delimiter is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments for PT,R command")
                End If
            Case "l"
                ' PT,L is handled only when two arguments were sent, the letter and a value. The
                ' expected reply form is PTL:value.
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PTL" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY or DATASTR
                            If Len(DataStr) > 0 Then
                                ActualFieldCounter += 1
                                ' Val turns the text into a number, giving 0 for empty or
                                ' non-numeric text. Unlike the PTS branch, the panel then shows
                                ' the stored Double rather than the raw reply text.
                                allGiDevices(MainForm.CurDevInd).Total2VolLimit = Val(DataStr)
                                If Total2PanelClosed = False Then
                                    Total2Panel.GetInstance.txtAlarmLFL.Text = allGiDevices(MainForm.CurDevInd).Total2VolLimit
                                End If
                            Else
                                Console.WriteLine("PT,L Reply is ampty")
                            End If
                        Else
                            Console.WriteLine("Command response is not PTR")
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is not found")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If
            Case "f"
                ' This branch has the same shape as PT,L but uses the PTF header and the
                ' StartTotal2atFlow value. An empty value returns False at once instead of
                ' reaching the count check.
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PTF" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY or DATASTR
                            If Len(DataStr) > 0 Then
                                ActualFieldCounter += 1
                                ' The value is stored through Val, so PTF:12.5 stores 12.5 and
                                ' PTF:abc stores 0.
                                allGiDevices(MainForm.CurDevInd).StartTotal2atFlow = Val(DataStr)
                                If Total2PanelClosed = False Then
                                    Total2Panel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).StartTotal2atFlow
                                End If

                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Command is not: PT,F")
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "z"
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedFieldCounter = 0
                    ' PTZ carries no ':' or data, so the whole reply is compared. The expected
                    ' count is 0 and nothing here increments it, so a matching reply gives True.
                    If Reply = "PTZ" Then
                        ' The reading is set to the text 0.0 in both the allPiDevices record and
                        ' the panel, without being read back from the device.
                        allPiDevices(MainForm.CurDevInd).Total2Reading = "0.0"

                        If Total2PanelClosed = False Then
                            Total2Panel.GetInstance.lblToalReading.Text = "0.0"
                        End If
                    Else
                        Console.WriteLine("Reply is not PTZ")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If
        End Select
        ' Only branches that did not return early reach this comparison. For them, a parse stopped
        ' by a missing field leaves the actual count short and gives False.
        If ActualFieldCounter = ExpectedFieldCounter Then
            RetVal = True
        End If
        Return RetVal

    End Function

#End Region

    ''' <summary>
    ''' Handles the reply to a P command in the same way as the PT handler, with the headers PS, PQ,
    ''' PU, P, PT and PF and the PulseOutput panel. Unlike the PT handler, values are stored as raw
    ''' reply text rather than through Val. Most failure paths return False immediately.
    ''' </summary>
    Friend Function Process_P_Message(ByVal Reply As String) As Boolean
        Dim posD As Integer
        Dim PosC As Integer
        Dim ExpectedFieldCounter, ActualFieldCounter As Integer
        Dim RetVal As Boolean = False
        Dim DataField, Delim As String
        Dim DataStr, DataStr1 As String
        Dim PanelIsNull As Boolean

        Delim = ":"  'Init

        PanelIsNull = False
        ' PulseOutput is checked once on entry, and GetInstance is used below only when its
        ' panelInstance already existed.
        PanelIsNull = (PulseOutput.panelInstance Is Nothing)


        Select Case myCommandInfo.Arguments(0)
            Case "s"
                If myCommandInfo.NumOfArg = 1 Then
                    ' The expected form is PS:mode,startflow,unitperpulse,activetime. For
                    ' PS:E,10,0.5,200 the four fields go as text to POMode, POStartFlow,
                    ' POUnitPerPulse and POActiveTime, the count reaches 4, and the result is
                    ' True.
                    ExpectedFieldCounter = 4
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PS" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            Delim = ","
                            PosC = InStr(DataStr, Delim)
                            If PosC > 0 Then
                                DataField = Left(DataStr, PosC - 1)
                                ' POMode keeps the raw field. Only E checks RadioButton1, and any
                                ' other value unchecks it.
                                allGiDevices(MainForm.CurDevInd).POMode = DataField
                                If PanelIsNull = False Then
                                    Select Case DataField
                                        Case "E"
                                            PulseOutput.GetInstance.RadioButton1.Checked = True
                                        Case Else      'D
                                            PulseOutput.GetInstance.RadioButton1.Checked = False
                                    End Select
                                End If
                                DataStr = Mid(DataStr, PosC + 1)
                                ActualFieldCounter += 1
                                PosC = InStr(DataStr, Delim)
                                If PosC > 0 Then
                                    DataField = Left(DataStr, PosC - 1)
                                    ' The start flow is stored as text, so the record and the
                                    ' panel hold exactly what the device sent.
                                    allGiDevices(MainForm.CurDevInd).POStartFlow = DataField
                                    If PanelIsNull = False Then
                                        PulseOutput.GetInstance.txtStartFlow.Text = DataField
                                    End If
                                    DataStr = Mid(DataStr, PosC + 1)
                                    ActualFieldCounter += 1
                                    PosC = InStr(DataStr, Delim)
                                    If PosC > 0 Then
                                        DataField = Left(DataStr, PosC - 1)
                                        allGiDevices(MainForm.CurDevInd).POUnitPerPulse = DataField
                                        If PanelIsNull = False Then
                                            PulseOutput.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).POUnitPerPulse

                                            ' The per-pulse unit label uses VolFlowUnits up to its
                                            ' first '/', so L/min gives L/pulse. Without a '/',
                                            ' the label shows the fixed %F.S.*s/pulse text.
                                            DataStr1 = allGiDevices(MainForm.CurDevInd).VolFlowUnits
                                            posD = InStr(DataStr1, "/")
                                            If posD > 0 Then
                                                DataField = Left(DataStr1, posD - 1)
                                                PulseOutput.GetInstance.lblHFU.Text = DataField & "/pulse"
                                            Else
                                                PulseOutput.GetInstance.lblHFU.Text = "%F.S.*s/pulse"
                                            End If
                                        End If
                                        ' The third field is counted once its comma is found,
                                        ' before the fourth field is checked. The fourth field is
                                        ' the rest of the string, so any extra commas end up in
                                        ' POActiveTime.
                                        DataStr = Mid(DataStr, PosC + 1)
                                        ActualFieldCounter += 1
                                        ' An empty fourth field, as in PS:E,10,0.5, returns False
                                        ' immediately. The first three fields are already stored
                                        ' by then.
                                        If Len(DataStr) > 0 Then
                                            DataField = DataStr
                                            allGiDevices(MainForm.CurDevInd).POActiveTime = DataField
                                            If PanelIsNull = False Then
                                                PulseOutput.GetInstance.txtAlarmLFL.Text = DataField
                                            End If
                                            ActualFieldCounter += 1

                                        Else
                                            Console.WriteLine("Fourth argument is missing")
                                            Return RetVal
                                        End If

                                    Else
                                        Console.WriteLine("Third ',' delimiter is missing")
                                        Return RetVal
                                    End If
                                Else
                                    Console.WriteLine("Second ',' delimiter is missing")
                                    Return RetVal
                                End If
                            Else
                                Console.WriteLine("First ',' delimiter is missing")
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Command is not: P,S")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong value of arguments #0")
                    Return RetVal
                End If
            Case "q"
                If myCommandInfo.NumOfArg = 1 Then
                    ' The PQ reply is shown only on lblPoutQueue and is not stored in the device
                    ' record. With the panel closed, the value is counted and then discarded.
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PQ" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            If Len(DataStr) > 0 Then
                                If PanelIsNull = False Then
                                    PulseOutput.GetInstance.lblPoutQueue.Text = DataStr
                                End If
                                ActualFieldCounter += 1
                            Else
                                Console.WriteLine("Data Field is missing")
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Command is not: P,Q")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return RetVal
                End If
            Case "u"
                ' P,U is accepted only with two arguments. The PU:value reply is stored in
                ' POUnitPerPulse, and the panel is not refreshed here.
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)                              'Find Delimiter
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)                   'Detrermine Command 
                        If DataField = "PU" Then                            ' Agree that Command is PU
                            DataStr = Mid(Reply, PosC + 1)
                            If Len(DataStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).POUnitPerPulse = DataStr

                                ActualFieldCounter += 1
                            Else
                                ' DataField at this point holds the header PU, not the missing
                                ' data.
                                Console.WriteLine("Data Field is missing" & DataField)
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Wrong argument #2:" & DataField)
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return RetVal
                End If
            Case "E", "D"
                ' The header is just P. The mode is stored, but neither the PulseOutput radio
                ' button nor any label is refreshed here.
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "P" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            If Len(DataStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).POMode = DataStr
                                ActualFieldCounter += 1
                            Else
                                Console.WriteLine("Data Field is missing: " & DataStr)
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Command is not: P,E or P,D")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If
            Case "t"
                ' The P,T reply header is PT, the same header the PT,E and PT,D replies use. Which
                ' handler and branch runs is decided by the command that was sent, not by the
                ' header.
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        If DataField = "PT" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            If Len(DataStr) > 0 Then
                                ' The active time is stored as raw text in POActiveTime.
                                allGiDevices(MainForm.CurDevInd).POActiveTime = DataStr
                                ActualFieldCounter += 1
                            Else
                                Console.WriteLine("Data Field is missing: " & DataStr)
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Command is not: P,T")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return RetVal
                End If
            Case "f"
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedFieldCounter = 1
                    PosC = InStr(Reply, Delim)
                    If PosC > 0 Then
                        DataField = Left(Reply, PosC - 1)
                        ' The PF:value reply goes to POStartFlow as text, and the panel is not
                        ' refreshed here.
                        If DataField = "PF" Then
                            DataStr = Mid(Reply, PosC + 1)                                  'Goes through REPLY
                            If Len(DataStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).POStartFlow = DataStr
                                ActualFieldCounter += 1
                            Else
                                Console.WriteLine("Data Field is missing: " & DataStr)
                                Return RetVal
                            End If
                        Else
                            Console.WriteLine("Command is not: P,T")
                            Return RetVal
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    Return RetVal
                End If
        End Select
        ' Early returns skip this comparison. Only the E and D branch, on a wrong argument count,
        ' reaches it without having set a count.
        If ActualFieldCounter = ExpectedFieldCounter Then
            RetVal = True
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Converts a value for CurDevInd. When VolFlowEUindex reads as 0, which includes empty or
    ''' non-numeric text because Val gives 0, the value is multiplied by 100, so 0.25 becomes 25.
    ''' </summary>
    Private Function PFStoENG(ByVal PFS_Value As String) As Double
        If Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex) = 0 Then
            Return Val(PFS_Value) * 100
        Else
            ' Otherwise the value is multiplied by FullScaleFlow and by the VolFlowUnitFactors entry at
            ' the unit index. For example, 0.5 × 200 × factor gives 100 × factor. CInt rounds the
            ' index to the nearest integer, with halves going to even. The array must hold an
            ' entry at that index, or an IndexOutOfRangeException is thrown.
            Return Val(PFS_Value) * Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) * VolFlowUnitFactors(CInt(Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex)))
        End If
    End Function

End Class
