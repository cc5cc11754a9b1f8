' Parses text replies from a connected device for the pressure-sensor (PS), READ, flow (F),
' low-flow cut-off (CO) and gas-table (G) commands. Each function reads the sent command's
' arguments from the shared myCommandInfo, so that object must describe the command whose reply is
' being parsed. Each function splits the reply on a delimiter such as ':', '=', ',', 'S' or 'T'
' and checks the echoed prefix. It then stores values on the current device entry in allGiDevices
' or allPiDevices, indexed by MainForm.CurDevInd, and copies them into whichever forms or panels
' are open. The PS, F, CO and G handlers return True only when the expected number of fields was
' parsed; a malformed reply gets a console message and False.
Imports System.IO.Ports

Partial Public Class ComPorts

#Region "Process Reply: Pressure Sensor"

    ''' <summary>
    ''' Handles a PS reply of the form "PS&lt;letter&gt;:&lt;value&gt;", choosing the branch by the
    ''' first argument of the sent command rather than by the reply itself. Each branch checks that
    ''' the echoed prefix matches before it reads the value after the colon.
    ''' </summary>
    Friend Function Process_PS_Message(ByVal Reply As String) As Boolean
        Dim PSIndex As Integer
        Dim requiredFields As Integer
        Dim k As Integer
        Dim MaskStr As String
        Dim bmask As Integer
        Dim andVal As Integer
        Dim tmpReply As String
        Dim returnVal As Boolean = False
        Dim tmpTerminat As String
        Dim DataLog_PanelClosed As Boolean
        Dim tmpStr As String
        Dim fieldCount As Integer

        tmpTerminat = ":"
        DataLog_PanelClosed = False
        ' Panel state is read once here; every branch later tests this flag before it touches
        ' DataLog_Panel.GetInstance.
        DataLog_PanelClosed = (DataLog_Panel.panelInstance Is Nothing)

        ' Matching is exact and case-sensitive, so only the lowercase letters m, l, c, p and a are
        ' handled.
        Select Case myCommandInfo.Arguments(0)

            Case "m" 'Pressure Sensor Mode
                requiredFields = 1

                ' InStr is 1-based and returns 0 when the colon is absent; for "PSM:E" it returns
                ' 4, so Left takes "PSM" and Mid takes "E".
                PSIndex = InStr(Reply, tmpTerminat)
                If (PSIndex > 0) Then
                    tmpReply = Left(Reply, PSIndex - 1)
                    If tmpReply = "PSM" Then
                        tmpReply = Mid(Reply, PSIndex + 1)
                        If (Len(tmpReply) > 0) Then
                            ' The radio buttons are updated only when the sent command had exactly
                            ' one argument. The mode value itself is not stored on the device
                            ' record; it only sets RadioButton1 for "E" and RadioButton2 for
                            ' anything else.
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not DataLog_PanelClosed Then
                                    If tmpReply = "E" Then
                                        DataLog_Panel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        DataLog_Panel.GetInstance.RadioButton2.Checked = True
                                    End If

                                End If
                            End If
                            ' Reaching this point with a non-empty value is what makes the final
                            ' count check pass for this branch.
                            fieldCount = fieldCount + 1

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return returnVal
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,M")
                        Return returnVal
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return returnVal
                End If


            Case "l" 'Pressure Sensor Loop
                requiredFields = 1
                PSIndex = InStr(Reply, tmpTerminat)
                If (PSIndex > 0) Then
                    tmpReply = Left(Reply, PSIndex - 1)
                    If tmpReply = "PSL" Then
                        tmpReply = Mid(Reply, PSIndex + 1)
                        If (Len(tmpReply) > 0) Then

                            ' The loop value is stored on the device before the argument-count and
                            ' panel checks, so it is kept even when the panel is closed.
                            allGiDevices(MainForm.CurDevInd).PSP_Loop = tmpReply
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not DataLog_PanelClosed Then
                                    If tmpReply = "E" Then
                                        DataLog_Panel.GetInstance.RadioButton4.Checked = True
                                    Else
                                        DataLog_Panel.GetInstance.RadioButton3.Checked = True

                                    End If
                                End If
                            End If
                            fieldCount = fieldCount + 1

                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return returnVal
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,L")
                        Return returnVal
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return returnVal
                End If


            Case "c" 'Pressure Sensor Mode: Continual Run(Update)
                requiredFields = 1
                PSIndex = InStr(Reply, tmpTerminat)
                If (PSIndex > 0) Then
                    tmpReply = Left(Reply, PSIndex - 1)
                    If tmpReply = "PSC" Then
                        tmpReply = Mid(Reply, PSIndex + 1)
                        If (Len(tmpReply) > 0) Then
                            ' The run flag becomes True only for the exact value "R"; any other
                            ' non-empty value clears it, and CheckBox1 follows the same rule.
                            If tmpReply = "R" Then
                                allGiDevices(MainForm.CurDevInd).PSP_RunFlag = True
                            Else
                                allGiDevices(MainForm.CurDevInd).PSP_RunFlag = False
                            End If
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not DataLog_PanelClosed Then
                                    If tmpReply = "R" Then
                                        DataLog_Panel.GetInstance.CheckBox1.Checked = True
                                    Else
                                        DataLog_Panel.GetInstance.CheckBox1.Checked = False
                                    End If
                                End If
                            End If
                            fieldCount = fieldCount + 1

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return returnVal
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,C")
                        Return returnVal
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return returnVal
                End If


            Case "p" 'Pressure Sensor Set Point

                requiredFields = 1
                PSIndex = InStr(Reply, tmpTerminat)
                If (PSIndex > 0) Then
                    ' The set-point reply carries a two-digit index before the colon. For
                    ' "PSP01:100,5", PSIndex is 6, Left(Reply, 3) is "PSP", tmpStr is "PSP01", and
                    ' Mid(tmpStr, 4) gives "01". A one-digit index such as "PSP1:" gives PSIndex
                    ' 5, so Left returns "PS" and the prefix test fails.
                    tmpReply = Left(Reply, PSIndex - 3)
                    tmpStr = Left(Reply, PSIndex - 1)
                    If tmpReply = "PSP" Then
                        tmpReply = Mid(tmpStr, 4)

                        If (Len(tmpReply) > 0) Then
                            ' For "01", Val gives 1 and k becomes 0, the zero-based slot. An index
                            ' of 0 or less skips storage but still increments fieldCount below, so
                            ' the reply still counts as complete.
                            If (CInt(CStr(Val(tmpReply))) > 0) Then
                                k = CInt(CStr(Val(tmpReply))) - 1
                                tmpReply = Mid(Reply, PSIndex + 1)
                                ' tmpTerminat is reused, first as the comma delimiter and then to
                                ' hold the time field. For "100,5" the set point is "100" and the
                                ' time is "5".
                                tmpTerminat = ","
                                PSIndex = InStr(tmpReply, tmpTerminat)
                                If (PSIndex > 0) Then
                                    tmpStr = Left(tmpReply, PSIndex - 1)
                                    tmpTerminat = Mid(tmpReply, PSIndex + 1)

                                    If (Len(tmpTerminat) > 0) Then

                                        PSPsetPoint(k) = tmpStr
                                        PSPtime(k) = tmpTerminat
                                        ' The text boxes for slot k are updated only when the sent
                                        ' command had two arguments; PSPsetPoint and PSPtime are
                                        ' filled whatever the argument count.
                                        If myCommandInfo.NumOfArg = 2 Then
                                            If Not DataLog_PanelClosed Then
                                                DataLog_Panel.GetInstance.SPText(k).Text = PSPsetPoint(k)
                                                DataLog_Panel.GetInstance.TimeText(k).Text = PSPtime(k)
                                            End If
                                        End If

                                    Else
                                        Console.WriteLine("Data Field #3 is missing")
                                        Return returnVal
                                    End If
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return returnVal
                                End If

                            End If
                            fieldCount = fieldCount + 1

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return returnVal
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,P")
                        Return returnVal
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return returnVal
                End If

            Case "a" 'Pressure Sensor Alarm Mask
                requiredFields = 1
                PSIndex = InStr(Reply, tmpTerminat)
                If (PSIndex > 0) Then
                    tmpReply = Left(Reply, PSIndex - 1)
                    If tmpReply = "PSA" Then
                        tmpReply = Mid(Reply, PSIndex + 1)
                        If (Len(tmpReply) > 0) Then
                            allGiDevices(MainForm.CurDevInd).PSP_Mask = tmpReply
                            If Not DataLog_PanelClosed Then
                                ' The mask is read as hexadecimal by prefixing "&H" before CInt.
                                ' The mask is saved on the device whether or not the panel is
                                ' open, but the check boxes change only when the panel is open and
                                ' the command had one argument.
                                MaskStr = "&H" & tmpReply
                                If myCommandInfo.NumOfArg = 1 Then

                                    bmask = CInt(MaskStr)
                                    ' Each of the 16 low bits sets one check box. For the value
                                    ' "0005", bmask is 5, so chkMask(0) and chkMask(2) are checked
                                    ' and the other 14 are cleared.
                                    For k = 0 To 15
                                        andVal = 1 << k
                                        andVal = andVal And bmask
                                        If andVal > 0 Then


                                            DataLog_Panel.GetInstance.chkMask(k).Checked = True
                                        Else
                                            DataLog_Panel.GetInstance.chkMask(k).Checked = False
                                        End If
                                    Next
                                End If
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return returnVal
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,A")
                        Return returnVal
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return returnVal
                End If

        End Select

        ' Only the m, l, c and p branches increment fieldCount, so only they can return True. Any
        ' other argument, including "a", returns False.
        If fieldCount = requiredFields Then
            ' An argument matching no case leaves both requiredFields and fieldCount at 0, so the
            ' comparison succeeds for it; the "a" branch sets requiredFields to 1 without
            ' counting, so it fails.
            returnVal = True
        End If
        Return returnVal

    End Function

    ''' <summary>
    ''' Handles a READ reply by dispatching on the numeric first argument and on which calibration
    ''' or diagnostic forms are active. The blocks are independent checks, not an ElseIf chain, so
    ''' one reply can update several forms at once.
    ''' </summary>
    Friend Function Process_READ_Message(ByVal Reply As String) As Boolean


        Dim ParamIndex As Integer
        Dim tmpVal As String
        Dim flowLPM As Double
        Dim sensorCounts As Double
        Dim returnVal As Boolean = False ' Indicates whther "OK message which terminates data log was received
        Dim tmpTerminator As String
        Dim tmpStr As String
        Dim cmdArg As Integer


        tmpTerminator = "="
        ' Val stops at the first non-numeric character, so "10" gives 10 and a non-numeric
        ' argument gives 0, which is then handled as READ 0.
        cmdArg = CInt(Val(myCommandInfo.Arguments(0)))

        If cmdArg = 0 Then 'A/D set up for offset and span
            If AnalogOutCalDialog.FormAILoaded Then
                tmpTerminator = ":"
                ParamIndex = InStr(Reply, tmpTerminator)
                If (ParamIndex > 0) Then
                    tmpStr = Mid(Reply, ParamIndex + 1)

                    tmpTerminator = ","
                    ParamIndex = InStr(tmpStr, tmpTerminator)
                    If (ParamIndex > 0) Then

                        ' This takes the second comma-separated field after the colon and needs at
                        ' least two commas. For "x:a,b,c", tmpStr is "a,b,c", tmpVal is "b,c", and
                        ' the label receives "b".
                        tmpVal = Mid(tmpStr, ParamIndex + 1)
                        ParamIndex = InStr(tmpVal, tmpTerminator)


                        If (ParamIndex > 0) Then

                            tmpStr = Left(tmpVal, ParamIndex - 1)


                            If (AnalogOutCalDialog.ProgCurrentInd = 1) Then
                                AnalogOutCalDialog.lblFlowReading.Text = tmpStr
                            Else
                                AnalogOutCalDialog.lblTempReading.Text = tmpStr
                            End If

                        End If
                    End If

                End If

            End If
        End If

        If Diagnostic.FormCompLoaded Then
            If cmdArg < 11 Then
                ' Slot 0 of lblDescr holds the flow reply, so READ argument n goes into slot n +
                ' 1. The check keeps the slot at 11 or below, the last read row.
                Diagnostic.lblDescr(cmdArg + 1).Text = Reply
            End If
        End If

        ' The zero-reading label gets everything after the first colon, unparsed, and its
        ' background is set to Beige.
        If EL_FromEE.EL_Active Then
            If cmdArg = 2 Then
                tmpTerminator = ":"
                ParamIndex = InStr(Reply, tmpTerminator)
                If (ParamIndex > 0) Then
                    tmpStr = Mid(Reply, ParamIndex + 1)
                    EL_FromEE.lbZeroReading.Text = tmpStr
                    EL_FromEE.lbZeroReading.BackColor = Color.Beige
                End If
            End If
        End If

        ' READ 1 carries a value that ends at the letter 'H'. That value is shown, and also scaled
        ' by 60 * 3.785412 and divided by the device's full-scale flow. For "R1:100H" with a full
        ' scale of 60, the result is 100 * 60 * 3.785412 / 60 = 378.5412, shown as "378.54".
        If MainForm.SetSpanActive Then
            If cmdArg = 1 Then
                tmpTerminator = ":"
                ParamIndex = InStr(Reply, tmpTerminator)
                If (ParamIndex > 0) Then
                    tmpStr = Mid(Reply, ParamIndex + 1)
                    ParamIndex = InStr(tmpStr, "H")
                    If (ParamIndex > 0) Then
                        tmpVal = Mid(tmpStr, 1, ParamIndex - 1)
                        SetSpanForm.lblSensReading.Text = Format(Val(tmpVal), "###0.0#")
                        If Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) > 0 Then
                            flowLPM = Val(tmpVal) * 60 * 3.785412 / Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow)
                            SetSpanForm.lblCalFactor.Text = Format(flowLPM, "###0.0#")
                        End If
                    End If
                End If
            End If
            If cmdArg = 0 Then
                tmpTerminator = ":"
                ParamIndex = InStr(Reply, tmpTerminator)
                If (ParamIndex > 0) Then
                    tmpStr = Mid(Reply, ParamIndex + 1)
                    If Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) > 0 And Val(allGiDevices(MainForm.CurDevInd).PulseMeasurInterval) > 0 Then
                        ' READ 0 carries a raw count, which is converted by multiplying by 1000
                        ' and dividing by the pulse measuring interval. For 50 with an interval of
                        ' 500 the result is 100. The check above requires both divisors to be
                        ' positive before either one is used.
                        sensorCounts = Val(tmpStr) * 1000 / Val(allGiDevices(MainForm.CurDevInd).PulseMeasurInterval)
                        SetSpanForm.lblSensReading.Text = Format(sensorCounts, "###0.0#")
                        flowLPM = sensorCounts * 60 * 3.785412 / Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow)
                        SetSpanForm.lblCalFactor.Text = Format(flowLPM, "###0.0#")
                    End If
                End If
            End If
        End If

        ' Uses the same 'H'-terminated parse and scaling as the span block. The scaled value goes
        ' into lblSensorCounts.
        If LTCalibration.EELoaded Then
            If cmdArg = 1 Then
                tmpTerminator = ":"
                ParamIndex = InStr(Reply, tmpTerminator)
                If (ParamIndex > 0) Then
                    tmpStr = Mid(Reply, ParamIndex + 1)
                    ParamIndex = InStr(tmpStr, "H")
                    If (ParamIndex > 0) Then
                        tmpVal = Mid(tmpStr, 1, ParamIndex - 1)
                        LTCalibration.lblSensReading.Text = Format(Val(tmpVal), "###0.0#")
                        If Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) > 0 Then
                            flowLPM = Val(tmpVal) * 60 * 3.785412 / Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow)
                            LTCalibration.lblSensorCounts.Text = Format(flowLPM, "###0.0#")
                        End If
                    End If
                End If
            End If
        End If

        If cmdArg = 2 Then
            ' tmpStr is reset first, so a READ 2 reply without a colon blanks the temperature
            ' label instead of showing leftover text. TempSensorCal values other than 1 or 2 leave
            ' both labels untouched.
            tmpStr = ""
            tmpTerminator = ":"
            ParamIndex = InStr(Reply, tmpTerminator)
            If (ParamIndex > 0) Then
                tmpStr = Mid(Reply, ParamIndex + 1)
            End If
            If TempSensorCal = 1 Then
                TemperatureSensorCal.lblADCSpan.Text = tmpStr
            ElseIf TempSensorCal = 2 Then
                TemperatureSensorCal.lblADCOffset.Text = tmpStr
            End If
        End If

        ' READ 10 takes the text between '=' and the next space, so "P=1234 x" yields "1234". A
        ' reply with no space after the '=' updates nothing.
        If PresSensorCal >= 1 Then
            If cmdArg = 10 Then 'Pressure sensor ADC reading at high and low 
                tmpTerminator = "="
                ParamIndex = InStr(Reply, tmpTerminator)
                If (ParamIndex > 0) Then
                    tmpStr = Mid(Reply, ParamIndex + 1)
                    tmpTerminator = " "
                    ParamIndex = InStr(tmpStr, tmpTerminator)
                    If (ParamIndex > 0) Then
                        tmpVal = Mid(tmpStr, 1, ParamIndex - 1)

                        ' PresSensorCal 1 fills the span or high-count label, and any higher value
                        ' fills the offset or low-count label. PcalOption 1 selects the ADC labels
                        ' over the count labels.
                        If (PresSensorCal = 1) Then
                            If (PressureSensCal.PcalOption = 1) Then
                                PressureSensCal.lblADCSpan.Text = tmpVal
                            Else
                                PressureSensCal.lblHiCounts.Text = tmpVal
                            End If
                        Else
                            If (PressureSensCal.PcalOption = 1) Then
                                PressureSensCal.lblADCOffset.Text = tmpVal
                            Else
                                PressureSensCal.lblLowCounts.Text = tmpVal
                            End If
                        End If
                    End If

                End If
            End If
        End If

        ' returnVal keeps its initial False on every path, so this function returns False for any
        ' reply.
        Return returnVal

    End Function


