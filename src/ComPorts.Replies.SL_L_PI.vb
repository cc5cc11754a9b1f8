' Parses text replies from a serial device for the SL, L and PI command families, storing the
' fields in the shared device arrays and, where a panel is open, showing them there.
' Process_SL_Message and Process_L_Message choose a reply format from myCommandInfo.Arguments(0),
' the selector of the command that produced the reply. Process_PI_Message always reads one fixed
' five-field layout. Each function cuts the reply apart with InStr, Left and Mid, counts each
' field it accepts in Cnt, and returns True only when Cnt equals ExpectCnt. All results are
' written at index MainForm.CurDevInd, so the caller must point that index at the device that
' answered before calling in.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.IO.Ports

Partial Public Class ComPorts 'Declare Partial Class


    ''' <summary>
    ''' Handles four SL selectors: s (two fields), m (a hex mask), r (one event-log record) and l
    ''' (loop mode). The s, m and l replies must start with the echo "SLS", "SLM" or "SLL" followed
    ''' by a colon. A missing piece logs a console message and returns False at once, and fields
    ''' stored before that point stay stored. A selector that matches no case leaves both counters
    ''' at 0, so the function returns True.
    ''' </summary>
    Friend Function Process_SL_Message(ByVal Reply As String) As Boolean
        Dim Cnt As Integer = 0
        Dim ExpectCnt As Integer
        Dim SubStr As String
        Dim Data As String
        Dim ValMask As Integer
        Dim AndMask As Integer
        Dim Result As Integer
        Dim a, b, c As Integer
        Dim NoErr As Boolean = False
        Dim Delimeter As String = ":"

        Dim SEL_PanelClosed As Boolean = False
        Dim SEM_PanelClosed As Boolean = False

        ' Panels are written only when their panelInstance already exists. The device record in
        ' allGiDevices is updated whether or not the panel is open.
        SEL_PanelClosed = (SEL_Panel.panelInstance Is Nothing)
        SEM_PanelClosed = (SEM_Panel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                ExpectCnt = 2
                ' InStr is 1-based and returns 0 when the text is not found. Left(b-1) takes the
                ' echo and Mid(b+1) takes what follows the colon. For "SLS:3,ABC", b is 4, SubStr
                ' is "SLS" and Data is "3,ABC".
                b = InStr(Reply, Delimeter)
                If b > 0 Then
                    SubStr = Left(Reply, b - 1)
                    If SubStr = "SLS" Then
                        Data = Mid(Reply, b + 1)
                        ' Past the colon the two fields are split on the first comma. Everything
                        ' after that comma, including any further commas, becomes the second
                        ' field. For "3,ABC", SEL_CI is "3" and SEL_RC is "ABC".
                        Delimeter = ","
                        b = InStr(Data, Delimeter)            'Find the next comma
                        If b > 0 Then
                            SubStr = Left(Data, b - 1)
                            allGiDevices(MainForm.CurDevInd).SEL_CI = SubStr
                            If SEL_PanelClosed = False Then
                                SEL_Panel.GetInstance.lblSEL_CI.Text = SubStr
                                ' Val reads the leading number and gives 0 for non-numeric text. A
                                ' positive value is shown one lower in the spinner ("3" shows 2),
                                ' while 0 or a negative value is shown as is.
                                c = CInt(Val(SubStr))
                                If c > 0 Then
                                    SEL_Panel.GetInstance.NumericUpDown1.Value = CInt(Val(SubStr)) - 1
                                Else
                                    SEL_Panel.GetInstance.NumericUpDown1.Value = CInt(Val(SubStr))
                                End If
                            End If
                            Cnt = Cnt + 1
                            SubStr = Mid(Data, b + 1) 'Can be a ASCII string or BLANK
                            ' An empty second field fails the whole reply, even though SEL_CI was
                            ' already stored and Cnt already counted it.
                            If Len(SubStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).SEL_RC = SubStr
                                If SEL_PanelClosed = False Then
                                    SEL_Panel.GetInstance.lblSEL_RC.Text = SubStr
                                End If
                                Cnt = Cnt + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return NoErr
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: SL,S")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If
            Case "m"
                ExpectCnt = 1
                If myCommandInfo.NumOfArg = 1 Then
                    ' With one argument the reply carries a single mask value after "SLM:".
                    b = InStr(Reply, Delimeter)  'Just expect one mask value
                    If b > 0 Then
                        SubStr = Left(Reply, b - 1)
                        If SubStr = "SLM" Then
                            Data = Mid(Reply, b + 1)
                            If Len(Data) > 0 Then
                                SubStr = "&H" + Data
                                ' The "&H" prefix makes CInt read Data as hexadecimal. Text that
                                ' is not hex makes the conversion throw instead of returning
                                ' False.
                                ValMask = CInt(SubStr)
                                If SEM_PanelClosed = False Then
                                    ' Bit i of the mask drives checkbox chkMask(i) for bits 0 to
                                    ' 15. For "00A5" (165), boxes 0, 2, 5 and 7 are checked and
                                    ' all the others are cleared.
                                    For i As Byte = 0 To 15
                                        AndMask = 1 << i
                                        Result = AndMask And ValMask
                                        If Result > 0 Then
                                            SEM_Panel.GetInstance.chkMask(i).Checked = True
                                        Else
                                            SEM_Panel.GetInstance.chkMask(i).Checked = False
                                        End If
                                    Next
                                End If
                                Cnt = Cnt + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return NoErr
                            End If
                        Else
                            Console.WriteLine("Command is not: SL,M")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return NoErr
                    End If
                Else    'No argument to use in query mask
                    ' With any other argument count, the reply is checked and counted the same
                    ' way, but the checkboxes are left unchanged.
                    b = InStr(Reply, Delimeter)
                    If b > 0 Then
                        SubStr = Left(Reply, b - 1)
                        If SubStr = "SLM" Then
                            Data = Mid(Reply, b + 1)
                            If Len(Data) > 0 Then
                                SubStr = "&H" + Data
                                ValMask = CInt(SubStr)
                                If SEM_PanelClosed = False Then
                                    For i As Byte = 0 To 15
                                        AndMask = 1 << i
                                        Result = AndMask And ValMask
                                    Next
                                End If
                                Cnt = Cnt + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return NoErr
                            End If
                        Else
                            Console.WriteLine("Command is not: SL,M")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return NoErr
                    End If
                End If
            Case "r"
                ' The r selector needs two arguments, the second being the record index a into
                ' EL_FromEE.allELRecords. With any other count nothing is parsed, and ExpectCnt
                ' and Cnt both stay 0, so the function returns True.
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectCnt = 3
                    a = CInt(Val(myCommandInfo.Arguments(1)))
                    ' The text "EMPTY" anywhere in the reply means the log has no record. The
                    ' date, time and code are cleared, but Cnt stays 0 against an ExpectCnt of 3,
                    ' so this reply returns False.
                    Delimeter = "EMPTY" 'Check if this string is contained in Reply.
                    b = InStr(Reply, Delimeter)
                    If b > 0 Then 'The event log is empty
                        allGiDevices(MainForm.CurDevInd).SEL_Date = ""
                        allGiDevices(MainForm.CurDevInd).SEL_Time = ""
                        allGiDevices(MainForm.CurDevInd).SEL_Code = ""
                        If SEL_PanelClosed = False Then
                            SEL_Panel.GetInstance.lblDate.Text = ""
                            SEL_Panel.GetInstance.lblTime.Text = ""
                            SEL_Panel.GetInstance.lblEventCode.Text = ""
                            SEL_Panel.GetInstance.lblEventDesc.Text = "EMPTY"
                        End If

                        If EL_FromEE.EL_Active Then
                        End If

                    Else 'The event log is NOT empty
                        ' The index is written into the record before any parsing, so a must be a
                        ' valid index into allELRecords even when a later field fails.
                        EL_FromEE.allELRecords(a).EventIndex = a.ToString
                        ' A non-empty record is split on spaces: the date comes before the first
                        ' space, the time before the next, and the rest holds the code. Because of
                        ' this, the time may itself contain colons.
                        Delimeter = " "
                        b = InStr(Reply, Delimeter)
                        If b > 0 Then
                            SubStr = Left(Reply, b - 1)
                            allGiDevices(MainForm.CurDevInd).SEL_Date = SubStr
                            EL_FromEE.allELRecords(a).EL_Date = SubStr
                            If SEL_PanelClosed = False Then
                                SEL_Panel.GetInstance.lblDate.Text = SubStr
                            End If

                            Cnt = Cnt + 1
                            Data = Mid(Reply, b + 1)
                            b = InStr(Data, Delimeter)
                            If b > 0 Then
                                SubStr = Left(Data, b - 1)
                                allGiDevices(MainForm.CurDevInd).SEL_Time = SubStr
                                EL_FromEE.allELRecords(a).EL_Time = SubStr
                                If SEL_PanelClosed = False Then
                                    SEL_Panel.GetInstance.lblTime.Text = SubStr
                                End If

                                Cnt = Cnt + 1
                                SubStr = Mid(Data, b + 1)
                                ' The event code is whatever follows the second colon in the rest
                                ' of the reply. For "A:B:7" it is "7". If the rest has fewer than
                                ' two colons, nothing more is stored and Cnt stays at 2, so the
                                ' function returns False.
                                If Len(SubStr) > 0 Then
                                    Delimeter = ":"
                                    b = InStr(SubStr, Delimeter)
                                    If b > 0 Then
                                        Data = Mid(SubStr, b + 1)
                                        b = InStr(Data, Delimeter)
                                        If b > 0 Then
                                            SubStr = Mid(Data, b + 1)
                                            ' An empty code after the second colon leaves Cnt at 2
                                            ' and returns False without a console message.
                                            If Len(SubStr) > 0 Then
                                                allGiDevices(MainForm.CurDevInd).SEL_Code = SubStr
                                                EL_FromEE.allELRecords(a).EventCode = SubStr
                                                ' The description is looked up by the numeric value
                                                ' of the code. Val turns a non-numeric code into
                                                ' index 0.
                                                EL_FromEE.allELRecords(a).EventDescription = EventCodeDesc(CInt(Val(SubStr)))
                                                If SEL_PanelClosed = False Then
                                                    SEL_Panel.GetInstance.lblEventCode.Text = SubStr
                                                    SEL_Panel.GetInstance.lblEventDesc.Text = EventCodeDesc(CInt(Val(SubStr)))
                                                End If


                                                If EL_FromEE.EL_Active Then
                                                    ' Joins the record's index, date, time, code and
                                                    ' description with tabs into one line ending in
                                                    ' CRLF, held in Data.
                                                    Data = EL_FromEE.allELRecords(a).EventIndex + vbTab + EL_FromEE.allELRecords(a).EL_Date + vbTab + EL_FromEE.allELRecords(a).EL_Time + vbTab + EL_FromEE.allELRecords(a).EventCode + vbTab + EL_FromEE.allELRecords(a).EventDescription + vbCrLf
                                                End If
                                                Cnt = Cnt + 1
                                            End If
                                        Else
                                            Console.WriteLine("Data Field #3 is missing")
                                            Return NoErr
                                        End If
                                    End If
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return NoErr
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return NoErr
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                            Return NoErr
                        End If
                    End If
                End If

            Case "l"
                ExpectCnt = 1
                b = InStr(Reply, Delimeter)
                If b > 0 Then
                    SubStr = Left(Reply, b - 1)
                    If SubStr = "SLL" Then
                        Data = Mid(Reply, b + 1)
                        If Len(Data) > 0 Then
                            ' Only "E" or "D" is accepted. The value is stored in SEL_LM before
                            ' the panel is touched, and the panel changes only when the command
                            ' carried one argument.
                            If Data = "E" Or Data = "D" Then
                                allGiDevices(MainForm.CurDevInd).SEL_LM = Data
                                If myCommandInfo.NumOfArg = 1 Then
                                    If SEL_PanelClosed = False Then
                                        ' Both radio buttons are set explicitly, with "E"
                                        ' selecting RadioButton1 and "D" selecting RadioButton2,
                                        ' so the panel never shows both or neither.
                                        If Data = "E" Then
                                            SEL_Panel.GetInstance.RadioButton1.Checked = True
                                            SEL_Panel.GetInstance.RadioButton2.Checked = False
                                        Else
                                            SEL_Panel.GetInstance.RadioButton1.Checked = False
                                            SEL_Panel.GetInstance.RadioButton2.Checked = True
                                        End If
                                    End If
                                End If
                                Cnt = Cnt + 1
                            Else
                                Console.WriteLine("Value of Loop Mode is out of range.")
                                Return NoErr
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: SL,L")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If
        End Select 'Case myCommandInfo.Arguments(0)
        ' Success needs exactly the number of fields the selected case expects. The early returns
        ' above have already reported False for every missing field they check.
        If Cnt = ExpectCnt Then NoErr = True
        Return NoErr
    End Function

    ''' <summary>
    ''' Handles the LCD selectors m, t, c, b and s. Each expects the echo "LM", "LT", "LC", "LB" or
    ''' "LS", a colon and one non-empty value, so ExpectCnt is 1 in every case. The panel is updated
    ''' only when it is open and the command carried one argument. An unmatched selector leaves both
    ''' counters at 0 and returns True.
    ''' </summary>
    Friend Function Process_L_Message(ByVal Reply As String) As Boolean
        Dim Cnt As Integer = 0
        Dim ExpectCnt As Integer
        Dim SubStr As String
        Dim Data As String
        Dim ValMask As Integer
        Dim AndMask As Integer
        Dim Result As Integer
        Dim i, a As Integer
        Dim NoErr As Boolean = False
        Dim Delimeter As String = ":"

        Dim LCD_PanelClosed As Boolean = False

        ' The panel state is read once, before the Select, and every case below uses that same
        ' result.
        LCD_PanelClosed = (LCD_Panel.panelInstance Is Nothing)

        Select Case myCommandInfo.Arguments(0)
            Case "m"
                ExpectCnt = 1
                a = InStr(Reply, Delimeter)
                If a > 0 Then
                    SubStr = Left(Reply, a - 1)
                    If SubStr = "LM" Then
                        Data = Mid(Reply, a + 1)
                        If Len(Data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If LCD_PanelClosed = False Then
                                    ' "S" selects the first combo entry, and any other non-empty
                                    ' value selects the second. The m and t cases update only the
                                    ' panel and store nothing in allGiDevices.
                                    If Data = "S" Then
                                        LCD_Panel.GetInstance.ComboBox1.SelectedIndex = 0
                                    Else
                                        LCD_Panel.GetInstance.ComboBox1.SelectedIndex = 1
                                    End If
                                End If
                            End If
                            Cnt = Cnt + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: L,M")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If
            Case "t"
                ExpectCnt = 1
                a = InStr(Reply, Delimeter)
                If a > 0 Then
                    SubStr = Left(Reply, a - 1)
                    If SubStr = "LT" Then
                        Data = Mid(Reply, a + 1)
                        If Len(Data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If LCD_PanelClosed = False Then
                                    ' Val gives 0 for non-numeric text. A NumericUpDown throws
                                    ' when Value is set outside its Minimum to Maximum range.
                                    LCD_Panel.GetInstance.NumericUpDown1.Value = CInt(Val(Data))
                                End If
                            End If
                            Cnt = Cnt + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: L,T")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If
            Case "c"
                ExpectCnt = 1
                a = InStr(Reply, Delimeter)
                If a > 0 Then
                    SubStr = Left(Reply, a - 1)
                    If SubStr = "LC" Then
                        Data = Mid(Reply, a + 1)
                        If Len(Data) > 0 Then
                            ' The raw text is kept in the device record, while the panel gets its
                            ' numeric value through Val.
                            allGiDevices(MainForm.CurDevInd).LCD_Contrast = Data
                            If myCommandInfo.NumOfArg = 1 Then
                                If LCD_PanelClosed = False Then
                                    LCD_Panel.GetInstance.NumLCDContrast.Value = CInt(Val(Data))
                                End If
                            End If
                            Cnt = Cnt + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: L,C")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If
            Case "b"
                ExpectCnt = 1
                a = InStr(Reply, Delimeter)
                If a > 0 Then
                    SubStr = Left(Reply, a - 1)
                    If SubStr = "LB" Then
                        Data = Mid(Reply, a + 1)
                        If Len(Data) > 0 Then
                            allGiDevices(MainForm.CurDevInd).LCD_BackLight = Data
                            If myCommandInfo.NumOfArg = 1 Then
                                If LCD_PanelClosed = False Then
                                    LCD_Panel.GetInstance.NumLCD_BL.Value = CInt(Val(Data))
                                End If
                            End If
                            Cnt = Cnt + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: L,B")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If
            Case "s"
                ExpectCnt = 1
                a = InStr(Reply, Delimeter)
                If a > 0 Then
                    SubStr = Left(Reply, a - 1)
                    If SubStr = "LS" Then
                        Data = Mid(Reply, a + 1)
                        If Len(Data) > 0 Then
                            ' The raw mask text is always stored, but the hex conversion runs only
                            ' when the panel is open and the command had one argument. So non-hex
                            ' text can throw only in that case.
                            allGiDevices(MainForm.CurDevInd).LCD_Mask = Data
                            If LCD_PanelClosed = False Then
                                SubStr = "&H" + Data
                                If myCommandInfo.NumOfArg = 1 Then
                                    ValMask = CInt(SubStr)
                                    ' Only the low four bits are shown. For "LS:5", chkMask(0) and
                                    ' chkMask(2) are checked, and chkMask(1) and chkMask(3) are
                                    ' cleared.
                                    For i = 0 To 3
                                        AndMask = 1 << i
                                        Result = AndMask And ValMask
                                        If Result > 0 Then
                                            LCD_Panel.GetInstance.chkMask(i).Checked = True
                                        Else
                                            LCD_Panel.GetInstance.chkMask(i).Checked = False
                                        End If
                                    Next
                                End If
                            End If
                            Cnt = Cnt + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Command is not: L,S")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return NoErr
                End If

        End Select ' Case myCommandInfo.Arguments(0)
        ' The same success rule as in Process_SL_Message applies: one counted field is required
        ' for each selector.
        If Cnt = ExpectCnt Then NoErr = True
        Return NoErr
    End Function

    ''' <summary>
    ''' Reads a reply of five comma-separated fields with no echo prefix and stores them in
    ''' allPiDevices at CurDevInd. The third field is counted but not stored. When a full reply
    ''' arrives while MainForm's all-PI run is active and synchronized, the function also refreshes
    ''' the table and moves the polling cursor to the next PI device.
    ''' </summary>
    Friend Function Process_PI_Message(ByVal Reply As String) As Boolean
        Dim Cnt As Integer = 0

        Dim SubStr As String
        Dim Sp As Integer
        Dim Delimeter As String = ","
        Dim RestOfReply As String = vbNullString
        Dim ExpectCnt As Integer
        Dim i, a As Integer
        Dim NoErr As Boolean = False
        Dim ECol As Color
        Dim CopyFilePanelClosed As Boolean = False

        ExpectCnt = 5   'Five data fields
        CopyFilePanelClosed = (CopyFilePanel.panelInstance Is Nothing)
        ' For "1.5,200,x,3,0001", VolFlow is "1.5", Total1Reading is "200", "x" is skipped,
        ' FlowAlarmReading is "3" and DiagnosticEventReg is "0001". That gives Cnt = 5.
        Sp = InStr(Reply, Delimeter)            'Find the first comma
        If Sp > 0 Then
            SubStr = Left(Reply, Sp - 1)
            allPiDevices(MainForm.CurDevInd).VolFlow = SubStr
            RestOfReply = Mid(Reply, Sp + 1)
            Cnt += 1
            'comma #2
            Sp = InStr(RestOfReply, Delimeter) 'Find the second comma
            If Sp > 0 Then
                SubStr = Left(RestOfReply, Sp - 1)
                allPiDevices(MainForm.CurDevInd).Total1Reading = SubStr
                RestOfReply = Mid(RestOfReply, Sp + 1)
                Cnt += 1
                'Comma #3
                Sp = InStr(RestOfReply, Delimeter) 'Find the third comma
                If Sp > 0 Then
                    SubStr = Left(RestOfReply, Sp - 1)
                    RestOfReply = Mid(RestOfReply, Sp + 1)
                    Cnt += 1
                    'Comma #4
                    Sp = InStr(RestOfReply, Delimeter) 'Find the fourth comma
                    If Sp > 0 Then
                        SubStr = Left(RestOfReply, Sp - 1)
                        allPiDevices(MainForm.CurDevInd).FlowAlarmReading = SubStr
                        RestOfReply = Mid(RestOfReply, Sp + 1)
                        Cnt += 1
                        ' The fifth field is everything after the fourth comma, so it may contain
                        ' further commas. An empty fifth field fails the reply after the first
                        ' four fields have already been stored.
                        If Len(RestOfReply) > 0 Then
                            allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = RestOfReply
                            Cnt += 1
                            ' Both MainForm flags must be set. Otherwise the reply is only stored
                            ' and polling does not advance here.
                            If MainForm.RunAllPIupdateActive Then
                                If MainForm.AllDevSynchronized Then
                                    ' The table is rebuilt with layout suspended, so the panel
                                    ' lays out once after GetAllPITable returns instead of while
                                    ' rows change.
                                    MainForm.TableLayoutPanel1.SuspendLayout()
                                    MainForm.PITable = MainForm.GetAllPITable()
                                    MainForm.TableLayoutPanel1.ResumeLayout()
                                    ' Every row number is first reset to TagName(0)'s back colour
                                    ' with black text. Then the row at AllDev is highlighted blue
                                    ' on white, so only one row stands out.
                                    ECol = MainForm.TagName(0).BackColor
                                    For i = 0 To (MainForm.TableLayoutPanel1.RowCount - 1)
                                        MainForm.DeviceNum(i).BackColor = ECol
                                        MainForm.DeviceNum(i).ForeColor = Color.Black
                                    Next
                                    MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue
                                    MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White
                                    ' The log-control button is kept 14 pixels below the table's
                                    ' current bottom edge, which can change after the rebuild.
                                    a = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14
                                    MainForm.btnPILogControl.Location = New System.Drawing.Point(14, a)
                                    ' A complete reply clears the device's error counter.
                                    If (allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0) Then
                                        allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                    End If
                                    ' AllDev moves round-robin through the PI devices. With
                                    ' TotalPIDev = 3 it goes 0, 1, 2 and then back to 0, and
                                    ' AllPIallRead is set on that wrap.
                                    If MainForm.AllDev < (MainForm.TotalPIDev - 1) Then
                                        MainForm.AllDev += 1
                                    Else
                                        MainForm.AllDev = 0
                                        MainForm.AllPIallRead = True
                                    End If
                                    ' CurDevInd changes only after this reply's fields were
                                    ' stored, so the next reply is written to the next device. The
                                    ' address comes from allGiDevices at the same new index.
                                    MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                    MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS485Address
                                    ' The timer is started to schedule the read of the device just
                                    ' selected.
                                    MainForm.tmrAllPIRead.Start()
                                End If
                            End If
                        Else
                            Console.WriteLine("Argument#5 is missing")
                            Return NoErr
                        End If
                    Else
                        Console.WriteLine("Argument#4 is missing")
                        Return NoErr
                    End If
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return NoErr
                End If
            Else
                Console.WriteLine("Argument#2 is missing")
                Return NoErr
            End If
        Else
            Console.WriteLine("Delimiter ',' is missing")
            Return NoErr
        End If
        ' Only a reply with all five fields reaches this point. Any earlier gap has already
        ' returned False.
        If Cnt = ExpectCnt Then NoErr = True
        Return NoErr
    End Function

End Class
