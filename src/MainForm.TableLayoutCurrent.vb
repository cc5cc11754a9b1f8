' Builds the single-meter readout row of TableLayoutPanel1 for the device at CurDevInd, and turns
' clicks and unit picks on that row into meter commands. InitializeTableLayoutCurrent must run
' first. It recreates the row's labels, toggle buttons and unit combo in slot 0 of the shared
' control arrays, and the single-device handlers later read those controls back. The single-device
' handlers call SendComandToTxQueue directly. The *_All_ handlers instead work out a table row
' from the focused control's TabIndex and only store a device index, RS485 address, value and
' request flag in form fields. The Global menu, gas mixture and zero-adjust items open the COM
' port on demand before queuing or showing anything.
Imports System.Threading                                   'Imported so I can make the form Thread Safe
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Color
Imports System.Windows

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds row 0 from scratch with newly created controls, filling fields only when CurDevInd
    ''' &gt;= 0. With no device selected, the row shows blank labels, green "E" buttons and "%" in
    ''' the unit list.
    ''' </summary>
    Friend Sub InitializeTableLayoutCurrent()
        'This routine is for updating the existing manufacturer device info and the instantaneous reading.
        Dim SpacePosition As Integer
        Dim colStyle As System.Windows.Forms.ColumnStyle
        Dim OldMargin As System.Windows.Forms.Padding
        Dim LineIndex As Integer
        Dim UnitString As String = ""
        Dim EngUnit As String

        GroupBox1.Text = "Meter PI Data"
        GroupBox1.Visible = True

        ' Layout stays suspended while the panel is emptied and refilled, and is resumed at the
        ' very end. Controls.Clear drops the previous row's controls before new ones take the same
        ' cells.
        TableLayoutPanel1.SuspendLayout()
        TableLayoutPanel1.Controls.Clear()

        ' allGiDevices(CurDevInd) is indexed here and below behind the same CurDevInd >= 0 guard
        ' as the text fields; with no device the row has no temperature columns.
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).TPoption = "Y" Then
            ' Nine columns when the device has TPoption "Y", which adds the temperature reading
            ' and temperature alarm cells; seven otherwise. The column widths below add up to 700
            ' px for seven and 800 px for nine, inside panel widths of 740 and 857.
            TableLayoutPanel1.ColumnCount = 9    'change #Col 
            TableLayoutPanel1.Size = New System.Drawing.Size(857, 25)
            TableLayoutPanel1.MaximumSize = New System.Drawing.Size(880, 325)
        Else
            TableLayoutPanel1.ColumnCount = 7    'change #Col 
            TableLayoutPanel1.Size = New System.Drawing.Size(740, 25)
            TableLayoutPanel1.MaximumSize = New System.Drawing.Size(770, 325)
        End If
        ' One row per TotalPIDev, each fixed at 24 px by the loop further down, although this
        ' routine fills only row 0.
        TableLayoutPanel1.RowCount = TotalPIDev         'change #Row
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble
        Refresh()

        ' Labels 10 and 11 are shown only under the same test that adds the two temperature
        ' columns.
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).TPoption = "Y" Then
            Label10.Visible = True
            Label11.Visible = True
            Label11.Location = New Drawing.Point(790, 13)
            Label10.Location = New Drawing.Point(730, 13)
        Else
            Label10.Visible = False
            Label11.Visible = False
        End If

        ' Set the column widths
        TableLayoutPanel1.ColumnStyles.Clear()

        ' Column styles are added in cell order: number 40, tag 140, flow rate 120, totalizer 1
        ' panel 160, totalizer 2 panel 120, alarm panel 50 and unit combo 70 px.
        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 40
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 140
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 160
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 120
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 50
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        colStyle = New System.Windows.Forms.ColumnStyle
        colStyle.SizeType = SizeType.Absolute
        colStyle.Width = 70
        TableLayoutPanel1.ColumnStyles.Add(colStyle)

        ' The two 50 px temperature columns are added under the same test that set ColumnCount to
        ' 9, so the style count always equals the column count.
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).TPoption = "Y" Then
            colStyle = New System.Windows.Forms.ColumnStyle
            colStyle.SizeType = SizeType.Absolute
            colStyle.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(colStyle)

            colStyle = New System.Windows.Forms.ColumnStyle
            colStyle.SizeType = SizeType.Absolute
            colStyle.Width = 50
            TableLayoutPanel1.ColumnStyles.Add(colStyle)
        End If

        ' Old row styles are cleared so exactly RowCount styles exist; with RowCount 0 the loop
        ' adds none.
        TableLayoutPanel1.RowStyles.Clear()
        For LineIndex = 0 To TableLayoutPanel1.RowCount - 1

            Dim RowSty As New System.Windows.Forms.RowStyle
            RowSty.SizeType = SizeType.Absolute
            RowSty.Height = 24
            TableLayoutPanel1.RowStyles.Add(RowSty)
        Next

        ' Shows the 1-based device number, e.g. CurDevInd 0 displays "1". The 4 px top margin
        ' matches the margin given to the other text labels.
        DeviceNum(0) = New Label
        DeviceNum(0).Size = New System.Drawing.Size(34, 14)
        DeviceNum(0).TextAlign = Drawing.ContentAlignment.BottomLeft
        OldMargin = DeviceNum(0).Margin
        DeviceNum(0).Margin = New System.Windows.Forms.Padding(OldMargin.Left, 4, OldMargin.Right, OldMargin.Bottom)
        If CurDevInd >= 0 Then DeviceNum(0).Text = CurDevInd + 1
        TableLayoutPanel1.Controls.Add(DeviceNum(0), 0, 0)


        TagName(0) = New Label
        TagName(0).Size = New System.Drawing.Size(135, 14)
        TagName(0).TextAlign = Drawing.ContentAlignment.BottomLeft
        TagName(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then TagName(0).Text = myDeviceName(CurDevInd)
        TableLayoutPanel1.Controls.Add(TagName(0), 1, 0)

        ' flowrate, totalizer 1,2, flow alarm
        FlowRate(0) = New Label
        FlowRate(0).Size = New System.Drawing.Size(115, 14)
        FlowRate(0).TextAlign = Drawing.ContentAlignment.BottomLeft
        FlowRate(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        ' Flow text is the reading and the unit string joined by one space, e.g. "12.5 L/min".
        If CurDevInd >= 0 Then FlowRate(0).Text = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        TableLayoutPanel1.Controls.Add(FlowRate(0), 2, 0)

        Totalizer(0) = New Label
        Totalizer(0).Size = New System.Drawing.Size(128, 14)
        Totalizer(0).TextAlign = Drawing.ContentAlignment.BottomLeft
        Totalizer(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Totalizer(0).Anchor = AnchorStyles.Left
        Totalizer(0).Location = New Drawing.Point(0, 2)
        If CurDevInd >= 0 Then
            ' Both totalizers take their unit text from GetTotalUnitsAllPI for the same device
            ' index.
            UnitString = GetTotalUnitsAllPI(CurDevInd)
            Totalizer(0).Text = allPiDevices(CurDevInd).Total1Reading & " " & UnitString
        End If

        ' Each totalizer and alarm cell is a Panel holding the reading label at the left and a 20
        ' px toggle button at the right edge. The numbers work out as 138 + 20 = 158 for totalizer
        ' 1, 98 + 20 = 118 for totalizer 2, and 28 + 20 = 48 inside the 49 px alarm panels.
        Tot1Panel(0) = New Panel
        Tot1Panel(0).Size = New System.Drawing.Size(158, 20)

        Tot1OnOff(0) = New Button
        Tot1OnOff(0).Size = New System.Drawing.Size(20, 20)
        Tot1OnOff(0).TextAlign = Drawing.ContentAlignment.MiddleCenter
        Tot1OnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        ' The button text doubles as state: "D" on red when the device's mode is "D", otherwise
        ' "E" on green-yellow, which includes the no-device case. The click handlers read this
        ' text to choose which command to send.
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).Total1Mode = "D" Then
            Tot1OnOff(0).BackColor = Drawing.Color.Red
            Tot1OnOff(0).Text = "D"
        Else
            Tot1OnOff(0).BackColor = Drawing.Color.GreenYellow
            Tot1OnOff(0).Text = "E"
        End If

        Tot1OnOff(0).Anchor = AnchorStyles.Right
        Tot1OnOff(0).Location = New Drawing.Point(138, 0)
        ' The handler is attached to this newly created button; each rebuild creates fresh buttons
        ' and attaches the handler again.
        AddHandler Tot1OnOff(0).Click, AddressOf Tot1_OnOff_Click

        Tot1Panel(0).Controls.Add(Totalizer(0))
        Tot1Panel(0).Controls.Add(Tot1OnOff(0))
        toolTip1.SetToolTip(Tot1OnOff(0), "Totalizer On/Off control")

        TableLayoutPanel1.Controls.Add(Tot1Panel(0), 3, 0)

        Totalizer2(0) = New Label
        Totalizer2(0).Size = New System.Drawing.Size(88, 14)
        Totalizer2(0).TextAlign = Drawing.ContentAlignment.BottomLeft
        Totalizer2(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Totalizer2(0).Anchor = AnchorStyles.Left
        Totalizer2(0).Location = New Drawing.Point(0, 2)
        If CurDevInd >= 0 Then
            UnitString = GetTotalUnitsAllPI(CurDevInd)
            Totalizer2(0).Text = allPiDevices(CurDevInd).Total2Reading & " " & UnitString
        End If

        Tot2Panel(0) = New Panel
        Tot2Panel(0).Size = New System.Drawing.Size(118, 20)


        Tot2OnOff(0) = New Button
        Tot2OnOff(0).Size = New System.Drawing.Size(20, 20)
        Tot2OnOff(0).TextAlign = Drawing.ContentAlignment.MiddleCenter
        Tot2OnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).Total2Mode = "D" Then
            Tot2OnOff(0).BackColor = Drawing.Color.Red
            Tot2OnOff(0).Text = "D"
        Else
            Tot2OnOff(0).BackColor = Drawing.Color.GreenYellow
            Tot2OnOff(0).Text = "E"
        End If

        Tot2OnOff(0).Anchor = AnchorStyles.Right
        Tot2OnOff(0).Location = New Drawing.Point(98, 0)
        AddHandler Tot2OnOff(0).Click, AddressOf Tot2_OnOff_Click
        Tot2Panel(0).Controls.Add(Totalizer2(0))
        Tot2Panel(0).Controls.Add(Tot2OnOff(0))
        toolTip1.SetToolTip(Tot2OnOff(0), "Totalizer On/Off control")
        TableLayoutPanel1.Controls.Add(Tot2Panel(0), 4, 0)

        FlowAlarm(0) = New Label
        FlowAlarm(0).Size = New System.Drawing.Size(18, 14)
        FlowAlarm(0).TextAlign = Drawing.ContentAlignment.BottomLeft
        FlowAlarm(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        ' The flow alarm label shows FlowAlarmReading unchanged, in an 18 px label to the left of
        ' the alarm button.
        If CurDevInd >= 0 Then FlowAlarm(0).Text = allPiDevices(CurDevInd).FlowAlarmReading

        AlmPanel(0) = New Panel
        AlmPanel(0).Size = New System.Drawing.Size(49, 20)

        AlmOnOff(0) = New Button
        AlmOnOff(0).Size = New System.Drawing.Size(20, 20)
        AlmOnOff(0).TextAlign = Drawing.ContentAlignment.MiddleCenter
        AlmOnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).FlowAlarmMode = "D" Then
            AlmOnOff(0).BackColor = Drawing.Color.Red
            AlmOnOff(0).Text = "D"
        Else
            AlmOnOff(0).BackColor = Drawing.Color.GreenYellow
            AlmOnOff(0).Text = "E"
        End If

        AlmOnOff(0).Anchor = AnchorStyles.Right
        AlmOnOff(0).Location = New Drawing.Point(28, 0)
        AddHandler AlmOnOff(0).Click, AddressOf Alm_OnOff_Click
        AlmPanel(0).Controls.Add(FlowAlarm(0))
        AlmPanel(0).Controls.Add(AlmOnOff(0))
        toolTip1.SetToolTip(AlmOnOff(0), "Alarm On/Off control")
        TableLayoutPanel1.Controls.Add(AlmPanel(0), 5, 0)

        '=========================EU
        cboEngUnit(0) = New ComboBox
        cboEngUnit(0).Size = New System.Drawing.Size(65, 10)
        cboEngUnit(0).DropDownStyle = ComboBoxStyle.DropDownList
        cboEngUnit(0).Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
        If cboEngUnit(0).Items.Count = 0 Then
            ' Order matters: entries 0–27 are the fixed units and entry 28 is "User". This is the
            ' split both SelectedIndexChanged handlers test with SelectedIndex < 28.
            cboEngUnit(0).Items.AddRange(New Object() {"%", "ml/sec", "ml/min", "ml/hr", "L/sec", "L/min", "L/hr", "m3/sec", _
                           "m3/min", "m3/hr", "f3/sec", "f3/min", "f3/hr", "Gl/sec", "Gl/Min", "Gal/hr", "g/sec", "g/min", _
                           "g/hr", "kg/sec", "kg/min", "kg/hr", "Lb/sec", "Lb/min", "Lb/hr", "t/sec", "t/min", "t/hr", _
                           "User"})
            If CurDevInd >= 0 AndAlso Len(allGiDevices(CurDevInd).VolFlowUnits) > 0 Then
                EngUnit = allGiDevices(CurDevInd).VolFlowUnits
                ' Removes every space from the stored unit so it can match a list entry. For
                ' example, "L / min" becomes "L/min" after two removals, and the third pass finds
                ' InStr returning 0, which ends the loop.
                While True
                    SpacePosition = InStr(EngUnit, " ")
                    If SpacePosition Then EngUnit = Strings.Left(EngUnit, SpacePosition - 1) & Mid(EngUnit, SpacePosition + 1)
                    If SpacePosition = 0 Then Exit While
                End While

                cboEngUnit(0).SelectedItem = EngUnit
            Else
                cboEngUnit(0).SelectedItem = "%"
            End If
        End If
        ' The handler is attached after the selection above is set, so only a user's pick queues
        ' a "u," command; a blank, spaced or "User" unit stored on the device sends nothing here.
        AddHandler cboEngUnit(0).SelectedIndexChanged, AddressOf cboEngUnit_SelectedIndexChanged
        ' The unit combo always goes in cell 6, whether or not temperature columns follow.
        TableLayoutPanel1.Controls.Add(cboEngUnit(0), 6, 0)

        '=======================Temp
        If CurDevInd >= 0 AndAlso allGiDevices(CurDevInd).TPoption = "Y" Then
            TempReading(0) = New Label
            TempReading(0).Size = New System.Drawing.Size(49, 14)
            TempReading(0).TextAlign = Drawing.ContentAlignment.BottomLeft
            TempReading(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
            TempReading(0).Text = "70.1 F"
            TableLayoutPanel1.Controls.Add(TempReading(0), 7, 0)


            TempAlarm(0) = New Label
            TempAlarm(0).Size = New System.Drawing.Size(18, 14)
            TempAlarm(0).TextAlign = Drawing.ContentAlignment.BottomLeft
            TempAlarm(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
            If CurDevInd >= 0 Then TempAlarm(0).Text = allPiDevices(CurDevInd).TempAlarmReading

            TAlmPanel(0) = New Panel
            TAlmPanel(0).Size = New System.Drawing.Size(49, 20)

            TAlmOnOff(0) = New Button
            TAlmOnOff(0).Size = New System.Drawing.Size(20, 20)
            TAlmOnOff(0).TextAlign = Drawing.ContentAlignment.MiddleCenter
            TAlmOnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
            ' This test needs no CurDevInd guard of its own, because the enclosing If already
            ' requires CurDevInd >= 0.
            If allGiDevices(CurDevInd).TempAlarmMode = "D" Then
                TAlmOnOff(0).BackColor = Drawing.Color.Red
                TAlmOnOff(0).Text = "D"
            Else
                TAlmOnOff(0).BackColor = Drawing.Color.GreenYellow
                TAlmOnOff(0).Text = "E"
            End If

            TAlmOnOff(0).Anchor = AnchorStyles.Right
            TAlmOnOff(0).Location = New Drawing.Point(28, 0)
            AddHandler TAlmOnOff(0).Click, AddressOf TAlm_OnOff_Click
            TAlmPanel(0).Controls.Add(TempAlarm(0))
            TAlmPanel(0).Controls.Add(TAlmOnOff(0))
            toolTip1.SetToolTip(TAlmOnOff(0), "Temperature Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(TAlmPanel(0), 8, 0)
        End If

        ' Set only after every cell is in place, just before ResumeLayout runs the deferred
        ' layout.
        TableLayoutInitialized = True
        TableLayoutPanel1.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Handles a unit change on the single-device row. A fixed unit sends "u,&lt;unit&gt;" only
    ''' when it differs from VolFlowUnits. "User" always sends the full user-defined form, with each
    ''' field defaulted so no blank field goes out.
    ''' </summary>
    Private Sub cboEngUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim strBaseTimeUnit, strUDKfactor, strUDUseMass As String
        Dim tmpString As String = " "

        With cboEngUnit(0)
            If .SelectedIndex < 0 Then Exit Sub
            If .SelectedIndex < 28 Then    'a Volumetric Unit was selected
                If .SelectedItem.ToString <> allGiDevices(CurDevInd).VolFlowUnits Then     'send the command only if the new value is different
                    SendComandToTxQueue("u," & .SelectedItem.ToString)
                End If
            Else                        'a User Defined Unit was selected
                ' Example: time base "", density flag "x" and k-factor "0" produce
                ' "u,User,1.0,M,N". Stored values "H", "Y" and "2.5" pass through as
                ' "u,User,2.5,H,Y".
                tmpString = allGiDevices(CurDevInd).UDUnitTimeBase     'does not need a transmission, check if different and send the (same) command
                If tmpString <> "S" And tmpString <> "M" And tmpString <> "H" Then tmpString = "M" 'The default value must be still a "M" for Minutes
                strBaseTimeUnit = tmpString  'never send a blank to avoid causing a module crash
                tmpString = allGiDevices(CurDevInd).UDUnitUseDensity     'if user has changed the unit, the same information for density 
                If tmpString <> "Y" And tmpString <> "N" Then tmpString = "N" 'must not be blank, default value is NO
                strUDUseMass = tmpString
                ' Val reads the leading number, so an empty or non-numeric k-factor counts as 0
                ' and falls back to "1.0".
                If Val(allGiDevices(CurDevInd).UDUnitKfactor) > 0.0 Then
                    tmpString = allGiDevices(CurDevInd).UDUnitKfactor
                Else
                    tmpString = "1.0"                       'new default kfactor to avoid sending a blank to the module
                End If
                strUDKfactor = tmpString

                SendComandToTxQueue("u," & .SelectedItem.ToString & "," & strUDKfactor & "," & strBaseTimeUnit & "," & strUDUseMass)

            End If
        End With

    End Sub


    ''' <summary>
    ''' All-devices unit change: the focused control's TabIndex gives the row, and AllPIDevIndexes
    ''' turns the row into a device index. Nothing is sent from here. The handler records index,
    ''' address, value and EU_All_PI_Command ("" for a fixed unit, "UD" for User), then raises
    ''' AllPI_EU_Request.
    ''' </summary>
    Private Sub cboEngUnit_All_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrlTemp As Control
        Dim DevIndex As Integer
        Dim RowIndex As Integer
        Dim tmpString As String = " "

        ctrlTemp = FindFocussedControl(Me)
        If ctrlTemp.TabIndex >= 50 Then
            ' Row offset 54; e.g. TabIndex 58 gives (58 - 54) / 4 = 1. The / operator yields a
            ' Double that is rounded when stored in the Integer, so TabIndex 60 gives 1.5, stored
            ' as 2.
            RowIndex = (ctrlTemp.TabIndex - 54) / 4
            DevIndex = AllPIDevIndexes(RowIndex)
            AllPI_EU_Index = DevIndex
            ' Index and address are stored before the SelectedIndex check, so they change even
            ' when the method exits without raising a request.
            strAllPI_EU_Address = allGiDevices(DevIndex).RS485Address

            If cboEngUnit(RowIndex).SelectedIndex < 0 Then Exit Sub
            If cboEngUnit(RowIndex).SelectedIndex < 28 Then    'a Volumetric Unit was selected
                ' A fixed unit equal to the stored VolFlowUnits raises no request; picking "User"
                ' always raises one.
                If cboEngUnit(RowIndex).SelectedItem.ToString <> allGiDevices(DevIndex).VolFlowUnits Then     'send the command only if the new value is different
                    AllPI_EU_Value = cboEngUnit(RowIndex).SelectedItem.ToString
                    EU_All_PI_Command = ""
                    AllPI_EU_Request = True
                End If
            Else                        'a User Defined Unit was selected
                AllPI_EU_Value = cboEngUnit(RowIndex).SelectedItem.ToString
                EU_All_PI_Command = "UD"
                AllPI_EU_Request = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Asks for the opposite of the button's text: "D" sends "mt,E", and any other text sends
    ''' "mt,D". The button itself is not changed here.
    ''' </summary>
    Private Sub Tot1_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Tot1OnOff(0).Text = "D" Then
            SendComandToTxQueue("mt,E")
        Else
            SendComandToTxQueue("mt,D")
        End If
    End Sub

    ''' <summary>
    ''' Same toggle rule for totalizer 2, using the "pt" command.
    ''' </summary>
    Private Sub Tot2_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Tot2OnOff(0).Text = "D" Then
            SendComandToTxQueue("pt,E")
        Else
            SendComandToTxQueue("pt,D")
        End If
    End Sub

    ''' <summary>
    ''' Same toggle rule for the flow alarm, using the "fa" command.
    ''' </summary>
    Private Sub Alm_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)

        If AlmOnOff(0).Text = "D" Then
            SendComandToTxQueue("fa,E")
        Else
            SendComandToTxQueue("fa,D")
        End If
    End Sub
    ''' <summary>
    ''' Same toggle rule for the temperature alarm, using the "ta" command.
    ''' </summary>
    Private Sub TAlm_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If TAlmOnOff(0).Text = "D" Then
            SendComandToTxQueue("ta,E")
        Else
            SendComandToTxQueue("ta,D")
        End If
    End Sub
    ''' <summary>
    ''' Same toggle rule for PAlmOnOff(0), using the "pa" command.
    ''' </summary>
    Private Sub PAlm_OnOff_Click(ByVal sender As Object, ByVal e As EventArgs)
        If PAlmOnOff(0).Text = "D" Then
            SendComandToTxQueue("pa,E")
        Else
            SendComandToTxQueue("pa,D")
        End If
    End Sub

    ''' <summary>
    ''' Row offset 51; e.g. TabIndex 55 gives (55 - 51) / 4 = 1. The handler stores both the device
    ''' index and the raw row index along with the address. A focused control with TabIndex below 50
    ''' leaves every field untouched.
    ''' </summary>
    Private Sub Tot1_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrlTemp As Control
        Dim DevIndex As Integer
        Dim RowIndex As Integer


        ctrlTemp = FindFocussedControl(Me)
        If ctrlTemp.TabIndex >= 50 Then
            RowIndex = (ctrlTemp.TabIndex - 51) / 4
            DevIndex = AllPIDevIndexes(RowIndex)
            AllPI_TM1_Index = DevIndex
            AllPI_TM1_RawIndex = RowIndex
            strAllPI_TM1_Address = allGiDevices(DevIndex).RS485Address

            ' The stored value is the opposite of the button text, matching the single-device
            ' toggle rule.
            If Tot1OnOff(RowIndex).Text = "D" Then                      'determine if it is set for OFF or ON length of time
                AllPI_TM1_Value = "E"
            Else
                AllPI_TM1_Value = "D"
            End If
            AllPI_TM1_Request = True   'on next tick of server queue this device will make the request
        Else 'it was the global ON/OFF
        End If

    End Sub


    ''' <summary>
    ''' Row offset 52; e.g. TabIndex 56 gives row 1. It fills the TM2 fields the same way the
    ''' totalizer 1 handler fills the TM1 fields.
    ''' </summary>
    Private Sub Tot2_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrlTemp As Control
        Dim DevIndex As Integer
        Dim RowIndex As Integer


        ctrlTemp = FindFocussedControl(Me)
        If ctrlTemp.TabIndex >= 50 Then
            RowIndex = (ctrlTemp.TabIndex - 52) / 4
            DevIndex = AllPIDevIndexes(RowIndex)
            AllPI_TM2_Index = DevIndex
            AllPI_TM2_RawIndex = RowIndex
            strAllPI_TM2_Address = allGiDevices(DevIndex).RS485Address

            If Tot2OnOff(RowIndex).Text = "D" Then                      'determine if it is set for OFF or ON length of time
                AllPI_TM2_Value = "E"
            Else
                AllPI_TM2_Value = "D"
            End If
            AllPI_TM2_Request = True   'on next tick of server queue this device will make the request
        Else 'it was the global ON/OFF
        End If

    End Sub

    ''' <summary>
    ''' Row offset 53; e.g. TabIndex 57 gives row 1. It fills the Alm fields using the same
    ''' inverted-value rule.
    ''' </summary>
    Private Sub Alm_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrlTemp As Control
        Dim DevIndex As Integer
        Dim RowIndex As Integer

        ctrlTemp = FindFocussedControl(Me)
        If ctrlTemp.TabIndex >= 50 Then
            RowIndex = (ctrlTemp.TabIndex - 53) / 4
            DevIndex = AllPIDevIndexes(RowIndex)
            AllPI_Alm_Index = DevIndex
            AllPI_Alm_RawIndex = RowIndex
            strAllPI_Alm_Address = allGiDevices(DevIndex).RS485Address

            If AlmOnOff(RowIndex).Text = "D" Then                      'determine if it is set for OFF or ON length of time
                AllPI_Alm_Value = "E"
            Else
                AllPI_Alm_Value = "D"
            End If
            AllPI_Alm_Request = True   'on next tick of server queue this device will make the request
        Else 'it was the global ON/OFF
        End If

    End Sub
    ''' <summary>
    ''' Row offset 55; e.g. TabIndex 59 gives row 1. It fills the TAlm fields using the same
    ''' inverted-value rule.
    ''' </summary>
    Private Sub TAlm_OnOff_All_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrlTemp As Control
        Dim DevIndex As Integer
        Dim RowIndex As Integer

        ctrlTemp = FindFocussedControl(Me)
        If ctrlTemp.TabIndex >= 50 Then
            RowIndex = (ctrlTemp.TabIndex - 55) / 4
            DevIndex = AllPIDevIndexes(RowIndex)
            AllPI_TAlm_Index = DevIndex
            AllPI_TAlm_RawIndex = RowIndex
            strAllPI_TAlm_Address = allGiDevices(DevIndex).RS485Address

            If TAlmOnOff(RowIndex).Text = "D" Then                      'determine if it is set for OFF or ON length of time
                AllPI_TAlm_Value = "E"
            Else
                AllPI_TAlm_Value = "D"
            End If
            AllPI_TAlm_Request = True   'on next tick of server queue this device will make the request
        Else 'it was the global ON/OFF

        End If

    End Sub

    Private Sub SetPointToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetPointToolStripMenuItem.Click

    End Sub

    ''' <summary>The Global command waiting in the queue; ProcessTxQueue sends it to address 00.</summary>
    Friend strGlobalCommand As String = ""

    ''' <summary>
    ''' Commands > Global: queues cmd once for every meter. While AllPI_Glob_Request is set,
    ''' ProcessTxQueue sends it as "!00,cmd", which no meter answers; showing that frame clears the
    ''' flag. The Global*Request set by the caller makes the all-devices table show the new mode.
    ''' </summary>
    Private Sub SendGlobal(ByVal cmd As String)
        ' Opens the COM port on first use, marks it ready to transmit and refreshes the settings
        ' and status displays before anything is queued. The gas mixture and zero-adjust items
        ' repeat the same sequence.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' strGlobalCommand and AllPI_Glob_Request are both set before the command is queued, so
        ' they are already in place when the queue reaches that command.
        strGlobalCommand = cmd
        AllPI_Glob_Request = True
        SendComandToTxQueue(cmd)
    End Sub

    ''' <summary>Commands > Global > Flow Alarm, Main Totalizer, Pilot Totalizer, Digital Output #1 / #2 items.</summary>
    Private Sub GlobalItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableToolStripMenuItem.Click, DisableToolStripMenuItem2.Click, RunToolStripMenuItem.Click, StopToolStripMenuItem.Click, EnableToolStripMenuItem1.Click, DisableToolStripMenuItem3.Click, DisableToolStripMenuItem.Click, ManualOnToolStripMenuItem.Click, DisableToolStripMenuItem1.Click, ManualOnToolStripMenuItem1.Click
        ' Select Case True runs the first Case whose sender test holds. The alarm and totalizer
        ' items also record the requested mode in GlobalAlarmRequest, GlobalTotalizerRequest or
        ' GlobalPTotalizerRequest. The digital output items set none of these.
        Select Case True
            Case sender Is EnableToolStripMenuItem : GlobalAlarmRequest = "E" : SendGlobal("fa,E")
            Case sender Is DisableToolStripMenuItem2 : GlobalAlarmRequest = "D" : SendGlobal("fa,D")
            Case sender Is RunToolStripMenuItem : GlobalTotalizerRequest = "E" : SendGlobal("mt,E")
            Case sender Is StopToolStripMenuItem : GlobalTotalizerRequest = "D" : SendGlobal("mt,D")
            Case sender Is EnableToolStripMenuItem1 : GlobalPTotalizerRequest = "E" : SendGlobal("pt,E")
            Case sender Is DisableToolStripMenuItem3 : GlobalPTotalizerRequest = "D" : SendGlobal("pt,D")
            Case sender Is DisableToolStripMenuItem : SendGlobal("o,1,D")
            Case sender Is ManualOnToolStripMenuItem : SendGlobal("o,1,MC")
            Case sender Is DisableToolStripMenuItem1 : SendGlobal("o,2,D")
            Case sender Is ManualOnToolStripMenuItem1 : SendGlobal("o,2,MC")
        End Select
    End Sub

    Private Sub GasMixtureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' After making sure the port is open, all 64 AllPIDevIndexes slots (0–63) are set to -1,
        ' so no earlier entry remains when SyncAllActiveDev runs.
        MixtureActive = True
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()            'if no connection has been made do it in the 3300
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        Dim i As Integer
        For i = 0 To 63
            AllPIDevIndexes(i) = -1  'reset all active transmitters
        Next i
        SyncAllActiveDev()

    End Sub

    Private Sub ZeroAdjustToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ZeroAdjustmentControl()
    End Sub
    Private Sub ZeroAdjustmentControl()
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()            'if no connection has been made do it in the 3300
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' ShowDialog is modal, so ZeroAdjustmentControl returns only after EL_FromEE closes. The
        ' port is opened beforehand, so it is already open while the dialog is shown.
        EL_FromEE.ShowDialog()
    End Sub

End Class
