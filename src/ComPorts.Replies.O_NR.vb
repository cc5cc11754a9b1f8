' Parses the device's replies to O and NR commands and stores the returned values in allGiDevices
' at MainForm.CurDevInd. It also refreshes the status label, and for some forms of the command,
' the open settings panels. Both functions read the arguments of the command that was sent from
' myCommandInfo, which decides how the reply must look. The reply's prefix is split from its data
' at the first colon. Each function returns True only when the number of values it accepted equals
' the number the command expects; every early Return gives False, because the function's return
' variable starts as False. Whether a panel is open is checked once at entry, and GetInstance is
' called only when that check found an instance.
Imports System.IO.Ports
Imports System.Math
Partial Public Class ComPorts

    ''To make the Gi_CMD function reentrant

    'All of the function uses Global variables of its class. These structures will be common to all the PartClasses
    'But these structures can be accessed from MAIN PROGRAM too

    '########################################################################################################################
    '''''''' INSIDE VARIABLES DECLARATION SECTION''''''''''''''''''''
    'Will be used during "Gi_CMD"
    '########################################################################################################################

#Region "PROCESS MESSAGE OPT,NR"
    ''' <summary>
    ''' Arguments(0) picks output 1 or 2, and Arguments(1) picks the branch. The "s" form needs
    ''' exactly two arguments; it maps the returned code to a combo box text and respects
    ''' SyncAllActive. Any other form needs at least two arguments and stores the raw value for the
    ''' current device.
    ''' </summary>
    Friend Function Process_O_Message(ByVal Reply As String) As Boolean
        Dim Reply_Type As String
        Dim Val_str As String
        Dim l_Position As Integer
        Dim l_Arg_Counter As Integer
        Dim l_Arg_Expected As Integer
        Dim l_Delimiter As String
        Dim optText As String
        l_Delimiter = ":"
        Dim OptOutPanel_Closed As Boolean = False
        ' The panel state is read once here from panelInstance, so the code below touches the
        ' combo boxes only if the panel existed when the reply arrived.
        OptOutPanel_Closed = (OptOutPanel.panelInstance Is Nothing)
        ' Val parses only a leading number, and text with no leading number gives 0, so it lands
        ' in Case Else. CInt rounds, so "2.6" becomes 3 and is rejected as well.
        Select Case CInt(Val(myCommandInfo.Arguments(0)))
            Case 1, 2
                Select Case myCommandInfo.Arguments(1)      'case 1
                    Case "s"
                        If myCommandInfo.NumOfArg = 2 Then
                            l_Arg_Expected = 1
                            ' InStr is 1-based and returns 0 when there is no colon. For "O1:FH"
                            ' the position is 3, Left takes "O1" and Mid takes "FH".
                            l_Position = InStr(Reply, l_Delimiter)
                            If l_Position > 0 Then
                                Reply_Type = Left(Reply, l_Position - 1)

                                ' Either prefix is accepted. The field that gets written depends
                                ' on Arguments(0), not on whether the reply said O1 or O2.
                                If Reply_Type = "O1" Or Reply_Type = "O2" Then
                                    Val_str = Mid(Reply, l_Position + 1)

                                    ' Any unknown code, or an empty one, shows as "Disabled" in
                                    ' the combo box. The raw code in Val_str is still what gets
                                    ' stored in the device field. Each text must match a combo
                                    ' item exactly for SelectedItem to select it.
                                    optText = "Disabled"
                                    Select Case Val_str
                                        Case "D"
                                            optText = "Disabled"
                                        Case "FH"
                                            optText = "High Flow Alarm"
                                        Case "FL"
                                            optText = "Low Flow Alarm"
                                        Case "FR"
                                            optText = "Range Between H & L Flow"
                                        Case "MT"
                                            optText = "Main Totalizer > limit"
                                        Case "PT"
                                            optText = "Pilot Totalizer > limit"
                                        Case "TH"
                                            optText = "High Temperature Alarm"
                                        Case "TL"
                                            optText = "Low Temperature Alarm"
                                        Case "TR"
                                            optText = "Range Between H & L Temp"
                                        Case "DE"
                                            optText = "Diagnostic Events"
                                        Case "MC"
                                            optText = "Manual On Control"
                                        Case Else
                                            optText = "Disabled"
                                    End Select

                                    If CInt(Val(myCommandInfo.Arguments(0))) = 1 Then
                                        ' Outside a sync-all run, the current device is always
                                        ' updated. During a sync-all run, the field and label
                                        ' change only when the current device is the one selected
                                        ' in the main form.
                                        If Not MainForm.SyncAllActive Then
                                            allGiDevices(MainForm.CurDevInd).DigOptOut1 = Val_str
                                            ' The label always shows both outputs. For example,
                                            ' with output 1 set to "FH" and output 2 holding "D",
                                            ' it reads "O:FH,D".
                                            MainForm.ToolStripStatusLabel11.Text = "O:" + allGiDevices(MainForm.CurDevInd).DigOptOut1 + "," + allGiDevices(MainForm.CurDevInd).DigOptOut2
                                        Else
                                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                                allGiDevices(MainForm.CurDevInd).DigOptOut1 = Val_str
                                                MainForm.ToolStripStatusLabel11.Text = "O:" + allGiDevices(MainForm.CurDevInd).DigOptOut1 + "," + allGiDevices(MainForm.CurDevInd).DigOptOut2
                                            End If
                                        End If
                                        ' The combo box is updated even when the SyncAllActive
                                        ' check above skipped the store.
                                        If Not OptOutPanel_Closed Then
                                            OptOutPanel.GetInstance.cmbOptOut1.SelectedItem = optText
                                        End If
                                    Else
                                        If Not MainForm.SyncAllActive Then
                                            allGiDevices(MainForm.CurDevInd).DigOptOut2 = Val_str
                                            MainForm.ToolStripStatusLabel11.Text = "O:" + allGiDevices(MainForm.CurDevInd).DigOptOut1 + "," + allGiDevices(MainForm.CurDevInd).DigOptOut2
                                        Else
                                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                                allGiDevices(MainForm.CurDevInd).DigOptOut2 = Val_str
                                                MainForm.ToolStripStatusLabel11.Text = "O:" + allGiDevices(MainForm.CurDevInd).DigOptOut1 + "," + allGiDevices(MainForm.CurDevInd).DigOptOut2
                                            End If
                                        End If
                                        If Not OptOutPanel_Closed Then
                                            OptOutPanel.GetInstance.cmbOptOut2.SelectedItem = optText
                                        End If
                                    End If
                                    ' One value was accepted, which matches l_Arg_Expected = 1, so
                                    ' the check at the end returns True.
                                    l_Arg_Counter = l_Arg_Counter + 1
                                Else
                                    Console.WriteLine("Command is not O,1 or O,2")
                                    Return Process_O_Message
                                End If 'done with checking
                            Else
                                Console.WriteLine("Delimiter ':' is missing")
                                Return Process_O_Message
                            End If
                        Else
                            Console.WriteLine("Wrong number of arguments")
                            Return Process_O_Message
                        End If
                    Case Else
                        ' Unlike the "s" branch, an empty data field is rejected here. The value
                        ' is stored without regard to SyncAllActive, and no panel is touched.
                        If myCommandInfo.NumOfArg >= 2 Then
                            l_Arg_Expected = 1
                            l_Position = InStr(Reply, l_Delimiter)
                            If l_Position > 0 Then
                                Reply_Type = Left(Reply, l_Position - 1)

                                If Reply_Type = "O1" Or Reply_Type = "O2" Then
                                    Val_str = Mid(Reply, l_Position + 1)

                                    If Len(Val_str) > 0 Then

                                        ' Output 1 writes DigOptOut1; any other accepted
                                        ' Arguments(0), which can only be 2 here, writes
                                        ' DigOptOut2.
                                        If CInt(Val(myCommandInfo.Arguments(0))) = 1 Then
                                            allGiDevices(MainForm.CurDevInd).DigOptOut1 = Val_str
                                        Else
                                            allGiDevices(MainForm.CurDevInd).DigOptOut2 = Val_str
                                        End If
                                        MainForm.ToolStripStatusLabel11.Text = "O:" + allGiDevices(MainForm.CurDevInd).DigOptOut1 + "," + allGiDevices(MainForm.CurDevInd).DigOptOut2
                                        l_Arg_Counter = l_Arg_Counter + 1
                                    Else
                                        Console.WriteLine("Data Field is missing")
                                        Return Process_O_Message
                                    End If
                                Else
                                    Console.WriteLine("Command is not O,1 or O,2")
                                    Return Process_O_Message
                                End If 'done with checking
                            Else
                                Console.WriteLine("Delimiter ':' is missing")
                                Return Process_O_Message
                            End If
                        Else
                            Console.WriteLine("Wrong number of arguments")
                            Return Process_O_Message
                        End If
                End Select 'case 1
            Case Else
                ' The message shows the rounded number, so text input with no leading number
                ' prints as 0.
                Console.WriteLine("Wrong value of argument #0: " + CStr(CInt(Val(myCommandInfo.Arguments(0)))))
                Return Process_O_Message
        End Select

        ' Only the success paths reach this line with the counter at 1. Process_O_Message is still
        ' False here unless the counts match.
        If l_Arg_Counter = l_Arg_Expected Then Process_O_Message = True
        Return Process_O_Message
    End Function
