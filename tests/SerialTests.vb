Imports MelsaNia

''' <summary>
''' The program's own port, queue and reply parsers against the device stand-in.
''' </summary>
Public Class SerialTests

    ''' <summary>
    ''' SynchroniseCurrentToolStripMenuItem queues its reads. Their replies are parsed into the
    ''' record that CurDevInd picks, so slot 0 is filled by hand with address "11" and marked
    ''' present before the click.
    ''' </summary>
    <Fact>
    Public Sub SynchroniseCurrentFillsTheDeviceRecord()
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ComPorts.allGiDevices(0) = New ComPorts.DeviceGeneralInfo With {.PresentOnBus = True, .RS485Address = "11"}
                f.strCurrentAddress = "11"
                f.CurDevInd = 0
                f.SynchroniseCurrentToolStripMenuItem.PerformClick()
            End Sub)
        ' WaitIdle only returns True once the transmit queue is empty and ReadyToTransmit is set,
        ' so every reply has been parsed before the record is copied back from the program's
        ' thread.
        Assert.True(WaitIdle(f))
        Dim d = Run(Function() ComPorts.allGiDevices(0))
        Assert.Equal("EL14001211", d.SerialNumber)
        ' FullScaleFlow is held as text. Val takes its leading number, and the precision argument
        ' 3 compares after rounding to three decimals.
        Assert.Equal(37.854, Val(d.FullScaleFlow), 3)
        Assert.Equal("L/min", d.VolFlowUnits)
        Assert.Equal("E", d.FlowAlarmMode)
        Assert.Equal(90.0, d.HighFlowAlarmLimit)
        Assert.Equal("E", d.Total1Mode)
        Assert.Equal(10000.0, d.Total1VolLimit)
        Assert.Contains("S/N: EL14001211", Run(Function() f.ToolStripStatusLabel6.Text))
    End Sub

    <Fact>
    Public Sub UnitAndTimeBaseRepliesAreStoredAsTheMeterSendsThem()
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ComPorts.allGiDevices(0) = New ComPorts.DeviceGeneralInfo With {.PresentOnBus = True, .RS485Address = "11"}
                f.strCurrentAddress = "11"
                f.CurDevInd = 0
                ' a unit with a further argument is answered "U:L/min"; the time base is read
                ' while the Measuring Units panel is closed
                ComPorts.SendComandToTxQueue("u,L/min,1")
                ' The read sits between the two writes, so the time base stored comes from the
                ' meter's reply to mr,37 while 3600 is in its memory. The last write leaves the
                ' meter's memory at 60 afterwards.
                ComPorts.SendComandToTxQueue("mw,37,3600")
                ComPorts.SendComandToTxQueue("mr,37")
                ComPorts.SendComandToTxQueue("mw,37,60")
            End Sub)
        Assert.True(WaitIdle(f))
        ' The three values are joined with spaces so one assertion reports all of them when any
        ' differs.
        Assert.Equal("L/min EU:L/min H", Run(Function() ComPorts.allGiDevices(0).VolFlowUnits & " " & f.ToolStripStatusLabel13.Text & " " & ComPorts.allGiDevices(0).UDUnitTimeBase))
    End Sub

    <Fact>
    Public Sub ReadFlowOnRs232ShowsTheReply()
        Dim f = OpenPort(rs485:=False)
        Run(Sub() f.ReadFlowToolStripMenuItem.PerformClick())
        ' Val reads the leading number of the label, and the open bounds 24 and 26 accept a flow
        ' near 25 whatever digits follow.
        Assert.True(WaitFor(Function() Val(f.lblRs.Text) > 24 AndAlso Val(f.lblRs.Text) < 26))
    End Sub

    <Fact>
    Public Sub PressureAlarmLimitSetStoresTheValueOfTheReply()
        Dim f = OpenPort(rs485:=False)
        Run(Sub()
                f.CurDevInd = 0
                ComPorts.SendComandToTxQueue("pa,h,80")
                ComPorts.SendComandToTxQueue("pa,l,5")
            End Sub)
        Assert.True(WaitIdle(f))
        ' The commands carry 80 and 5 but the expected text is 80.0 and 5.0, so the stored limits
        ' come from the meter's replies, not from the commands sent.
        Assert.Equal("80.0 5.0", Run(Function() ComPorts.allGiDevices(0).HighPresAlarmLimit & " " & ComPorts.allGiDevices(0).LowPresAlarmLimit))
    End Sub

    <Fact>
    Public Sub AddressNobodyAnswersCountsACommunicationError()
        Dim f = OpenPort(rs485:=True)
        Run(Sub()
                ' The counter is zeroed first so the wait for exactly 1 cannot be met by errors
                ' left from earlier tests.
                f.CommErrorCounter = 0
                f.strCurrentAddress = "98"
                ComPorts.SendComandToTxQueue("f")
            End Sub)
        Assert.True(WaitFor(Function() f.CommErrorCounter = 1 AndAlso f.ToolStripStatusLabel5.Text = "EC:1"))
        Assert.True(WaitIdle(f))
        ' The address is put back for later tests; this only runs when the assertions above pass.
        Run(Sub() f.strCurrentAddress = "11")
    End Sub

End Class
