' Parses device replies for the FT, CS and GD command families, copies their values into the
' current device's entry in allGiDevices, and mirrors them into whichever UI panels are open. Each
' function reads the expected sub-command from myCommandInfo. It checks that the reply's header
' before the ':' matches, splits the remainder on ',' and counts the fields it accepts. It returns
' True when that count equals the number of fields the case expects. A malformed or out-of-range
' field logs a console line and returns False at once, and fields stored before that point stay
' stored. myCommandInfo and MainForm.CurDevInd must already describe the reply being processed,
' since they are read here but never changed.
Imports System.IO.Ports
Imports System.Reflection


Partial Public Class ComPorts
    'Fields

#Region "FT Functions"

    ''' <summary>
    ''' Handles replies to the FT sub-commands a, s, t, n, m and d, chosen by
    ''' myCommandInfo.Arguments(0). Example for a: Reply "FTA:A,2048" gives header "FTA", mode "A"
    ''' and target level "2048". argCount then reaches 2, which equals totalArgs 2, so the result is
    ''' True. If Arguments(0) matches no Case, totalArgs and argCount both stay 0 and the final
    ''' check returns True.
    ''' </summary>
    Friend Function Process_FT_Message(ByVal Reply As String) As Boolean
        'This function processes and extracts FFT settings informations
        Dim answer As Boolean = False
        Dim txtData As String
        Dim str As String
        Dim ind As Integer
        Dim totalArgs As Integer
        Dim argCount As Integer
        Dim delimiter As String = ":"

        Dim FFT_DSP_PanelClosed As Boolean = False
        ' The panel state is sampled once at entry. When panelInstance is Nothing, every panel
        ' update below is skipped while the device array is still written. Every GetInstance call
        ' in this function sits behind this flag.
        FFT_DSP_PanelClosed = (FFT_DSP_Panel.panelInstance Is Nothing)

        ' Each Case sets totalArgs to the number of data fields it must accept; argCount counts
        ' the fields actually accepted, and the two are compared at the end.
        Select Case myCommandInfo.Arguments(0)
            Case "a"
                totalArgs = 2
                ' InStr is 1-based and returns 0 when ':' is absent, so ind > 0 means a header
                ' exists. Left(Reply, ind - 1) is the header and Mid(Reply, ind + 1) is the text
                ' after the colon.
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "FTA" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        delimiter = ","
                        ' The delimiter switches to ',' to split the data part. For "A,2048",
                        ' InStr gives 2, so the first field is "A" and the rest is "2048".
                        ind = InStr(str, delimiter)
                        If ind > 0 Then
                            'Save the first Data Field
                            txtData = Microsoft.VisualBasic.Left(str, ind - 1)
                            ' The attenuation mode is stored without validation. In the panel only
                            ' "A" selects Automatic; any other text selects Manual.
                            allGiDevices(MainForm.CurDevInd).FFT_AttMode = txtData
                            'If number of arguments is one then simulate user's actions and update values in FFT DSP Panel 
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not FFT_DSP_PanelClosed Then
                                    If txtData = "A" Then
                                        FFT_DSP_Panel.GetInstance.ComboBox2.SelectedItem = "Automatic"
                                    Else
                                        FFT_DSP_Panel.GetInstance.ComboBox2.SelectedItem = "Manual"
                                    End If
                                End If
                            End If
                            'Update the rest of the Data Fields
                            txtData = Microsoft.VisualBasic.Mid(str, ind + 1)
                            ' argCount is incremented whether or not the panel is open, so the
                            ' returned result does not depend on the UI.
                            argCount += 1
                            ' The target level is everything after the first comma, including any
                            ' further commas. It is stored before the 0 to 4095 range check, and
                            ' that check runs only when NumOfArg is 1 and the panel is open. A
                            ' value outside the range therefore stays in allGiDevices while False
                            ' is returned.
                            If Len(txtData) > 0 Then
                                'Update FFT Target Level
                                allGiDevices(MainForm.CurDevInd).FFT_TargetLevel = txtData
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not FFT_DSP_PanelClosed Then
                                        ' Val reads only the leading number, so "2048abc" gives
                                        ' 2048, and text with no leading number gives 0, which
                                        ' lies inside this range.
                                        If Val(txtData) <= 4095 And Val(txtData) >= 0 Then
                                            FFT_DSP_Panel.GetInstance.numFFT_TL.Value = Val(txtData)
                                        Else
                                            Console.WriteLine("Value of FFT Target Level out of range.")
                                            ' Returning here skips the final comparison, so the
                                            ' result is False even though the first field was
                                            ' already counted.
                                            Return answer
                                        End If
                                    End If
                                End If

                                argCount += 1
                            Else
                                Console.WriteLine("Argument#2 is missing")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,A")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "s"
                totalArgs = 2
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "FTS" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        ' With NumOfArg 1 the reply carries two fields, a sample-rate index and a
                        ' display text, for example "FTS:3,text". Otherwise the whole remainder is
                        ' read as a single index.
                        If myCommandInfo.NumOfArg = 1 Then 'It is expected to have double Data Fields
                            'Save received info into gloab arrays of devices
                            delimiter = ","
                            ind = InStr(str, delimiter)
                            If ind > 0 Then
                                'Save the first Data Field
                                txtData = Microsoft.VisualBasic.Left(str, ind - 1)
                                ' The index must lie in 0 to 5. The same value becomes
                                ' ComboBox1.SelectedIndex when the panel is open, so "3" selects
                                ' the fourth entry.
                                If Val(txtData) >= 0 And Val(txtData) <= 5 Then
                                    allGiDevices(MainForm.CurDevInd).FFT_SampleRate = txtData
                                    If myCommandInfo.NumOfArg = 1 Then
                                        If Not FFT_DSP_PanelClosed Then
                                            FFT_DSP_Panel.GetInstance.ComboBox1.SelectedIndex = Val(txtData)
                                        End If
                                    End If
                                    argCount += 1
                                    'Save the second Data Field
                                    txtData = Microsoft.VisualBasic.Mid(str, ind + 1)
                                    If Len(txtData) > 0 Then
                                        If Not FFT_DSP_PanelClosed Then
                                            ' The second field is shown as received in lblSR and
                                            ' is not stored in allGiDevices; only its presence is
                                            ' required to count it.
                                            FFT_DSP_Panel.GetInstance.lblSR.Text = txtData
                                        End If
                                        argCount += 1
                                    Else
                                        Console.WriteLine("Data Field #2 is missing")
                                        Return answer
                                    End If
                                Else
                                    Console.WriteLine("Value of FFT Sample Rate is out of range.")
                                    Return answer
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return answer
                            End If

                        Else 'It is expected to have a single Data Field
                            'Save received info into gloab arrays of devices
                            If Val(str) >= 0 And Val(str) <= 5 Then
                                ' Single-field layout: the whole remainder is the index. It uses
                                ' the same 0 to 5 check but is not shown in the panel.
                                allGiDevices(MainForm.CurDevInd).FFT_SampleRate = str
                                argCount += 1
                            Else
                                Console.WriteLine("Value of FFT Sample Rate is out of range.")
                                Return answer
                            End If
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,S")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "t"
                ' The sub-commands t, n, m and d each expect one field. The whole text after the
                ' colon is that field, so any commas in it stay part of the value.
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "FTT" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        If Len(str) > 0 Then
                            ' The trigger level must be 0 to 4095. CInt(Val(str)) below rounds a
                            ' fractional value to the nearest integer, so "100.6" becomes 101 in
                            ' the panel, while the raw text is what gets stored.
                            If (Val(str) >= 0 And Val(str) <= 4095) Then
                                allGiDevices(MainForm.CurDevInd).FFT_TriggerLevel = str
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not FFT_DSP_PanelClosed Then
                                        FFT_DSP_Panel.GetInstance.numFFTtrigLevel.Value = CInt(Val(str))
                                    End If
                                End If
                                argCount += 1
                            Else
                                Console.WriteLine("Value of FFT Trigger Level is out of range.")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return answer
                        End If

                    Else
                        Console.WriteLine("Command is not: FT,T")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "n"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "FTN" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        If Len(str) > 0 Then
                            ' The noise threshold uses the same 0 to 4095 range, storage order and
                            ' panel update rule as the trigger level above.
                            If (Val(str) >= 0 And Val(str) <= 4095) Then
                                allGiDevices(MainForm.CurDevInd).FFT_NoizeThresh = str
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not FFT_DSP_PanelClosed Then
                                        FFT_DSP_Panel.GetInstance.numFFT_MNT.Value = CInt(Val(str))
                                    End If
                                End If
                                argCount += 1
                            Else
                                Console.WriteLine("Value of FFT Minimum Noize Threshold is out of range.")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,N")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "m"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "FTM" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        If Len(str) > 0 Then
                            ' Only "E" or "D" is accepted. In the panel, "E" checks RadioButton1
                            ' and "D" clears it.
                            If (str = "E" Or str = "D") Then
                                allGiDevices(MainForm.CurDevInd).FFT_Mode = str
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not FFT_DSP_PanelClosed Then
                                        If str = "E" Then
                                            FFT_DSP_Panel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            FFT_DSP_Panel.GetInstance.RadioButton1.Checked = False
                                        End If
                                    End If
                                End If
                                argCount += 1
                            Else
                                Console.WriteLine("Value of FFT Mode is out of range.")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,M")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "d"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "FTD" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        If Len(str) > 0 Then
                            ' The damping mode follows the same E/D rule, mapped onto
                            ' RadioButton4.
                            If (str = "E" Or str = "D") Then
                                allGiDevices(MainForm.CurDevInd).FFT_DampingMode = str
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not FFT_DSP_PanelClosed Then
                                        If str = "E" Then
                                            FFT_DSP_Panel.GetInstance.RadioButton4.Checked = True
                                        Else
                                            FFT_DSP_Panel.GetInstance.RadioButton4.Checked = False
                                        End If
                                    End If
                                End If
                                argCount += 1
                            Else
                                Console.WriteLine("Value of FFT Damping Mode is out of range.")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,D")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
        End Select
        ' This line is reached only when no branch returned early. True requires every expected
        ' field to be counted.
        If argCount = totalArgs Then
            answer = True
        End If
        Return answer
    End Function
#End Region

#Region "CS Functions"

    ''' <summary>
    ''' Handles replies to the CS sub-commands o, s, f, p, l and t. Cases f, p, l and t expect the
    ''' two-letter headers "CF", "CP", "CL" and "CT", not a "CS" prefix, so the header comparison
    ''' decides which reply text each letter accepts. Example: Reply "CP:5" under letter p stores
    ''' "5" as PowerOnDelay, and argCount 1 equals totalArgs 1.
    ''' </summary>
    Friend Function Process_CS_Message(ByVal Reply As String) As Boolean
        'This function processes and extracts calibration settings informations
        Dim answer As Boolean = False
        Dim txtData As String
        Dim str As String
        Dim ind As Integer
        Dim totalArgs As Integer
        Dim argCount As Integer
        Dim delimiter As String = ":"
        Dim CalibrationPanelClosed As Boolean = False

        ' Sampled once at entry, so every update made during this call uses the same open/closed
        ' state.
        CalibrationPanelClosed = (CalibrationPanel.panelInstance Is Nothing)

        Select Case myCommandInfo.Arguments(0)
            Case "o"
                totalArgs = 2
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "CSO" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        delimiter = ","
                        ' Two comma fields are expected, low cutoff then high cutoff; "CSO:10,500"
                        ' yields "10" and "500".
                        ind = InStr(str, delimiter)
                        If ind > 0 Then
                            'Save the first Data Field
                            txtData = Microsoft.VisualBasic.Left(str, ind - 1)
                            allGiDevices(MainForm.CurDevInd).LowFreqCutOff = txtData
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not CalibrationPanelClosed Then
                                End If
                                ' When ReadyToReadEE is True, the low cutoff goes into txtBoxes(9)
                                ' and the high cutoff into txtBoxes(10). The low cutoff is not
                                ' shown in CalibrationPanel, while the high cutoff goes to
                                ' txtHFcutOff.
                                If EditConfig.ReadyToReadEE = True Then 'Only editConfig form exists 
                                    EditConfig.txtBoxes(9).Text = txtData
                                End If
                            End If
                            txtData = Microsoft.VisualBasic.Mid(str, ind + 1)
                            argCount += 1
                            ' As in the FT function, the second field is everything after the
                            ' first comma and must be non-empty. Otherwise False is returned with
                            ' the low cutoff already stored.
                            If Len(txtData) > 0 Then
                                'Save the second Data Field
                                allGiDevices(MainForm.CurDevInd).HighFreqCutOff = txtData
                                'If number of arguments is one then simulate user's actions and update values in Calibration Panel 
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not CalibrationPanelClosed Then
                                        CalibrationPanel.GetInstance.txtHFcutOff.Text = txtData
                                    End If
                                    If EditConfig.ReadyToReadEE = True Then 'Only editConfig form exists 
                                        EditConfig.txtBoxes(10).Text = txtData
                                    End If
                                End If
                                argCount += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: CS,O")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "s"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "CSS" Then
                        ' The whole remainder becomes DeviceFunction. Nothing is shown in a panel
                        ' here, so the only requirement is a non-empty field.
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        If Len(str) > 0 Then
                            'Save the first Data Field
                            allGiDevices(MainForm.CurDevInd).DeviceFunction = str
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not CalibrationPanelClosed Then
                                End If
                            End If
                            argCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: CS,S")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "f"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    ' The header here is "CF" although the sub-command letter is f, so a reply
                    ' beginning "CSF" is rejected.
                    If txtData = "CF" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        If Len(str) > 0 Then
                            'Save the Data Field
                            allGiDevices(MainForm.CurDevInd).FullScaleFlow = str
                            ' The status bar is updated only when SelectedDevInd equals CurDevInd,
                            ' whatever NumOfArg is. The stored value is updated in every case.
                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                ' Example: "CF:100" puts "FS: 100 L/min" in the status bar.
                                MainForm.ToolStripStatusLabel12.Text = "FS: " & str & " L/min"
                            End If
                            'If number of arguments is one then simulate user's actions and update values in Calibration Panel 
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not CalibrationPanelClosed Then
                                    CalibrationPanel.GetInstance.txtFSrange.Text = str
                                End If
                            End If
                            argCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: C,F")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "p"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "CP" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        If Len(str) > 0 Then
                            'Save the Data Field
                            allGiDevices(MainForm.CurDevInd).PowerOnDelay = str
                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                ' The power-on delay is shown as "POD: " plus the raw text, and
                                ' only when the current device is the selected one, the same rule
                                ' as the full-scale label.
                                MainForm.ToolStripStatusLabel11.Text = "POD: " & str
                            End If
                            'If number of arguments is one then simulate user's actions and update values in Calibration Panel 
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not CalibrationPanelClosed Then
                                    ' CInt needs str to be numeric text, as it raises an exception
                                    ' otherwise. It also rounds fractions to the nearest even
                                    ' integer, so "2.5" gives 2. PowerOnDelay already holds the
                                    ' raw text at this point.
                                    CalibrationPanel.GetInstance.numPUDelay.Value = CInt(str)
                                End If
                                If EditConfig.ReadyToReadEE = True Then 'Only editConfig form exists 
                                End If

                            End If
                            argCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: C,P")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "l"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "CL" Then
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        If Len(str) > 0 Then
                            'Save the Data Field
                            allGiDevices(MainForm.CurDevInd).LowFlowCutOff = str
                            If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                ' Example: "CL:2" shows "LF CutOff: 2%FS"; the value is stored as
                                ' text whether or not the label changes.
                                MainForm.ToolStripStatusLabel15.Text = "LF CutOff: " & str & "%FS"
                            End If
                            'If number of arguments is one then simulate user's actions and update values in Calibration Panel 
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not CalibrationPanelClosed Then
                                    CalibrationPanel.GetInstance.txtLowFlowCO.Text = str
                                End If
                            End If
                            argCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: C,L")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
            Case "t"
                totalArgs = 1
                'Look for the delimiter ":"
                ind = InStr(Reply, delimiter)
                If ind > 0 Then
                    txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
                    If txtData = "CT" Then
                        ' The calibration timer text is only displayed; no field of allGiDevices
                        ' receives it.
                        str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                        'Save received info into gloab arrays of devices
                        If Len(str) > 0 Then
                            'Save the Data Field

                            If myCommandInfo.NumOfArg = 1 Then
                                ' With NumOfArg 1, the reply text is copied to lblCalTimer when
                                ' the panel is open. With any other NumOfArg, the only accepted
                                ' field is "Z", which resets the label to "0.0"; anything else
                                ' returns False.
                                If Not CalibrationPanelClosed Then
                                    CalibrationPanel.GetInstance.lblCalTimer.Text = str
                                End If
                            Else
                                If str = "Z" Then
                                    CalibrationPanel.GetInstance.lblCalTimer.Text = "0.0"
                                Else
                                    Console.WriteLine("Argument is not 'Z'")
                                    Return answer
                                End If

                            End If
                            argCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Command is not: C,T")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return answer
                End If
        End Select
        ' The same completion rule as the FT function applies, and a letter with no Case gives 0 =
        ' 0 and therefore True.
        If argCount = totalArgs Then
            answer = True
        End If
        Return answer
    End Function
#End Region

#Region "GD Functions"

    ''' <summary>
    ''' Handles the GD reply, which has no sub-command letter and carries four comma-separated
    ''' fields. Example: "GD:10,20,30,40" is split by taking the text before each comma and cutting
    ''' str after it. That gives "10", "20" and "30", with "40" as the remainder; argCount reaches 4
    ''' and the result is True.
    ''' </summary>
    Friend Function Process_GD_Message(ByVal Reply As String) As Boolean
        'This function processes and extracts gas data informations
        Dim answer As Boolean = False
        Dim txtData As String
        Dim str As String
        Dim ind As Integer
        Dim totalArgs As Integer
        Dim argCount As Integer
        Dim delimiter As String = ":"
        Dim GD_PanelClosed As Boolean = False

        GD_PanelClosed = (GD_Panel.panelInstance Is Nothing)


        ' Arguments(0) is not read in this function, so the expected field count is always 4.
        totalArgs = 4

        'Look for the delimiter ":"
        ind = InStr(Reply, delimiter)
        If ind > 0 Then
            txtData = Microsoft.VisualBasic.Left(Reply, ind - 1)
            If txtData = "GD" Then
                str = Microsoft.VisualBasic.Mid(Reply, ind + 1)
                'Save received info into gloab arrays of devices
                delimiter = ","
                ind = InStr(str, delimiter)
                If ind > 0 Then
                    'Save the first Data Field
                    txtData = Microsoft.VisualBasic.Left(str, ind - 1)
                    allGiDevices(MainForm.CurDevInd).GD_MolWaight = txtData
                    ' The GD panel is updated when NumOfArg is 0, whereas the FT and CS functions
                    ' use 1 for their panel updates.
                    If myCommandInfo.NumOfArg = 0 Then
                        If Not GD_PanelClosed Then
                            GD_Panel.GetInstance.TextBox1.Text = txtData
                        End If
                    End If

                    ' str is shortened past each comma so that the next InStr finds the following
                    ' delimiter. The fields must therefore arrive in this fixed order.
                    str = Microsoft.VisualBasic.Mid(str, ind + 1)
                    argCount += 1
                    'Save the second Data Field
                    ind = InStr(str, delimiter)
                    If ind > 0 Then
                        txtData = Microsoft.VisualBasic.Left(str, ind - 1)
                        allGiDevices(MainForm.CurDevInd).GD_CritTempF = txtData
                        If myCommandInfo.NumOfArg = 0 Then
                            If Not GD_PanelClosed Then
                                GD_Panel.GetInstance.TextBox2.Text = txtData
                            End If
                        End If

                        argCount += 1
                        str = Microsoft.VisualBasic.Mid(str, ind + 1)
                        'Save the third Data Field
                        ind = InStr(str, delimiter)
                        If ind > 0 Then
                            txtData = Microsoft.VisualBasic.Left(str, ind - 1)
                            allGiDevices(MainForm.CurDevInd).GD_CritPresPSIA = txtData
                            If myCommandInfo.NumOfArg = 0 Then
                                If Not GD_PanelClosed Then
                                    GD_Panel.GetInstance.TextBox3.Text = txtData
                                End If
                            End If

                            argCount += 1

                            ' The fourth field is the entire remainder, so "GD:1,2,3,4,5" gives
                            ' "4,5". It is written only to TextBox4 and not to allGiDevices.
                            txtData = Microsoft.VisualBasic.Mid(str, ind + 1)
                            'Save the forth Data Field (until the end of the string)
                            If Len(txtData) > 0 Then
                                If myCommandInfo.NumOfArg = 0 Then
                                    If Not GD_PanelClosed Then
                                        GD_Panel.GetInstance.TextBox4.Text = txtData
                                    End If
                                End If

                                argCount += 1
                            Else
                                Console.WriteLine("Data Field #4 is missing")
                                Return answer
                            End If
                        Else
                            Console.WriteLine("Data Field #3 is missing")
                            Return answer
                        End If
                    Else
                        Console.WriteLine("Data Field #2 is missing")
                        Return answer
                    End If
                Else
                    Console.WriteLine("Data Field #1 is missing")
                    Return answer
                End If
            Else
                Console.WriteLine("Command is not: GD")
                Return answer
            End If

        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return answer
        End If
        ' True only when all four fields were parsed. Each early exit above returns False after
        ' storing the fields parsed up to that point.
        If argCount = totalArgs Then answer = True
        Return answer
    End Function
#End Region

End Class
