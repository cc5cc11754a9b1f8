Imports MelsaNia
Imports MelsaNia.My

''' <summary>
''' The Tools menu dialogs against the stand-in: what they show comes from the meter, and what
''' they write is read back from the meter's memory with EE Memory Access.
''' </summary>
Public Class ToolsTests

    ''' <summary>RS-232 meter as device 0, its "mi", "u" and "i" read (full scale, T/P, interval).</summary>
    Private Shared Function Meter() As MainForm
        Dim f = OpenPort(rs485:=False)
        Run(Sub()
                ' Slot 0 is set up and selected through CurDevInd before mi, u and i are queued,
                ' so their replies land in the record later steps rely on, such as TPoption in the
                ' last test.
                ComPorts.allGiDevices(0) = New ComPorts.DeviceGeneralInfo With {.PresentOnBus = True, .RS485Address = "11"}
                f.CurDevInd = 0
                ComPorts.SendComandToTxQueue("mi")
                ComPorts.SendComandToTxQueue("u")
                ComPorts.SendComandToTxQueue("i")
            End Sub)
        ' Every test starts with the queue idle, so a dialog's own commands never mix with these
        ' reads.
        Assert.True(WaitIdle(f))
        Return f
    End Function

    ''' <summary>Opens a menu item's modal dialog, confirming its warning when warn.</summary>
    Private Shared Function Open(Of T As Form)(item As ToolStripMenuItem, dialog As Func(Of T), Optional warn As Boolean = True) As T
        ' Waits until no visible modal form remains, so a box left from an earlier step is not
        ' taken for this item's warning or dialog.
        Assert.True(WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(w) w.Visible AndAlso w.Modal)))
        ' lets the last dialog's modal loop end before the next one starts
        Threading.Thread.Sleep(500)
        ' Post, not Run: the click opens a modal form, and Invoke would not return until it
        ' closed, so Answer could never reach it.
        Post(Sub() item.PerformClick())
        ' With warn, the box captioned "Click [OK]" must be confirmed before the dialog itself
        ' shows; EE Memory Access and Diagnostic are opened with warn:=False.
        If warn Then Answer("Click [OK]", "OK")
        Assert.True(WaitFor(Function() dialog().Visible))
        ' The delegate reads the default form instance on the program's thread, where it lives.
        Return Run(dialog)
    End Function

    ''' <summary>Reads one memory address with Tools > EE Memory Access.</summary>
    Private Shared Function ReadBack(f As MainForm, address As Integer) As String
        Dim ee = Open(f.EEMemoryAccessToolStripMenuItem, Function() MyProject.Forms.EE_Access, warn:=False)
        Run(Sub()
                ' The reply label is cleared first, so the wait below ends only on this read's
                ' reply and not on text from an earlier read.
                ee.lblMR_Reply.Text = ""
                ee.numAddress.Value = address
                ee.btnRead.PerformClick()
            End Sub)
        ' Also waits for Idle, so the read's command and reply are finished before Cancel closes
        ' the dialog and the next step queues commands.
        Assert.True(WaitFor(Function() ee.lblMR_Reply.Text <> "" AndAlso Idle(f)))
        Dim value = Run(Function() ee.lblMR_Reply.Text)
        ' Closing the dialog lets the next Open find no modal form.
        Run(Sub() ee.btnCancel.PerformClick())
        Return value
    End Function

    ''' <summary>Clicks OK on the message box whose text contains part.</summary>
    Private Shared Sub Message(part As String)
        ' Unlike Answer, matches on the box's msgbox_text field rather than its caption. On forms
        ' without that field GetField gives Nothing, ?. passes Nothing on, and the form is
        ' skipped.
        Dim field = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Assert.True(WaitFor(Function()
                                For Each w As Form In Application.OpenForms
                                    Dim t = w.GetType().GetField("msgbox_text", field)?.GetValue(w)
                                    If w.Visible AndAlso t IsNot Nothing AndAlso CStr(t).Contains(part) Then
                                        ' Only the form's direct child buttons are searched. First
                                        ' throws when there is no OK button, and Invoke carries
                                        ' that exception back to the test thread.
                                        w.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                                        Return True
                                    End If
                                Next
                                Return False
                            End Function), "no message '" & part & "'")
    End Sub

    ''' <summary>
    ''' Same condition as WaitIdle, read once, so it can be joined with other conditions inside a
    ''' single WaitFor.
    ''' </summary>
    Private Shared Function Idle(f As MainForm) As Boolean
        Return ComPorts.TxQueueTailIndex = 0 AndAlso f.UserPort1.ReadyToTransmit
    End Function

    ''' <summary>Puts the meter's memory back for the other tests.</summary>
    Private Shared Sub Restore(f As MainForm, ParamArray commands As String())
        ' The commands are queued in the order given, and WaitIdle then holds until each reply is
        ' in, so the next test finds the restored memory.
        Run(Sub()
                For Each c In commands : ComPorts.SendComandToTxQueue(c) : Next
            End Sub)
        Assert.True(WaitIdle(f))
    End Sub

    ''' <summary>
    ''' Calls the protected OnKeyPress by reflection, so the control's KeyPress handlers run as for
    ''' a typed key; ChrW(13) is Enter.
    ''' </summary>
    Private Shared Sub Key(c As Control, ch As Char)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyPressEventArgs(ch)})
    End Sub

    ''' <summary>
    ''' CheckBox has no PerformClick, so OnClick is invoked by reflection. The call is virtual, so
    ''' the control's own override runs as for a mouse click.
    ''' </summary>
    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub SetSpanPulseWidthSavesTheFactorOfTheSensorReading()
        Dim f = Meter()
        ' The factor waited for next is 1500 × 25 / 37.854 ≈ 990.65; the tolerance of 5 lets the
        ' live reading drift.
        Dim dlg = Open(f.PulseWidthToolStripMenuItem, Function() MyProject.Forms.SetSpanForm)
        ' 1500 pulses/gal at 25 of 37.854 L/min full scale
        Assert.True(WaitFor(Function() Math.Abs(Val(dlg.lblCalFactor.Text) - 990.7) < 5 AndAlso Val(dlg.lblSensReading.Text) > 100))
        ' The label is read in the same Invoke as the Save click, so the value compared with
        ' memory is the one shown when saving.
        Dim factor = Run(Function()
                             dlg.btnSave.PerformClick()
                             Return dlg.lblCalFactor.Text
                         End Function)
        Assert.True(WaitFor(Function() Not dlg.Visible AndAlso Not f.SetSpanActive, 10000))
        Assert.True(WaitIdle(f))
        ' The text read from address 61 must match the label exactly, format included. Restore
        ' then puts back 1500, which the range test below expects at 61.
        Assert.Equal(factor, ReadBack(f, 61))
        Restore(f, "mw,61,1500")
    End Sub

    <Fact>
    Public Sub AnalogOutputCalibrationTrimsAndStoresTheFlowOutput()
        Dim f = Meter()
        Dim dlg = Open(f.AnalogOutCalibrationToolStripMenuItem1, Function() MyProject.Forms.AnalogOutCalDialog)
        Assert.True(WaitFor(Function() dlg.lblInterfaceType.Text = "4-20 mA" AndAlso dlg.Button2.Enabled AndAlso dlg.TabPage1.Enabled))
        Run(Sub()
                ' Half of a 4–20 mA range is 4 + 0.5 × 16 = 12 mA, the reading waited for next.
                dlg.numFlowTest.Value = 50
                dlg.Button2.PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() Math.Abs(Val(dlg.lblFlowReading.Text) - 12) < 0.1))
        ' Offset is 5 counts high on the stand-in: five steps down give 4 mA, likewise the span 20 mA.
        Run(Sub()
                dlg.btnFlowOffset.PerformClick()
                For i = 1 To 5 : dlg.btnFlowDown.PerformClick() : Next
            End Sub)
        ' Val's result is compared exactly, so the label must show 4.001 itself.
        Assert.True(WaitFor(Function() Val(dlg.lblFlowReading.Text) = 4.001))
        Run(Sub()
                dlg.btnFlowSpan.PerformClick()
                For i = 1 To 5 : dlg.btnFlowDown.PerformClick() : Next
            End Sub)
        Assert.True(WaitFor(Function() Val(dlg.lblFlowReading.Text) = 20))
        Run(Sub()
                ' The assertion after this Invoke does not wait, so AnalogCalActive and
                ' FormAILoaded must already be False once Button10 and Close have run.
                dlg.Button10.PerformClick()
                dlg.btnClose.PerformClick()
            End Sub)
        Assert.False(Run(Function() f.AnalogCalActive OrElse dlg.FormAILoaded))
        Assert.True(WaitIdle(f))
        Assert.Equal("814", ReadBack(f, 10))
        Assert.Equal("4089", ReadBack(f, 11))
    End Sub

    <Fact>
    Public Sub TemperatureSensorCalibrationStoresTheSpanAndOffsetCounts()
        Dim f = Meter()
        Dim dlg = Open(f.TempSensorCalibrationToolStripMenuItem, Function() MyProject.Forms.TemperatureSensorCal)
        ' Span and offset are taken one at a time, each waited for before the next press.
        Run(Sub() dlg.btnSpan.PerformClick())
        Assert.True(WaitFor(Function() Val(dlg.lblADCSpan.Text) > 0))
        Run(Sub() dlg.btnOffset.PerformClick())
        Assert.True(WaitFor(Function() Val(dlg.lblADCOffset.Text) > 0))
        ' Both label texts are taken before Save, to be compared with addresses 16 and 17
        ' afterwards.
        Dim span = Run(Function() dlg.lblADCSpan.Text), offset = Run(Function() dlg.lblADCOffset.Text)
        Run(Sub()
                dlg.btnSave.PerformClick()
                dlg.btnClose.PerformClick()
            End Sub)
        Assert.Equal(0, ComPorts.TempSensorCal)
        Assert.True(WaitIdle(f))
        Assert.Equal(span, ReadBack(f, 16))
        Assert.Equal(offset, ReadBack(f, 17))
    End Sub

    <Fact>
    Public Sub LinearizerTableLoadsShowsTheLiveReadingAndWritesBack()
        Dim f = Meter()
        Dim dlg = Open(f.GasTableCalibrationToolStripMenuItem, Function() MyProject.Forms.LTCalibration)
        ' 22 reads, more than the queue holds
        Assert.True(WaitFor(Function() dlg.EELoaded AndAlso dlg.txtPFS(0).Text = "100.0" AndAlso dlg.txtPFS(10).Text = "0.0" AndAlso dlg.txtFreqVal(10).Text = "0"))
        Assert.Equal("1500", Run(Function() dlg.txtFreqVal(0).Text))
        Assert.True(WaitFor(Function() Val(dlg.lblSensReading.Text) > 100 AndAlso Val(dlg.TextBox1.Text) > 0 AndAlso Val(dlg.lblFlowLPM.Text) > 0))
        Run(Sub()
                ' Row 5 is edited. The percentage is read back at 72 as 0.555, that is 55.5 / 100,
                ' and the frequency at 73 as 777.
                dlg.txtFreqVal(5).Text = "777"
                dlg.txtPFS(5).Text = "55.5"
                dlg.btnWrite.PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() Not dlg.ProgressBar1.Visible AndAlso Idle(f)))
        Run(Sub() dlg.btnClose.PerformClick())
        Assert.Equal("777", ReadBack(f, 73))
        Assert.Equal("0.555", ReadBack(f, 72))
        ' Address 83 still reads 1500 after the write.
        Assert.Equal("1500", ReadBack(f, 83))
        ' Both edited addresses are put back for the other tests.
        Restore(f, "mw,73,750", "mw,72,0.500")
    End Sub

    <Fact>
    Public Sub DiagnosticPollsTheCheckedReadsAndWritesToTheMeter()
        Dim f = Meter()
        Dim dlg = Open(f.DiagnosticToolStripMenuItem, Function() MyProject.Forms.Diagnostic, warn:=False)
        Assert.True(WaitFor(Function() dlg.labels(0).Text = "L/min"))
        Run(Sub()
                ' Rows 0 and 6 are ticked and 40 is entered with Enter, so row 0 should show the
                ' flow near 25 and row 6 the value 40 as reported back.
                Click(dlg.chkMask(0))
                Click(dlg.chkMask(6))
                dlg.CheckBox3.Checked = True
                dlg.txtmACh2.Text = "40"
                Key(dlg.txtmACh2, ChrW(13))
            End Sub)
        Assert.True(WaitFor(Function() Math.Abs(Val(dlg.lblDescr(0).Text) - 25) < 1 AndAlso dlg.lblDescr(6).Text = "R5:40"))
        Run(Sub() dlg.txtmACh2.Text = "90")
        ' Posted, since 90 lies outside [0-80] and the Enter handler opens a modal box that
        ' Message then closes.
        Post(Sub() Key(dlg.txtmACh2, ChrW(13)))
        Message("out of the range [0-80]")
        Run(Sub()
                dlg.Button2.PerformClick()
                dlg.Button1.PerformClick()
            End Sub)
        ' The dialog must be hidden and its polling timer stopped.
        Assert.True(WaitFor(Function() Not (dlg.Visible OrElse dlg.Timer1.Enabled)))
        Assert.True(WaitIdle(f))
    End Sub

    <Fact>
    Public Sub DiagnosticPollsTheTwelfthReadAndTakesDacCountsUpTo4095()
        Dim f = Meter()
        Dim dlg = Open(f.DiagnosticToolStripMenuItem, Function() MyProject.Forms.Diagnostic, warn:=False)
        ' Only lines written after this point are recorded. The Finally unsubscribes and closes
        ' the dialog even when an assertion fails, so later tests can open theirs.
        Dim sent As New SentLines()
        Try
            Run(Sub()
                    Click(dlg.chkMask(11))
                    dlg.CheckBox3.Checked = True
                End Sub)
            ' The twelfth row is index 11.
            Assert.True(WaitFor(Function() sent.Contains("read,10") AndAlso dlg.lblDescr(11).Text = "PRS=0 counts"), "row 12 polled and shown")
            ' For each DAC box, an empty value is refused with a modal box first, then 4095, the
            ' top of the accepted range, is entered; both are posted because of that box.
            For Each box In {dlg.txtDAC1, dlg.txtDAC2Reg}
                Run(Sub() box.Text = "")
                Post(Sub() Key(box, ChrW(13)))
                Message("out of the range [0-4095]")
                Run(Sub() box.Text = "4095")
                Post(Sub() Key(box, ChrW(13)))
            Next
            ' Contains enumerates a snapshot of the concurrent queue, so it can run here while the
            ' handler enqueues on the program's thread.
            Assert.True(WaitFor(Function() sent.Contains("write,0,4095") AndAlso sent.Contains("write,1,4095")))
        Finally
            sent.Dispose()
            Run(Sub()
                    dlg.Button2.PerformClick()
                    dlg.Button1.PerformClick()
                End Sub)
        End Try
        Assert.True(WaitIdle(f))
    End Sub

    <Fact>
    Public Sub EditMeterParametersSavesEachRowToItsOwnAddress()
        Dim f = Meter()
        Dim dlg = Open(f.EditConfigurationToolStripMenuItem, Function() MyProject.Forms.EditConfig)
        Assert.True(WaitFor(Function() dlg.txtBoxes(11).Text = "TAG-001" AndAlso dlg.txtBoxes(0).Text = "EL14001211"))
        Run(Sub()
                ' Row 7 is changed and saved; the box captioned "System Monitor" that follows is
                ' confirmed before reading back.
                dlg.txtBoxes(7).Text = "A.TESTER"
                dlg.Button2.PerformClick()
            End Sub)
        Answer("System Monitor", "OK")
        Assert.True(WaitIdle(f))
        ' Row 7 is stored at address 96; Restore afterwards writes the earlier name back.
        Assert.Equal("A.TESTER", ReadBack(f, 96))
        Assert.Equal("0", ReadBack(f, 89))
        Restore(f, "mw,96,J.SMITH")
    End Sub

    <Fact>
    Public Sub EEMemoryAccessWritesOnlyConfirmedUnprotectedNonEmptyValues()
        Dim f = Meter()
        Dim ee = Open(f.EEMemoryAccessToolStripMenuItem, Function() MyProject.Forms.EE_Access, warn:=False)
        ' Posted because ticking CheckBox1 opens a modal confirmation. Cancel leaves GroupBox2
        ' disabled and the box unticked, and a second try with OK enables writing.
        Post(Sub() ee.CheckBox1.Checked = True)
        Answer("Click [OK]", "Cancel")
        Assert.True(WaitFor(Function() Not ee.GroupBox2.Enabled AndAlso Not ee.CheckBox1.Checked))
        Post(Sub() ee.CheckBox1.Checked = True)
        Answer("Click [OK]", "OK")
        Assert.True(WaitFor(Function() ee.GroupBox2.Enabled))
        Run(Sub()
                ee.numAddWrite.Value = 101
                ee.txtWriteVal.Text = ""
            End Sub)
        ' An empty value is refused with a modal box, so this click is posted and the box closed
        ' before 77 is written.
        Post(Sub() ee.btnWrite.PerformClick())
        Message("can not be empty")
        Run(Sub()
                ee.txtWriteVal.Text = "77"
                ee.btnWrite.PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() ee.Label5.Text = "MW,101,77"))
        ' The lowest writable address is 20.
        Assert.ThrowsAny(Of Exception)(Sub() Run(Sub() ee.numAddWrite.Value = 19))
        Run(Sub() ee.btnCancel.PerformClick())
        ' Read back after Cancel to show the write reached the meter's memory.
        Assert.Equal("77", ReadBack(f, 101))
    End Sub

    <Fact>
    Public Sub CalibrationsRefuseFactorsOutOfRangeAndMetersWithoutTP()
        Dim f = Meter()
        Dim dlg = Open(f.PulseCountsToolStripMenuItem, Function() MyProject.Forms.SetSpanForm)
        Assert.True(WaitFor(Function() Val(dlg.lblCalFactor.Text) > 0))
        ' 199.9 and 3000.1 lie just outside [200-3000]; each Save is posted because its refusal
        ' box is modal.
        For Each factor In {"199.9", "3000.1"}
            Post(Sub()
                     dlg.lblCalFactor.Text = factor
                     dlg.btnSave.PerformClick()
                 End Sub)
            Message("out of the range [200-3000]")
        Next
        Run(Sub() dlg.btnCancel.PerformClick())
        Assert.True(WaitIdle(f))
        ' Address 61 still holds 1500 after Cancel, so neither refused factor was written.
        Assert.Equal("1500", ReadBack(f, 61))
        ' With TPoption "N", the item still shows its warning box first, then refuses with a
        ' message and the dialog never becomes visible.
        Run(Sub() ComPorts.allGiDevices(0).TPoption = "N")
        Post(Sub() f.TempSensorCalibrationToolStripMenuItem.PerformClick())
        Answer("Click [OK]", "OK")
        Message("not equiped with Temperature")
        Assert.False(Run(Function() MyProject.Forms.TemperatureSensorCal.Visible))
    End Sub

End Class