#End Region

#Region "Process Reply: Flow"
    ''' <summary>
    ''' Handles a flow reply that is the bare value with no prefix or delimiter; any non-empty reply
    ''' is accepted and counted as complete.
    ''' </summary>
    Friend Function Process_F_Message(ByVal Reply As String) As Boolean

        Dim fieldCount As Integer
        Dim returnVal As Boolean = False
        Dim tmpbool As Boolean
        Dim CalibrationPanelClosed As Boolean
        Dim requiredFields As Integer


        CalibrationPanelClosed = False
        CalibrationPanelClosed = (CalibrationPanel.panelInstance Is Nothing)
        ' A flow reply carries one field, so one non-empty reply makes fieldCount equal
        ' requiredFields.
        requiredFields = 1

        If Len(Reply) > 0 Then

            ' With neither a run-all update nor a sync in progress, the flow is stored and shown
            ' on LTCalibration. The flow label is full scale times the reply divided by 100: a
            ' full scale of 50 and a reply of "40" give "20.0".
            If Not MainForm.RunAllPIupdateActive Then
                If (Not MainForm.SyncAllActive) Then
                    allPiDevices(MainForm.CurDevInd).VolFlow = Reply
                    LTCalibration.TextBox1.Text = Reply
                    LTCalibration.lblFlowLPM.Text = Format(Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) * Val(Reply) / 100.0, "##0.0##")
                End If
            End If

            ' During a run-all update with no sync, only the device's VolFlow is stored. When a
            ' sync is active, VolFlow is not written at all.
            If ((Not MainForm.SyncAllActive) And (MainForm.RunAllPIupdateActive)) Then
                allPiDevices(MainForm.CurDevInd).VolFlow = Reply
            End If

            If Diagnostic.FormCompLoaded = True Then
                Diagnostic.lblDescr(0).Text = Reply
            End If

            If (AnalogOutCalDialog.FormAILoaded) Then


            End If


            fieldCount = fieldCount + 1
        Else
            Console.WriteLine("Data Field is missing")
            Return returnVal

        End If

        If (fieldCount = requiredFields) Then
            returnVal = True 'All expected data have been reccived

        End If
        Return returnVal

    End Function


