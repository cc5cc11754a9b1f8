Partial Public Class ComPorts

    ' FD Command: Fluid density at STD
    Friend Function Process_FD_Message(ByVal Reply As String) As Boolean
        ' Parses "FD:<value>" and stores the value as text in FD_at_STD, with no numeric check.
        ' The single data field raises intReceiveCharCount to 1, which is compared with
        ' intNumReplyData at the end.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideCopyFilePanel As Boolean
        Dim boolHideGasTable As Boolean
        Const intNumReplyData As Integer = 1

        Delimeter1 = ":"
        boolHideCopyFilePanel = False
        boolHideGasTable = False
        ' True when no CopyFilePanel instance exists. The checks below write to the panel only
        ' when this is False, so GetInstance is called only while an instance already exists.
        boolHideCopyFilePanel = (CopyFilePanel.panelInstance Is Nothing)
        ' True when no GasTablePanel instance exists; its controls are written only when this is
        ' False.
        boolHideGasTable = (GasTablePanel.panelInstance Is Nothing)

        ' First part of string contains the command

        i = InStr(Reply, Delimeter1)

        ' InStr is 1-based and returns 0 when ":" is absent. For "FD:0.998", i is 3, Left gives
        ' "FD" and Mid gives "0.998". Only the first colon splits, so any later colons stay in the
        ' value.
        If i > 0 Then

            Reply1 = Left(Reply, i - 1)

            If Reply1 = "FD" Then

                ' Second part of reply is the fluid density
                Reply2 = Mid(Reply, i + 1)

                If Len(Reply2) > 0 Then

                    ' The record is updated whatever the argument count; only the panels and the
                    ' editor below depend on NumOfArg.
                    allGiDevices(MainForm.CurDevInd).FD_at_STD = Reply2

                    ' Zero arguments marks a read query. Replies to commands sent with arguments
                    ' update the record but not the display.
                    If myCommandInfo.NumOfArg = 0 Then

                        If Not boolHideGasTable Then
                            GasTablePanel.GetInstance().txtFluidSTDdensity.Text = Reply2
                        End If

                        If EditConfig.ReadyToReadEE Then
                            ' Reads back from the record just stored, so it shows the same text as
                            ' Reply2.
                            EditConfig.txtBoxes(6).Text = allGiDevices(MainForm.CurDevInd).FD_at_STD
                        End If

                        If Not boolHideCopyFilePanel Then
                            CopyFilePanel.GetInstance().lblDeviceFunction.Text = Reply2
                        End If
                    End If

                    ' Increment the character count of Reply
                    intReceiveCharCount += 1
                Else

                    Console.WriteLine("Data Field is empty for FD")
                    ' MsgOK is still False at every early exit, so each Return before the final
                    ' check reports failure.
                    Return MsgOK

                End If
            Else

                Console.WriteLine("Command is not: FD")

                Return MsgOK
            End If

        Else


            Console.WriteLine("Delimiter ':' is missing for FD")

            Return MsgOK
        End If

        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' I Command: Number of Pulses/Calibration factor up to 1000 pulses. Requires 5 digits of precision
    Friend Function Process_I_Message(ByVal Reply As String) As Boolean
        ' Parses "I:<value>" into PulseMeasurInterval as text; no range check is made.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideCopyFilePanel As Boolean
        Dim boolHideFindDirPanel As Boolean
        Const intNumReplyData As Integer = 1

        Delimeter1 = ":"
        boolHideCopyFilePanel = False
        boolHideFindDirPanel = False
        boolHideCopyFilePanel = (CopyFilePanel.panelInstance Is Nothing)
        ' True when no FindDirectoriesPanel instance exists; its controls are written only when
        ' this is False.
        boolHideFindDirPanel = (FindDirectoriesPanel.panelInstance Is Nothing)

        ' First part of string contains the command

        i = InStr(Reply, Delimeter1)

        If i > 0 Then

            Reply1 = Left(Reply, i - 1)

            If Reply1 = "I" Then

                Reply2 = Mid(Reply, i + 1)
                ' No validation was requested on 10/01/2013


                If Len(Reply2) > 0 Then

                    ' Stored even when NumOfArg is not 0; the hold copy and the panel below follow
                    ' only for read queries.
                    allGiDevices(MainForm.CurDevInd).PulseMeasurInterval = Reply2


                    If myCommandInfo.NumOfArg = 0 Then

                        'Reading from Device, Copy File and Restore Backup functions use SetSpanActive = TRUE. Copy EE values
                        If MainForm.SetSpanActive Then
                            MainForm.PulseMeasureIntervalHold = Reply2
                        End If

                        If Not boolHideFindDirPanel Then
                            ' txtUDKfactor is also written by the K parser in User Defined mode,
                            ' so whichever reply is parsed last sets this box.
                            FindDirectoriesPanel.GetInstance().txtUDKfactor.Text = Reply2
                        End If

                    End If

                    ' Increment the character count of Reply
                    intReceiveCharCount += 1
                Else

                    Console.WriteLine("Data Field is empty for I")
                    Return MsgOK

                End If
            Else

                Console.WriteLine("Command is not: I")

                Return MsgOK
            End If

        Else


            Console.WriteLine("Delimiter ':' is missing for I")

            Return MsgOK
        End If

        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' BL Command:Set back lite by 10% Increments       
    Friend Function Process_BL_Message(ByVal Reply As String) As Boolean
        ' Parses "BL:<value>", accepting only values whose Val lies in 0..80. A value outside that
        ' range is neither stored nor shown.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideCopyFilePanel As Boolean
        Dim boolHideFUCpanel As Boolean
        Const intNumReplyData As Integer = 1

        Delimeter1 = ":"
        boolHideCopyFilePanel = False
        boolHideFUCpanel = False
        boolHideCopyFilePanel = (CopyFilePanel.panelInstance Is Nothing)
        boolHideFUCpanel = (FUC_Panel.panelInstance Is Nothing)
        ' First part of string contains the command

        i = InStr(Reply, Delimeter1)

        If i > 0 Then

            Reply1 = Left(Reply, i - 1)

            If Reply1 = "BL" Then

                Reply2 = Mid(Reply, i + 1)

                If Len(Reply2) > 0 Then

                    ' Perform range check on the value
                    If Val(Reply2) >= 0 And Val(Reply2) <= 80 Then
                        ' Val reads only the leading number and returns 0 when there is none. So
                        ' "50%" passes the check as 50, and text with no digits passes as 0. The
                        ' stored value is the original string, not the number.
                        allGiDevices(MainForm.CurDevInd).LCD_BackLight = Reply2
                        If myCommandInfo.NumOfArg = 0 Then
                            If Not boolHideFUCpanel Then
                                ' CUInt rounds to the nearest whole number with ties to even, so
                                ' "12.5" shows 12 and "13.5" shows 14. The record keeps the text
                                ' as received.
                                FUC_Panel.GetInstance().NumericUpDown1.Value = CUInt(Val(Reply2))
                            End If
                        End If

                        ' Increment the character count of Reply
                        intReceiveCharCount += 1
                    Else

                        Console.WriteLine("BL: Data Field Value is outside of permissable range")

                        Return MsgOK
                    End If


                Else

                    Console.WriteLine("Data Field is empty for BL")
                    Return MsgOK

                End If
            Else

                Console.WriteLine("Command is not: BL")

                Return MsgOK
            End If

        Else


            Console.WriteLine("Delimiter ':' is missing for BL")

            Return MsgOK
        End If

        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' MM Command M,C
    Friend Function Process_MM_Message(ByVal Reply As String) As Boolean
        ' Parses "MM:<mode>". Only "C" is tested, so any other mode text is handled like the non-C
        ' mode in both panels.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideCopyFilePanel As Boolean
        Dim boolHideFindDirPanel As Boolean
        Const intNumReplyData As Integer = 1

        Delimeter1 = ":"
        boolHideCopyFilePanel = False
        boolHideFindDirPanel = False
        boolHideCopyFilePanel = (CopyFilePanel.panelInstance Is Nothing)
        boolHideFindDirPanel = (FindDirectoriesPanel.panelInstance Is Nothing)
        ' First part of string contains the command

        i = InStr(Reply, Delimeter1)

        If i > 0 Then

            Reply1 = Left(Reply, i - 1)

            If Reply1 = "MM" Then

                Reply2 = Mid(Reply, i + 1)


                If Len(Reply2) > 0 Then

                    allGiDevices(MainForm.CurDevInd).FlowMeasureMode = Reply2


                    If myCommandInfo.NumOfArg = 0 Then

                        'Reading from Device, Copy File and Restore Backup functions use SetSpanActive = TRUE. Copy EE values
                        If MainForm.SetSpanActive Then
                            MainForm.MeasureModeHold = Reply2
                        End If
                        If Not boolHideFindDirPanel Then
                            If Reply2 = "C" Then
                                ' "C" checks RadioButton1; every other value checks RadioButton2.
                                FindDirectoriesPanel.GetInstance().RadioButton1.Checked = True
                            Else
                                FindDirectoriesPanel.GetInstance().RadioButton2.Checked = True
                            End If
                        End If

                        If Not boolHideCopyFilePanel Then
                            If Reply2 = "C" Then
                                ' The label is built from record fields stored by earlier replies,
                                ' so it shows whatever PulseMeasurInterval or the PWM_NRF fields
                                ' held when MM is parsed. Mode "C" with an interval of "1000"
                                ' gives "C,1000 ms".
                                CopyFilePanel.GetInstance().lblFlowingFluid.Text = Reply2 & "," & allGiDevices(MainForm.CurDevInd).PulseMeasurInterval & " ms"
                            Else
                                CopyFilePanel.GetInstance().lblFlowingFluid.Text = Reply2 & "," & allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit & "," & allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl
                            End If
                        End If

                    End If

                    ' Increment the character count of Reply
                    intReceiveCharCount += 1
                Else

                    Console.WriteLine("Data Field is empty for MM")
                    Return MsgOK

                End If
            Else

                Console.WriteLine("Command is not: MM")

                Return MsgOK
            End If

        Else


            Console.WriteLine("Delimiter ':' is missing for MM")

            Return MsgOK
        End If

        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' FL Command: Flow Linearizer
    Friend Function Process_FL_Message(ByVal Reply As String) As Boolean
        ' Parses "FL:<value>" into PWM_FlowLinearizer as text.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideCopyFilePanel As Boolean
        Dim boolHideGasTable As Boolean
        Const intNumReplyData As Integer = 1

        Delimeter1 = ":"
        boolHideCopyFilePanel = False
        boolHideGasTable = False
        boolHideCopyFilePanel = (CopyFilePanel.panelInstance Is Nothing)
        boolHideGasTable = (GasTablePanel.panelInstance Is Nothing)
        ' First part of string contains the command

        i = InStr(Reply, Delimeter1)

        If i > 0 Then

            Reply1 = Left(Reply, i - 1)

            If Reply1 = "FL" Then

                Reply2 = Mid(Reply, i + 1)
                If Len(Reply2) > 0 Then

                    allGiDevices(MainForm.CurDevInd).PWM_FlowLinearizer = Reply2

                    If myCommandInfo.NumOfArg = 0 Then
                        If Not boolHideGasTable Then
                            ' "E" checks RadioButton1; every other value checks RadioButton2.
                            If Reply2 = "E" Then
                                GasTablePanel.GetInstance().RadioButton1.Checked = True
                            Else
                                GasTablePanel.GetInstance().RadioButton2.Checked = True
                            End If
                        End If

                        If Not boolHideCopyFilePanel Then
                            ' The label receives the raw reply text, not the radio-button choice.
                            CopyFilePanel.GetInstance().lblFlowLinearizer.Text = Reply2
                        End If
                    End If

                    ' Increment the character count of Reply
                    intReceiveCharCount += 1
                Else

                    Console.WriteLine("Data Field is empty for FL")
                    Return MsgOK

                End If
            Else

                Console.WriteLine("Command is not: FL")

                Return MsgOK
            End If

        Else


            Console.WriteLine("Delimiter ':' is missing for FL")

            Return MsgOK
        End If

        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' DF Command "DF:" & "#1" & "," &  ",@"
    Friend Function Process_DF_Message(ByVal Reply As String) As Boolean
        ' Parses "DF:<value>" into DeviceFunction and, for the current device, into the status
        ' bar.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideFUCpanel As Boolean
        Const intNumReplyData As Integer = 1

        Delimeter1 = ":"
        boolHideFUCpanel = False
        boolHideFUCpanel = (FUC_Panel.panelInstance Is Nothing)
        ' First part of string contains the command

        i = InStr(Reply, Delimeter1)

        If i > 0 Then

            Reply1 = Left(Reply, i - 1)

            If Reply1 = "DF" Then

                Reply2 = Mid(Reply, i + 1)
                If Len(Reply2) > 0 Then

                    allGiDevices(MainForm.CurDevInd).DeviceFunction = Reply2

                    ' When the two indexes differ, the record is still updated but the status
                    ' label keeps its current text.
                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                        MainForm.ToolStripStatusLabel10.Text = "Function: " & Reply2
                    End If

                    If myCommandInfo.NumOfArg = 0 Then


                        If Not boolHideFUCpanel Then

                        End If

                        If EditConfig.ReadyToReadEE Then

                        End If

                    End If

                    ' Increment the character count of Reply
                    intReceiveCharCount += 1
                Else

                    Console.WriteLine("Data Field #3 is missing")
                    Return MsgOK

                End If
            Else

                Console.WriteLine("Command is not: F")

                Return MsgOK
            End If

        Else


            Console.WriteLine("Delimiter ':' is missing")

            Return MsgOK
        End If

        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' FP Command FP,S << Return Settings Temp and Press, FP,S "," &  ",@"
    Friend Function Process_FP_Message(ByVal Reply As String) As Boolean
        ' Parses "FPS:", "FPN:" or "FPC:" replies of the form "<temp>,<press>", chosen by
        ' Arguments(0) being "s", "n" or "c". Each case expects two data fields.
        Dim Delimeter1 As String
        Dim Reply1 As String, Reply2 As String, i As Integer
        Dim MsgOK As Boolean = False, intReceiveCharCount As Integer
        Dim boolHideFUCpanel As Boolean
        ' Stays 0 when Arguments(0) matches none of the cases. In that case nothing is parsed and
        ' intReceiveCharCount also stays 0.
        Dim intNumReplyData As Integer
        Delimeter1 = ":"
        boolHideFUCpanel = False
        boolHideFUCpanel = (FUC_Panel.panelInstance Is Nothing)
        ' First part of string contains the command

        Select Case myCommandInfo.Arguments(0)

            Case "s"
                intNumReplyData = 2
                i = InStr(Reply, Delimeter1)
                'FPS:72,15.48289
                If i > 0 Then

                    Reply1 = Left(Reply, i - 1)

                    If Reply1 = "FPS" Then
                        Reply2 = Mid(Reply, i + 1)
                        ' From here the data part is split on its first comma. For
                        ' "FPS:72,15.48289", temperature is "72" and pressure is "15.48289".
                        Delimeter1 = ","
                        i = InStr(Reply2, Delimeter1)
                        If i > 0 Then
                            Reply1 = Left(Reply2, i - 1)
                            ' Temperature is stored before the pressure is checked. A reply with
                            ' an empty pressure therefore leaves STD_T updated while the function
                            ' exits early.
                            allGiDevices(MainForm.CurDevInd).STD_T = Reply1

                            ' Here the display depends on NumOfArg = 1 rather than 0. Arguments(0)
                            ' carries the s, n or c selector, which counts as one argument.
                            If myCommandInfo.NumOfArg = 1 Then

                                If Not boolHideFUCpanel Then

                                End If
                            Else
                            End If

                            ' Increment the character count of Reply
                            intReceiveCharCount += 1
                            'Now the Pressure component of Reply2 is at "Reply1/2" and i is at the necessary position of comma...
                            Reply1 = Mid$(Reply2, i + 1)

                            If Len(Reply1) > 0 Then

                                allGiDevices(MainForm.CurDevInd).STD_P = Reply1

                                If myCommandInfo.NumOfArg = 1 Then

                                    If Not boolHideFUCpanel Then

                                    End If

                                End If

                                ' Increment the character count of Reply
                                intReceiveCharCount += 1

                            Else
                                ' Else of if Len(Reply1) > 0 then 
                                Console.WriteLine("Data Field #2 is missing")
                                Return MsgOK
                            End If
                        Else
                            ' Else of if i>0 then where Delimeter2 comma is found
                            Console.WriteLine("Data Field #1 is missing")
                            ' Without a comma neither value is stored.
                            Return MsgOK

                        End If

                    Else
                        ' Else of if Reply1="FPS" then
                        Console.WriteLine("Command is not: FP,S")
                        Return MsgOK
                    End If 'of if Reply1 = "FPS" then

                Else
                    ' Else of "if i>0 then"
                    Console.WriteLine("Delimiter ':' is missing")
                    Return MsgOK
                End If
                'End of Select Case="s"

            Case "n"
                intNumReplyData = 2
                i = InStr(Reply, Delimeter1)
                'FPN:70,15.49899
                If i > 0 Then

                    Reply1 = Left(Reply, i - 1)

                    If Reply1 = "FPN" Then

                        Reply2 = Mid(Reply, i + 1)
                        Delimeter1 = ","
                        i = InStr(Reply2, Delimeter1)
                        If i > 0 Then
                            Reply1 = Left(Reply2, i - 1)
                            ' Same order as the "s" case: Normal_T is written before Normal_P is
                            ' checked.
                            allGiDevices(MainForm.CurDevInd).Normal_T = Reply1

                            If myCommandInfo.NumOfArg = 1 Then

                                If Not boolHideFUCpanel Then

                                End If
                            Else

                            End If

                            ' Increment the character count of Reply
                            intReceiveCharCount += 1
                            'Now the Pressure component of Reply2 is at "Reply1/2" and i is at the necessary position of comma...
                            Reply1 = Mid$(Reply2, i + 1)
                            ' No validation was requested on 10/01/2013

                            If Len(Reply1) > 0 Then

                                allGiDevices(MainForm.CurDevInd).Normal_P = Reply1

                                If myCommandInfo.NumOfArg = 1 Then

                                    If Not boolHideFUCpanel Then

                                    End If

                                End If

                                ' Increment the character count of Reply
                                intReceiveCharCount += 1

                            Else
                                ' Else of if Len(Reply1) > 0 then 
                                Console.WriteLine("Data Field #2 is missing")
                                Return MsgOK
                            End If
                        Else
                            ' Else of if i>0 then where Delimeter2 comma is found
                            Console.WriteLine("Data Field #1 is missing")
                            Return MsgOK

                        End If

                    Else
                        ' Else of if Reply1="FPN" then
                        Console.WriteLine("Command is not: FP,N")
                        Return MsgOK
                    End If 'of if Reply1 = "FPN" then

                Else
                    ' Else of "if i>0 then"
                    Console.WriteLine("Delimiter ':' is missing")
                    Return MsgOK
                End If
                'End of Case "n"


            Case "c"
                intNumReplyData = 2
                i = InStr(Reply, Delimeter1)
                'FPC:70.0,15.43763
                If i > 0 Then

                    Reply1 = Left(Reply, i - 1)

                    If Reply1 = "FPC" Then

                        Reply2 = Mid(Reply, i + 1)
                        Delimeter1 = ","
                        i = InStr(Reply2, Delimeter1)
                        If i > 0 Then
                            Reply1 = Left(Reply2, i - 1)
                            ' Same order again: Actual_T is written before Actual_P is checked.
                            allGiDevices(MainForm.CurDevInd).Actual_T = Reply1

                            If myCommandInfo.NumOfArg = 1 Then

                                If Not boolHideFUCpanel Then

                                End If

                                If EditConfig.ReadyToReadEE Then
                                    ' EditConfig boxes 11 and 12 are filled only for the "c"
                                    ' variant; "s" and "n" change the record alone.
                                    EditConfig.txtBoxes(11).Text = allGiDevices(MainForm.CurDevInd).Actual_T
                                End If
                            Else

                            End If

                            ' Increment the character count of Reply
                            intReceiveCharCount += 1
                            'Now the Pressure component of Reply2 is at "Reply1/2" and i is at the necessary position of comma...
                            Reply1 = Mid$(Reply2, i + 1)
                            ' No validation was requested on 10/01/2013
                            If Len(Reply1) > 0 Then

                                allGiDevices(MainForm.CurDevInd).Actual_P = Reply1

                                If myCommandInfo.NumOfArg = 1 Then

                                    If Not boolHideFUCpanel Then

                                    End If

                                    If EditConfig.ReadyToReadEE Then
                                        EditConfig.txtBoxes(12).Text = allGiDevices(MainForm.CurDevInd).Actual_P
                                    End If
                                End If

                                ' Increment the character count of Reply
                                intReceiveCharCount += 1

                            Else
                                ' Else of if Len(Reply1) > 0 then 
                                Console.WriteLine("Data Field #2 is missing")
                                Return MsgOK
                            End If
                        Else
                            ' Else of if i>0 then where Delimeter2 comma is found
                            Console.WriteLine("Data Field #1 is missing")
                            Return MsgOK

                        End If

                    Else
                        ' Else of if Reply1="FPC" then
                        Console.WriteLine("Command is not: FP,C")
                        Return MsgOK
                    End If 'of if Reply1 = "FPC" then

                Else
                    ' Else of "if i>0 then"
                    Console.WriteLine("Delimiter ':' is missing")
                    Return MsgOK
                End If
        End Select
        '********************************************************************
        ' If we have the minimum number of character in the reply, 
        ' set MsgOK to True

        If intReceiveCharCount = intNumReplyData Then
            MsgOK = True
        End If
        Return MsgOK

    End Function

    ' K command: 
    ' INTERNAL K,I - 3 Values Reply#1 K:2,2 for Reading, FPM:1 K:3,I,dt,t,Kfactor
    ' Reply#2 dt,1000 ETC...
    ' Reply#3 Kfactor Value 

    ' USER DEFINED K,I - 2 Values Reply#1: - K:1,32423534.5@ 
    ' Reply#2: Does not exist

    ' NOTE!!! Additional DATA Values K:2 + Reply #2, #3...

    'Changing to DISABLED K,D - 1 Value Reply#1: - K:0,0.0@ (When switch mode is changed to "Disabled")

    ' Reply #1 Examples of all the K Commands
    ' 1) KI[1000]ms,1.0<CR><LF> "I" here means internal

    ' 2) KU000000081<CR><LF>
    ' 3) KD<CR><LF>

    ' NOTE!!! Additional DATA Values K + Reply #2ff...

    '    *MULTI-LINE* REPLY #2
    '   KU00000192 (depends on current index)
    '   PM:55, Dt:5, KF:1.12 (Change Index to [25]. KF Units changed to Liter. Dt Value changed
    '   PM:55, Dt:50, KF:2.323 (Change Index to [26]. KF Units stays the same [liter]. Dt Value stays the same.

    Friend Function Process_K_Message(ByVal Reply As String) As Boolean

        ' Parses K-factor replies, which have no "command:" prefix. With Arguments(0) = "s" the
        ' mode is read back from "K<mode>..."; "D", "I" and "U" handle the reply to a mode change.
        Dim strReply1 As String, strReply2 As String, intIndexofDelimiter As Integer
        Dim MsgOKreply1 As Boolean = False, intRecCharCount As Integer
        Dim boolHideFindDirPanel As Boolean
        Dim intNumReplyData As Integer
        Dim strDelim As String
        Dim sLine1 As String, sLine2 As String, KfacIndex As String, KfacValue As String
        strDelim = ","
        boolHideFindDirPanel = False
        boolHideFindDirPanel = (FindDirectoriesPanel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)

            Case "s"


                ' Expected Reply Format for Kfactor Setting K < KI[1000]ms,1.0<CR><LF> >
                intNumReplyData = 1

                'Get the first character of Reply will be the command (K) and the second character is the 
                ' Kfactor Mode (I.e. D,I, or U
                ' e.g. : KD<cr><lf>
                strReply1 = Mid$(Reply, 1, 1)
                ' Only the first character identifies the reply; the mode letter is the second, as
                ' in "KD".
                If strReply1 = "K" Then

                    strReply2 = Mid$(Reply, 2, 1)

                    ' Next are the different cases based on the number of arguments that the user provided and the Kfactor mode
                    Select Case myCommandInfo.NumOfArg

                        Case 1

                            ' Mode values are stored only when NumOfArg is 1. With any other count
                            ' the record is left unchanged, but the reply is still counted below.
                            Select Case strReply2

                                Case "D"

                                    allGiDevices(MainForm.CurDevInd).KfactorMode = strReply2

                                    ' When switching from a different mode back to the Disabled mode, the value of 1.0 needs to always be populated as it is ignored by the Device

                                    allGiDevices(MainForm.CurDevInd).KFUserDefindVal = "1.0"
                                    If Not boolHideFindDirPanel Then

                                        sLine2 = "Disabled"
                                    End If


                                Case "I"
                                    ' For "KI[1000]ms,1.0", "[" is at 3 and sLine1 is
                                    ' "1000]ms,1.0". "]" is then at 5, so KfacIndex is "1000" and
                                    ' the index name is "ms,1.0". Without a "]" the length passed
                                    ' to Mid is -1, and Mid throws.
                                    intIndexofDelimiter = InStr(Reply, "[")
                                    sLine1 = Mid(Reply, intIndexofDelimiter + 1)
                                    intIndexofDelimiter = InStr(sLine1, "]")
                                    KfacIndex = Mid(sLine1, 1, intIndexofDelimiter - 1)
                                    ' The K factor is the text after the comma that follows the
                                    ' unit, "1.0" for "KI[1000]ms,1.0".
                                    KfacValue = Mid$(sLine1, InStr(sLine1, ",") + 1)
                                    allGiDevices(MainForm.CurDevInd).KfactorMode = strReply2
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndex = KfacIndex
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndexName = Mid(sLine1, intIndexofDelimiter + 1)
                                    allGiDevices(MainForm.CurDevInd).KFInternalIndexValue = KfacValue

                                    If Not boolHideFindDirPanel Then
                                        sLine2 = "Internal"
                                        ' The panel gets Val of the bracketed text, 1000 in the
                                        ' example above. A NumericUpDown throws when the value
                                        ' lies outside its Minimum..Maximum.
                                        FindDirectoriesPanel.GetInstance().numNRFtimeInterval.Value = Val(KfacIndex)
                                        If CDec(Val(KfacIndex)) > 0 Then

                                        End If

                                    End If


                                Case "U"

                                    allGiDevices(MainForm.CurDevInd).KfactorMode = strReply2
                                    ' Skips the first three characters, so "KU,00000192" yields
                                    ' "00000192".
                                    KfacValue = Mid$(Reply, 4)
                                    allGiDevices(MainForm.CurDevInd).KFUserDefindVal = KfacValue
                                    If Not boolHideFindDirPanel Then
                                        sLine2 = "User Defined"
                                        ' Populate the external window control (textbox) with the User Defined value.
                                        FindDirectoriesPanel.GetInstance().txtUDKfactor.Text = KfacValue

                                    End If

                            End Select
                    End Select

                    ' The count goes up once per "s" reply, whatever the mode or argument count.
                    ' It is compared at the end with intNumReplyData, which is 1 here.
                    intRecCharCount = intRecCharCount + 1 'this is for the K legacy/mode command - example K:1
                Else
                    Console.WriteLine("Command is not: K")
                    Return MsgOKreply1

                End If 'End If for "checking if strReply1 is 'K' before processing with Select Case strReply2 statement

                ' End Case "s"

                ' BEGIN Set K,D

            Case "D"

                Select Case myCommandInfo.NumOfArg

                    Case 1
                        intNumReplyData = 1

                        ' Only the exact two-character reply "KD" matches. Any trailing data or
                        ' <CR><LF> makes this fail, so line endings must be stripped before this
                        ' call.
                        If Reply = "KD" Then

                            allGiDevices(MainForm.CurDevInd).KfactorMode = "D"
                            intRecCharCount += 1

                            ' Since this second command can not return the current values like Dt and Press
                            ' Settings are similar to STD_KFD since the Reply is only 2 ASCII characters

                        Else
                            Console.WriteLine("Command is not: K,D")
                            Return MsgOKreply1

                        End If

                End Select

                ' END Set K,D

                ' BEGIN Set K,I

            Case "I"
                    Select Case myCommandInfo.NumOfArg
                        Case 1, 2
                            intNumReplyData = 2

                            ' Splits on commas. For "KI,25,ms" the index is "25" and the name is
                            ' "ms"; the name keeps any further commas.
                            intIndexofDelimiter = InStr(Reply, strDelim)

                            If intIndexofDelimiter > 0 Then

                                strReply1 = Left(Reply, intIndexofDelimiter - 1)

                                If strReply1 = "KI" Then

                                    ' Here we have "KI,@"  Get Real value  
                                    strReply2 = Mid$(Reply, intIndexofDelimiter + 1) ' from reply, real value is '00000192'

                                    strDelim = ","

                                    intIndexofDelimiter = InStr(strReply2, strDelim)

                                    If intIndexofDelimiter > 0 Then

                                        strReply1 = Left(strReply2, intIndexofDelimiter - 1)

                                        allGiDevices(MainForm.CurDevInd).KfactorMode = "I"

                                        ' Mode and index are stored before the name is checked, so
                                        ' a reply with an empty name still switches KfactorMode to
                                        ' "I".
                                        allGiDevices(MainForm.CurDevInd).KFInternalIndex = strReply1

                                        ' Increment the character count of Reply
                                        intRecCharCount += 1

                                        strReply2 = Mid$(strReply2, intIndexofDelimiter + 1)
                                        If Len(strReply2) > 0 Then

                                            allGiDevices(MainForm.CurDevInd).KFInternalIndexName = strReply2

                                            If Not boolHideFindDirPanel Then

                                            End If

                                            ' Increment the character count of Reply
                                            intRecCharCount += 1

                                        Else
                                            ' Else of if Len(strReply2) > 0, second DATA members
                                            Console.WriteLine("Data Field #2 is missing")
                                            Return MsgOKreply1
                                        End If
                                    Else
                                        ' Else of if i>0, first DATA members
                                        Console.WriteLine("Data Field #1 is missing")
                                        Return MsgOKreply1
                                    End If

                                Else
                                    ' Reply did not start with "KI" ------ Wrong Reply
                                    Console.WriteLine("Command is not: K,I")
                                    Return MsgOKreply1

                                End If

                            Else
                                ' Else is for "if i>0"
                                ' it should never happen
                                Console.WriteLine("Delimiter ':' is missing")
                                Return MsgOKreply1
                            End If 'end if for "i Then"
                    End Select
                    ' END Set K,I

                    ' BEGIN Set K,U

            Case "U"
                    ' Expected Reply Format for setting K < KU,00000192<CR><LF> >
                    Select Case myCommandInfo.NumOfArg

                        Case 1, 2
                            intNumReplyData = 1

                            ' The reply must be "KU,<value>". Everything after the first comma is
                            ' stored whole.
                            intIndexofDelimiter = InStr(Reply, strDelim)

                            If intIndexofDelimiter > 0 Then

                                strReply1 = Left(Reply, intIndexofDelimiter - 1)

                                If strReply1 = "KU" Then

                                    strReply2 = Mid$(Reply, intIndexofDelimiter + 1)

                                    If Len(strReply2) > 0 Then

                                        ' Mode and value change only when a value is present. An
                                        ' empty value leaves both fields as they were.
                                        allGiDevices(MainForm.CurDevInd).KfactorMode = "U"

                                        allGiDevices(MainForm.CurDevInd).KFUserDefindVal = strReply2
                                        intRecCharCount += 1

                                    Else
                                        ' Else of if Len(strReply2) > 0, 
                                        Console.WriteLine("Argument#1 is missing")
                                        Return MsgOKreply1
                                    End If
                                Else

                                    Console.WriteLine("Command is not: K,U")
                                    Return MsgOKreply1

                                End If

                            Else
                                ' Else is for "if i>0"
                                ' it should never happen
                                Console.WriteLine("Delimiter ':' is missing")
                                Return MsgOKreply1
                            End If 'end if for "i Then"
                    End Select
                    ' END Set K,U
        End Select

        ' If we have the minimum number of character in the reply,
        ' set MsgOK to True
        If intRecCharCount = intNumReplyData Then
            MsgOKreply1 = True
        End If
        Return MsgOKreply1

    End Function


End Class
