' Decodes device replies to memory-read ('MR') and 'N' requests and routes each value into the
' shared device records and into whichever open windows should show it. Process_MR_Message takes
' the requested address from myCommandInfo.Arguments(0), so that must still describe the request
' this reply answers. It then picks one mode by flag in a fixed order: export, calibration load,
' configuration edit, or general handling. In general handling each address updates
' allGiDevices(MainForm.CurDevInd), or allPiDevices for address 1000, plus any panel whose
' singleton instance exists. Process_N_Message parses an 'N:<value>' reply and feeds the RS-485
' address search and the address-change check.
Imports System.IO.Ports
Imports System.IO
Imports System.Security

Partial Public Class ComPorts

    'this will Process the replies for 'MR' command initiated by the MainForm.
    Friend Function Process_MR_Message(ByVal Reply As String) As Boolean


        ' Returns True only in general handling, for addresses 1, 2, 104 and 105 whose reply
        ' passes its length check. Every other path returns False, including all export,
        ' calibration and configuration-edit paths.
        Dim EE_ProcessSuccessful As Boolean = False

        Dim BitValue As Integer
        Dim BitSum As Integer
        Dim i As Integer
        Dim MemAddress As Integer
        Dim BitIndex As Integer
        Dim PFS_Index As Integer
        Dim TextValue As String
        Dim reply_MR As String

        ' Before the general branch reuses them, txtboxisNothing and myform6Null also serve the
        ' calibration branch as Nothing checks for its text boxes.
        Dim txtboxisNothing As Boolean = False
        Dim LCD_PanelClosed As Boolean = False
        Dim myform6Null As Boolean = False
        Dim FUC_PanelClosed As Boolean = False
        Dim GasTablePanelClosed As Boolean = False

        Dim timeValue As Double

        ' The four modes are exclusive and checked in this order. While an export is active, no
        ' calibration, configuration or panel update happens for any reply.
        If CF_Export.EE_Export_Active Then
            MemAddress = myCommandInfo.Arguments(0)
            ' Addresses below 102 are stored at their own index, so myIndex and myValue need at
            ' least 102 slots. Any higher address is not stored.
            If MemAddress < 102 Then
                CF_Export.myIndex(MemAddress) = myCommandInfo.Arguments(0)
                CF_Export.myValue(MemAddress) = Reply
            End If
            ' Address 101 is also stored above, and its reply additionally enables and starts
            ' Timer2.
            If CInt(myCommandInfo.Arguments(0)) = 101 Then
                CF_Export.Timer2.Enabled = True
                CF_Export.Timer2.Start()
            End If

        Else
            If LTCalibration.EELoadActive Then
                MemAddress = myCommandInfo.Arguments(0)
                ' Addresses 62 to 83 hold eleven pairs. Each odd address carries a frequency value
                ' and the even address just below it carries the matching PFS fraction. Other
                ' addresses are ignored, but the load stays active.
                If 62 <= MemAddress And MemAddress <= 83 Then
                    Select Case MemAddress
                        Case 62 + 1, 62 + 3, 62 + 5, 62 + 7, 62 + 9, 62 + 11, 62 + 13, 62 + 15, 62 + 17, 62 + 19, 62 + 21
                            ' For example, 83 gives (83-83)/2 = 0 and 63 gives (83-63)/2 = 10. The
                            ' difference is always even, so CInt of the Double quotient is exact
                            ' and never negative within this range.
                            PFS_Index = CInt((83 - MemAddress) / 2)
                            If PFS_Index >= 0 Then
                                ' Both the stored value and the box are written only when the text
                                ' box for that slot exists.
                                txtboxisNothing = LTCalibration.txtFreqVal(PFS_Index) Is Nothing
                                If txtboxisNothing = False Then
                                    LTCalibration.FValue(PFS_Index) = Reply
                                    LTCalibration.txtFreqVal(PFS_Index).Text = Reply
                                End If
                            End If
                            ' The progress bar steps once per handled address, even when the text
                            ' box is missing.
                            LTCalibration.ProgressBar1.PerformStep()
                        Case 62 + 0, 62 + 2, 62 + 4, 62 + 6, 62 + 8, 62 + 10, 62 + 12, 62 + 14, 62 + 16, 62 + 18, 62 + 20
                            ' The even addresses mirror the odd ones: 82 maps to slot 0 and 62 to
                            ' slot 10.
                            PFS_Index = CInt((82 - MemAddress) / 2)
                            If PFS_Index >= 0 Then
                                myform6Null = LTCalibration.txtPFS(PFS_Index) Is Nothing
                                If myform6Null = False Then
                                    LTCalibration.PFS(PFS_Index) = Reply
                                    ' The PFS reply is a fraction shown as a percentage, and the
                                    ' flow label is that fraction of the device's full-scale flow.
                                    ' For example, a reply of 0.25 shows 25.0, and with a
                                    ' FullScaleFlow of 200 the label shows 50.0.
                                    LTCalibration.txtPFS(PFS_Index).Text = Format(Val(Reply) * 100, ("##0.0#"))
                                    LTCalibration.lblFValue(PFS_Index).Text = Format(Val(allGiDevices(MainForm.CurDevInd).FullScaleFlow) * Val(LTCalibration.PFS(PFS_Index)), ("##0.0##"))
                                End If
                            End If
                            LTCalibration.ProgressBar1.PerformStep()
                            ' Address 62 is the only one that ends the load. If its reply never
                            ' arrives, EELoadActive stays True and every later MR reply is still
                            ' read as calibration data.
                            If MemAddress = 62 Then
                                LTCalibration.EELoadActive = False
                                LTCalibration.ProgressBar1.Visible = False
                            End If
                    End Select
                End If
            ElseIf EditConfig.ReadyToReadEE Then
                MemAddress = myCommandInfo.Arguments(0)
                ' Addresses 95 to 100 fill text boxes 6 to 11 by a fixed offset; for example, 95 -
                ' 89 = 6 and 100 - 89 = 11.
                If 95 <= MemAddress And MemAddress <= 100 Then
                    EditConfig.txtBoxes(MemAddress - 89).Text = Reply
                Else
                    ' The remaining addresses map to boxes 0 to 5 one by one, and any other
                    ' address is ignored.
                    Select Case MemAddress
                        Case 1 : EditConfig.txtBoxes(0).Text = Reply
                        Case 2 : EditConfig.txtBoxes(1).Text = Reply
                        Case 7 : EditConfig.txtBoxes(2).Text = Reply
                        Case 8 : EditConfig.txtBoxes(3).Text = Reply
                        Case 56 : EditConfig.txtBoxes(4).Text = Reply
                        Case 59 : EditConfig.txtBoxes(5).Text = Reply
                    End Select
                End If

            Else
                ' The raw reply is echoed to the memory-access window for every address, before
                ' and independent of the address-specific handling below.
                If EE_Access.EE_Access_Active Then
                    EE_Access.lblMR_Reply.Text = Reply
                End If

                ' Each flag records whether that panel's singleton is open. Note that
                ' txtboxisNothing belongs to CopyFilePanel, LCD_PanelClosed to LCD_Panel, myform6Null
                ' to FindDirectoriesPanel, FUC_PanelClosed to FUC_Panel and GasTablePanelClosed to
                ' GasTablePanel. A panel is only written to when it exists.
                txtboxisNothing = CopyFilePanel.panelInstance Is Nothing
                LCD_PanelClosed = LCD_Panel.panelInstance Is Nothing
                myform6Null = FindDirectoriesPanel.panelInstance Is Nothing
                FUC_PanelClosed = FUC_Panel.panelInstance Is Nothing
                GasTablePanelClosed = GasTablePanel.panelInstance Is Nothing
                ' Each case compares the requested address with a string literal. Addresses
                ' without a case, and address 26, change nothing and return False.
                Select Case myCommandInfo.Arguments(0)
                    Case "1"
                        ' A serial number needs at least six characters. A shorter reply is logged
                        ' and leaves the stored serial unchanged.
                        If Len(Reply) > 5 Then
                            allGiDevices(MainForm.CurDevInd).SerialNumber = Reply
                            ' During a sync-all the status bar shows only the serial of the device
                            ' at SelectedDevInd. During a run-all update without sync-all it is
                            ' not updated at all.
                            If MainForm.RunAllPIupdateActive = False Then
                                If MainForm.SyncAllActive = False Then
                                    MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                Else
                                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                    End If
                                End If
                            Else
                                If MainForm.SyncAllActive Then
                                    If MainForm.SelectedDevInd = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                    End If
                                End If
                            End If

                            ' The copy-file panel label is refreshed from the stored record rather
                            ' than from the reply, which here hold the same text.
                            If txtboxisNothing = False Then
                                CopyFilePanel.GetInstance.lblSerialNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
                            End If
                            If EditConfig.ReadyToReadEE Then
                                EditConfig.txtBoxes(0).Text = Reply
                            End If
                            EE_ProcessSuccessful = True
                        Else
                            ' Rejected replies are only written to the console. Nothing is shown
                            ' in the windows, and the stored value stays as it was.
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                    Case "2"
                        ' Model numbers follow the same at-least-six-character rule as serial
                        ' numbers.
                        If Len(Reply) > 5 Then
                            allGiDevices(MainForm.CurDevInd).ModelNumber = Reply
                            If txtboxisNothing = False Then CopyFilePanel.GetInstance.lblModelNumber.Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                            If EditConfig.ReadyToReadEE Then
                                EditConfig.txtBoxes(1).Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                            End If
                            EE_ProcessSuccessful = True
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                    Case "100"
                        If Len(Reply) > 0 Then
                            ' Unlike most addresses, the user tag name is written to the device
                            ' record only when the FUC panel is open. With the panel closed, a
                            ' valid reply is discarded.
                            If FUC_PanelClosed = False Then
                                allGiDevices(MainForm.CurDevInd).UserDefTagName = Reply
                                FUC_Panel.GetInstance.txtUserTagName.Text = Reply
                            End If
                        Else
                            Console.WriteLine("Mem Index 100 Data not valid: " & Reply)
                        End If

                        'Find directories
                        '-----------------
                    Case "20"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).KFInternalIndex = Reply
                            If myform6Null = False Then
                                ' Val turns a non-numeric reply into 0. A NumericUpDown raises an
                                ' exception when given a value outside its Minimum to Maximum
                                ' range, so replies must fit the control's limits.
                                FindDirectoriesPanel.GetInstance.numNRFtimeInterval.Value = Val(Reply)
                            End If
                        Else
                            Console.WriteLine("Mem Index 20 Data not valid: " & Reply)
                        End If
                    Case "21"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).KfactorMode = Reply
                            If myform6Null = False Then
                                FindDirectoriesPanel.GetInstance.txtUDKfactor.Text = Reply
                            End If
                        Else
                            Console.WriteLine("Mem Index 21 Data not valid: " & Reply)
                        End If
                    Case "36"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).UDUnitKfactor = Reply
                            If myform6Null = False Then
                                FindDirectoriesPanel.GetInstance.txtUDUfactor.Text = allGiDevices(MainForm.CurDevInd).UDUnitKfactor
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    Case "37"
                        If Len(Reply) > 0 Then
                            ' "M" is the default. Only 1, 60 and 3600 seconds are recognised; for
                            ' example, 3600 selects "Hour" and stores "H". Any other value keeps
                            ' "Minute". The panel is set only when FindDirectoriesPanel is open.
                            allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "M"
                            TextValue = "Minute"
                            ' Val reads only the leading number, so a reply such as "60.0" still
                            ' selects Minute.
                            timeValue = Val(Reply)
                            If timeValue = 1 Then
                                TextValue = "Second"
                                allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "S"
                            ElseIf timeValue = 60 Then
                                TextValue = "Minute"
                                allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "M"
                            ElseIf timeValue = 3600 Then
                                TextValue = "Hour"
                                allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = "H"
                            End If

                            If myform6Null = False Then
                                FindDirectoriesPanel.GetInstance.cmbTimeBase.SelectedItem = TextValue
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                    Case "38"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = Reply
                            If myform6Null = False Then
                                ' Three spellings count as no and three as yes. Any other text
                                ' leaves the box unchecked, while the raw reply is still stored
                                ' exactly as received.
                                If allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "N" Or allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "0" Or allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "78" Then
                                    FindDirectoriesPanel.GetInstance.chbUseDensity.Checked = False
                                ElseIf allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "Y" Or allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "1" Or allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = "89" Then
                                    FindDirectoriesPanel.GetInstance.chbUseDensity.Checked = True
                                Else
                                    FindDirectoriesPanel.GetInstance.chbUseDensity.Checked = False
                                End If


                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                        'copy file
                        '-----------------
                    Case "104"
                        If Len(Reply) > 0 Then
                            ' This value appears on the copy-file panel's device-function label,
                            ' and the address counts as a successful read.
                            allGiDevices(MainForm.CurDevInd).FD_at_STD = Reply
                            If txtboxisNothing = False Then CopyFilePanel.GetInstance.lblDeviceFunction.Text = allGiDevices(MainForm.CurDevInd).FD_at_STD
                            If GasTablePanelClosed = False Then
                            End If
                            EE_ProcessSuccessful = True
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                    Case "1000" 'this is 'PV"as a command (Property value)
                        If Len(Reply) > 0 Then
                            ' MemAddress is reused here as a character position. The text after
                            ' the first colon is kept and every space is removed. Only N or Y is
                            ' then accepted, and anything else stores N; for example, "X: Y "
                            ' becomes "Y".
                            MemAddress = InStr(Reply, ":")
                            If MemAddress > 0 Then
                                TextValue = Microsoft.VisualBasic.Mid$(Reply, MemAddress + 1)
                                ' Each pass removes the first remaining space. The loop ends when
                                ' InStr finds none and returns 0, which also ends it at once for
                                ' text with no spaces.
                                Do
                                    MemAddress = InStr(TextValue, " ")
                                    If MemAddress Then
                                        TextValue = Microsoft.VisualBasic.Left$(TextValue, MemAddress - 1) + Microsoft.VisualBasic.Mid$(TextValue, MemAddress + 1)
                                    End If
                                Loop Until MemAddress = 0
                                If TextValue = "N" Or TextValue = "Y" Then
                                    ' This address updates allPiDevices, not allGiDevices, at the
                                    ' same device index.
                                    allPiDevices(MainForm.CurDevInd).BackDoorEnabled = TextValue
                                Else
                                    allPiDevices(MainForm.CurDevInd).BackDoorEnabled = "N"
                                End If
                            Else
                                Console.WriteLine("Delimiter missing for BackDoorEnabled reply:  " & Reply)
                            End If
                        Else
                            Console.WriteLine("BackDoorEnabled Data not valid: " & Reply)
                        End If

                    Case "105"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).CalibrationFluidName = Reply
                            If txtboxisNothing = False Then
                            End If
                            If GasTablePanelClosed = False Then
                            End If
                            EE_ProcessSuccessful = True
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                    Case "48"
                        If Len(Reply) > 0 Then
                            ' Only values from 0 up to, but not including, 3 are stored. Because
                            ' Val reads the leading number, "2.5" is accepted. An out-of-range
                            ' reply is dropped without a log line.
                            If Val(Reply) >= 0 And Val(Reply) < 3 Then
                                allGiDevices(MainForm.CurDevInd).FlowReadingAveraging = Reply
                                If FUC_PanelClosed = False Then
                                End If
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If


                    Case "95"
                        If Len(Reply) > 0 Then
                            ' The fluid name is stored and shown in the gas-table panel's
                            ' operating-fluid box.
                            allGiDevices(MainForm.CurDevInd).FlowingFluid = Reply
                            If GasTablePanelClosed = False Then
                                GasTablePanel.GetInstance.txtOperatingFluidName.Text = allGiDevices(MainForm.CurDevInd).FlowingFluid
                            End If
                            If FUC_PanelClosed = False Then
                            End If
                            If EditConfig.ReadyToReadEE Then
                                EditConfig.txtBoxes(7).Text = Reply
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If

                    Case "98"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).GT_CalibrationDate = Reply
                            ' The calibration date is shown in the copy-file panel's lblTPOption
                            ' label.
                            If txtboxisNothing = False Then CopyFilePanel.GetInstance.lblTPOption.Text = allGiDevices(MainForm.CurDevInd).GT_CalibrationDate
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    Case "61"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).CalibrationFactor = Reply
                            If GasTablePanelClosed = False Then
                                GasTablePanel.GetInstance.txtKalfactor.Text = allGiDevices(MainForm.CurDevInd).CalibrationFactor
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    Case "127"
                        If Len(Reply) > 0 Then
                            If EditConfig.ReadyToReadEE Then
                                ' Addresses 127 and 128 are only shown for configuration editing
                                ' and are never kept in the device record.
                                EditConfig.txtBoxes(10).Text = Reply
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    Case "128"
                        If Len(Reply) > 0 Then
                            If EditConfig.ReadyToReadEE Then
                                EditConfig.txtBoxes(11).Text = Reply
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    Case "109"
                        If Len(Reply) > 0 Then
                            ' The due date is stored in the device record even when no window
                            ' shows it.
                            allGiDevices(MainForm.CurDevInd).GT_CalDateDue = Reply
                            If EditConfig.ReadyToReadEE Then
                                EditConfig.txtBoxes(12).Text = Reply
                            End If
                            If GasTablePanelClosed = False Then
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    ' Address 26 has an empty case, so its reply has no effect.
                    Case "26"

                    Case "28"
                        If Len(Reply) > 0 Then
                            allGiDevices(MainForm.CurDevInd).LCD_Mask = Reply
                            If LCD_PanelClosed = False Then
                                ' Bits 0 to 12 of the mask drive the thirteen check boxes by bit
                                ' position. For example, a reply of 5 (binary 101) checks boxes 0
                                ' and 2 and clears the others. Higher bits are ignored, and CInt
                                ' raises an exception on non-numeric text.
                                BitSum = CInt(Reply)
                                For BitIndex = 0 To 12
                                    BitValue = 1 << BitIndex
                                    ' MemAddress is reused to hold the masked bit, which is
                                    ' nonzero only when that bit is set.
                                    MemAddress = BitValue And BitSum
                                    If MemAddress > 0 Then
                                        LCD_Panel.GetInstance.chkMask(BitIndex).Checked = True
                                    Else
                                        LCD_Panel.GetInstance.chkMask(BitIndex).Checked = False
                                    End If
                                Next
                            End If
                        Else
                            Console.WriteLine("Data not valid: " & Reply)
                        End If
                    Case Else
                End Select
            End If
        End If


        Return EE_ProcessSuccessful
    End Function


    'this will Process the replies for 'N' command initiated by the MainForm.
    Friend Function Process_N_Message(ByVal Reply As String) As Boolean

        ' Returns True for any reply of the form N:<value> with a non-empty value, whether or not
        ' that value changes any state. Otherwise it logs the cause and returns False.
        Dim ReplyCommand As String
        Dim ColonIndex As Integer
        Dim myDelimiter As String
        Dim myFormNull As Boolean
        Dim Test_N2_ReplyisE_orD As Boolean
        Dim Message_Success As Boolean
        Dim N_Argument As String
        Dim LValue As Integer
        Dim ValidMessage1 As Integer = 1

        Message_Success = False
        myDelimiter = ":"

        myFormNull = FindDirectoriesPanel.panelInstance Is Nothing

        ' InStr is 1-based and returns 0 when the colon is absent. For "N:E" it returns 2, so the
        ' command is "N" and the argument is "E"; for "N:" the argument is empty and the reply is
        ' rejected.
        ColonIndex = InStr(Reply, myDelimiter)
        If ColonIndex > 0 Then

            ReplyCommand = Microsoft.VisualBasic.Left$(Reply, ColonIndex - 1)

            If ReplyCommand = "N" Then
                N_Argument = Microsoft.VisualBasic.Mid$(Reply, ColonIndex + 1)
                If Len(N_Argument) > 0 Then
                    ' LValue starts at 0 and is raised once, on the well-formed path only, so the
                    ' final comparison with ValidMessage1 succeeds exactly when parsing passed
                    ' every check.
                    LValue = LValue + 1
                    ' During an RS-485 address search, only a D or E argument marks the address as
                    ' found. Any other argument changes nothing but still returns True.
                    If HW_RS485Find.SearchAddress_Active Then
                        Test_N2_ReplyisE_orD = N_Argument = "D" Or N_Argument = "E"
                        If Test_N2_ReplyisE_orD Then
                            HW_RS485Find.AddressFound = True
                            HW_RS485Find.lblReply.Text = Reply
                        End If
                    Else
                        ' Outside a search, the argument is stored for the current device. The
                        ' flag variable is reused to hold the pending new-address request, which
                        ' is reported as successful and then cleared so that it shows only once.
                        allGiDevices(MainForm.CurDevInd).N2_RollBack = N_Argument
                        Test_N2_ReplyisE_orD = HW_RS485Find.NewAddressCheck_Request
                        If Test_N2_ReplyisE_orD Then
                            HW_RS485Find.AddressChanged_Success = True
                            HW_RS485Find.lblNotify1.ForeColor = Color.Green
                            HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
                            HW_RS485Find.lblNotify1.Visible = True
                            HW_RS485Find.NewAddressCheck_Request = False
                        End If

                    End If
                Else
                    Console.WriteLine("Argument#1 is missing for 'N' command")
                    Return Message_Success
                End If
            Else
                Console.WriteLine("Command is not: N")
                Return Message_Success
            End If
        Else
            Console.WriteLine("Delimiter for 'N' command ':' is missing")
            Return Message_Success
        End If

        Test_N2_ReplyisE_orD = LValue = ValidMessage1
        If Test_N2_ReplyisE_orD Then Message_Success = True

        Return Message_Success

    End Function

End Class