#End Region

#Region "Process Reply:CO"

    ''' <summary>
    ''' Handles a reply of the form "CO:&lt;value&gt;". The value is stored as the current device's
    ''' low-flow cut-off, and the function returns True only when that value is non-empty.
    ''' </summary>
    Friend Function Process_CO_Message(ByVal Reply As String) As Boolean
        Dim ParamIndex As Integer
        Dim tmpString As String
        Dim returnVal As Boolean
        Dim tmpTerminator As String
        Dim GasTablePanelClosed As Boolean
        Dim CalibrationPanelClosed As Boolean
        Dim CopyFilePanelClosed As Boolean
        Dim requiredFields As Integer
        Dim fieldCount As Integer

        returnVal = False
        tmpTerminator = ":"
        GasTablePanelClosed = False
        CalibrationPanelClosed = False
        CopyFilePanelClosed = False
        GasTablePanelClosed = (GasTablePanel.panelInstance Is Nothing)
        CalibrationPanelClosed = (CalibrationPanel.panelInstance Is Nothing)
        CopyFilePanelClosed = (CopyFilePanel.panelInstance Is Nothing)
        requiredFields = 1

        ParamIndex = InStr(Reply, tmpTerminator)
        If ParamIndex > 0 Then

            tmpString = Left(Reply, ParamIndex - 1)
            If tmpString = "CO" Then

                tmpString = Mid(Reply, ParamIndex + 1)
                If (Len(tmpString) > 0) Then
                    allGiDevices(MainForm.CurDevInd).LowFlowCutOff = tmpString
                    ' The gas table panel's text box is refreshed only when the sent command had
                    ' no arguments.
                    If myCommandInfo.NumOfArg = 0 Then
                        If Not GasTablePanelClosed Then
                            GasTablePanel.GetInstance.txtLowFlowCutOff.Text = allGiDevices(MainForm.CurDevInd).LowFlowCutOff
                        End If

                    End If

                    If AnalogOutCalDialog.FormAILoaded Then

                    End If

                    fieldCount = fieldCount + 1
                Else
                    Console.WriteLine("CO command: Data Field is missing")
                    Return returnVal
                End If

            Else
                Console.WriteLine("Command is not: CO")
                Return returnVal
            End If
        Else
            Console.WriteLine("CO command Delimiter ':' is missing")
            Return returnVal
        End If

        If (fieldCount = requiredFields) Then
            returnVal = True
        End If
        Return returnVal

    End Function
