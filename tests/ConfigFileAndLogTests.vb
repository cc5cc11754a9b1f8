Imports System.IO
Imports MelsaNia

''' <summary>
''' Tools > Configuration File > Export / Import against the stand-in's meters, and the two log
''' viewers on the logs the program writes during Run PI Update (Current).
''' </summary>
Public Class ConfigFileAndLogTests

    ''' <summary>
    ''' Exports meter 11 after writing a marker into address 96, imports that file into meter 12,
    ''' then exports meter 12 again so that the two exports can be compared line by line.
    ''' </summary>
    <Fact>
    Public Sub ExportFromOneMeterImportIntoAnotherLeavesTheSameMemory()
        ' With rs485 true both meters sit on one bus, so Device can switch between addresses 11
        ' and 12 without reopening the port.
        Dim f = OpenPort(rs485:=True)
        ' GetTempFileName creates both files empty. The Finally deletes them whatever the outcome.
        Dim first = Path.GetTempFileName(), second = Path.GetTempFileName()
        Try
            Device(f, "11")
            ' The marker gives the export a value that meter 12 does not already hold. WaitIdle
            ' waits until the write is answered, so the export reads the new value.
            Run(Sub() ComPorts.SendComandToTxQueue("mw,96,EXPORTED"))
            Assert.True(WaitIdle(f))
            Dim exported = Export(f, first)
            ' Each export has 102 lines. The import grid is later expected to show exactly as many
            ' rows, one per line.
            Assert.Equal(102, exported.Length)
            ' Address 1 holds the serial number. It differs between the meters (ending 11 and 12),
            ' so it tells which meter was exported.
            Assert.Contains("1,EL14001211", exported)
            Assert.Contains("96,EXPORTED", exported)

            Device(f, "12")
            ' Post is used rather than Run because the click opens a message box, and Answer must
            ' close that box before the click returns.
            Post(Sub() f.ImportToolStripMenuItem.PerformClick())
            Answer("Click [OK]", "OK")
            Assert.True(WaitFor(Function() Forms.CF_Import.Visible))
            Run(Sub() Forms.CF_Import.OpenFile(first))
            Assert.Equal(102, Run(Function() Forms.CF_Import.DataGridView1.Rows.Count))
            Run(Sub() Forms.CF_Import.btnWrite.PerformClick())
            ' Only 82 of the 102 values are written: 102 − 20 = 82, the same 20 leading lines that
            ' Skip(20) leaves out below.
            Assert.Contains("82 configuration values", Answer("Import Configuration File", "OK", 60000))
            Run(Sub() Forms.CF_Import.btnClose.PerformClick())
            Assert.True(WaitIdle(f))

            ' Addresses below 20 are write protected: the serial number stays the meter's own.
            Dim imported = Export(f, second)
            Assert.Contains("1,EL14001212", imported)
            ' From the 21st line on, every line must equal meter 11's export, including the
            ' address 96 marker. This proves the import wrote the values rather than leaving meter
            ' 12's own.
            Assert.Equal(exported.Skip(20), imported.Skip(20))
        Finally
            ' Address 96 is restored first on whichever meter is current, then on meter 11. Later
            ' tests then see the usual value whether this test stopped before or after the import.
            Run(Sub() ComPorts.SendComandToTxQueue("mw,96,J.SMITH"))
            Device(f, "11")
            Run(Sub() ComPorts.SendComandToTxQueue("mw,96,J.SMITH"))
            ' The result of WaitIdle is not asserted here, so the clean-up goes on to delete both
            ' files even if the meter does not answer.
            WaitIdle(f)
            File.Delete(first)
            File.Delete(second)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a two-line file that does not have the form the import expects. The import form must
    ''' refuse it, show no rows and leave Write disabled.
    ''' </summary>
    <Fact>
    Public Sub ImportRefusesAFileThatIsNotAConfigurationFile()
        Dim bad = Path.GetTempFileName()
        File.WriteAllLines(bad, {"20,1", "Flow Rate;25.0"})
        Program.Main()
        ' The import form is driven directly through OpenFile, without the menu. Post is used
        ' because the refusal comes as a message box.
        Post(Sub() Forms.CF_Import.OpenFile(bad))
        Assert.Contains("not a configuration file", Answer("Import Configuration File", "OK"))
        Assert.Equal(0, Run(Function() Forms.CF_Import.DataGridView1.Rows.Count))
        Assert.False(Run(Function() Forms.CF_Import.btnWrite.Enabled))
        File.Delete(bad)
    End Sub

    ''' <summary>
    ''' Opens the alarm log and the PI log, runs Run PI Update (Current) with PI logging on for
    ''' about 3.5 s, closes everything, then opens each file in its viewer.
    ''' </summary>
    <Fact>
    Public Sub PiUpdateWritesBothLogsAndTheViewersShowThem()
        Dim f = OpenPort(rs485:=True)
        Device(f, "11")
        ' As at start-up: no flow alarm read yet, so the run's first reading is a change to log.
        Run(Sub()
                ComPorts.allGiDevices(0).PresentOnBus = True
                f.MyPortSettingsDialog.CheckBox1.Checked = True
                f.savedLogSampleInt = 1
                ComPorts.allPiDevices(0).FlowAlarmReading = ""
            End Sub)
        ' mnuFile_Read opens the alarm log (AlarmLogFileOpened follows it) and ToolStripMenuItem1
        ' opens the PI log. Each shows a save dialog, answered with Save. The same items close the
        ' files again later.
        Post(Sub() f.mnuFile_Read.PerformClick())
        Answer("Save", "Save")
        Assert.True(WaitFor(Function() f.AlarmLogFileOpened))
        Post(Sub() f.ToolStripMenuItem1.PerformClick())
        Answer("Save", "Save")
        Assert.True(WaitFor(Function() f.PILogFileOpened))
        Dim alarmLog = Run(Function() f.AlarmLogFileName), piLog = Run(Function() f.PILogFileName)
        Try
            ' The first click starts the run. btnPILogControl is awaited because it must be
            ' enabled before its click can start PI logging.
            Run(Sub() f.RunPIUpdateCurrentToolStripMenuItem.PerformClick())
            Assert.True(WaitFor(Function() f.btnPILogControl.Enabled), "PI log button")
            Run(Sub() f.btnPILogControl.PerformClick())
            ' The sleep lets the run log samples for a while; the viewer check below needs at
            ' least two rows.
            Threading.Thread.Sleep(3500)
            ' The second click of each button stops PI logging, then the run, in that order.
            Run(Sub()
                    f.btnPILogControl.PerformClick()
                    f.RunPIUpdateCurrentToolStripMenuItem.PerformClick()
                End Sub)
            Assert.True(WaitIdle(f))
            ' Both log files are closed before either viewer opens them.
            Run(Sub()
                    f.mnuFile_Read.PerformClick()
                    f.ToolStripMenuItem1.PerformClick()
                End Sub)

            Post(Sub() f.DataLogToolStripMenuItem.PerformClick())
            Assert.True(WaitFor(Function() Forms.DL_FromFile.Visible))
            Run(Sub() Forms.DL_FromFile.ShowFile(piLog))
            Dim grid = Run(Function() Forms.DL_FromFile.DataGridView1)
            ' Column 1 is the flow rate with its unit. Precision 0 rounds both sides to whole
            ' numbers, so any reading from 24.5 to 25.5 matches 25.0.
            Assert.Equal("Flow Rate [L/min]", Run(Function() grid.Columns(1).HeaderText))
            Assert.True(Run(Function() grid.Rows.Count) >= 2)
            Assert.Equal(25.0, Val(Run(Function() grid.Rows(0).Cells(1).Value)), 0)
            Run(Sub() Forms.DL_FromFile.btnClose.PerformClick())

            Post(Sub() f.EventLogToolStripMenuItem.PerformClick())
            Assert.True(WaitFor(Function() Forms.EL_FromFile.Visible))
            Run(Sub() Forms.EL_FromFile.ShowFile(alarmLog))
            ' FlowAlarmReading was emptied before the run, so the first reading counts as a
            ' change. Row 0 of the event log is therefore the flow alarm, with state N.
            Assert.Equal("Flow Alarm:", Run(Function() Forms.EL_FromFile.DataGridView1.Rows(0).Cells(2).Value))
            Assert.Equal("N", Run(Function() Forms.EL_FromFile.DataGridView1.Rows(0).Cells(3).Value))
            Run(Sub() Forms.EL_FromFile.btnClose.PerformClick())
        Finally
            ' Each item toggles, so only what is still active is clicked. Clean-up then works
            ' whether the test failed before or after the body's own closing clicks.
            Run(Sub()
                    If f.RunPIupdateActive Then f.RunPIUpdateCurrentToolStripMenuItem.PerformClick()
                    If f.AlarmLogFileOpened Then f.mnuFile_Read.PerformClick()
                    If f.PILogFileOpened Then f.ToolStripMenuItem1.PerformClick()
                End Sub)
            File.Delete(alarmLog)
            File.Delete(piLog)
        End Try
    End Sub

    ' The program's default instances live on its own thread: use them only inside Run.
    Private Shared ReadOnly Property Forms As MelsaNia.My.MyProject.MyForms
        Get
            Return MelsaNia.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' CurDevInd is derived from the address as address − 11. For example, "12" gives index 1, so
    ''' meter 11 is index 0.
    ''' </summary>
    Private Shared Sub Device(f As MainForm, address As String)
        Run(Sub()
                f.strCurrentAddress = address
                f.CurDevInd = CInt(address) - 11
            End Sub)
    End Sub

    ' Tools > Configuration File > Export of the current meter into file; returns its lines.
    Private Shared Function Export(f As MainForm, file As String) As String()
        ' The file name is set on the export form's save dialog before the menu item opens the
        ' form.
        Run(Sub() Forms.CF_Export.SaveFileDialog1.FileName = file)
        Post(Sub() f.ExportToolStripMenuItem.PerformClick())
        Answer("Click [OK]", "OK")
        Assert.True(WaitFor(Function() Forms.CF_Export.Visible))
        Run(Sub() Forms.CF_Export.btnStart.PerformClick())
        ' The completion box names the written file. Its 60 s limit allows time to read every
        ' address from the meter.
        Assert.Contains(file, Answer("Export Configuration File", "OK", 60000))
        Run(Sub() Forms.CF_Export.btnClose.PerformClick())
        Assert.True(WaitIdle(f))
        ' The file is read only after the form is closed and the port is idle.
        Return IO.File.ReadAllLines(file)
    End Function

End Class
