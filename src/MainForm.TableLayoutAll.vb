' Builds and drives the all-device grid on MainForm. InitializeTableLayout rebuilds
' TableLayoutPanel1 with one row per entry of AllPIDevIndexes, filling labels, enable/disable
' buttons and unit combos from the parallel allPiDevices and allGiDevices arrays. Each row's
' controls get TabIndex values from a row * 4 numbering, and SetPText_KeyPress reverses it after
' FindFocussedControl finds the focused control. That handler only records a setpoint request in
' the AllPI_SP_ fields and raises AllPISPRequest, whereas SetPText_KeyPressCurrent stores the
' current device's setpoint and queues an "s," command at once. Both key handlers let through
' digits, Backspace and character 46 and discard every other key except Enter.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled from the chosen device's RS485Address together with AllPI_SP_Index and
    ''' AllPI_SP_Value, just before AllPISPRequest is set.
    ''' </summary>
    Public strAllPI_SP_Address As String

    Friend AllPI_SP_Index As Integer   'to store index of a PI to request setpoint
    Friend AllPI_SP_Value As String   'to store the set point value


    ''' <summary>
    ''' Rebuilds the grid from scratch on each call. Column count depends on whether any controllers
    ''' exist: 7 columns, or 9 with temperature reading and temperature alarm. Rows whose
    ''' AllPIDevIndexes entry is negative are still created but left blank, and every button in them
    ''' shows green "E".
    ''' </summary>
    Friend Sub InitializeTableLayout()
        Dim k As Integer
        Dim i As Integer
        Dim j As Integer
        Dim EngUnit As String
        Dim SpacePosition As Integer
        Dim TotalUnits As String
        EngUnit = ""

        GroupBox1.Visible = True

        ' Layout is suspended while dozens of controls are added and resumed at the end, so the
        ' panel lays out once instead of after every Add.
        TableLayoutPanel1.SuspendLayout()
        ' Clearing drops the previous rows' controls before the per-row arrays are overwritten
        ' with new ones below.
        TableLayoutPanel1.Controls.Clear()

        TableLayoutPanel1.Size = New Size(737, 25)
        TableLayoutPanel1.MaximumSize = New Size(767, 325)
        Me.Refresh()

        If NumOfControllers > 0 Then
            TableLayoutPanel1.ColumnCount = 9
            TableLayoutPanel1.Size = New Size(857, 25)
            TableLayoutPanel1.MaximumSize = New Size(880, 325)
            Label11.Location = New Point(790, 13)
            Label10.Location = New Point(730, 13)
            Label10.Visible = True
            Label11.Visible = True
            ' The box and form widen as for a temperature meter in Run PI Update (Current).
            Me.Width = 910
            GroupBox1.Width = 880
        Else
            TableLayoutPanel1.ColumnCount = 7
            TableLayoutPanel1.Size = New Size(740, 25)
            TableLayoutPanel1.MaximumSize = New Size(770, 325)
            Label10.Visible = False
            Label11.Visible = False
        End If
        ' RowCount comes from TotalPIDev, so AllPIDevIndexes and every per-row control array need
        ' at least TotalPIDev slots, or the loops below index past their ends.
        TableLayoutPanel1.RowCount = TotalPIDev
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.Refresh()

        TableLayoutPanel1.ColumnStyles.Clear()

        ' Columns are numbered by the order of these Add calls, 0 to 6, matching the column
        ' arguments of Controls.Add below. The seven fixed widths sum to 700 pixels
        ' (40+140+120+160+120+50+70), or 800 with both temperature columns.
        Dim csDevice As New ColumnStyle()
        csDevice.SizeType = SizeType.Absolute
        csDevice.Width = 40
        TableLayoutPanel1.ColumnStyles.Add(csDevice)

        Dim csTagName As New ColumnStyle()
        csTagName.SizeType = SizeType.Absolute
        csTagName.Width = 140
        TableLayoutPanel1.ColumnStyles.Add(csTagName)

        Dim csFlowRate As New ColumnStyle()
        csFlowRate.SizeType = SizeType.Absolute
        csFlowRate.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(csFlowRate)

        Dim csTotalizer As New ColumnStyle()
        csTotalizer.SizeType = SizeType.Absolute
        csTotalizer.Width = 160
        TableLayoutPanel1.ColumnStyles.Add(csTotalizer)

        Dim csTotalizer2 As New ColumnStyle()
        csTotalizer2.SizeType = SizeType.Absolute
        csTotalizer2.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(csTotalizer2)

        Dim csFlowAlarm As New ColumnStyle()
        csFlowAlarm.SizeType = SizeType.Absolute
        csFlowAlarm.Width = 50
        TableLayoutPanel1.ColumnStyles.Add(csFlowAlarm)

        Dim csEngUnit As New ColumnStyle()
        csEngUnit.SizeType = SizeType.Absolute
        csEngUnit.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(csEngUnit)

        If NumOfControllers > 0 Then
            Dim csTemp As New ColumnStyle()
            csTemp.SizeType = SizeType.Absolute
            csTemp.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(csTemp)

            Dim csTempAlarm As New ColumnStyle()
            csTempAlarm.SizeType = SizeType.Absolute
            csTempAlarm.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(csTempAlarm)
        End If

        TableLayoutPanel1.RowStyles.Clear()

        ' Every row gets a fixed 24-pixel height, which leaves room for the 20-pixel panels and
        ' buttons placed in it.
        For k = 0 To (TableLayoutPanel1.RowCount - 1)
            Dim RowSty As New RowStyle()
            RowSty.SizeType = SizeType.Absolute
            RowSty.Height = 24
            TableLayoutPanel1.RowStyles.Add(RowSty)
        Next

        For i = 0 To (TableLayoutPanel1.RowCount - 1)
            ' j is the device index for this row, and a negative j marks an empty row. Each column
            ' loop below repeats the same lookup.
            j = AllPIDevIndexes(i)
            DeviceNum(i) = New Label()
            DeviceNum(i).Size = New Size(34, 14)
            DeviceNum(i).TextAlign = ContentAlignment.BottomLeft
            Dim devMargin As Padding = DeviceNum(i).Margin
            ' A top margin of 4 lowers the label text so it lines up with the 20-pixel buttons in
            ' the row. The other margins keep their defaults.
            DeviceNum(i).Margin = New Padding(devMargin.Left, 4, devMargin.Right, devMargin.Bottom)
            ' The shown number is one-based: device index 0 displays as 1.
            If j >= 0 Then DeviceNum(i).Text = (j + 1)
            TableLayoutPanel1.Controls.Add(DeviceNum(i), 0, i)
        Next

        For row = 0 To (TableLayoutPanel1.RowCount - 1)
            j = AllPIDevIndexes(row)
            TagName(row) = New Label()
            TagName(row).Size = New Size(135, 14)
            TagName(row).TextAlign = ContentAlignment.BottomLeft
            TagName(row).Margin = New Padding(0, 4, 0, 0)
            If j >= 0 Then TagName(row).Text = myDeviceName(j)
            TableLayoutPanel1.Controls.Add(TagName(row), 1, row)
        Next

        For row = 0 To (TableLayoutPanel1.RowCount - 1)
            j = AllPIDevIndexes(row)
            FlowRate(row) = New Label()
            FlowRate(row).Size = New Size(115, 14)
            FlowRate(row).TextAlign = ContentAlignment.BottomLeft
            FlowRate(row).Margin = New Padding(0, 4, 0, 0)
            ' Reading and unit are read from two different arrays at the same index j, so
            ' allPiDevices and allGiDevices must stay in step.
            If j >= 0 Then FlowRate(row).Text = (allPiDevices(j).VolFlow & " " & allGiDevices(j).VolFlowUnits)
            TableLayoutPanel1.Controls.Add(FlowRate(row), 2, row)
        Next

        For row = 0 To (TableLayoutPanel1.RowCount - 1)
            j = AllPIDevIndexes(row)

            Totalizer(row) = New Label()
            Totalizer(row).Size = New Size(128, 14)
            Totalizer(row).TextAlign = ContentAlignment.BottomLeft
            Totalizer(row).Margin = New Padding(0, 4, 0, 0)
            Totalizer(row).Anchor = AnchorStyles.Left
            Totalizer(row).Location = New Point(0, 2)

            If j >= 0 Then
                TotalUnits = GetTotalUnitsAllPI(j)

                Totalizer(row).Text = (allPiDevices(j).Total1Reading & " " & TotalUnits)
            End If

            ' Each main totalizer cell is a panel holding the reading label at the left and a
            ' 20-pixel button at the right. The panel is 158 wide to fit the 160 column, and the
            ' button's x of 138 is 158 minus 20.
            Tot1Panel(row) = New Panel()
            Tot1Panel(row).Size = New Size(158, 20)

            Tot1OnOff(row) = New Button()
            Tot1OnOff(row).Size = New Size(20, 20)


            Tot1OnOff(row).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Tot1OnOff(row).Margin = New Padding(0, 0, 0, 0)

            ' Only mode "D" shows red "D". Any other value, or no device, shows green "E".
            If j >= 0 AndAlso allGiDevices(j).Total1Mode = "D" Then
                Tot1OnOff(row).BackColor = System.Drawing.Color.Red
                Tot1OnOff(row).Text = "D"
            Else
                Tot1OnOff(row).BackColor = System.Drawing.Color.GreenYellow
                Tot1OnOff(row).Text = "E"
            End If

            Tot1OnOff(row).Anchor = AnchorStyles.Right
            Tot1OnOff(row).Location = New Point(138, 0)
            ' Per-row controls are numbered row * 4 + 51 and up, so that the setpoint handler can
            ' recover the row from TabIndex.
            Tot1OnOff(row).TabIndex = row * 4 + 51

            ' Every row's button shares this one handler, so the row is not passed in the call
            ' itself.
            AddHandler Tot1OnOff(row).Click, New EventHandler(AddressOf Tot1_OnOff_All_Click)
            Tot1Panel(row).Controls.Add(Totalizer(row))
            Tot1Panel(row).Controls.Add(Tot1OnOff(row))
            toolTip1.SetToolTip(Tot1OnOff(row), "Main Totalizer On/Off control") 'attaching tool tip

            TableLayoutPanel1.Controls.Add(Tot1Panel(row), 3, row)

        Next

        For row = 0 To (TableLayoutPanel1.RowCount - 1)
            j = AllPIDevIndexes(row)

            Totalizer2(row) = New Label()
            Totalizer2(row).Size = New Size(88, 14)
            Totalizer2(row).TextAlign = ContentAlignment.BottomLeft
            Totalizer2(row).Margin = New Padding(0, 4, 0, 0)
            Totalizer2(row).Anchor = AnchorStyles.Left
            Totalizer2(row).Location = New Point(0, 2)
            If j >= 0 Then
                TotalUnits = GetTotalUnitsAllPI(j)

                Totalizer2(row).Text = (allPiDevices(j).Total2Reading & " " & TotalUnits)
            End If

            Tot2Panel(row) = New Panel()
            ' Uses the same panel layout as the main totalizer, sized for the 120 column: 118
            ' wide, with the button at 98.
            Tot2Panel(row).Size = New Size(118, 20)

            Tot2OnOff(row) = New Button()
            Tot2OnOff(row).Size = New Size(20, 20)
            Tot2OnOff(row).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Tot2OnOff(row).Margin = New Padding(0, 0, 0, 0)
            If j >= 0 AndAlso allGiDevices(j).Total2Mode = "D" Then
                Tot2OnOff(row).BackColor = System.Drawing.Color.Red
                Tot2OnOff(row).Text = "D"
            Else
                Tot2OnOff(row).BackColor = System.Drawing.Color.GreenYellow
                Tot2OnOff(row).Text = "E"
            End If


            Tot2OnOff(row).Anchor = AnchorStyles.Right
            Tot2OnOff(row).Location = New Point(98, 0)
            ' Row 2, for example, gets 60 here, next to 59 for its main totalizer button and 61
            ' for its flow alarm button.
            Tot2OnOff(row).TabIndex = row * 4 + 52
            AddHandler Tot2OnOff(row).Click, New EventHandler(AddressOf Tot2_OnOff_All_Click)
            Tot2Panel(row).Controls.Add(Totalizer2(row))
            Tot2Panel(row).Controls.Add(Tot2OnOff(row))
            toolTip1.SetToolTip(Tot2OnOff(row), "Pilot Totalizer#2 On/Off control") 'attaching tool tip

            TableLayoutPanel1.Controls.Add(Tot2Panel(row), 4, row)

        Next

        For row = 0 To (TableLayoutPanel1.RowCount - 1)
            j = AllPIDevIndexes(row)

            FlowAlarm(row) = New Label()
            FlowAlarm(row).Size = New Size(18, 14)
            FlowAlarm(row).TextAlign = ContentAlignment.BottomLeft
            FlowAlarm(row).Margin = New Padding(0, 0, 0, 0)
            If j >= 0 Then FlowAlarm(row).Text = allPiDevices(j).FlowAlarmReading

            AlmPanel(row) = New Panel()
            ' The alarm cell is a 49-pixel panel in the 50-pixel column. The button sits at x 28,
            ' which leaves the left part for the alarm reading label.
            AlmPanel(row).Size = New Size(49, 20)

            AlmOnOff(row) = New Button()
            AlmOnOff(row).Size = New Size(20, 20)
            AlmOnOff(row).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            AlmOnOff(row).Margin = New Padding(0, 0, 0, 0)

            If j >= 0 AndAlso allGiDevices(j).FlowAlarmMode = "D" Then
                AlmOnOff(row).BackColor = System.Drawing.Color.Red
                AlmOnOff(row).Text = "D"
            Else
                AlmOnOff(row).BackColor = System.Drawing.Color.GreenYellow
                AlmOnOff(row).Text = "E"
            End If

            AlmOnOff(row).Anchor = AnchorStyles.Right
            AlmOnOff(row).Location = New Point(28, 0)
            ' The flow alarm button takes the third number of the row's group, row * 4 + 53.
            AlmOnOff(row).TabIndex = row * 4 + 53
            AddHandler AlmOnOff(row).Click, New EventHandler(AddressOf Alm_OnOff_All_Click)
            AlmPanel(row).Controls.Add(FlowAlarm(row))
            AlmPanel(row).Controls.Add(AlmOnOff(row))
            toolTip1.SetToolTip(AlmOnOff(row), "Alarm On/Off control")

            TableLayoutPanel1.Controls.Add(AlmPanel(row), 5, row)

        Next

        For row = 0 To (TableLayoutPanel1.RowCount - 1)
            j = AllPIDevIndexes(row)

            cboEngUnit(row) = New ComboBox()
            ' DropDownList lets the user pick only listed units; typed text is not accepted.
            cboEngUnit(row).Size = New Size(65, 10)
            cboEngUnit(row).DropDownStyle = ComboBoxStyle.DropDownList

            cboEngUnit(row).Margin = New Padding(2, 0, 0, 0)
            cboEngUnit(row).TabIndex = row * 4 + 54

            If j >= 0 Then
                If cboEngUnit(row).Items.Count = 0 Then
                    ' The list has 29 entries. Selection below matches by equal text, so a device
                    ' unit is found only if it equals one of these strings once spaces are
                    ' removed.
                    cboEngUnit(row).Items.AddRange(New Object() {"%", "ml/sec", "ml/min", "ml/hr", "L/sec", "L/min", "L/hr", "m3/sec", "m3/min", "m3/hr", "f3/sec", "f3/min", "f3/hr", "Gl/sec", "Gl/Min", "Gal/hr", "g/sec", "g/min", "g/hr", "kg/sec", "kg/min", "kg/hr", "Lb/sec", "Lb/min", "Lb/hr", "t/sec", "t/min", "t/hr", "User"})
                    If Len(allGiDevices(j).VolFlowUnits) > 0 Then
                        EngUnit = allGiDevices(j).VolFlowUnits
                        ' Removes spaces one at a time, so "L / min" becomes "L/min" before it is
                        ' matched against the list. The loop ends when InStr finds no space and
                        ' returns 0.
                        Do
                            SpacePosition = InStr(EngUnit, " ")
                            If SpacePosition <> 0 Then
                                EngUnit = Strings.Left(EngUnit, SpacePosition - 1) & Mid(EngUnit, SpacePosition + 1)
                            End If
                        Loop Until SpacePosition = 0
                        cboEngUnit(row).SelectedItem = EngUnit
                    Else
                        ' When the device has an empty unit string, the combo defaults to "%".
                        cboEngUnit(row).SelectedItem = "%"
                    End If
                End If
            End If
            ' The handler is attached after the initial unit is selected, so only a user's pick
            ' raises cboEngUnit_All_SelectedIndexChanged.
            AddHandler cboEngUnit(row).SelectedIndexChanged, AddressOf cboEngUnit_All_SelectedIndexChanged

            ' Rows with a negative j keep an empty combo with no items.
            TableLayoutPanel1.Controls.Add(cboEngUnit(row), 6, row)

        Next

        If NumOfControllers > 0 Then

            ' Temperature cells are built only in the nine-column layout, filling the columns 7
            ' and 8 added earlier.
            For row = 0 To (TableLayoutPanel1.RowCount - 1)

                TempReading(row) = New Label()
                TempReading(row).Size = New Size(49, 14)
                TempReading(row).TextAlign = ContentAlignment.BottomLeft
                TempReading(row).Margin = New Padding(0, 4, 0, 0)
                TempReading(row).Text = "70.1 F"
                TableLayoutPanel1.Controls.Add(TempReading(row), 7, row)

            Next

            For row = 0 To (TableLayoutPanel1.RowCount - 1)
                j = AllPIDevIndexes(row)

                TempAlarm(row) = New Label()
                TempAlarm(row).Size = New Size(18, 14)
                TempAlarm(row).TextAlign = ContentAlignment.BottomLeft
                TempAlarm(row).Margin = New Padding(0, 0, 0, 0)
                If j >= 0 Then TempAlarm(row).Text = allPiDevices(j).TempAlarmReading

                TAlmPanel(row) = New Panel()
                TAlmPanel(row).Size = New Size(49, 20)

                TAlmOnOff(row) = New Button()
                TAlmOnOff(row).Size = New Size(20, 20)
                TAlmOnOff(row).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                TAlmOnOff(row).Margin = New Padding(0, 0, 0, 0)

                If j >= 0 AndAlso allGiDevices(j).TempAlarmMode = "D" Then
                    TAlmOnOff(row).BackColor = System.Drawing.Color.Red
                    TAlmOnOff(row).Text = "D"
                Else
                    TAlmOnOff(row).BackColor = System.Drawing.Color.GreenYellow
                    TAlmOnOff(row).Text = "E"
                End If

                TAlmOnOff(row).Anchor = AnchorStyles.Right
                TAlmOnOff(row).Location = New Point(28, 0)
                ' The temperature alarm button takes row * 4 + 55 in the same numbering.
                TAlmOnOff(row).TabIndex = row * 4 + 55
                AddHandler TAlmOnOff(row).Click, New EventHandler(AddressOf TAlm_OnOff_All_Click)
                TAlmPanel(row).Controls.Add(TempAlarm(row))
                TAlmPanel(row).Controls.Add(TAlmOnOff(row))
                toolTip1.SetToolTip(TAlmOnOff(row), "Temperature Alarm On/Off control")

                TableLayoutPanel1.Controls.Add(TAlmPanel(row), 8, row)

            Next
        End If

        TableLayoutPanel1.ResumeLayout()

        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Key filter for the grid's setpoint boxes. Keys.Back is 8 and Keys.Delete is 46, which is
    ''' also the code of ".", so the period passes along with digits and Backspace. Any other key
    ''' except Enter is swallowed by setting e.Handled.
    ''' </summary>
    Friend Sub SetPText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim j As Integer
        Dim c As Integer

        c = Asc(e.KeyChar)
        If Not (IsNumeric(Chr(c)) = True _
                Or c = Keys.Back _
                Or c = Keys.Delete) Then

            ' Keys.Enter is 13, the carriage-return character that the Enter key produces in
            ' KeyPress.
            If c = Keys.Enter Then

                Dim iFromTabIndex As Integer
                ' The row is taken from the control found by walking down from the form, not from
                ' sender.
                With FindFocussedControl(Me)
                    ' Controls with TabIndex below 50 are outside the grid numbering, and Enter on
                    ' them does nothing.
                    If .TabIndex >= 50 Then
                        ' Maps a tab index back to its table row using the row * 4 + 50 numbering
                        ' from InitializeTableLayout, so 62 gives row 3. "/" divides as floating
                        ' point and the Integer assignment rounds, so the row comes back exactly
                        ' only when TabIndex - 50 is a multiple of 4.
                        iFromTabIndex = (.TabIndex - 50) / 4
                        j = AllPIDevIndexes(iFromTabIndex)


                        ' An empty box ends silently. Otherwise the request is only recorded here,
                        ' and AllPISPRequest flags it for other code to act on.
                        If Len(SetPoint(iFromTabIndex).Text) > 0 Then

                            AllPI_SP_Index = j

                            strAllPI_SP_Address = allGiDevices(j).RS485Address

                            ' Val reads the leading number and stops at the first character it
                            ' cannot parse. AllPI_SP_Value is a String, so the Double from Val is
                            ' turned back into text.
                            AllPI_SP_Value = Val(SetPoint(iFromTabIndex).Text)

                            AllPISPRequest = True
                            ' Enter leaves through Exit Sub before the final check, so that key is
                            ' never marked handled.
                            Exit Sub
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End With

            Else

                ' Zero marks a rejected key for the check at the end.
                c = 0
            End If
        End If

        If c = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same key filter for the single-device view, which uses only SetPoint(0) and the device at
    ''' CurDevInd. An empty box on Enter does nothing.
    ''' </summary>
    Friend Sub SetPText_KeyPressCurrent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Integer

        c = Asc(e.KeyChar)
        If Not (IsNumeric(Chr(c)) = True _
                Or c = Keys.Back _
                Or c = Keys.Delete) Then

            If c = Keys.Enter Then


                If Len(SetPoint(0).Text) > 0 Then

                    ' The setpoint is stored on the device first, and the queued command is built
                    ' from that stored value: a box holding 25 queues "s,25".
                    allPiDevices(CurDevInd).SetPoint = Val(SetPoint(0).Text)
                    ' The address goes into strCurrentAddress before queuing, because the command
                    ' text itself carries no address.
                    strCurrentAddress = allGiDevices(CurDevInd).RS485Address
                    SendComandToTxQueue("s" & "," & allPiDevices(CurDevInd).SetPoint)
                    Exit Sub

                End If
            Else

                c = 0
            End If
        End If

        If c = 0 Then e.Handled = True

    End Sub


    ''' <summary>
    ''' Follows ActiveControl down from ctr while each control is a ContainerControl, such as a Form
    ''' or UserControl, and returns the first control that is not one. If a container has no active
    ''' control, Nothing is returned, and a caller reading .TabIndex on the result would then fail.
    ''' </summary>
    Public Function FindFocussedControl(ByVal ctr As Control) As Control
        Dim cc As ContainerControl = TryCast(ctr, ContainerControl)
        While cc IsNot Nothing
            ctr = cc.ActiveControl
            cc = TryCast(ctr, ContainerControl)
        End While
        Return ctr
    End Function

End Class
