Imports MelsaNia

''' <summary>
''' Run PI Update (All), its row buttons and units, Global commands and the help file, against the
''' stand-in's meters 11-13 on RS-485.
''' </summary>
Public Class AllDevicesTests

    ''' <summary>Bus devices 1-3 at 11-13, the rest off; starts Run PI Update (All) and waits for its table.</summary>
    Private Function StartAll() As MainForm
        ' Opening in RS-485 mode sends addressed frames, which meters 11-13 need, because an
        ' unaddressed frame is answered by the first meter only.
        Dim f = OpenPort(rs485:=True)
        Assert.True(WaitIdle(f))
        Run(Sub()
                ' All 64 records are rewritten, not just the first three: records 0-2 get
                ' addresses 11, 12 and 13 and are marked present, and every later record is marked
                ' absent, so the run covers exactly three devices.
                For i = 0 To 63
                    ComPorts.allGiDevices(i).PresentOnBus = i < 3
                    ComPorts.allGiDevices(i).RS485Address = (11 + i).ToString()
                Next
                f.strCurrentAddress = "11"
                f.CurDevInd = 0
                f.RunPIUpdateAllToolStripMenuItem.PerformClick()
            End Sub)
        ' StartAll returns only once the form reports all devices synchronised and three PI
        ' devices, so callers may use rows 0-2 at once.
        Assert.True(WaitFor(Function() f.AllDevSynchronized AndAlso f.TotalPIDev = 3, 30000))
        Return f
    End Function

    Private Sub StopAll(f As MainForm)
        ' A second click on the same menu item ends the run, the same toggle the cleanup in the
        ' empty-table test relies on.
        Run(Sub() f.RunPIUpdateAllToolStripMenuItem.PerformClick())
        Assert.True(WaitIdle(f))
    End Sub

    ''' <summary>Sends cmd to each meter 11-13 in turn and returns what its reply put in the device record.</summary>
    Private Function OnMeters(f As MainForm, cmd As String, value As Func(Of ComPorts.DeviceGeneralInfo, String)) As String()
        ' Each meter is reached by pointing strCurrentAddress and CurDevInd at it before queueing
        ' cmd, and its record is read only after WaitIdle; n gives each lambda its own copy of the
        ' loop index.
        Dim result(2) As String
        For i = 0 To 2
            Dim n = i
            Run(Sub()
                    f.strCurrentAddress = (11 + n).ToString()
                    f.CurDevInd = n
                    ComPorts.SendComandToTxQueue(cmd)
                End Sub)
            Assert.True(WaitIdle(f))
            result(i) = Run(Function() value(ComPorts.allGiDevices(n)))
        Next
        ' Device 1 at address 11 is made current again, so later calls start from the same state
        ' StartAll sets.
        Run(Sub()
                f.strCurrentAddress = "11"
                f.CurDevInd = 0
            End Sub)
        Return result
    End Function

    <Fact>
    Public Sub RunPIUpdateAllKeepsEveryRowLive()
        Dim f = StartAll()
        ' The totals are captured first so the wait below proves every row changed after the
        ' start, meaning polling reached all three meters and not just one.
        Dim first = Run(Function() Enumerable.Range(0, 3).Select(Function(j) f.Totalizer(j).Text).ToArray())
        Assert.True(WaitFor(Function() Enumerable.Range(0, 3).All(Function(j) f.Totalizer(j).Text <> first(j) AndAlso f.FlowRate(j).Text.EndsWith(" L/min")), 20000))
        ' the table the poll returns holds both totals of every row
        Assert.True(WaitFor(Function() f.PITable.Rows.Count = 3 AndAlso Enumerable.Range(0, 3).All(Function(j) CStr(f.PITable.Rows(j)("Totalizer #2")).EndsWith(" L"))))
        StopAll(f)
    End Sub

    <Fact>
    Public Sub RowButtonAndUnitsChangeThatMeterOnly()
        Dim f = StartAll()
        Run(Sub()
                f.ActiveControl = f.Tot1OnOff(1)
                f.Tot1OnOff(1).PerformClick()
            End Sub)
        ' The wait also needs AllPI_TM1_Request to be false, so the next step does not begin while
        ' the totaliser request is still pending.
        Assert.True(WaitFor(Function() f.Tot1OnOff(1).Text = "D" AndAlso Not f.AllPI_TM1_Request))
        Run(Sub()
                f.ActiveControl = f.cboEngUnit(2)
                f.cboEngUnit(2).SelectedItem = "L/hr"
            End Sub)
        ' 25 L/min read back as about 1500 L/hr, and only row 3 shows the new unit.
        Assert.True(WaitFor(Function() f.FlowRate(2).Text.EndsWith(" L/hr") AndAlso Val(f.FlowRate(2).Text) > 1000))
        Assert.True(Run(Function() f.FlowRate(0).Text.EndsWith(" L/min") AndAlso f.FlowRate(1).Text.EndsWith(" L/min")))
        StopAll(f)
        ' With the run stopped, each meter is queried directly: only index 1 (meter 12) reports D
        ' and only index 2 reports L/hr, so the row button and the unit box each reached one
        ' meter.
        Assert.Equal({"E", "D", "E"}, OnMeters(f, "mt,s", Function(d) d.Total1Mode))
        Assert.Equal({"L/min", "L/min", "L/hr"}, OnMeters(f, "u", Function(d) d.VolFlowUnits))
        ' These calls restore E and L/min on all three meters, and their results are ignored.
        OnMeters(f, "mt,E", Function(d) d.Total1Mode)
        OnMeters(f, "u,L/min", Function(d) d.VolFlowUnits)
    End Sub

    <Fact>
    Public Sub TemperatureAlarmButtonIsSeenAndSwitchesThatMeterOnly()
        Dim f = StartAll()
        ' Row 2's T.Alarm button lies inside the table, the box and the window, and the Temp. and
        ' T.Alarm headings inside the box.
        Assert.True(Run(Function()
                            Dim r = f.TAlmOnOff(1).RectangleToScreen(f.TAlmOnOff(1).ClientRectangle)
                            Return New Control() {f.TableLayoutPanel1, f.GroupBox1, f}.All(Function(c) c.RectangleToScreen(c.ClientRectangle).Contains(r)) AndAlso
                                f.GroupBox1.ClientRectangle.Contains(f.Label10.Bounds) AndAlso f.GroupBox1.ClientRectangle.Contains(f.Label11.Bounds)
                        End Function))
        ' The modes are read instead of assumed, so switched is the opposite of row 2's mode
        ' whatever an earlier test left: D becomes E, and anything else becomes D.
        Dim modes = Run(Function() Enumerable.Range(0, 3).Select(Function(j) f.TAlmOnOff(j).Text).ToArray())
        Dim switched = If(modes(1) = "D", "E", "D")
        Run(Sub()
                f.ActiveControl = f.TAlmOnOff(1)
                f.TAlmOnOff(1).PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() f.TAlmOnOff(1).Text = switched AndAlso Not f.AllPI_TAlm_Request))
        StopAll(f)
        Assert.Equal({modes(0), switched, modes(2)}, OnMeters(f, "ta,s", Function(d) d.TempAlarmMode))
        OnMeters(f, "ta," & modes(1), Function(d) d.TempAlarmMode)
    End Sub

    <Fact>
    Public Sub GlobalCommandChangesEveryMeterOnce()
        Dim f = StartAll()
        ' sent is disposed in Finally, so it stops collecting even if a wait assertion throws.
        Dim sent As New SentLines()
        Try
            ' Global > Main Totalizer > Disable, while the table runs.
            Run(Sub() f.StopToolStripMenuItem.PerformClick())
            Assert.True(WaitFor(Function() Enumerable.Range(0, 3).All(Function(j) f.Tot1OnOff(j).Text = "D")))
            StopAll(f)
        Finally
            sent.Dispose()
        End Try
        ' Sent once, to address 00 (no meter answers it).
        Assert.Equal({"!00,mt,D"}, sent.Where(Function(t) t.EndsWith("mt,D")).ToArray())
        ' Each meter carries out a frame sent to 00 without replying, so the single broadcast is
        ' enough to switch all three.
        Assert.Equal({"D", "D", "D"}, OnMeters(f, "mt,s", Function(d) d.Total1Mode))
        ' Global > Main Totalizer > Enable, without the table.
        Run(Sub() f.RunToolStripMenuItem.PerformClick())
        Assert.True(WaitIdle(f))
        Assert.Equal({"E", "E", "E"}, OnMeters(f, "mt,s", Function(d) d.Total1Mode))
    End Sub

    <Fact>
    Public Sub RunPIUpdateAllWithNoMeterAnsweringShowsAnEmptyTable()
        Dim f = OpenPort(rs485:=True)
        Assert.True(WaitIdle(f))
        ' Error reporting is switched on so the missing meter raises the Communication Error box
        ' answered below, and Finally switches it off again.
        PortSettings(f, Sub(dlg) dlg.chkErrorRep.Checked = True)
        Try
            Run(Sub()
                    For i = 0 To 63
                        ComPorts.allGiDevices(i).PresentOnBus = i = 0
                    Next
                    ' No meter answers at 15, so the only device marked present never replies.
                    ComPorts.allGiDevices(0).RS485Address = "15"
                    f.CurDevInd = 0
                    f.RunPIUpdateAllToolStripMenuItem.PerformClick()
                End Sub)
            ' no meter at 15: "continue All Devices Synchronization?" Yes
            Answer("Communication Error", "Yes", 30000)
            Assert.True(WaitFor(Function() f.AllDevSynchronized AndAlso Not f.SyncAllActive))
            ' With no meter answering, the run ends with zero PI devices and the current index
            ' left at 0.
            Assert.Equal({0, 0}, Run(Function() {f.TotalPIDev, f.CurDevInd}))
        Finally
            Run(Sub()
                    If f.RunAllPIupdateActive Then f.RunPIUpdateAllToolStripMenuItem.PerformClick()
                    ' Device 1 goes back to address 11, where the other tests expect it.
                    ComPorts.allGiDevices(0).RS485Address = "11"
                End Sub)
            Assert.True(WaitIdle(f))
            PortSettings(f, Sub(dlg) dlg.chkErrorRep.Checked = False)
        End Try
    End Sub

    <Fact>
    Public Sub HelpFileLiesNextToTheProgram()
        Dim chm = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "ELMENIA-HELP.chm")
        ' A compiled HTML Help file starts with the ASCII bytes ITSF, so this checks both that the
        ' file exists beside the assembly and that its content has that format.
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(chm), 0, 4))
    End Sub

End Class