#End Region

#Region "PROCESS MESSAGE NR,S NR,N NR,T"
    ''' <summary>
    ''' Arguments(0) is compared case-sensitively against "s", "n" and "t". Any other value falls
    ''' through the Select with both counters at 0, and that makes the check at the end return True
    ''' without parsing the reply.
    ''' </summary>
    Friend Function Process_NR_Message(ByVal Reply As String) As Boolean

        Dim Reply_Type As String
        Dim Val_str As String
        Dim l_Position As Integer
        Dim l_Arg_Counter As Integer
        Dim l_Arg_Expected As Integer
        Dim l_Delimiter As String
        l_Delimiter = ":"
        Dim PWM_DSP_Panel_Closed As Boolean = False
        Dim FindDirPanel_Closed As Boolean = False
        PWM_DSP_Panel_Closed = (PWM_DSP_Panel.panelInstance Is Nothing)
        FindDirPanel_Closed = (FindDirectoriesPanel.panelInstance Is Nothing)
        ' The delimiter starts as ":" and is switched to "," only inside the "s" branch.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                ' The "s" reply carries two values, "NR:time,samples". For "NR:10,8" the colon is
                ' at 3 and Val_str is "10,8". The comma is then at 3, so the time is "10" and the
                ' sample count is "8".
                l_Arg_Expected = 2
                l_Position = InStr(Reply, l_Delimiter)
                If l_Position > 0 Then
                    Reply_Type = Left(Reply, l_Position - 1)

                    If Reply_Type = "NR" Then
                        Val_str = Mid(Reply, l_Position + 1)
                        l_Delimiter = ","
                        l_Position = InStr(Val_str, l_Delimiter)
                        If l_Position > 0 Then
                            Reply_Type = Left(Val_str, l_Position - 1)
                            ' The time text is stored before any range check. It stays stored even
                            ' if a panel check below rejects it, or if the sample count turns out
                            ' to be missing.
                            allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit = Reply_Type
                            ' The panels are updated only when the command had a single argument.
                            ' The 1..99 range is checked only for a panel that is open, so with
                            ' both panels closed any time text is accepted.
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not FindDirPanel_Closed Then
                                    If Val(Reply_Type) <= 99 And Val(Reply_Type) >= 1 Then
                                        FindDirectoriesPanel.GetInstance.numNRFtimeInterval.Value = CDec(Val(Reply_Type))
                                    Else
                                        Console.WriteLine("Value of NRF_Time Limit out of range.")
                                        Return Process_NR_Message
                                    End If
                                End If
                                If Not PWM_DSP_Panel_Closed Then
                                    If Val(Reply_Type) <= 99 And Val(Reply_Type) >= 1 Then
                                        PWM_DSP_Panel.GetInstance.numNRF_TL.Value = CDec(Val(Reply_Type))
                                    Else
                                        Console.WriteLine("Value of NRF_Time Limit out of range.")
                                        Return Process_NR_Message
                                    End If
                                End If
                            End If
                            ' l_Position still holds the comma's place in Val_str, so Mid takes
                            ' everything after the first comma as the sample count.
                            Reply_Type = Mid(Val_str, l_Position + 1)

                            ' This counts the time value. The sample count adds the second count,
                            ' which meets l_Arg_Expected = 2.
                            l_Arg_Counter = l_Arg_Counter + 1
                            ' A reply such as "NR:10," fails here, after the time limit has
                            ' already been written to the device.
                            If Len(Reply_Type) > 0 Then

                                allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl = Reply_Type
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not FindDirPanel_Closed Then
                                        ' The sample count must be greater than 0 and at most 32.
                                        ' As with the time, it is checked only when the matching
                                        ' panel is open.
                                        If Val(Reply_Type) <= 32 And Val(Reply_Type) > 0 Then
                                            FindDirectoriesPanel.GetInstance.numNRFnumOfSamples.Value = CDec(Val(Reply_Type))
                                        Else
                                            Console.WriteLine("Value of NRF_Number of Samples out of range.")
                                            Return Process_NR_Message
                                        End If
                                    End If
                                    If Not PWM_DSP_Panel_Closed Then
                                        If Val(Reply_Type) <= 32 And Val(Reply_Type) > 0 Then
                                            PWM_DSP_Panel.GetInstance.numNRF_SN.Value = CDec(Val(Reply_Type))
                                        Else
                                            Console.WriteLine("Value of NRF_Number of Samples out of range.")
                                            Return Process_NR_Message
                                        End If
                                    End If
                                End If
                                l_Arg_Counter = l_Arg_Counter + 1
                            Else
                                Console.WriteLine("NR,S: Argument#2 is missing")
                                Return Process_NR_Message
                            End If

                        Else
                            Console.WriteLine("NR,S: Argument#1 is missing")
                            Return Process_NR_Message
                        End If
                    Else
                        Console.WriteLine("NR,S: Command is not:NR,S")
                        Return Process_NR_Message
                    End If
                Else
                    Console.WriteLine("NR,S: Delimiter ':' is missing")
                    Return Process_NR_Message
                End If

            Case "n"
                ' The "n" reply carries only the sample count, for example "NR:8". Unlike the "s"
                ' branch, the range here is checked before anything is stored.
                l_Arg_Expected = 1
                l_Position = InStr(Reply, l_Delimiter)
                If l_Position > 0 Then
                    Reply_Type = Left(Reply, l_Position - 1)

                    If Reply_Type = "NR" Then
                        Val_str = Mid(Reply, l_Position + 1)

                        If Len(Val_str) > 0 Then

                            ' Val of non-numeric text is 0, so such a reply fails the lower bound
                            ' and nothing is stored.
                            If Val(Val_str) >= 1 And Val(Val_str) <= 32 Then
                                allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl = Val_str
                                l_Arg_Counter = l_Arg_Counter + 1
                            Else
                                Console.WriteLine("NR,N: Value of Number of Samples is out of range.")
                                Return Process_NR_Message
                            End If
                        Else
                            Console.WriteLine("NR,N: Argument#1 is missing")
                            Return Process_NR_Message
                        End If 'done with checking
                    Else
                        Console.WriteLine("NR,N: Command is not: NR,N")
                        Return Process_NR_Message
                    End If

                Else
                    Console.WriteLine("NR,N: Delimiter ':' is missing")
                    Return Process_NR_Message
                End If

            ' The "t" reply carries only the time limit, for example "NR:10". It is range-checked
            ' before storing.
            Case "t"
                l_Arg_Expected = 1
                l_Position = InStr(Reply, l_Delimiter)
                If l_Position > 0 Then
                    Reply_Type = Left(Reply, l_Position - 1)

                    If Reply_Type = "NR" Then
                        Val_str = Mid(Reply, l_Position + 1)

                        If Len(Val_str) > 0 Then

                            ' This branch accepts 0 through 99, while the "s" branch's panel check
                            ' requires at least 1, so "NR:0" is stored here.
                            If Val(Val_str) >= 0 And Val(Val_str) <= 99 Then
                                allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit = Val_str
                                l_Arg_Counter = l_Arg_Counter + 1
                            Else
                                Console.WriteLine("NR,T: Value of Flow Damping is out of range.")
                                Return Process_NR_Message
                            End If
                        Else
                            Console.WriteLine("NR,T: Argument#1 is missing")
                            Return Process_NR_Message
                        End If 'done with checking
                    Else
                        Console.WriteLine("Command is not: NR,T")
                        Return Process_NR_Message
                    End If

                Else
                    Console.WriteLine("NR,T: Delimiter ':' is missing")
                    Return Process_NR_Message
                End If
        End Select

        ' Success needs the accepted count to equal the expected count: 2 for "s", 1 for "n" and
        ' "t", and 0 when Arguments(0) matched no case.
        If l_Arg_Counter = l_Arg_Expected Then Process_NR_Message = True
        Return Process_NR_Message
    End Function
#End Region

End Class
