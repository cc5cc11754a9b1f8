Imports MelsaNia

''' <summary>
''' The main window's own jobs: port and settings, reading, synchronising, the live row of the
''' current device, the terminal and the About box.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub OpenAndClosePortFlipsMenuAndStatus()
        Dim f = OpenPort(rs485:=False)
        Assert.EndsWith("OPEN", Run(Function() f.ToolStripStatusLabel4.Text))
        ' The same menu item opens and closes the port. After closing, its text returns to
        ' ButtonTextOpenPort.
        Run(Sub() f.mnuCommands_OpenOrClosePort1.PerformClick())
        Assert.Equal(MainForm.ButtonTextOpenPort, Run(Function() f.mnuCommands_OpenOrClosePort1.Text))
        Assert.EndsWith("CLOSED", Run(Function() f.ToolStripStatusLabel4.Text))
        Assert.False(Run(Function() f.UserPort1.SelectedPort.IsOpen))
    End Sub

    <Fact>
    Public Sub PortSettingsApplyInterfaceAndTimeOut()
        Dim f = OpenPort(rs485:=False)
        PortSettings(f, Sub(dlg)
                            ' SelectInterfaceType(True) selects RS-485, which RS232 being False
                            ' then confirms.
                            dlg.SelectInterfaceType(True)
                            dlg.txtRxTimeOut.Text = "1500"
                        End Sub)
        Assert.False(Run(Function() f.RS232))
        Assert.True(Run(Function() f.RunPIUpdateAllToolStripMenuItem.Enabled AndAlso f.GlobalToolStripMenuItem.Enabled))
        ' The time-out typed in the dialog becomes the interval of the Rx time-out timer.
        Assert.Equal(1500, Run(Function() f.tmrRxTimeOut.Interval))
        Assert.StartsWith("RS-485", Run(Function() f.ToolStripStatusLabel4.Text))
    End Sub

    <Fact>
    Public Sub PortSettingsRefuseAnIntervalOutOfRangeAndCancelKeepsTheSettingsInForce()
        Dim f = OpenPort(rs485:=False)
        Dim dlg = f.MyPortSettingsDialog
        ' shown collects the interface, both intervals and the PI log mask, so the state in force
        ' can be compared before and after Cancel.
        Dim shown As Func(Of String) = Function() String.Join(" ", dlg.cmbInterfaceType.Text, dlg.txtSampleInterval.Text, dlg.txtRxTimeOut.Text, dlg.GetPIlogMask())
        Dim inForce = Run(shown)
        Post(Sub() f.mnuProperties_PortSettings1.PerformClick())
        ' CanSelect becomes true once the modal dialog is shown and enabled.
        Assert.True(WaitFor(Function() dlg.cmdOK.CanSelect))
        Post(Sub()
                 dlg.txtRxTimeOut.Text = ""
                 dlg.cmdOK.PerformClick()
             End Sub)
        ' An empty time-out is refused; the message ends with the empty value.
        Assert.Contains("Rx time-out [ms] Value is out of the range [1-2147483647]: ", Answer("Interval", "OK"))
        Post(Sub()
                 dlg.txtRxTimeOut.Text = "1500"
                 ' A non-numeric sample interval is refused even though the time-out is valid, and
                 ' the dialog stays open.
                 dlg.txtSampleInterval.Text = "abc"
                 dlg.SelectInterfaceType(True)
                 dlg.CheckBox2.Checked = False
                 dlg.cmdOK.PerformClick()
             End Sub)
        Assert.Contains("PV sample interval [ms] Value is out of the range [1-2147483647]: abc", Answer("Interval", "OK"))
        Assert.True(Run(Function() dlg.Visible))
        ' Cancel discards the edits and the switch to RS-485, so RS232 is still True.
        Run(Sub() dlg.cmdCancel.PerformClick())
        Assert.True(WaitFor(Function() Not dlg.Visible))
        Assert.Equal(inForce, Run(shown))
        Assert.True(Run(Function() f.RS232))
    End Sub

    <Fact>
    Public Sub PortFoundLaterIsOpenedAndAnswers()
        Dim f = Program.Main()
        Run(Sub()
                ' as at a start with no port: the port has its default name, the dialog no port
                ' and no intervals, and it has not been confirmed yet
                If f.UserPort1.SelectedPort.IsOpen Then f.mnuCommands_OpenOrClosePort1.PerformClick()
                f.UserPort1.SelectedPort.PortName = "COM1"
                f.MyPortSettingsDialog.oldPortName = ""
                f.MyPortSettingsDialog.txtRxTimeOut.Text = ""
                f.MyPortSettingsDialog.ParameterChanged = False
                ' The timer looks for ports. The wait ends when the status reports ports found and
                ' the timer has stopped itself.
                f.tmrLookForPortChanges.Start()
            End Sub)
        Assert.True(WaitFor(Function() f.rtbStatus.Text = "COM port(s) found." AndAlso Not f.tmrLookForPortChanges.Enabled))
        ' After the port is found, the dialog's time-out box holds savedRxTimeOut.
        Assert.Equal(Run(Function() CStr(f.savedRxTimeOut)), Run(Function() f.MyPortSettingsDialog.txtRxTimeOut.Text))
        Run(Sub()
                f.mnuCommands_OpenOrClosePort1.PerformClick()
                f.UserPort1.ReadyToTransmit = True
                f.ReadFlowToolStripMenuItem.PerformClick()
            End Sub)
        ' The opened port must be the test's PortName, not the COM1 set above.
        Assert.True(Run(Function() f.UserPort1.SelectedPort.IsOpen AndAlso f.UserPort1.SelectedPort.PortName = PortName))
        ' "25.0..." on RS-232, "!11,25.0..." on RS-485
        Assert.True(WaitFor(Function() Val(f.lblRs.Text.Split(","c).Last()) > 24 AndAlso Val(f.lblRs.Text.Split(","c).Last()) < 26))
    End Sub

    <Fact>
    Public Sub ReadTemperatureOfRtdMeter()
        Dim f = OpenPort(rs485:=False)
        Run(Sub() ComPorts.SendComandToTxQueue("mi"))
        ' The Read Temperature menu item is used only after it becomes enabled following the "mi"
        ' command.
        Assert.True(WaitFor(Function() f.ReadTemperatureToolStripMenuItem.Enabled), "menu")
        Run(Sub()
                ' The reading is emptied so that a value between 20 and 27 can only come from this
                ' read.
                ComPorts.allPiDevices(f.CurDevInd).TempReading = ""
                f.ReadTemperatureToolStripMenuItem.PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() Val(ComPorts.allPiDevices(f.CurDevInd).TempReading) > 20 AndAlso Val(ComPorts.allPiDevices(f.CurDevInd).TempReading) < 27), "reading")
    End Sub

    <Fact>
    Public Sub SynchroniseAllMarksEveryPresentMeter()
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ' Meters 0 and 1 are present at addresses 11 and 12, while 2 and 3 are absent. All
                ' serials are emptied, so any serial found must have been read by the
                ' synchronisation.
                For i = 0 To 3
                    ComPorts.allGiDevices(i).PresentOnBus = i < 2
                    ComPorts.allGiDevices(i).RS485Address = CStr(11 + i)
                    ComPorts.allGiDevices(i).SerialNumber = ""
                Next
                f.SynchroniseAllToolStripMenuItem.PerformClick()
            End Sub)
        ' The wait is for the last present meter's serial and for SyncAllActive to clear, up to 30
        ' s.
        Assert.True(WaitFor(Function() ComPorts.allGiDevices(1).SerialNumber = "EL14001212" AndAlso Not f.SyncAllActive, 30000))
        Assert.Equal("EL14001211", Run(Function() ComPorts.allGiDevices(0).SerialNumber))
        Assert.True(Run(Function() ComPorts.allPiDevices(0).ActuallyOnBus AndAlso ComPorts.allPiDevices(1).ActuallyOnBus))
        ' Absent meter 2 is left without a serial.
        Assert.Equal("", Run(Function() ComPorts.allGiDevices(2).SerialNumber))
        Assert.True(WaitIdle(f))
    End Sub

    <Fact>
    Public Sub RunPIUpdateCurrentKeepsTheLiveRowAndItsButtonsReachTheMeter()
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ComPorts.allGiDevices(0).PresentOnBus = True
                f.strCurrentAddress = "11"
                f.CurDevInd = 0
                f.RunPIUpdateCurrentToolStripMenuItem.PerformClick()
            End Sub)
        Try
            ' ?. guards against FlowRate(0) not existing before the table is built; Val of Nothing
            ' is 0, so the wait simply continues.
            Assert.True(WaitFor(Function() f.TableLayoutInitialized AndAlso Val(f.FlowRate(0)?.Text) > 24, 30000), "live row")
            Dim mode = Run(Function() f.Tot1OnOff(0).Text)
            Run(Sub() f.Tot1OnOff(0).PerformClick())
            Assert.True(WaitFor(Function() f.Tot1OnOff(0).Text <> mode), "totalizer button " & mode)
            Run(Sub() f.Tot1OnOff(0).PerformClick())
            Assert.True(WaitFor(Function() f.Tot1OnOff(0).Text = mode))
            Run(Sub() f.cboEngUnit(0).SelectedItem = "Gl/Min")
            ' The flow of about 25 L/min reads near 25 / 3.785 ≈ 6.6 in gallons, inside the 6 to 7
            ' window.
            Assert.True(WaitFor(Function() ComPorts.allGiDevices(0).VolFlowUnits = "Gl/Min" AndAlso Val(f.FlowRate(0).Text) > 6 AndAlso Val(f.FlowRate(0).Text) < 7), "units")
            Run(Sub() f.cboEngUnit(0).SelectedItem = "L/min")
            ' a high flow alarm sets an event; Reset Events Register clears it
            Run(Sub() ComPorts.SendComandToTxQueue("fa,h,10.0"))
            Assert.True(WaitFor(Function() f.cmdResetDER.Visible AndAlso f.txtEvRegister.Visible), "events shown")
            Run(Sub()
                    ' Raising the high limit back to 90 first keeps the event from recurring after
                    ' Reset Events Register clears it.
                    ComPorts.SendComandToTxQueue("fa,h,90.0")
                    f.cmdResetDER.PerformClick()
                End Sub)
            Assert.True(WaitFor(Function() Not f.cmdResetDER.Visible), "events cleared")
        Finally
            ' The second click stops the run, and its menu text returns to "Run PI Update
            ' (Current)".
            Run(Sub() f.RunPIUpdateCurrentToolStripMenuItem.PerformClick())
        End Try
        Assert.True(WaitIdle(f))
        Assert.Equal("Run PI Update (Current)", Run(Function() f.RunPIUpdateCurrentToolStripMenuItem.Text))
    End Sub

    <Fact>
    Public Sub RunPIUpdateCurrentSendsNoUnitTheUserDidNotPick()
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ComPorts.allGiDevices(0).PresentOnBus = True
                f.strCurrentAddress = "11"
                f.CurDevInd = 0
                ' The unit "User" is set on the meter before the run starts. The run must show it
                ' in the combo without sending any "u" command.
                ComPorts.SendComandToTxQueue("u,User,2.5,M,N")
            End Sub)
        Assert.True(WaitIdle(f))
        ' sent collects the lines sent until it is disposed. It is disposed before the restoring
        ' "u,L/min", so that command is not counted.
        Dim sent As New SentLines()
        Try
            Run(Sub() f.RunPIUpdateCurrentToolStripMenuItem.PerformClick())
            ' the poll's first "mt,r" follows the sync's one and the table build
            Assert.True(WaitFor(Function() f.TableLayoutInitialized AndAlso f.cboEngUnit(0).Text = "User" AndAlso sent.Where(Function(t) t = "!11,mt,r").Count() > 1, 30000))
        Finally
            sent.Dispose()
            Run(Sub()
                    f.RunPIUpdateCurrentToolStripMenuItem.PerformClick()
                    ComPorts.SendComandToTxQueue("u,L/min")
                End Sub)
            Assert.True(WaitIdle(f))
        End Try
        Assert.DoesNotContain(sent, Function(t) t.Contains(",u,"))
    End Sub

    <Fact>
    Public Sub TerminalSendsWhatTheUserTypes()
        Dim f = OpenPort(rs485:=False)
        Run(Sub() f.mnu_Commands_OpenTerminal.PerformClick())
        Try
            Run(Sub()
                    f.lblRs.Text = ""
                    f.rtbMonitor.Focus()
                    f.rtbMonitor.SelectionStart = f.rtbMonitor.TextLength
                    ' Typing "u" and a line feed into the monitor sends the line. The reply
                    ' U:L/min must appear both in lblRs and in the monitor.
                    f.rtbMonitor.SelectedText = "u" & vbLf
                End Sub)
            Assert.True(WaitFor(Function() f.lblRs.Text = "U:L/min" AndAlso f.rtbMonitor.Text.Contains("U:L/min")))
        Finally
            ' The second click of the same item closes the terminal.
            Run(Sub() f.mnu_Commands_OpenTerminal.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheAssemblyInformation()
        Dim f = Program.Main()
        ' Post is used because the About box is modal and stays open until Answer closes it with
        ' OK.
        Post(Sub() f.AboutToolStripMenuItem.PerformClick())
        Assert.True(WaitFor(Function() MelsaNia.My.MyProject.Forms.AboutBox1.Visible))
        Assert.Equal("ELMENIA Communication Utility", Run(Function() MelsaNia.My.MyProject.Forms.AboutBox1.LabelProductName.Text))
        Assert.StartsWith("Version 1.0.0", Run(Function() MelsaNia.My.MyProject.Forms.AboutBox1.LabelVersion.Text))
        Answer("About", "OK")
    End Sub

    <Fact>
    Public Sub ExitClosesThePortAndSavesTheSettings()
        Dim f = OpenPort(rs485:=False)
        ' The port object is taken before Exit because the window is disposed afterwards.
        Dim port = Run(Function() f.UserPort1.SelectedPort)
        Run(Sub() f.ExitToolStripMenuItem1.PerformClick())
        Try
            Assert.True(Run(Function() f.IsDisposed))
            Assert.False(port.IsOpen)
            ' The saved settings must hold the open port's name and InterfaceType False, that is,
            ' RS-232.
            Assert.Equal(PortName, Run(Function() MelsaNia.My.MySettings.Default.ComPort))
            Assert.False(Run(Function() MelsaNia.My.MySettings.Default.InterfaceType))
        Finally
            ' The closed window's handlers stay on the Shared events; the next window (My.Forms
            ' makes a new one) adds its own.
            Dim staticField = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
            ' The Shared event fields are cleared by reflection, one on ComPorts and three on
            ' PortSettingsDialog, so later windows are not joined by the disposed window's
            ' handlers.
            GetType(ComPorts).GetField("UserInterfaceDataEvent", staticField).SetValue(Nothing, Nothing)
            For Each name In {"UserInterfaceDataEvent", "UserInterfacePortSettingsEvent", "UserInterfaceControlSettingsEvent"}
                GetType(PortSettingsDialog).GetField(name, staticField).SetValue(Nothing, Nothing)
            Next
        End Try
    End Sub

End Class
