Imports MelsaNia

''' <summary>
''' Properties > Device Settings: each panel of the tree against the stand-in's meter 12 (device 2,
''' RS-485), so that the meter 11 defaults other tests read stay as they are.
''' </summary>
Public Class DeviceSettingsTests

    ''' <summary>
    ''' A Func is used so that each call reads My.Forms afresh. After Cancel closes the dialog, the
    ''' next test gets the current default instance.
    ''' </summary>
    Private Shared ReadOnly Dialog As Func(Of MeterSettingsDialog) = Function() MelsaNia.My.MyProject.Forms.MeterSettingsDialog

    ' The panels draw their text as in the program, whose Main selects GDI text rendering
    ' (My.Application's UseCompatibleTextRendering).
    Public Sub New()
        Application.SetCompatibleTextRenderingDefault(False)
    End Sub

    ''' <summary>
    ''' Opens Device Settings with the menu item, shows the panel of node (a new instance, so its
    ''' Load reads the meter), waits for the replies, runs body and closes the dialog with Cancel.
    ''' </summary>
    Private Shared Sub WithPanel(Of T As TaskPanelBase)(node As String, body As Action(Of T, MainForm), Optional tp As String = "Y")
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ' GetField with default bindings finds only a public field, so each panel type
                ' must have a public field named panelInstance. Setting it to Nothing makes the
                ' next selection of the node build a new panel.
                GetType(T).GetField("panelInstance").SetValue(Nothing, Nothing)
                ' Device index 1 is rebuilt on every call. TPoption defaults to "Y"; only the test
                ' that expects no Temperature Alarm panel passes "N".
                ComPorts.allGiDevices(1) = New ComPorts.DeviceGeneralInfo With {.PresentOnBus = True, .RS485Address = "12", .TPoption = tp, .VolFlowUnits = "L/min"}
                f.strCurrentAddress = "12"
                f.CurDevInd = 1
            End Sub)
        ' closed turns true only when PerformClick returns, which happens after the dialog is
        ' closed. The Finally's wait on it therefore proves that Cancel ended the dialog.
        Dim closed = False
        Post(Sub()
                 f.MeterSettingsToolStripMenuItem.PerformClick()
                 closed = True
             End Sub)
        ' The wait covers both the dialog being shown and its tree being filled, because Find on
        ' an empty tree would return Nothing.
        Assert.True(WaitFor(Function() Dialog().Visible AndAlso Dialog().TreeView1.Nodes.Count > 0))
        Try
            ' Selecting the node shows its panel. WaitIdle waits until the panel's reads from the
            ' meter are answered, so body sees the meter's values.
            Run(Sub() Dialog().TreeView1.SelectedNode = Find(Dialog().TreeView1.Nodes, node))
            Assert.True(WaitIdle(f))
            ' The argument is Nothing when no panel of type T is shown in Panel2; the first test
            ' relies on this.
            body(Run(Function() Dialog().SplitContainer1.Panel2.Controls.OfType(Of T)().FirstOrDefault()), f)
        Finally
            Run(Sub() Dialog().btnCancel.PerformClick())
            Assert.True(WaitFor(Function() closed))
        End Try
    End Sub

    Private Shared Function Find(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each n As TreeNode In nodes
            ' The search is depth first: a node's own text is checked before its children, so the
            ' first match in tree order wins. It returns Nothing when no node matches.
            Dim hit = If(n.Text = text, n, Find(n.Nodes, text))
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function

    ''' <summary>Runs act on the program's thread and waits until its commands are answered.</summary>
    Private Shared Sub Apply(f As MainForm, act As Action)
        Run(act)
        Assert.True(WaitIdle(f))
    End Sub

    ''' <summary>Posts a click that opens message boxes, answers each in turn and returns their text.</summary>
    Private Shared Function Confirm(f As MainForm, b As Button, caption As String, ParamArray answers() As String) As String
        ' done turns true only after PerformClick returns, that is, after every box opened by the
        ' click has been answered.
        Dim done = False
        Post(Sub()
                 b.PerformClick()
                 done = True
             End Sub)
        ' ToArray runs the Select at once, answering the boxes in the order given, before the wait
        ' below. The answered texts are joined with spaces.
        Dim text = String.Join(" ", answers.Select(Function(a) Program.Answer(caption, a)).ToArray())
        ' If the click never returns, AndAlso skips WaitIdle and the assertion fails.
        Assert.True(WaitFor(Function() done) AndAlso WaitIdle(f))
        Return text
    End Function

    <Fact>
    Public Sub DeviceSettingsOpensOnTheCurrentDeviceAndCancelGivesTheMainWindowBack()
        WithPanel(Of TempAlarmPanel)("Temperature Alarm",
            Sub(p, f)
                ' With tp "N" no Temperature Alarm panel is shown, so p is Nothing.
                Assert.Null(p)
                Assert.Equal("ELMENIA Settings: Device Number: 2    RS-485 Address: 12", Run(Function() Dialog().Text))
                ' The tree holds 13 nodes counting children at every depth, since 13 − 3 = 10.
                Assert.Equal(10, Run(Function() Dialog().TreeView1.GetNodeCount(True) - 3))
            End Sub, tp:="N")
        ' Program.Main returns the main window. After Cancel, that window must be enabled again
        ' and the dialog hidden.
        Dim m = Program.Main()
        Assert.True(Run(Function() Not Dialog().Visible AndAlso m.Enabled))
    End Sub

    <Fact>
    Public Sub FlowAlarmPanelShowsTheMetersAlarmAndSendsTheChanges()
        WithPanel(Of FlowAlarmPanel)("Flow Alarm",
            Sub(p, f)
                ' Read as: RadioButton1 checked, low limit 10, high limit 90, NumericUpDown 5,
                ' status N, CheckBox2 and CheckBox1 clear.
                Assert.Equal("E 10 90 5 N False False", Run(Function() FlowAlarm(p)))
                Apply(f, Sub()
                             p.RadioButton2.Checked = True
                             p.txtAlarmLFL.Text = "12.5" : p.txtAlarmHFL.Text = "80" : p.NumericUpDown1.Value = 120 : p.CheckBox1.Checked = True
                             ' Execute sends the typed values. The next Apply blanks the fields
                             ' and reloads with ResetValuesButton, so the final check shows what
                             ' the meter kept rather than what was typed.
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.RadioButton1.Checked = True : p.txtAlarmLFL.Text = "" : p.txtAlarmHFL.Text = "" : p.NumericUpDown1.Value = 0 : p.CheckBox1.Checked = False
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                ' After the reload the status label reads D and CheckBox1 is checked, as sent;
                ' CheckBox2 stays clear.
                Assert.Equal("D 12.5 80 120 D False True", Run(Function() FlowAlarm(p)))
            End Sub)
    End Sub

    Private Shared Function FlowAlarm(p As FlowAlarmPanel) As String
        ' "?" appears when neither radio button is checked.
        Return String.Join(" ", If(p.RadioButton1.Checked, "E", If(p.RadioButton2.Checked, "D", "?")), p.txtAlarmLFL.Text, p.txtAlarmHFL.Text, p.NumericUpDown1.Value, p.lblAlarmStatus.Text, p.CheckBox2.Checked, p.CheckBox1.Checked)
    End Function

    Private Shared Function TempAlarm(p As TempAlarmPanel) As String
        Return String.Join(" ", If(p.RadioButton1.Checked, "E", If(p.RadioButton2.Checked, "D", "?")), p.txtAlarmLTL.Text, p.txtAlarmHTL.Text, p.NumericUpDown1.Value, p.lblTAlarmStatus.Text, p.CheckBox2.Checked, p.CheckBox1.Checked)
    End Function

    <Fact>
    Public Sub TempAlarmPanelShowsTheMetersAlarmAndSendsTheChanges()
        WithPanel(Of TempAlarmPanel)("Temperature Alarm",
            Sub(p, f)
                ' Meter 12's temperature alarm starts disabled. Limits come back with one decimal,
                ' so "-10" typed returns as "-10.0" below.
                Assert.Equal("D 0.0 60.0 5 D False False", Run(Function() TempAlarm(p)))
                Apply(f, Sub()
                             p.RadioButton1.Checked = True
                             p.txtAlarmLTL.Text = "-10" : p.txtAlarmHTL.Text = "80" : p.NumericUpDown1.Value = 9 : p.CheckBox2.Checked = True
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.RadioButton2.Checked = True : p.txtAlarmLTL.Text = "" : p.CheckBox2.Checked = False
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("E -10.0 80.0 9 N True False", Run(Function() TempAlarm(p)))
            End Sub)
    End Sub

    <Fact>
    Public Sub TempAlarmLimitsOutsideTheRangeAreRefusedWhileTheOtherSettingsGo()
        WithPanel(Of TempAlarmPanel)("Temperature Alarm",
            Sub(p, f)
                ' The expected state keeps both limits but adds 3 to NumericUpDown1. Each of the
                ' three passes below raises it by 1, and that setting is sent even when the limits
                ' are refused.
                Dim before = Run(Function() {p.txtAlarmLTL.Text, p.txtAlarmHTL.Text, CStr(p.NumericUpDown1.Value + 3)})
                ' Each case holds low limit, high limit, and part of the refusal: 300 is above
                ' 260, −30 is below −20.1, and low 50 is not below high 40.
                For Each c In New String()() {New String() {"0", "300", "more than 260"}, New String() {"-30", "60", "less than -20.1"}, New String() {"50", "40", "has to be more"}}
                    Run(Sub()
                            p.txtAlarmLTL.Text = c(0) : p.txtAlarmHTL.Text = c(1)
                            p.NumericUpDown1.Value += 1
                        End Sub)
                    ' Each refusal is answered with OK in a box whose caption is empty.
                    Assert.Contains(c(2), Confirm(f, p.ExececuteMethodButton, "", "OK"))
                Next
                ' The reload shows what the meter holds after all three refused sends.
                Apply(f, Sub() p.ResetValuesButton.PerformClick())
                Assert.Equal(before, Run(Function() {p.txtAlarmLTL.Text, p.txtAlarmHTL.Text, CStr(p.NumericUpDown1.Value)}))
            End Sub)
    End Sub

    <Fact>
    Public Sub MainTotalizerPanelShowsTheTotalAndSendsTheChangesAndResetsToZero()
        WithPanel(Of Total1Panel)("Main Totalizer",
            Sub(p, f)
                Assert.Equal("True 2 10000.0 L L", Run(Function() String.Join(" ", p.RadioButton1.Checked, p.txtAlarmHFL.Text, p.txtAlarmLFL.Text, p.lblTVEU.Text, p.lblLFU.Text)))
                ' The total is read from the meter and must exceed 1234.
                Assert.True(Val(Run(Function() p.lblToalReading.Text)) > 1234)
                Apply(f, Sub()
                             p.RadioButton2.Checked = True : p.txtAlarmHFL.Text = "5" : p.txtAlarmLFL.Text = "2000"
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.RadioButton1.Checked = True : p.txtAlarmHFL.Text = "" : p.txtAlarmLFL.Text = ""
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("True 5 2000.0", Run(Function() String.Join(" ", p.RadioButton2.Checked, p.txtAlarmHFL.Text, p.txtAlarmLFL.Text)))
                ' btnReset asks for confirmation first. After OK and a reload the total reads
                ' 0.000.
                Assert.Contains("Main Totalizer to Zero", Confirm(f, p.btnReset, "Click [OK]", "OK"))
                Apply(f, Sub() p.ResetValuesButton.PerformClick())
                Assert.Equal("0.000", Run(Function() p.lblToalReading.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub PilotTotalizerPanelSendsTheChangesAndKeepsTheTotalOnCancel()
        WithPanel(Of Total2Panel)("Pilot Totalizer",
            Sub(p, f)
                Assert.Equal("True 2 500.0 L", Run(Function() String.Join(" ", p.RadioButton1.Checked, p.txtAlarmHFL.Text, p.txtAlarmLFL.Text, p.lblTVEU.Text)))
                Apply(f, Sub()
                             p.txtAlarmHFL.Text = "3.5" : p.txtAlarmLFL.Text = "750"
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                ' Cancel on the reset confirmation must leave the total as it was, which the check
                ' above 12 below confirms.
                Confirm(f, p.btnReset, "Click [OK]", "Cancel")
                Apply(f, Sub()
                             p.txtAlarmHFL.Text = "" : p.txtAlarmLFL.Text = ""
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("True 3.5 750.0", Run(Function() String.Join(" ", p.RadioButton1.Checked, p.txtAlarmHFL.Text, p.txtAlarmLFL.Text)))
                Assert.True(Val(Run(Function() p.lblToalReading.Text)) > 12)
            End Sub)
    End Sub

    <Fact>
    Public Sub GeneralInfoPanelShowsTheMetersIdentity()
        WithPanel(Of CopyFilePanel)("General Info",
            Sub(p, f)
                ' Three identity labels are compared exactly. Assert.All then checks that each
                ' listed label shows text, passing its Name as the failure message.
                Assert.Equal("EL14001212 ELM-TRB-06 37.854118", Run(Function() String.Join(" ", p.lblSerialNumber.Text, p.lblModelNumber.Text, p.lblMeterFullScale.Text)))
                Assert.All({p.lblSerialNumber, p.lblModelNumber, p.lblTagNumber, p.lblMeterFullScale, p.lblFlowingFluid, p.lblDeviceFunction, p.lblFlowLinearizer, p.lblRTD_Option, p.lblTPOption}, Sub(l) Assert.True(ShowsText(l), l.Name))
                Apply(f, Sub()
                             ' The two labels are blanked so that only the reload can refill them.
                             p.lblSerialNumber.Text = "" : p.lblMeterFullScale.Text = ""
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("EL14001212 37.854118", Run(Function() p.lblSerialNumber.Text & " " & p.lblMeterFullScale.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub MeasuringUnitsPanelSendsIntervalAndModeAndRefusesAnIntervalOutOfRange()
        WithPanel(Of FindDirectoriesPanel)("Measuring Units & FM Mode",
            Sub(p, f)
                ' The interval starts at 1000 with RadioButton1 checked.
                Assert.Equal("1000 True", Run(Function() p.txtUDKfactor.Text & " " & p.RadioButton1.Checked))
                Run(Sub() p.txtUDKfactor.Text = "100")
                ' 100 is below 500, so Execute shows a box quoting the range and the change is not
                ' kept.
                Assert.Contains("[500-60000]", Confirm(f, p.ExececuteMethodButton, "", "OK"))
                Apply(f, Sub()
                             p.txtUDKfactor.Text = "2000" : p.RadioButton2.Checked = True
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.txtUDKfactor.Text = "" : p.RadioButton1.Checked = True
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                ' RadioButton2 being checked after the reload proves the mode was stored along
                ' with the interval of 2000.
                Assert.Equal("2000 True", Run(Function() p.txtUDKfactor.Text & " " & p.RadioButton2.Checked))
            End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationPanelSendsTheChangesAndRefusesValuesOutOfRange()
        WithPanel(Of GasTablePanel)("Calibration Parameters",
            Sub(p, f)
                Assert.Equal("1500 Water", Run(Function() p.txtKalfactor.Text & " " & p.txtOperatingFluidName.Text))
                Run(Sub()
                        p.txtKalfactor.Text = "5" : p.txtLowFlowCutOff.Text = "20" : p.txtFluidSTDdensity.Text = "2000"
                    End Sub)
                ' Three out-of-range values give three boxes, each answered with OK. Each message
                ' ends with the typed value: 5 is below 10, 20 is above 10.0, and 2000 is above
                ' 1000.0.
                Dim text = Confirm(f, p.ExececuteMethodButton, "", "OK", "OK", "OK")
                For Each range In {"[10-5000]: 5", "[0-10.0]: 20", "[0-1000.0]: 2000"}
                    Assert.Contains(range, text)
                Next
                Apply(f, Sub()
                             p.txtKalfactor.Text = "1600" : p.txtLowFlowCutOff.Text = "2" : p.txtFluidSTDdensity.Text = "0.9982" : p.txtOperatingFluidName.Text = "Oil"
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.txtKalfactor.Text = "" : p.txtOperatingFluidName.Text = ""
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                ' Values come back formatted: the cut-off typed as "2" returns as "2.0".
                Assert.Equal("1600 2.0 0.9982 Oil", Run(Function() String.Join(" ", p.txtKalfactor.Text, p.txtLowFlowCutOff.Text, p.txtFluidSTDdensity.Text, p.txtOperatingFluidName.Text)))
            End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationPanelRefusesACutOffOrDensityWithTwoDecimalPoints()
        WithPanel(Of GasTablePanel)("Calibration Parameters",
            Sub(p, f)
                Run(Sub()
                        ' A value with two decimal points is refused. The message quotes it as
                        ' typed, one box per field.
                        p.txtLowFlowCutOff.Text = "1.2.3" : p.txtFluidSTDdensity.Text = "0.99.8"
                    End Sub)
                Dim text = Confirm(f, p.ExececuteMethodButton, "", "OK", "OK")
                Assert.Contains("[0-10.0]: 1.2.3", text)
                Assert.Contains("[0-1000.0]: 0.99.8", text)
            End Sub)
    End Sub

    <Fact>
    Public Sub OptOutputPanelSendsAUsersPick()
        WithPanel(Of OptOutPanel)("Opt. Output Assignment",
            Sub(p, f)
                Assert.Equal("High Flow Alarm Disabled", Run(Function() p.cmbOptOut1.Text & " " & p.cmbOptOut2.Text))
                Apply(f, Sub()
                             p.cmbOptOut2.SelectedIndex = 9
                             ' Setting SelectedIndex from code does not raise
                             ' SelectionChangeCommitted; WinForms raises it only for a user's
                             ' pick. The protected OnSelectionChangeCommitted is therefore invoked
                             ' by reflection to act as one.
                             GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p.cmbOptOut2, {EventArgs.Empty})
                         End Sub)
                Apply(f, Sub()
                             ' Index 0 is chosen locally only. After the reload the combo shows
                             ' the item that was sent, "Diagnostic Events".
                             p.cmbOptOut2.SelectedIndex = 0
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("Diagnostic Events", Run(Function() p.cmbOptOut2.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub GeneralSettingsPanelSendsTheChangesAndResetsTheTimerOnlyOnOk()
        WithPanel(Of FUC_Panel)("General Settings",
            Sub(p, f)
                Assert.Equal("50 TAG-001", Run(Function() p.NumericUpDown1.Value & " " & p.txtUserTagName.Text))
                Assert.True(ShowsText(p.btnRead) AndAlso ShowsText(p.btnReset))
                ' The maintenance timer is read from the meter and must exceed 123.
                Assert.True(Val(Run(Function() p.lblMaintTimer.Text)) > 123)
                Apply(f, Sub()
                             p.NumericUpDown1.Value = 60 : p.txtUserTagName.Text = "TAG-012"
                             p.ExececuteMethodButton.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.NumericUpDown1.Value = 0 : p.txtUserTagName.Text = ""
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("60 TAG-012", Run(Function() p.NumericUpDown1.Value & " " & p.txtUserTagName.Text))
                ' Cancel must keep the timer, which Read then shows still above 123. OK resets it
                ' below 1.
                Confirm(f, p.btnReset, "Click [OK]", "Cancel")
                Apply(f, Sub() p.btnRead.PerformClick())
                Assert.True(Val(Run(Function() p.lblMaintTimer.Text)) > 123)
                Confirm(f, p.btnReset, "Click [OK]", "OK")
                Assert.True(Val(Run(Function() p.lblMaintTimer.Text)) < 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub DiagnosticEventsPanelSetsTheEventMask()
        WithPanel(Of AER_Panel)("Diagnostic Events Register",
            Sub(p, f)
                ' All of the first 16 mask boxes start checked.
                Assert.True(Run(Function() p.chkMask.Take(16).All(Function(c) c.Checked)))
                Apply(f, Sub()
                             p.chkMask(0).Checked = False : p.chkMask(10).Checked = False
                             ' Button1 sends the mask with boxes 0 and 10 cleared. Box 0 is
                             ' re-checked before the reload, so the result shows what the meter
                             ' holds: 16 − 2 = 14 checked.
                             p.Button1.PerformClick()
                         End Sub)
                Apply(f, Sub()
                             p.chkMask(0).Checked = True
                             p.ResetValuesButton.PerformClick()
                         End Sub)
                Assert.Equal("False False 14", Run(Function() p.chkMask(0).Checked & " " & p.chkMask(10).Checked & " " & p.chkMask.Take(16).Count(Function(c) c.Checked)))
            End Sub)
    End Sub

End Class