#End Region

#Region "Process Reply:G between Short Form and regular"
    ''' <summary>
    ''' Handles two reply shapes chosen by the argument count of the sent command. "GS&lt;number&gt;
    ''' &lt;fluid&gt;" is parsed for zero or one argument, and "...T&lt;number&gt;" for more.
    ''' </summary>
    Friend Function Process_G_Message(ByVal Reply As String) As Boolean

        Dim tmpString As String
        Dim ParamIndex As Integer
        Dim returnVal As Boolean
        Dim tmpTerminator As String
        Dim CalibrationPanelClosed As Boolean
        Dim CopyFilePanelClosed As Boolean
        Dim acqPanelInstanceTmp As Boolean
        Dim GasTablePanelClosed As Boolean
        Dim fluidName As String
        Dim requiredFields As Integer
        Dim fieldCount As Integer

        tmpTerminator = "S"

        CalibrationPanelClosed = False
        CalibrationPanelClosed = (CalibrationPanel.panelInstance Is Nothing)
        acqPanelInstanceTmp = (CalibrationPanel.panelInstance Is Nothing)
        CopyFilePanelClosed = (CopyFilePanel.panelInstance Is Nothing)
        GasTablePanelClosed = (GasTablePanel.panelInstance Is Nothing)

        requiredFields = 1

        If (myCommandInfo.NumOfArg <= 1) Then  'Command could have 0 or 1 argument
            ParamIndex = InStr(Reply, tmpTerminator)
            If (ParamIndex > 0) Then
                ' Left keeps the 'S' itself, so the test succeeds only when 'S' is the second
                ' character and the reply starts with "GS".
                tmpString = Left(Reply, ParamIndex)
                If tmpString = "GS" Then
                    fluidName = Mid(Reply, ParamIndex + 1)
                    If (Len(fluidName) > 0) Then
                        ParamIndex = InStr(fluidName, " ")
                        If ParamIndex > 0 Then
                            ' Left includes the space, so "GS3 Nitrogen" stores the gas table
                            ' number as "3 " with a trailing space, and the fluid as "Nitrogen".
                            tmpString = Left(fluidName, ParamIndex)

                            If Not MainForm.SyncAllActive Then
                                allGiDevices(MainForm.CurDevInd).GasTableNumber = tmpString
                                fluidName = Mid(fluidName, ParamIndex + 1)
                                allGiDevices(MainForm.CurDevInd).FlowingFluid = fluidName
                                ' The status label shows the table number plus one: "3 " becomes
                                ' "GT:4,Nitrogen".
                                MainForm.ToolStripStatusLabel10.Text = "GT:" & CInt(tmpString) + 1 & "," & fluidName

                            Else
                                ' During a sync, only the device whose index matches
                                ' SelectedDevInd is written.
                                If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).GasTableNumber = tmpString
                                    fluidName = Mid(fluidName, ParamIndex + 1)
                                    allGiDevices(MainForm.CurDevInd).FlowingFluid = fluidName
                                    MainForm.ToolStripStatusLabel10.Text = "GT:" & CInt(tmpString) + 1 & "," & fluidName
                                End If

                            End If
                            If Not CopyFilePanelClosed Then
                                ' This runs even when a sync skipped the store above, so it then
                                ' shows the device's existing values. Format "0#" pads to two
                                ' digits, giving "GT:04 Nitrogen" for table 3.
                                CopyFilePanel.GetInstance.lblFlowingFluid.Text = "GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "0#") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid
                            End If
                            If Not GasTablePanelClosed Then

                            End If

                            fieldCount = fieldCount + 1

                        Else
                            ' No Return here, but fieldCount stays 0, so a reply without a space
                            ' still ends with False.
                            Console.WriteLine("Gus Name Data Field is missing")
                        End If

                    Else
                        Console.WriteLine("Gus Number Data Field is missing")
                        Return returnVal

                    End If
                Else
                    Console.WriteLine("Command is not: G")
                    Return returnVal

                End If

            Else
                Console.WriteLine("Delimiter 'G' is missing")
                Return returnVal

            End If
        Else
            ' Everything after the first 'T' is stored as the gas table number, so "GT5" stores
            ' "5". This branch never increments fieldCount, so it always returns False.
            tmpTerminator = "T"
            ParamIndex = InStr(Reply, tmpTerminator)
            If ParamIndex > 0 Then
                fluidName = Mid(Reply, ParamIndex + 1)

                If Not MainForm.SyncAllActive Then
                    allGiDevices(MainForm.CurDevInd).GasTableNumber = fluidName

                Else
                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                        allGiDevices(MainForm.CurDevInd).GasTableNumber = fluidName
                    End If
                End If

            Else
                Console.WriteLine("Not a 'GT' command")
            End If

        End If


        ' Only the "GS" path with both a number and a fluid name reaches the count of 1 needed for
        ' True.
        If (fieldCount = requiredFields) Then
            returnVal = True
        End If
        Return returnVal

    End Function


#End Region

End Class
