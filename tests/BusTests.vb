Imports MelsaNia

''' <summary>
''' The RS-485 bus: File > Create RS-485 DB, the bus configuration dialog, the hardware address
''' dialog and choosing the current device, against the stand-in's meters 11-14.
''' </summary>
Public Class BusTests

    ' Bus table of four devices, the first active, as File > Create RS-485 DB leaves it.
    ' The handler has ended once it has written "Total Devices" again (the message box's loop may
    ' still run our next calls before it returns).
    Private Shared Function DefaultBus(f As MainForm) As MainForm
        Run(Sub() f.ToolStripStatusLabel8.Text = "")
        Post(Sub() f.mnuFile_Create.PerformClick())
        Assert.Contains("Reset RS-485 Bus DataBase", Answer("Click [OK] to Proceed", "OK"))
        Assert.True(WaitFor(Function() f.ToolStripStatusLabel8.Text <> ""))
        Assert.True(WaitIdle(f))
        Return f
    End Function

    Private Shared Function BusLines() As String()
        Return Run(Function() MelsaNia.My.MySettings.Default.RS485Bus.Cast(Of String)().ToArray())
    End Function

    ' The saved lines, the address list, "Total Devices" and PresentOnBus all show the table given
    ' (no device past it is on the bus).
    Private Shared Sub AssertBus(f As MainForm, lines As String())
        Dim fields = lines.Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal(lines, BusLines())
        Assert.Equal(fields.Select(Function(x) x(1)).ToArray(), Run(Function() f.ToolStripComboBox1.Items.Cast(Of String)().ToArray()))
        Assert.Equal("Total Devices: " & lines.Length & "/" & fields.Count(Function(x) x(3) = "1"), Run(Function() f.ToolStripStatusLabel8.Text))
        Assert.Equal(fields.Select(Function(x) x(3) = "1").Concat(Enumerable.Repeat(False, 65 - lines.Length)).ToArray(), Run(Function() ComPorts.allGiDevices.Select(Function(d) d.PresentOnBus).ToArray()))
    End Sub

    ' Opens Properties > RS485 Bus Config. (toolbar button 5) on the default bus.
    Private Shared Function OpenBusDialog(ByRef f As MainForm) As BusSettingsDialog
        f = DefaultBus(OpenPort(rs485:=True))
        Dim main = f
        Post(Sub() main.ToolStripButton5.PerformClick())
        Assert.True(WaitFor(Function() MelsaNia.My.MyProject.Forms.BusSettingsDialog.cmdOK.CanSelect))
        Return Run(Function() MelsaNia.My.MyProject.Forms.BusSettingsDialog)
    End Function

    <Fact>
    Public Sub CreateRs485DbResetsTheBus()
        Dim f = OpenPort(rs485:=True)
        ' device 1 had been moved to address 10, and a fifth device was on the bus
        Run(Sub()
                ComPorts.allGiDevices(1).PresentOnBus = True
                ComPorts.allGiDevices(0).RS485Address = "10"
                ComPorts.allGiDevices(4).PresentOnBus = True
                ComPorts.allGiDevices(4).RS485Address = "15"
                ComPorts.allGiDevices(0).SerialNumber = ""
            End Sub)
        DefaultBus(f)
        AssertBus(f, {"1,11,ELMENIA #1,1", "2,12,ELMENIA #2,0", "3,13,ELMENIA #3,0", "4,14,ELMENIA #4,0"})
        ' Synchronize All then talks to meter 11 alone.
        Dim sent As New SentLines()
        Try
            Run(Sub() f.SynchroniseAllToolStripMenuItem.PerformClick())
            Assert.True(WaitFor(Function() ComPorts.allGiDevices(0).SerialNumber = "EL14001211" AndAlso Not f.SyncAllActive, 30000))
            Assert.True(WaitIdle(f))
        Finally
            sent.Dispose()
        End Try
        Assert.NotEmpty(sent)
        Assert.All(sent, Sub(t) Assert.StartsWith("!11,", t))
    End Sub

    <Fact>
    Public Sub BusDialogSavesTheTableAndTheMainWindowFollows()
        Dim f As MainForm = Nothing
        Dim dlg = OpenBusDialog(f)
        Run(Sub()
                ' device 4 was on the bus
                ComPorts.allGiDevices(3).PresentOnBus = True
                Dim rows = CType(dlg.DataGridView1.DataSource, DataTable).Rows
                Dim first = rows(0), second = rows(1)
                dlg.cmdAdd.PerformClick()
                rows(4)("Address") = 16
                rows(4)("Name") = "Pump"
                For Each device In {3, 2}
                    dlg.DataGridView1.CurrentCell = dlg.DataGridView1.Rows(device).Cells(0)
                    dlg.cmdRemove.PerformClick()
                Next
                first("Address") = 15
                second("Active") = "1"
                second("Name") = "Boiler"
                dlg.cmdOK.PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() Not dlg.Visible))
        Assert.True(WaitIdle(f))
        Dim lines = {"1,12,Boiler,1", "2,15,ELMENIA #1,1", "3,16,Pump,1"}
        AssertBus(f, lines)
        ' What File > Exit saves is what the next start reads.
        Run(Sub()
                MelsaNia.My.MySettings.Default.Save()
                MelsaNia.My.MySettings.Default.Reload()
            End Sub)
        Assert.Equal(lines, BusLines())
        DefaultBus(f)
    End Sub

    <Fact>
    Public Sub BusDialogRefusesACommaInANameAnAddressGivenTwiceAndA65thDevice()
        Dim f As MainForm = Nothing
        Dim dlg = OpenBusDialog(f)
        Dim rows = Run(Function() CType(dlg.DataGridView1.DataSource, DataTable).Rows)
        Post(Sub()
                 rows(1)("Name") = "Pump, east"
                 dlg.cmdOK.PerformClick()
             End Sub)
        Assert.Contains("name of device 2 must not hold a comma", Answer("RS-485 Name", "OK"))
        Post(Sub()
                 rows(1)("Name") = "Pump east"
                 rows(3)("Address") = 12
                 dlg.cmdOK.PerformClick()
             End Sub)
        Assert.Contains("Address 12 is given twice", Answer("RS-485 Address", "OK"))
        Post(Sub()
                 For i = 5 To 65
                     dlg.cmdAdd.PerformClick()
                 Next
             End Sub)
        Assert.Contains("at most 64 devices", Answer("RS-485 Devices", "OK"))
        Assert.Equal(64, Run(Function() rows.Count))
        Assert.True(Run(Function() dlg.Visible))
        Run(Sub() dlg.cmdCancel.PerformClick())
        Assert.True(WaitFor(Function() Not dlg.Visible))
        Assert.Equal({"2,12,ELMENIA #2,0", "4,14,ELMENIA #4,0"}, {BusLines()(1), BusLines()(3)})
    End Sub

    <Fact>
    Public Sub HwAddressDialogFindsTheMeterAndChangesItsAddress()
        Dim f = DefaultBus(OpenPort(rs485:=True))
        Dim timeOut = Run(Function() f.tmrRxTimeOut.Interval)
        Run(Sub()
                f.tmrRxTimeOut.Interval = 300
                ComPorts.allGiDevices(0).RS485Address = "09"
            End Sub)
        Post(Sub() f.HWRS485AddressToolStripMenuItem.PerformClick())
        Assert.Contains("only One ELMENIA Flow Meter", Answer("Click [OK] to Proceed", "OK"))
        Assert.True(WaitFor(Function() MelsaNia.My.MyProject.Forms.HW_RS485Find.Visible))
        Dim dlg = Run(Function() MelsaNia.My.MyProject.Forms.HW_RS485Find)
        ' 09, then 01 to 11: the first meter answering is 11.
        Run(Sub() dlg.btnSearch.PerformClick())
        Assert.True(WaitFor(Function() dlg.lblReply.Text = "Address: 11", 30000))
        Assert.True(WaitIdle(f))
        ' 10 and back to 11: the meter stays first in the list, so device 1 is synchronised there.
        For Each address In {"10", "11"}
            Run(Sub()
                    dlg.txtNewAddress.Text = address
                    dlg.btnChange.PerformClick()
                End Sub)
            Assert.True(WaitFor(Function() dlg.lblNotify1.Visible AndAlso dlg.lblNotify1.Text = "Success: new address is " & address))
            Assert.True(WaitFor(Function() f.ToolStripComboBox1.Items.Contains(address)))
            Assert.True(WaitIdle(f))
            Assert.Equal("1," & address & ",ELMENIA #1,1", BusLines()(0))
        Next
        Run(Sub()
                dlg.btnClose.PerformClick()
                f.tmrRxTimeOut.Interval = timeOut
            End Sub)
        Assert.True(WaitFor(Function() Not dlg.Visible))
    End Sub

    <Fact>
    Public Sub ChoosingADeviceNotEnabledIsRefusedAndAnEnabledOneIsSynchronised()
        Dim f = DefaultBus(OpenPort(rs485:=True))
        Post(Sub() f.ToolStripComboBox1.SelectedIndex = 1)
        Assert.Contains("Currently selected device [#: 2] is not enabled", Answer("", "OK"))
        ' The current device stays device 1 (under Mono the list itself keeps showing the refused entry).
        Assert.True(WaitFor(Function() f.CurDevInd = 0 AndAlso f.strCurrentAddress = "11"))
        Assert.True(WaitIdle(f))
        Run(Sub()
                ComPorts.allGiDevices(2).PresentOnBus = True
                ComPorts.allGiDevices(2).SerialNumber = ""
                f.ToolStripComboBox1.SelectedIndex = 2
            End Sub)
        Assert.True(WaitIdle(f))
        Assert.Equal("13", Run(Function() f.strCurrentAddress))
        Assert.Equal("Current Device: 3", Run(Function() f.ToolStripStatusLabel7.Text))
        Assert.Equal("EL14001213", Run(Function() ComPorts.allGiDevices(2).SerialNumber))
        DefaultBus(f)
    End Sub

End Class
