' Parses text replies to OG, NG, C, DE, DM and DL commands. Each reply has the form header, colon,
' data, where the data may hold two comma-separated values. Each function reads myCommandInfo to
' learn which sub-command and how many arguments produced the reply, so that state must already
' describe the command being answered. Each function checks the header, then stores values for the
' device at MainForm.CurDevInd in allGiDevices or allPiDevices, or shows them on the matching
' panel when that panel exists, or both. A malformed reply writes a console message and returns
' False at once; otherwise the result is True when the count of parsed fields equals the count the
' sub-command requires.
Imports MelsaNia.ComPorts

Partial Public Class ComPorts

    ''' <summary>
    ''' Handles a reply to an OG command whose sub-command letter is myCommandInfo.Arguments(0). The
    ''' expected header is "OG" plus that letter in upper case, so letter m expects "OGM". Only the
    ''' m reply is stored in the device model; the g, r, c, z and w values are only shown on
    ''' OtherGasPanel.
    ''' </summary>
    Friend Function Process_OG_Message(ByVal Reply As String) As Boolean
        ' Holds the header first, then is reused for each data field in turn.
        Dim vDataField As String
        Dim pos As Integer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' PURPOSE: Process Other Gas message
        ' RESULT : normal return

        ' Variable declaration
        Dim vFieldCount As Integer
        ' Stays 0 when no case matches Arguments(0), so an unknown letter leaves count and
        ' requirement both at 0 and the function returns True.
        Dim vRequiredFields As Integer
        ' Also serves as the False result of every early return below.
        Dim vMsgStatus As Boolean = False

        ' Separates the header from the data; case c later reassigns it to a comma to split its
        ' two fields, so the header must be cut off first.
        Dim vDelim As String = ":"
        Dim gui_update As Boolean

        ' initial value
        gui_update = False

        ' Controls are written only when the panel already has an instance; otherwise the reply is
        ' still validated and counted without touching any control.
        If (OtherGasPanel.panelInstance Is Nothing) Then
            gui_update = False
        Else
            gui_update = True
        End If

        ' checking reply
        Select Case myCommandInfo.Arguments(0)

            Case "m"
                ' OG,M
                ' get rid of Header
                vRequiredFields = 1
                ' For example, with the reply "OGM:1", InStr returns 4, Left takes 3 characters to
                ' get "OGM", and Mid from position 5 gives "1".
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)  ' get header
                    ' The header must match exactly; a reply answering another command fails here
                    ' and returns False.
                    If vDataField = "OGM" Then
                        ' get rid of header
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        ' A reply such as "OGM:" passes the header check but has no data, so it is
                        ' rejected.
                        If Len(vDataField) > 0 Then
                            ' The mode is stored whatever the argument count, unlike the panel
                            ' update below, so the device model is current even when the controls
                            ' are not refreshed.
                            allGiDevices(MainForm.CurDevInd).OG_DensityMode = vDataField

                            ' Controls are refreshed only when the command had exactly one
                            ' argument.
                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    ' Val gives 0 for "0" and for text that does not start with a
                                    ' number, so "x" selects RadioButton1, while any nonzero value
                                    ' such as "2" selects RadioButton2.
                                    If Val(vDataField) = 0 Then
                                        OtherGasPanel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        OtherGasPanel.GetInstance().RadioButton2.Checked = True
                                    End If
                                End If
                            End If

                            vFieldCount = vFieldCount + 1

                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,M")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

            ' Single value, shown only in TextBox1 and not stored in the device array.
            Case "g"

                ' OG,G
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "OGG" Then
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    OtherGasPanel.GetInstance().TextBox1.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,G")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If


            ' Single value, shown only in TextBox2.
            Case "r"

                ' OG,R
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "OGR" Then
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    OtherGasPanel.GetInstance().TextBox2.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,R")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If


            ' Two comma-separated values. For example, "OGC:12,34" gives vStart "12,34", the comma
            ' is at 3, so field 1 is "12" and field 2, taken from position 4, is "34".
            Case "c"


                Dim vStart As String

                ' OG,C
                vRequiredFields = 2
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "OGC" Then
                        vStart = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        ' Changing the delimiter here affects only the rest of this call, because
                        ' vDelim is local and starts as ":" on each call.
                        vDelim = ","

                        pos = InStr(vStart, vDelim)

                        ' Without a comma the reply is rejected as missing field 1, even if data
                        ' follows the colon.
                        If pos > 0 Then

                            ' Field 1 is not length-checked: "OGC:,34" shows an empty TextBox3 and
                            ' still counts the field.
                            vDataField = Microsoft.VisualBasic.Left(vStart, pos - 1)


                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    OtherGasPanel.GetInstance().TextBox3.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1

                            ' Everything after the first comma becomes field 2, so "1,2,3" gives
                            ' field 2 as "2,3".
                            vDataField = Microsoft.VisualBasic.Mid(vStart, pos + 1)


                            If Len(vDataField) > 0 Then

                                If (myCommandInfo.NumOfArg = 1) Then
                                    If gui_update = True Then
                                        OtherGasPanel.GetInstance().TextBox4.Text = vDataField
                                    End If
                                End If

                                vFieldCount = vFieldCount + 1

                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return vMsgStatus
                            End If

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If

                    Else
                        Console.WriteLine("Command is not: OG,C")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

            ' Single value, shown only in TextBox5.
            Case "z"

                ' OG,Z
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "OGZ" Then
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    OtherGasPanel.GetInstance().TextBox5.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,Z")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

            ' Single value, shown only in TextBox6.
            Case "w"

                ' OG,W
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "OGW" Then
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    OtherGasPanel.GetInstance().TextBox6.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,W")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

        End Select

        ' Reaching this point means no early return fired; a matched case succeeds only if it
        ' counted as many fields as it required.
        If vFieldCount = vRequiredFields Then
            vMsgStatus = True
        End If
        Return vMsgStatus

    End Function


    ''' <summary>
    ''' Parses NG replies the same way as Process_OG_Message, with header "NG" plus the upper-case
    ''' sub-command letter, and updates NG_Panel. No case writes to the device arrays, so every
    ''' accepted value only reaches the panel, and only when it exists and the command had one
    ''' argument.
    ''' </summary>
    Friend Function Process_NG_Message(ByVal Reply As String) As Boolean
        Dim vDataField As String
        Dim pos As Integer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' PURPOSE: Process Natural Gas message
        ' RESULT : normal return

        ' Variable declaration
        Dim vFieldCount As Integer
        ' Left at 0 for an unrecognized Arguments(0), which makes the final comparison succeed
        ' with nothing parsed.
        Dim vRequiredFields As Integer
        Dim vMsgStatus As Boolean = False

        ' Becomes "," inside the f and r cases to split their two fields after the header is
        ' removed.
        Dim vDelim As String = ":"
        Dim gui_update As Boolean

        ' initial value
        gui_update = False

        ' Decides once per call whether NG_Panel controls may be written.
        If (NG_Panel.panelInstance Is Nothing) Then
            gui_update = False
        Else
            gui_update = True
        End If

        ' checking reply
        Select Case myCommandInfo.Arguments(0)
            ' A value that Val reads as 0 selects RadioButton1; anything else selects
            ' RadioButton2. For example, "NGM:1" selects RadioButton2.
            Case "m"
                ' NG,M
                ' get rid of Header
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)  ' get header
                    If vDataField = "NGM" Then
                        ' get rid of header
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    If Val(vDataField) = 0 Then
                                        NG_Panel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        NG_Panel.GetInstance().RadioButton2.Checked = True
                                    End If
                                End If
                            End If

                            vFieldCount = vFieldCount + 1

                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: NG,M")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

            ' Single value, shown in TextBox1.
            Case "d"
                ' NG,D
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "NGD" Then
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    NG_Panel.GetInstance().TextBox1.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: NG,D")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

            ' Single value, shown in TextBox2.
            Case "g"
                ' NG,G
                vRequiredFields = 1
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "NGG" Then
                        vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        If Len(vDataField) > 0 Then

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    NG_Panel.GetInstance().TextBox2.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: NG,G")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If

        ' Pair "NGF:a,b" shown in TextBox3 and TextBox4. vStart is declared again in case r, which
        ' is allowed because each Case block has its own scope.
        Case "f"
                ' NG,F 
                Dim vStart As String
                vRequiredFields = 2
                pos = InStr(Reply, vDelim)
                If pos > 0 Then
                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                    If vDataField = "NGF" Then
                        vStart = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        vDelim = ","
                        ' The comma is searched in the text after the header, so a comma inside
                        ' the header part cannot be found.
                        pos = InStr(vStart, vDelim)
                        If pos > 0 Then
                            ' Field 1 may be empty, as in "NGF:,7"; only field 2 must be
                            ' non-empty.
                            vDataField = Microsoft.VisualBasic.Left(vStart, pos - 1)

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    NG_Panel.GetInstance().TextBox3.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                            ' All text after the first comma forms field 2, including any further
                            ' commas.
                            vDataField = Microsoft.VisualBasic.Mid(vStart, pos + 1)
                            If Len(vDataField) > 0 Then

                                If (myCommandInfo.NumOfArg = 1) Then
                                    If gui_update = True Then
                                        NG_Panel.GetInstance().TextBox4.Text = vDataField
                                    End If
                                End If

                                vFieldCount = vFieldCount + 1


                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return vMsgStatus
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: NG,F")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If
            ' Pair "NGR:a,b" shown in TextBox5 and TextBox6, split and validated exactly as in
            ' case f.
            Case "r"
                ' NG,R 
                Dim vStart As String
                vRequiredFields = 2
                pos = InStr(Reply, vDelim)

                If pos > 0 Then

                    vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)

                    If vDataField = "NGR" Then
                        vStart = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                        vDelim = ","
                        pos = InStr(vStart, vDelim)

                        If pos > 0 Then

                            vDataField = Microsoft.VisualBasic.Left(vStart, pos - 1)

                            If (myCommandInfo.NumOfArg = 1) Then
                                If gui_update = True Then
                                    NG_Panel.GetInstance().TextBox5.Text = vDataField
                                End If
                            End If

                            vFieldCount = vFieldCount + 1
                            vDataField = Microsoft.VisualBasic.Mid(vStart, pos + 1)

                            If Len(vDataField) > 0 Then
                                If (myCommandInfo.NumOfArg = 1) Then
                                    If gui_update = True Then
                                        NG_Panel.GetInstance().TextBox6.Text = vDataField
                                    End If
                                End If

                                vFieldCount = vFieldCount + 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return vMsgStatus
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Command is not: NG,R")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return vMsgStatus
                End If
        End Select

        ' With 2 required in f and r, both fields must have been counted; the single-value cases
        ' need 1.
        If vFieldCount = vRequiredFields Then
            vMsgStatus = True
        End If
        Return vMsgStatus

    End Function


    ''' <summary>
    ''' Handles C,R and C,Z replies, accepting the argument letter in either case. Unlike the other
    ''' functions in this class, it checks the argument count first and rejects any count other than
    ''' 1. The result goes to CalTimerReading of the current allPiDevices entry and to lblMaintTimer
    ''' on FUC_Panel when it exists.
    ''' </summary>
    Friend Function Process_C_Message(ByVal Reply As String) As Boolean
        Dim vDataField As String
        Dim pos As Integer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' PURPOSE: Process Calibration message
        ' RESULT : normal return

        ' Variable declaration
        Dim vFieldCount As Integer
        ' Stays False for a letter other than r or z, because Case Else leaves vFieldCount at 0.
        Dim vMsgStatus As Boolean = False

        Dim vDelim As String = ":"

        Dim gui_update As Boolean

        ' initial value
        gui_update = False

        ' Decides whether lblMaintTimer may be written.
        If (FUC_Panel.panelInstance Is Nothing) Then
            gui_update = False
        Else
            gui_update = True
        End If

        ' checking reply
        Select Case myCommandInfo.Arguments(0)
            Case "r", "R"
                ' C,R
                If myCommandInfo.NumOfArg = 1 Then
                    ' The count is set before the reply is parsed; every later failure returns
                    ' early, so reaching the end with 1 means success.
                    vFieldCount = 1
                    ' An empty reply is rejected before the colon search.
                    If Len(Reply) > 0 Then
                        pos = InStr(Reply, vDelim)
                        If pos > 0 Then
                            vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                            ' For example, "CR:12.5" stores and shows "12.5". The data is not
                            ' length-checked, so "CR:" stores an empty string and still succeeds.
                            If vDataField = "CR" Then
                                vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)
                                allPiDevices(MainForm.CurDevInd).CalTimerReading = vDataField
                                If gui_update = True Then
                                    FUC_Panel.GetInstance().lblMaintTimer.Text = vDataField
                                End If
                            Else
                                Console.WriteLine("Response is not 'CR' on C,R command")
                                Return vMsgStatus
                            End If
                        Else
                            Console.WriteLine("C,R: Delimiter ':' is missing")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("Response missing on C,R command")
                        Return vMsgStatus
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for C,R command")
                    Return vMsgStatus
                End If
            Case "z", "Z"
                ' C,Z
                If myCommandInfo.NumOfArg = 1 Then
                    vFieldCount = 1
                    ' The C,Z reply has no colon or data: the whole reply must equal "CZ", and the
                    ' reading is then set to "0.0" locally rather than parsed from the reply.
                    If Reply = "CZ" Then
                        allPiDevices(MainForm.CurDevInd).CalTimerReading = "0.0"
                        If gui_update = True Then
                            FUC_Panel.GetInstance().lblMaintTimer.Text = "0.0"
                        End If
                    Else
                        Console.WriteLine("Not a C,Z command")
                        Return vMsgStatus
                    End If

                Else
                    Console.WriteLine("Wrong Number of Arguments for C,Z command")
                    Return vMsgStatus
                End If
            ' Unrecognized letters fall through with vFieldCount 0, which gives False.
            Case Else
        End Select

        ' Compared with the constant 1 because every accepted path in this function yields one
        ' field.
        If vFieldCount = 1 Then
            vMsgStatus = True
        End If
        Return vMsgStatus
    End Function


    ''' <summary>
    ''' Parses a reply "DE:&lt;hex&gt;" in two modes. With no arguments, the raw hex text goes to
    ''' both allPiDevices and allGiDevices. With argument r, it goes only to allGiDevices. In both
    ''' modes the low 16 bits are shown as X or O labels on AER_Panel when it exists. Any other
    ''' argument letter matches nothing and returns False.
    ''' </summary>
    Friend Function Process_DE_Message(ByVal Reply As String) As Boolean
        Dim vDataField As String
        Dim pos As Integer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' PURPOSE: Process DE message
        ' RESULT : normal return

        ' Variable declaration
        Dim temp As Integer
        Dim mask As Integer
        Dim data As Integer

        Dim vFieldCount As Integer
        Dim vMsgStatus As Boolean = False
        ' Every accepted DE reply carries one field, so 1 is fixed here rather than set per case.
        Dim vRequiredFields As Integer = 1

        Dim vDelim As String = ":"
        Dim gui_update As Boolean

        ' initial value
        gui_update = False

        If (AER_Panel.panelInstance Is Nothing) Then
            gui_update = False
        Else
            gui_update = True
        End If

        ' Checking the reply

        Dim i As Byte

        ' The no-argument form expects header "DE" with no sub-command letter.
        If myCommandInfo.NumOfArg = 0 Then

            pos = InStr(Reply, vDelim)
            If pos > 0 Then

                vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                If vDataField = "DE" Then

                    vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)

                    If Len(vDataField) > 0 Then
                        ' The raw hex text is stored before conversion, so the device entries keep
                        ' the string exactly as received.
                        allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = vDataField
                        allGiDevices(MainForm.CurDevInd).DiagnosticEvent = vDataField
                        ' The "&H" prefix makes CInt read the text as hexadecimal: "0005" becomes
                        ' 5. Text that is not valid hex makes CInt throw, and nothing here catches
                        ' it.
                        vDataField = "&H" & vDataField
                        data = CInt(vDataField)

                        If gui_update = True Then
                            ' Bits 0 to 15 map to Ulabels(0) to Ulabels(15); bits above 15 are
                            ' ignored. For example, data 5 sets bits 0 and 2, so labels 0 and 2
                            ' show a red X and the other fourteen show a green O.
                            For i = 0 To 15
                                mask = 1 << i
                                temp = mask And data
                                ' The mask has only bit i set, so temp is either 0 or the mask.
                                ' For i up to 15 the mask is positive, so this is a plain bit
                                ' test.
                                If temp > 0 Then
                                    AER_Panel.GetInstance().Ulabels(i).Text = "X"
                                    AER_Panel.GetInstance().Ulabels(i).ForeColor = Drawing.Color.Red
                                Else
                                    AER_Panel.GetInstance().Ulabels(i).Text = "O"
                                    AER_Panel.GetInstance().Ulabels(i).ForeColor = Drawing.Color.Green
                                End If
                            Next
                        End If

                        vFieldCount = vFieldCount + 1
                    Else
                        Console.WriteLine("DE: Data Field #1 is missing")
                        Return vMsgStatus
                    End If

                Else
                    Console.WriteLine("Command is not: DE")
                    Return vMsgStatus
                End If
            Else
                Console.WriteLine("DE: Delimiter ':' is missing")
                Return vMsgStatus
            End If

        Else
            ' The reply header is still "DE" without the letter, unlike the OG and NG headers.
            Select Case myCommandInfo.Arguments(0)

                Case "r"
                    pos = InStr(Reply, vDelim)
                    If pos > 0 Then

                        vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
                        If vDataField = "DE" Then

                            vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)

                            If Len(vDataField) > 0 Then
                                ' Only allGiDevices is updated in this mode; the allPiDevices
                                ' register keeps its previous value.
                                allGiDevices(MainForm.CurDevInd).DiagnosticEvent = vDataField
                                vDataField = "&H" & vDataField
                                data = CInt(vDataField)

                                If gui_update = True Then
                                    ' Same bit-to-label mapping as the no-argument branch.
                                    For i = 0 To 15
                                        mask = 1 << i
                                        temp = mask And data
                                        If temp > 0 Then
                                            AER_Panel.GetInstance().Ulabels(i).Text = "X"
                                            AER_Panel.GetInstance().Ulabels(i).ForeColor = Drawing.Color.Red
                                        Else
                                            AER_Panel.GetInstance().Ulabels(i).Text = "O"
                                            AER_Panel.GetInstance().Ulabels(i).ForeColor = Drawing.Color.Green
                                        End If
                                    Next
                                End If

                                vFieldCount = vFieldCount + 1
                            Else
                                Console.WriteLine("DE: Data Field #1 is missing")
                                Return vMsgStatus
                            End If
                        Else
                            Console.WriteLine("DE: Command is not: DE")
                            Return vMsgStatus
                        End If
                    Else
                        Console.WriteLine("DE: Delimiter ':' is missing")
                        Return vMsgStatus
                    End If


            End Select

        End If

        ' Success needs exactly one counted field; an argument letter other than r leaves the
        ' count at 0.
        If vFieldCount = vRequiredFields Then
            vMsgStatus = True
        End If
        Return vMsgStatus

    End Function

    ''' <summary>
    ''' Parses a reply "DM:&lt;hex&gt;" whose low 16 bits set AER_Panel.chkMask(0) to chkMask(15).
    ''' The reply is validated and counted whatever the argument count, but the checkboxes change
    ''' only when the command had no arguments and the panel exists. Nothing is stored in the device
    ''' arrays.
    ''' </summary>
    Friend Function Process_DM_Message(ByVal Reply As String) As Boolean
        Dim vDataField As String
        Dim pos As Integer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' PURPOSE: Process DM message
        ' RESULT : normal return

        ' Variable declaration
        Dim temp As Integer
        Dim mask As Integer
        Dim data As Integer

        Dim vFieldCount As Integer
        Dim vMsgStatus As Boolean = False
        Dim vRequiredFields As Integer = 1
        ' Only the colon is used; DM carries a single field.
        Dim vDelim As String = ":"

        Dim gui_update As Boolean

        ' initial value
        gui_update = False

        ' The same AER_Panel check as Process_DE_Message, since both write to that panel.
        If (AER_Panel.panelInstance Is Nothing) Then
            gui_update = False
        Else
            gui_update = True
        End If

        ' Checking the reply
        ' DE bits

        pos = InStr(Reply, vDelim)
        If pos > 0 Then
            Dim i As Byte
            vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
            If vDataField = "DM" Then

                vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)

                If Len(vDataField) > 0 Then

                    vDataField = "&H" & vDataField
                    ' The hex conversion runs before the argument-count test, so invalid hex
                    ' throws even when no checkbox would be updated.
                    data = CInt(vDataField)

                    If myCommandInfo.NumOfArg = 0 Then
                        If gui_update = True Then
                            ' Each checkbox takes the state of its bit. For example, "8001" is
                            ' 32769, which sets bits 0 and 15, so chkMask(0) and chkMask(15) are
                            ' checked and the rest are cleared.
                            For i = 0 To 15
                                mask = 1 << i
                                temp = mask And data
                                If temp > 0 Then
                                    AER_Panel.GetInstance().chkMask(i).Checked = True
                                Else
                                    AER_Panel.GetInstance().chkMask(i).Checked = False
                                End If

                            Next
                        End If
                    End If
                    ' Counted whether or not the GUI was updated, so a reply to a command with
                    ' arguments still returns True.
                    vFieldCount = vFieldCount + 1
                Else
                    Console.WriteLine("DM: Data Field #1 is missing")
                    Return vMsgStatus
                End If

            Else
                Console.WriteLine("Command is not: DM")
                Return vMsgStatus
            End If
        Else
            Console.WriteLine("DM: Delimiter ':' is missing")
            Return vMsgStatus
        End If

        ' One field is required; any malformed reply has already returned False.
        If vFieldCount = vRequiredFields Then
            vMsgStatus = True
        End If
        Return vMsgStatus

    End Function

    ''' <summary>
    ''' Parses a reply "DL:&lt;hex&gt;" like Process_DM_Message, but shows bits 0 to 13 on
    ''' SEM_Panel.chkMask. Checkboxes change only when the command had no arguments and the panel
    ''' exists. The reply is counted and accepted in either case, and nothing is stored in the
    ''' device arrays.
    ''' </summary>
    Friend Function Process_DL_Message(ByVal Reply As String) As Boolean
        Dim vDataField As String
        Dim pos As Integer
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' PURPOSE: Process DL message
        ' RESULT : normal return

        ' Variable declaration
        Dim temp As Integer
        Dim mask As Integer
        Dim data As Integer

        Dim vFieldCount As Integer
        Dim vMsgStatus As Boolean = False
        Dim vRequiredFields As Integer = 1
        Dim vDelim As String = ":"

        Dim gui_update As Boolean

        ' initial value
        gui_update = False

        ' Decides whether SEM_Panel checkboxes may be written.
        If (SEM_Panel.panelInstance Is Nothing) Then
            gui_update = False
        Else
            gui_update = True
        End If


        ' Checking the reply

        pos = InStr(Reply, vDelim)
        If pos > 0 Then

            vDataField = Microsoft.VisualBasic.Left(Reply, pos - 1)
            If vDataField = "DL" Then

                vDataField = Microsoft.VisualBasic.Mid(Reply, pos + 1)

                If Len(vDataField) > 0 Then
                    Dim i As Byte
                    ' The "&H" prefix makes CInt read the field as hexadecimal, so text that is
                    ' not valid hex makes CInt throw here.
                    vDataField = "&H" & vDataField

                    data = CInt(vDataField)

                    If myCommandInfo.NumOfArg = 0 Then
                        If gui_update = True Then
                            ' Only 14 bits are mapped, so bits 14 and up are ignored. For example,
                            ' "4003" sets bits 0, 1 and 14, which checks chkMask(0) and chkMask(1)
                            ' and clears the rest.
                            For i = 0 To 13
                                mask = 1 << i
                                temp = mask And data
                                If temp > 0 Then
                                    SEM_Panel.GetInstance().chkMask(i).Checked = True
                                Else
                                    SEM_Panel.GetInstance().chkMask(i).Checked = False
                                End If

                            Next
                        End If
                    End If
                    ' Counted even when the checkboxes were not touched.
                    vFieldCount = vFieldCount + 1
                Else
                    Console.WriteLine("Data Field #1 is missing")
                    Return vMsgStatus
                End If

            Else
                Console.WriteLine("Command is not: DL")
                Return vMsgStatus
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return vMsgStatus
        End If


        ' One field is required, so a well-formed reply with non-empty data returns True.
        If vFieldCount = vRequiredFields Then
            vMsgStatus = True
        End If
        Return vMsgStatus

    End Function

End Class
