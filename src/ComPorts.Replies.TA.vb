' Parses the device's reply to a temperature-alarm (TA) command and copies its fields into the
' per-device records in allGiDevices (and allPiDevices for the alarm reading). It also updates the
' MainForm status bar and TA buttons, and the TempAlarmPanel when that panel is open. The
' sub-command letter already held in myCommandInfo.Arguments(0), with myCommandInfo.NumOfArg,
' picks which reply layout is expected, so myCommandInfo must describe the command this reply
' answers before the call. The target device is MainForm.CurDevInd, except during an all-device PI
' update, where MainForm.AllPI_TAlm_Index and AllPI_TAlm_RawIndex pick it instead. Each branch
' counts the fields it accepted and returns True only when that count matches the branch's
' required count; a missing delimiter, wrong prefix or missing field returns False, possibly after
' earlier fields were already stored.
Partial Public Class ComPorts

    ''' <summary>
    ''' Returns True only when the reply matches the layout expected for the current sub-command and
    ''' the branch's count check passes. A sub-command letter that no Case handles, or a NumOfArg
    ''' the branch does not expect, returns False. Fields parsed before a failure stay written to
    ''' the device record and the controls.
    ''' </summary>
    Friend Function Process_TA_Message(ByVal Reply As String) As Boolean
        Dim Pos As Integer
        Dim TempStr As String
        Dim Value As String
        Dim Delimiter As String
        Dim requiredCount As Integer

        Dim RetVal As Boolean

        ' RetVal stays False on every early Return; only the count check at the end of a branch
        ' sets it to True.
        RetVal = False

        ' A colon separates the echoed command prefix from the data in every layout; only the "s"
        ' branch later switches to a comma for its field list.
        Delimiter = ":"

        Dim panelClosed As Boolean
        Dim tmpCntr As Integer

        tmpCntr = 0
        panelClosed = False
        ' Panel presence is sampled once here, and every panel update in this call is done or
        ' skipped by this snapshot. GetInstance is called only when panelClosed is False.
        panelClosed = (TempAlarmPanel.panelInstance Is Nothing)

        Select Case myCommandInfo.Arguments(0)
            Case "s"
                ' Status layout, for example "TAS:E,10,40,5,3": mode, low limit, high limit,
                ' delay, then latch code. requiredCount is 4 because tmpCntr is bumped after mode,
                ' low, high and delay but not after the latch code; a missing latch code instead
                ' returns early.
                If myCommandInfo.NumOfArg = 1 Then  '2.0.0.1
                    requiredCount = 4
                    ' InStr is 1-based and gives 0 when the text is absent. For "TAS:E,10,40,5,3"
                    ' Pos is 4, so Left(Reply, 3) gives "TAS" and Mid(Reply, 5) gives
                    ' "E,10,40,5,3".
                    Pos = InStr(Reply, Delimiter)
                    If (Pos > 0) Then
                        Value = Left(Reply, Pos - 1)
                        ' The prefix must be exactly "TAS"; a reply echoing any other command is
                        ' logged and rejected before anything is stored.
                        If (Value = "TAS") Then

                            TempStr = Mid(Reply, Pos + 1)
                            ' From here on, fields are comma separated. TempStr is cut after each
                            ' comma, so each InStr finds the end of the next field.
                            Delimiter = ","
                            Pos = InStr(TempStr, Delimiter)
                            If (Pos > 0) Then
                                Value = Left(TempStr, Pos - 1)
                                If (MainForm.SyncAllActive = False) Then
                                    ' The mode is stored in both cases. Sync mode only decides
                                    ' whether the status bar shows it, which happens only for the
                                    ' selected device (SelectedDevInd).
                                    allGiDevices(MainForm.CurDevInd).TempAlarmMode = Value
                                    MainForm.ToolStripStatusLabel19.Text = "TA:" & Value
                                Else
                                    allGiDevices(MainForm.CurDevInd).TempAlarmMode = Value
                                    If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel19.Text = "TA:" & Value
                                    End If
                                End If

                                If (panelClosed = False) Then
                                    ' Any mode other than "E" clears the radio button, so an
                                    ' unexpected letter is shown the same as disabled.
                                    Select Case Value
                                        Case "E"
                                            TempAlarmPanel.GetInstance().RadioButton1.Checked = True
                                        Case Else '"D"
                                            TempAlarmPanel.GetInstance().RadioButton1.Checked = False
                                    End Select
                                End If

                                ' Drops the mode and its comma; with the example, TempStr becomes
                                ' "10,40,5,3".
                                TempStr = Mid(TempStr, Pos + 1)
                                tmpCntr = tmpCntr + 1
                                Pos = InStr(TempStr, Delimiter)
                                ' With no comma after the low limit, the Else below logs argument
                                ' 2 as missing and returns False, after the mode has already been
                                ' stored.
                                If (Pos > 0) Then
                                    If Len(TempStr) > 0 Then
                                        Value = Left(TempStr, Pos - 1)
                                        ' Limits and delay are assigned from each field's text as
                                        ' received, with no range or numeric check in this
                                        ' function.
                                        allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit = Value
                                        If (panelClosed = False) Then TempAlarmPanel.GetInstance().txtAlarmLTL.Text = Value
                                        TempStr = Mid(TempStr, Pos + 1)
                                        tmpCntr = tmpCntr + 1
                                        Pos = InStr(TempStr, Delimiter)
                                        ' This If has no Else. Without a comma after the high
                                        ' limit nothing is logged, tmpCntr stays at 2, and the
                                        ' count check at the end of the branch gives False.
                                        If (Pos > 0) Then
                                            Value = Left(TempStr, Pos - 1)
                                            If Len(TempStr) > 0 Then
                                                allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit = Value
                                                If (panelClosed = False) Then TempAlarmPanel.GetInstance().txtAlarmHTL.Text = Value
                                                TempStr = Mid(TempStr, Pos + 1)
                                                tmpCntr = tmpCntr + 1
                                                Pos = InStr(TempStr, Delimiter)
                                                If (Pos > 0) Then
                                                    If Len(TempStr) > 0 Then
                                                        Value = Left(TempStr, Pos - 1)
                                                        allGiDevices(MainForm.CurDevInd).TempAlarmDelay = Value
                                                        ' Val reads the leading number and gives 0 for text
                                                        ' with none. A non-numeric delay therefore shows as
                                                        ' 0 in the control, while TempAlarmDelay is assigned
                                                        ' the text itself.
                                                        If (panelClosed = False) Then TempAlarmPanel.GetInstance().NumericUpDown1.Value = Val(Value)
                                                        tmpCntr = tmpCntr + 1
                                                        TempStr = Mid(TempStr, Pos + 1)
                                                        ' The latch code is the whole remainder after the
                                                        ' fourth comma; with the example it is "3".
                                                        If Len(TempStr) > 0 Then
                                                            Value = TempStr
                                                            ' Without sync, the latch code always updates the
                                                            ' current device. During sync-all it updates only
                                                            ' when the current device is the selected one, so
                                                            ' other devices keep their previous latch values.
                                                            If (MainForm.SyncAllActive = False) Then
                                                                ' Codes map to two flags as bits: 0 sets neither, 1
                                                                ' sets TempAlarmLatch, 2 sets TempAlarmLatchHigh,
                                                                ' and 3 sets both. CInt throws on text that is not a
                                                                ' number. Codes outside 0 to 3 leave both flags
                                                                ' unchanged while TempAlarmLatchCode is still set.
                                                                Select Case CInt(Value)
                                                                    Case 0
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatch = False
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = False
                                                                    Case 1
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatch = True
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = False
                                                                    Case 2
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatch = False
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = True
                                                                    Case 3
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatch = True
                                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = True
                                                                End Select
                                                                allGiDevices(MainForm.CurDevInd).TempAlarmLatchCode = Value
                                                            Else
                                                                If (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                                                    Select Case CInt(Value)
                                                                        Case 0
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatch = False
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = False
                                                                        Case 1
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatch = True
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = False
                                                                        Case 2
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatch = False
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = True
                                                                        Case 3
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatch = True
                                                                            allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh = True
                                                                    End Select
                                                                    allGiDevices(MainForm.CurDevInd).TempAlarmLatchCode = Value
                                                                End If
                                                            End If
                                                            ' The checkboxes read back from the device record,
                                                            ' so during sync-all for a non-selected device they
                                                            ' show that device's previous latch flags.
                                                            If (panelClosed = False) Then
                                                                TempAlarmPanel.GetInstance().CheckBox2.Checked = allGiDevices(MainForm.CurDevInd).TempAlarmLatch
                                                                TempAlarmPanel.GetInstance().CheckBox1.Checked = allGiDevices(MainForm.CurDevInd).TempAlarmLatchHigh
                                                            End If
                                                        Else
                                                            ' tmpCntr is already 4 here, but the direct Return
                                                            ' makes a missing latch code fail the reply even
                                                            ' though the count would pass.
                                                            System.Console.WriteLine("Argument#5 is missing")
                                                            Return RetVal
                                                        End If
                                                    Else
                                                        System.Console.WriteLine("Argument#4 is missing")
                                                        Return RetVal
                                                    End If
                                                Else
                                                    System.Console.WriteLine("Argument#4 is missing")
                                                    Return RetVal
                                                End If
                                            Else
                                                System.Console.WriteLine("Argument#3 is missing")
                                                Return RetVal
                                            End If
                                        End If
                                    End If
                                Else
                                    System.Console.WriteLine("Argument#2 is missing")
                                    Return RetVal
                                End If
                            Else
                                System.Console.WriteLine("Argument#1 is missing")
                                Return RetVal
                            End If
                        Else
                            System.Console.WriteLine("Command is not: ta")
                            Return RetVal
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                    ' Reached after a full parse, with tmpCntr at 4. It is also reached when the
                    ' high limit lacked a trailing comma, with tmpCntr at 2, which this check
                    ' turns into False.
                    If (tmpCntr = requiredCount) Then RetVal = True
                End If
            Case "b"
                ' Latch-code reply "TAB:n", handled only when the command carried two arguments;
                ' with any other count the branch is skipped and False is returned without a
                ' message.
                If myCommandInfo.NumOfArg = 2 Then  '2.0.0.1
                    requiredCount = 1
                    Pos = InStr(Reply, Delimiter)
                    If (Pos > 0) Then

                        Value = Left(Reply, Pos - 1)
                        If (Value = "TAB") Then

                            TempStr = Mid(Reply, Pos + 1)
                            If Len(TempStr) > 0 Then
                                ' Val takes only the leading number, so "2x" passes as 2 and "abc"
                                ' passes as 0, while the text itself is what gets stored. Values
                                ' such as 4 or -1 are logged and rejected.
                                If (Val(TempStr) >= 0 And Val(TempStr) < 4) Then
                                    allGiDevices(MainForm.CurDevInd).TempAlarmLatchCode = TempStr
                                    tmpCntr = tmpCntr + 1
                                Else
                                    System.Console.WriteLine("Command TA,B has invalid argument")
                                    Return RetVal
                                End If
                            Else
                                System.Console.WriteLine("Argument#1 is missing for TA,B")
                                Return RetVal
                            End If
                        Else
                            System.Console.WriteLine("Command is not: TA,B")
                            Return RetVal
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing for TA,B")
                        Return RetVal
                    End If
                    If (tmpCntr = requiredCount) Then RetVal = True
                End If  '2.0.0.1
            Case "a"
                ' Delay reply "TAA:n", handled only when the command carried two arguments.
                If myCommandInfo.NumOfArg = 2 Then  '2.0.0.1
                    requiredCount = 1
                    Pos = InStr(Reply, Delimiter)
                    If (Pos > 0) Then

                        Value = Left(Reply, Pos - 1)
                        If (Value = "TAA") Then

                            TempStr = Mid(Reply, Pos + 1)
                            If Len(TempStr) > 0 Then
                                ' A negative value is neither stored nor logged; tmpCntr stays 0
                                ' and the count check gives False. Non-numeric text passes,
                                ' because Val returns 0 for it.
                                If (Val(TempStr) >= 0) Then
                                    allGiDevices(MainForm.CurDevInd).TempAlarmDelay = TempStr
                                    tmpCntr = tmpCntr + 1
                                End If
                            Else
                                System.Console.WriteLine("Argument#1 is missing for TA,A")
                                Return RetVal
                            End If
                        Else
                            System.Console.WriteLine("Command is not: TA,A")
                            Return RetVal
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing for TA,A")
                        Return RetVal
                    End If
                    If (tmpCntr = requiredCount) Then RetVal = True
                End If  '2.0.0.1
            ' Enable/disable reply "TA:x" for both the "E" and "D" commands. The stored mode is
            ' taken from the reply text, not from which of the two letters was sent.
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then  '2.0.0.1
                    requiredCount = 1
                    Pos = InStr(Reply, Delimiter)
                    If (Pos > 0) Then
                        Value = Left(Reply, Pos - 1)
                        If (Value = "TA") Then
                            TempStr = Mid(Reply, Pos + 1)
                            If Len(TempStr) > 0 Then
                                ' During an all-device PI update, the reply belongs to the device
                                ' at AllPI_TAlm_Index, with AllPI_TAlm_RawIndex picking its
                                ' TAlmOnOff button; the CurDevInd record is not touched in this
                                ' case.
                                If (MainForm.RunAllPIupdateActive) Then
                                    ' The request flag makes the update one-shot: it is cleared at
                                    ' the end. A further TA reply before a new request changes
                                    ' nothing here, yet is still counted as accepted below.
                                    If (MainForm.AllPI_TAlm_Request = True) Then
                                        allGiDevices(MainForm.AllPI_TAlm_Index).TempAlarmMode = TempStr
                                        ' Only "D" is shown red; any other reply text is shown as
                                        ' "E" in green.
                                        If (TempStr = "D") Then
                                            MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).BackColor = Color.Red
                                            MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).Text = "D"
                                        Else
                                            MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).BackColor = Color.GreenYellow
                                            MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).Text = "E"
                                        End If
                                        If (MainForm.SelectedDevInd = MainForm.AllPI_TAlm_Index) Then MainForm.ToolStripStatusLabel19.Text = "TA:" & allGiDevices(MainForm.AllPI_TAlm_Index).TempAlarmMode
                                        MainForm.AllPI_TAlm_Request = False
                                    End If
                                Else
                                    allGiDevices(MainForm.CurDevInd).TempAlarmMode = TempStr
                                    If (MainForm.SyncAllActive = False) Then
                                        MainForm.ToolStripStatusLabel19.Text = "TA:" & allGiDevices(MainForm.CurDevInd).TempAlarmMode
                                    ElseIf (MainForm.SelectedDevInd = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel19.Text = "TA:" & allGiDevices(MainForm.CurDevInd).TempAlarmMode
                                    End If
                                End If
                                ' Counted whenever the reply had data, whichever device record was
                                ' updated, or even if none was.
                                tmpCntr = tmpCntr + 1
                                ' A single-device PI update paints the first TAlmOnOff button
                                ' unless a sync of the current device is running. This is
                                ' independent of the all-device branch above, so when both update
                                ' flags are set, both buttons are repainted.
                                If (MainForm.RunPIupdateActive = True) Then
                                    If (MainForm.SyncCurrentActive = False) Then
                                        If (TempStr = "D") Then
                                            MainForm.TAlmOnOff(0).BackColor = Color.Red
                                            MainForm.TAlmOnOff(0).Text = "D"
                                        Else
                                            MainForm.TAlmOnOff(0).BackColor = Color.GreenYellow
                                            MainForm.TAlmOnOff(0).Text = "E"
                                        End If
                                    End If
                                End If
                            Else
                                System.Console.WriteLine("Argument#1 is missing")
                                Return RetVal
                            End If
                        Else
                            System.Console.WriteLine("Command is not: TA,E or TA,D")
                            Return RetVal
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                    If (tmpCntr = requiredCount) Then RetVal = True
                End If  '2.0.0.1
            ' High/low limit reply "TAH:v" or "TAL:v". The echoed prefix, not the "h" or "l"
            ' letter, chooses which limit is written, so either letter accepts either prefix.
            Case "h", "l"
                If myCommandInfo.NumOfArg = 2 Then  '2.0.0.1
                    requiredCount = 1
                    Pos = InStr(Reply, Delimiter) '2.0.0.1
                    If (Pos > 0) Then
                        Value = Left(Reply, Pos - 1)
                        TempStr = Mid(Reply, Pos + 1)
                        If (Value = "TAH") Then
                            ' An empty value is neither stored nor logged; tmpCntr stays 0, giving
                            ' False.
                            If Len(TempStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit = TempStr
                                tmpCntr = tmpCntr + 1
                            End If
                        ElseIf (Value = "TAL") Then
                            If Len(TempStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit = TempStr
                                tmpCntr = tmpCntr + 1
                            End If
                        Else
                            System.Console.WriteLine("Command is not: TA,H or TA,L")
                            Return RetVal
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' forTA,H or TA,L is missing")
                        Return RetVal
                    End If
                    If (tmpCntr = requiredCount) Then RetVal = True
                Else
                    ' Unlike most branches, a wrong argument count here is logged; elsewhere it
                    ' leaves RetVal False without a message.
                    System.Console.WriteLine("Wrong number of arguments")
                    Return RetVal
                End If  '2.0.0.1
            ' Alarm reading reply "TA:N", "TA:L" or "TA:H"; any other value is logged and
            ' rejected.
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then  '2.0.0.1
                    requiredCount = 1
                    Pos = InStr(Reply, Delimiter)
                    If (Pos > 0) Then
                        Value = Left(Reply, Pos - 1)
                        If (Value = "TA") Then
                            TempStr = Mid(Reply, Pos + 1)
                            If (Len(TempStr) > 0) Then
                                If ((TempStr = "N") Or (TempStr = "L") Or TempStr = "H") Then
                                    ' The reading goes to allPiDevices, while the mode consulted
                                    ' below comes from allGiDevices, both indexed by CurDevInd.
                                    allPiDevices(MainForm.CurDevInd).TempAlarmReading = TempStr
                                    tmpCntr = tmpCntr + 1
                                    If (panelClosed = False) Then
                                        ' A disabled alarm hides the reading: the label shows a
                                        ' greyed-out "D" whatever the device reported. Otherwise
                                        ' the label shows the reading, with "L" or "H" highlighted
                                        ' yellow and "N" left neutral.
                                        If (allGiDevices(MainForm.CurDevInd).TempAlarmMode = "D") Then
                                            TempAlarmPanel.GetInstance().lblTAlarmStatus.Text = "D"
                                            TempAlarmPanel.GetInstance().lblTAlarmStatus.BackColor = Color.WhiteSmoke
                                            TempAlarmPanel.GetInstance().lblTAlarmStatus.Enabled = False
                                        Else
                                            TempAlarmPanel.GetInstance().lblTAlarmStatus.Enabled = True
                                            TempAlarmPanel.GetInstance().lblTAlarmStatus.Text = TempStr
                                            If (TempStr <> "N") Then
                                                TempAlarmPanel.GetInstance().lblTAlarmStatus.BackColor = Color.Yellow
                                            Else
                                                TempAlarmPanel.GetInstance().lblTAlarmStatus.BackColor = Color.WhiteSmoke
                                            End If
                                        End If
                                    End If
                                Else
                                    System.Console.WriteLine("Reply Value for TA,R command is not valid")
                                    Return RetVal
                                End If
                            Else
                                System.Console.WriteLine("Reply Value for TA,R command is empty")
                                Return RetVal
                            End If
                        Else
                            System.Console.WriteLine("Received command is not TA")
                            Return RetVal
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return RetVal
                    End If
                    If (tmpCntr = requiredCount) Then RetVal = True
                Else
                    System.Console.WriteLine("TA,R command must have one argument")
                    Return RetVal
                End If  '2.0.0.1
        End Select
        ' Reached after a completed branch, with RetVal set by its count check, or for a
        ' sub-command letter that no Case handles, which returns False.
        Return RetVal
    End Function

End Class
