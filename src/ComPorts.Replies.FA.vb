' Parses the text replies to the flow-alarm ("FA") command family and copies the values into the
' shared device records and the form controls. The branch is chosen by the first sub-command
' argument in myCommandInfo, not by the reply, so myCommandInfo must describe the command whose
' reply is being handled. Each branch checks that the reply starts with its expected prefix before
' the ':' and then reads the comma-separated fields. Results go into allGiDevices at
' MainForm.CurDevInd (or at MainForm.AllPI_Alm_Index during the all-devices update), and into
' allPiDevices for the status reading. The status bar, the AlmOnOff indicators and the
' FlowAlarmPanel controls are refreshed from those same values.
Option Strict On
Imports System
Imports System.text
Imports System.IO.Ports
Imports System.Security.Permissions


Imports Microsoft.VisualBasic
Imports System.Windows.Forms.VisualStyles
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting

Imports MelsaNia.Base_Classes
Imports MelsaNia.clsOvenDynamics
Partial Public Class ComPorts

    ''' <summary>
    ''' Returns True only from the "s" branch, once all four counted fields are parsed. Every error
    ''' path writes a message to the console and returns False at once, so fields parsed before the
    ''' failure stay stored. A NumOfArg value that does not match the branch, or an unmatched
    ''' sub-command, leaves the result False, and only the "a" branch logs a message for a wrong
    ''' argument count.
    ''' </summary>
    Friend Function Process_FA_Message(ByVal Reply As String) As Boolean
        Dim s As String
        Dim num, n, i As Integer
        Dim Delimiter As String
        Dim CommandComplete As Boolean = False
        Delimiter = ":"
        Dim panelClosed As Boolean = False
        ' This is captured once at entry. The panel updates below are skipped when no panel
        ' instance exists.
        panelClosed = FlowAlarmPanel.panelInstance Is Nothing
        ' The branches below use the first argument of the command that was sent. The reply prefix
        ' is checked against it inside each branch.
        Select Case myCommandInfo.Arguments(0) 'first sub command

            ' The sync reply carries five comma-separated fields after "FAS:": mode, low limit,
            ' high limit, delay and latch code. Example: "FAS:E,10,90,5,1".
            Case "s" 'syncronization
                If myCommandInfo.NumOfArg = 1 Then
                    ' The expected count of parsed fields. n rises once each for mode, low limit,
                    ' high limit and delay, but not for the latch code, so four successful fields
                    ' give n = num.
                    num = 4
                    ' InStr is 1-based and returns 0 when ':' is absent. For "FAS:E,10,90,5,1" it
                    ' returns 4, so Left(Reply, 3) gives "FAS".
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = FAS
                        If s = "FAS" Then

                            ' Everything after the colon is kept. For the example, Str =
                            ' "E,10,90,5,1".
                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)
                            'Mode will be the first parameter in string.
                            Delimiter = ","
                            ' From here on each field must end in a comma. The remaining text is
                            ' cut with Mid(Str, i + 1) after each field, so the next InStr again
                            ' finds the end of the next field.
                            i = InStr(Str, Delimiter)
                            If i > 0 Then
                                s = Microsoft.VisualBasic.Left(Str, i - 1)
                                'mode rcvd above
                                If MainForm.SyncAllActive = False Then

                                    ' The mode is stored for the current device in both paths.
                                    ' Only the status-bar update depends on whether a sync-all is
                                    ' running.
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmMode = s 'save it first
                                    MainForm.ToolStripStatusLabel14.Text = "FA:" + s
                                Else
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmMode = s
                                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel14.Text = "FA:" + s
                                    End If
                                End If

                                ' Any mode other than "E" is shown as disabled. The status label
                                ' is forced to "D" and greyed out, while "E" only re-enables the
                                ' label and keeps its text.
                                If panelClosed = False Then

                                    If s = "E" Then
                                        FlowAlarmPanel.GetInstance.RadioButton1.Checked = True
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                    Else
                                        FlowAlarmPanel.GetInstance.RadioButton1.Checked = False
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                                    End If


                                End If
                                'strip off the first parameter
                                Str = Microsoft.VisualBasic.Mid(Str, i + 1)
                                ' Example: after the mode, Str becomes "10,90,5,1" and n = 1.
                                n = n + 1
                                i = InStr(Str, Delimiter)


                                If i > 0 Then
                                    s = Microsoft.VisualBasic.Left(Str, i - 1)
                                    ' During sync-all the low limit is stored only when
                                    ' SelectedDevInd equals CurDevInd. The mode above is stored in
                                    ' either case.
                                    If MainForm.SyncAllActive = False Then

                                        ' Val reads the leading number of the text and yields 0
                                        ' when there is none, so "abc" stores a limit of 0 without
                                        ' an error.
                                        allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(s)

                                    Else
                                        If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                            allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(s)

                                        End If
                                    End If

                                    If panelClosed = False Then
                                        ' The panel shows the stored limit rather than the field
                                        ' just parsed. During a sync-all for a device that is not
                                        ' selected, the stored value is not replaced, so the older
                                        ' limit is what appears.
                                        FlowAlarmPanel.GetInstance.txtAlarmLFL.Text = CStr(allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit)
                                        FlowAlarmPanel.GetInstance.lblHFU.Text = "%FS"
                                        FlowAlarmPanel.GetInstance.lblLFU.Text = "%FS"
                                    End If

                                    'strip off the 2nd parameter
                                    Str = Microsoft.VisualBasic.Mid(Str, i + 1)
                                    n = n + 1
                                    i = InStr(Str, Delimiter)


                                    ' Example: Str = "90,5,1", so s = "90" and Str becomes "5,1"
                                    ' with n = 3.
                                    If i > 0 Then 'high flow alarm limit
                                        s = Microsoft.VisualBasic.Left(Str, i - 1)
                                        If MainForm.SyncAllActive = False Then

                                            allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(s)

                                        Else
                                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                                allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(s)

                                            End If
                                        End If
                                        If panelClosed = False Then
                                            ' The low limit is written again alongside the high
                                            ' limit, so both boxes show the stored pair.
                                            FlowAlarmPanel.GetInstance.txtAlarmLFL.Text = CStr(allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit)
                                            FlowAlarmPanel.GetInstance.txtAlarmHFL.Text = CStr(allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit)
                                        End If

                                        'strip off the 3rd parameter
                                        Str = Microsoft.VisualBasic.Mid(Str, i + 1)
                                        n = n + 1

                                        ' The delay must also be followed by a comma. A reply that
                                        ' ends after the delay, such as "FAS:E,10,90,5", fails
                                        ' here with the "Argument#4" message and returns False,
                                        ' even though the delay is present.
                                        i = InStr(Str, Delimiter)


                                        If i > 0 Then 'delay

                                            ' When i > 0 the text holds at least a comma, so this
                                            ' length test always passes here.
                                            If Microsoft.VisualBasic.Len(Str) > 0 Then
                                                s = Microsoft.VisualBasic.Left(Str, i - 1)

                                                ' The delay is stored as raw text. Unlike the limits
                                                ' and latch, it is written even during sync-all when
                                                ' SelectedDevInd differs from CurDevInd.
                                                allGiDevices(MainForm.CurDevInd).FlowAlarmDelay = s

                                                If panelClosed = False Then
                                                    ' CDec(Val(s)) turns non-numeric text into 0. The
                                                    ' assignment throws if the value falls outside the
                                                    ' control's Minimum..Maximum range.
                                                    FlowAlarmPanel.GetInstance.NumericUpDown1.Value = CDec(Val(s))
                                                End If

                                                n = n + 1

                                                'strip off the 4th parameter
                                                Str = Microsoft.VisualBasic.Mid(Str, i + 1)

                                                ' In the example only "1" is left. All text after
                                                ' the fourth comma is taken as the latch code,
                                                ' including any further commas.
                                                If Microsoft.VisualBasic.Len(Str) > 0 Then

                                                    s = Str 'Str only has one parameter (latch code)
                                                    If MainForm.SyncAllActive = False Then

                                                        ' CType throws on text that is not a whole number.
                                                        ' Codes outside 0..3 match no Case, so both flags
                                                        ' keep their earlier values while FlowAlarmLatchCode
                                                        ' still takes the new text. Example: "1" sets
                                                        ' FlowAlarmLatch = True and FlowAlarmLatchHigh =
                                                        ' False, and "3" sets both True.
                                                        Select Case CType(s, Integer)

                                                            Case 0
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False 'latch both low and high limit
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = False 'latch the high limit only
                                                            Case 1
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True 'latch both low and high limit
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = False 'latch the high limit only
                                                            Case 2
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False 'latch both low and high limit
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = True 'latch the high limit only
                                                            Case 3
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True 'latch both low and high limit
                                                                allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = True 'latch the high limit only

                                                        End Select

                                                        ' The raw text of the code is stored, not the parsed
                                                        ' integer.
                                                        allGiDevices(MainForm.CurDevInd).FlowAlarmLatchCode = s
                                                    Else
                                                        If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                                            ' Same mapping as the non-sync path. During a
                                                            ' sync-all, the flags and code are updated only for
                                                            ' the device that is also selected.
                                                            Select Case CType(s, Integer)

                                                                Case 0
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False 'latch both low and high limit
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = False 'latch the high limit only
                                                                Case 1
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True 'latch both low and high limit
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = False 'latch the high limit only
                                                                Case 2
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False 'latch both low and high limit
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = True 'latch the high limit only
                                                                Case 3
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True 'latch both low and high limit
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh = True 'latch the high limit only

                                                            End Select

                                                            allGiDevices(MainForm.CurDevInd).FlowAlarmLatchCode = s

                                                        End If
                                                    End If
                                                    ' The check boxes show the stored flags. For a
                                                    ' skipped sync-all device these are the earlier
                                                    ' values.
                                                    If panelClosed = False Then
                                                        FlowAlarmPanel.GetInstance.CheckBox2.Checked = allGiDevices(MainForm.CurDevInd).FlowAlarmLatch
                                                        FlowAlarmPanel.GetInstance.CheckBox1.Checked = allGiDevices(MainForm.CurDevInd).FlowAlarmLatchHigh
                                                    End If

                                                Else
                                                    ' The latch field is missing, so the function
                                                    ' returns False here. The four earlier fields and n
                                                    ' stay as already set.
                                                    Console.WriteLine("Argument#6 is missing") : Return CommandComplete ' Error
                                                End If
                                            Else
                                                Console.WriteLine("Argument#4 is missing") : Return CommandComplete ' Error
                                            End If
                                        Else
                                            Console.WriteLine("Argument#4 is missing") : Return CommandComplete ' Error
                                        End If
                                    Else
                                        Console.WriteLine("Argument#3 is missing") : Return CommandComplete ' Error

                                    End If
                                Else
                                    Console.WriteLine("Argument#2 is missing") : Return CommandComplete ' Error
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing") : Return CommandComplete ' Error
                            End If
                        Else
                            Console.WriteLine("Command is not: FA,s") : Return CommandComplete ' Error
                        End If

                    Else
                        ' Reached when the reply has no ':'. No device field has been touched at
                        ' this point.
                        Console.WriteLine("Delimiter ':' is missing") : Return CommandComplete ' Error
                    End If

                    ' Reached only when every nested step succeeded, and it gives n = 4 for a full
                    ' reply. The counter starts at 0 on each call because n is a local that is not
                    ' otherwise set.
                    If n = num Then CommandComplete = True
                End If

            ' Reply format "FAL:<value>". Only the value is stored, and no panel or status-bar
            ' control is refreshed by this branch.
            Case "l" 'set low flow alarm limit
                If myCommandInfo.NumOfArg = 2 Then ' param value , param value
                    num = 1
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = 'fal
                        If s = "FAL" Then
                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)
                            'Str has only one parameter
                            If Microsoft.VisualBasic.Len(Str) > 0 Then

                                ' There is no range check, and Val gives 0 for text without a
                                ' leading number. Example: "FAL:12.5" stores 12.5.
                                allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(Str) 'save it first
                            Else
                                Console.WriteLine("Argument#1 is missing") : Return CommandComplete ' Error
                            End If
                        Else
                            Console.WriteLine("Command is not: FA,L") : Return CommandComplete ' Error
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing") : Return CommandComplete ' Error
                    End If
                End If

            ' Reply format "FAH:<value>". Parsing works the same as in the "l" branch, but the
            ' result goes to the high limit.
            Case "h" 'set high flow alarm limit
                If myCommandInfo.NumOfArg = 2 Then ' should be value , value
                    num = 1
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = 'FAH
                        If s = "FAH" Then
                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)

                            If Microsoft.VisualBasic.Len(Str) > 0 Then 'value

                                ' Stored without a range check or a comparison against the low
                                ' limit.
                                allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(Str) 'save it first
                            Else
                                Console.WriteLine("Argument#1 is missing") : Return CommandComplete ' Error
                            End If

                        Else
                            Console.WriteLine("Command is not: FA,H") : Return CommandComplete ' Error
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing") : Return CommandComplete ' Error
                    End If
                End If

            ' Reply format "FAA:<value>". The delay is kept as text, as in the sync branch.
            Case "a" 'flow alarm delay 
                If myCommandInfo.NumOfArg = 2 Then 'should be value, value
                    num = 1
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = 'FAA
                        If s = "FAA" Then

                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)
                            'Str has only one parameter
                            If Microsoft.VisualBasic.Len(Str) > 0 Then

                                ' A negative value is ignored without a message or early return.
                                ' The existing delay stays, and the branch still ends with False.
                                If Val(Str) >= 0 Then
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmDelay = Str
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing") : Return CommandComplete ' Error
                            End If


                        Else
                            Console.WriteLine("Command is not: FA,A") : Return CommandComplete ' Error
                        End If
                    Else
                        Console.WriteLine("No ':' Delimiter found for: FA,A") : Return CommandComplete ' Error
                    End If

                Else
                    ' This is the only branch that logs a wrong argument count. The other branches
                    ' fall through to the final Return with no message.
                    Console.WriteLine("Wrong number of arguments for [fa,a] command") : Return CommandComplete ' Error
                End If

            ' Enable and disable share one branch. The reply "FA:<mode>" carries the resulting
            ' mode, and that reply text is used, not the sub-command that was sent.
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    num = 1
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = FA
                        If s = "FA" Then
                            ' The mode is whatever text follows "FA:". It is not limited to "E" or
                            ' "D".
                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)

                            If Microsoft.VisualBasic.Len(Str) > 0 Then 'alarm mode

                                ' The label first takes the reply text. "D" greys it out, and any
                                ' other value keeps it enabled, with the same background in both
                                ' cases.
                                If panelClosed = False Then
                                    FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = Str
                                    If Str = "D" Then
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                                    Else
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                                    End If

                                End If
                            Else
                                Console.WriteLine("Reply for FA,A command is missing") : Return CommandComplete ' Error
                            End If


                            ' During the all-devices update, the reply is applied to the device
                            ' named by AllPI_Alm_Index, not to CurDevInd. If no request is
                            ' pending, the mode is not stored anywhere.
                            If MainForm.RunAllPIupdateActive = True Then
                                If MainForm.AllPI_Alm_Request = True Then
                                    ' Any value other than "D" is painted as "E" in green. The
                                    ' indicator row is chosen by AllPI_Alm_RawIndex, which is kept
                                    ' separately from the device index.
                                    allGiDevices(MainForm.AllPI_Alm_Index).FlowAlarmMode = Str
                                    If Str = "D" Then
                                        MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).BackColor = Color.Red
                                        MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).Text = "D"
                                    Else
                                        MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).BackColor = Color.GreenYellow
                                        MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).Text = "E"
                                    End If
                                    If MainForm.SelectedDevInd = MainForm.AllPI_Alm_Index Then
                                        MainForm.ToolStripStatusLabel14.Text = "FA:" + allGiDevices(MainForm.AllPI_Alm_Index).FlowAlarmMode
                                    End If
                                    ' The pending request is cleared, so a later reply in the same
                                    ' update is not stored until the flag is set again.
                                    MainForm.AllPI_Alm_Request = False
                                End If
                            Else

                                ' Outside the all-devices update the mode is always stored under
                                ' CurDevInd. Sync-all only limits the status label to the device
                                ' matching SelectedDevInd.
                                allGiDevices(MainForm.CurDevInd).FlowAlarmMode = Str

                                If MainForm.SyncAllActive = False Then

                                    MainForm.ToolStripStatusLabel14.Text = "FA:" + allGiDevices(MainForm.CurDevInd).FlowAlarmMode
                                Else
                                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel14.Text = "FA:" + allGiDevices(MainForm.CurDevInd).FlowAlarmMode
                                    End If
                                End If
                            End If


                            ' The single-device update refreshes indicator 0. This runs whether or
                            ' not the all-devices block above also ran, and it is skipped while
                            ' SyncCurrentActive is set.
                            If MainForm.RunPIupdateActive = True Then
                                If MainForm.SyncCurrentActive = False Then
                                    If Str = "D" Then
                                        MainForm.AlmOnOff(0).BackColor = Color.Red
                                        MainForm.AlmOnOff(0).Text = "D"
                                    Else
                                        MainForm.AlmOnOff(0).BackColor = Color.GreenYellow
                                        MainForm.AlmOnOff(0).Text = "E"
                                    End If
                                End If
                            End If


                        Else
                            Console.WriteLine("Command is not FA") : Return CommandComplete ' Error
                        End If


                    Else
                        Console.WriteLine("Alarm Mode command is Empty") : Return CommandComplete ' Error
                    End If
                End If

            ' Reply format "FAB:<code>". Only the code text is stored, and the latch flags set by
            ' the sync branch are left as they are.
            Case "b" 'flow alarm latch code 
                If myCommandInfo.NumOfArg = 2 Then ' should be value, value
                    num = 1
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = 'FAB
                        If s = "FAB" Then
                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)

                            If Microsoft.VisualBasic.Len(Str) > 0 Then

                                ' The range check uses Val, so the text must start with a number
                                ' in [0, 4). Text such as "2.5" or "1x" passes and is stored
                                ' exactly as received.
                                If Val(Str) >= 0 And Val(Str) < 4 Then
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatchCode = Str
                                Else
                                    Console.WriteLine("FA,B command value is out of limit") : Return CommandComplete ' Error
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing") : Return CommandComplete ' Error
                            End If
                        Else
                            Console.WriteLine("Command is not: FA,B") : Return CommandComplete ' Error
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing") : Return CommandComplete ' Error
                    End If
                End If

            ' Reply format "FA:<state>", where the only accepted states are "L", "H" and "N".
            ' Anything else is rejected with a console message.
            Case "r" 'flow alarm status reading
                If myCommandInfo.NumOfArg = 1 Then
                    num = 1
                    i = InStr(Reply, Delimiter) 'i returns the position of ":" in Reply
                    If i > 0 Then
                        s = Microsoft.VisualBasic.Left(Reply, i - 1) 's = FA
                        If s = "FA" Then
                            Dim Str As String = Microsoft.VisualBasic.Mid(Reply, i + 1)

                            If Microsoft.VisualBasic.Len(Str) > 0 Then
                                If Str = "L" Or Str = "H" Or Str = "N" Then
                                    ' The reading goes into allPiDevices, a different collection
                                    ' from allGiDevices, which holds the mode checked below. Both
                                    ' are indexed by CurDevInd.
                                    allPiDevices(MainForm.CurDevInd).FlowAlarmReading = Str
                                    If panelClosed = False Then
                                        ' A stored mode of "D" hides the reading and shows a
                                        ' greyed "D". Otherwise the reading is shown, with yellow
                                        ' for "L" or "H" and the neutral colour for "N".
                                        If allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "D" Then
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                                        Else
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = Str
                                            If Str <> "N" Then
                                                FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.Yellow
                                            Else
                                                FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = Color.WhiteSmoke
                                            End If
                                        End If
                                    End If

                                Else
                                    Console.WriteLine("Wrong Reply Parameter for FA,R") : Return CommandComplete ' Error
                                End If

                            Else
                                Console.WriteLine("Reply Parameter for FA,R is missing") : Return CommandComplete ' Error
                            End If


                        Else
                            Console.WriteLine("Command is not FA,R") : Return CommandComplete ' Error
                        End If

                    Else
                        Console.WriteLine("No ':' delimiter found in the reply for FA,R command") : Return CommandComplete ' Error
                    End If
                End If

        End Select

        ' This is the normal exit for every branch. Only a complete sync reply reaches it with
        ' True, so a successful reply in the other branches still returns False.
        Return CommandComplete
    End Function

End Class
