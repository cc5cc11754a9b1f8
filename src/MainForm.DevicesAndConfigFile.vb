' Handles device selection on the RS-485 bus, the alarm log file, and the modal dialogs that read,
' export, import or edit a meter's configuration. The shared fields CurDevInd, SelectedDevInd and
' strCurrentAddress track the chosen device. DisplayDeviceAddresses fills the device combo box
' from RS485BusTable, and the selection handler checks each pick against ComPorts.allGiDevices
' before SyncCurrent queues reads for it. Most actions first open UserPort1 when it is closed,
' then enqueue commands with ComPorts.SendComandToTxQueue and show a dialog.
' RunStopPIUpdateCurrent toggles a monitoring mode that disables most menus and toolbar buttons
' and resizes the form, and it restores them when toggled off.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serial port wrapper; the actions below check its PortOpen flag and call OpenComPort on
    ''' demand.
    ''' </summary>
    Public UserPort1 As ComPorts
    Public strCurrentAddress As String
    ''' <summary>
    ''' Zero-based index into both the combo box and ComPorts.allGiDevices for the device that
    ''' commands go to.
    ''' </summary>
    Public CurDevInd As Integer
    ''' <summary>
    ''' Last index the selection handler accepted; it is used to roll the combo box back when a
    ''' device that is not on the bus is picked.
    ''' </summary>
    Friend SelectedDevInd As Integer
    ''' <summary>
    ''' Compared with 200 when PI update starts, to decide whether the PI read timer interval is
    ''' raised to 200.
    ''' </summary>
    Friend savedPVSampleInt As Integer
    ''' <summary>
    ''' Stream returned by the save dialog; ALsw wraps it, and both are closed together when logging
    ''' stops.
    ''' </summary>
    Friend AlarmLogStream As Stream
    Friend AlarmLogFileName As String
    Friend ALsw As StreamWriter
    ''' <summary>
    ''' Both alarm status holds are reset to "D" each time PI update (current) starts.
    ''' </summary>
    Friend TAlarmStatusHold As String
    Friend PAlarmStatusHold As String

    Friend WithEvents rtbMonitor As System.Windows.Forms.RichTextBox
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommands_OpenOrClosePort1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Commands_OpenTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_Read As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SynchroniseCurrentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchroniseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    ''' <summary>
    ''' Rebuilds the bus list in My.Settings.RS485Bus with four default entries after confirmation,
    ''' then reloads RS485BusTable and refreshes the combo box and status labels. Only device index
    ''' 0 is marked present on the bus, which mirrors the trailing 1 in its entry against 0 in the
    ''' other three.
    ''' </summary>
    Private Sub CreateRS485DatabaseFile()
        Const msg1 = "WARNING: Proceeding with this will Reset RS-485 Bus DataBase to default values! Default DataBase has entries only for four devices." & ControlChars.NewLine & "Do You Want to Reset RS-485 Bus DataBase?"
        Const msg2 = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim answer As MsgBoxResult
        Dim numberOfRecords As Integer

        ' DefaultButton2 makes Cancel the default button, so pressing Enter does not reset the
        ' database.
        answer = MsgBox(msg1, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, msg2)
        If answer = MsgBoxResult.Ok Then
            ' Clearing first makes the four entries below the whole collection.
            My.Settings.RS485Bus.Clear()
            'here we create default database containing four test devices
            Try
                My.Settings.RS485Bus.Add("1,11,ELMENIA #1,1")
                My.Settings.RS485Bus.Add("2,12,ELMENIA #2,0")
                My.Settings.RS485Bus.Add("3,13,ELMENIA #3,0")
                My.Settings.RS485Bus.Add("4,14,ELMENIA #4,0")
                ' Indices 0 to 3 correspond to the four entries just added, so allGiDevices needs
                ' at least four elements here.
                ComPorts.allGiDevices(0).PresentOnBus = True
                ComPorts.allGiDevices(1).PresentOnBus = False
                ComPorts.allGiDevices(2).PresentOnBus = False
                ComPorts.allGiDevices(3).PresentOnBus = False
                RS485BusTable = BusSettingsDialog.GetBusTable()   'load device data
                ' The default devices take their addresses, and no device past them is on the bus.
                For i = 0 To UBound(ComPorts.allGiDevices)
                    ' Example: with four table rows and eight device slots, slots 0 to 3 take the
                    ' addresses from rows 0 to 3, and slots 4 to 7 are marked absent.
                    If i < RS485BusTable.Rows.Count Then ComPorts.allGiDevices(i).RS485Address = RS485BusTable.Rows(i)("Address").ToString Else ComPorts.allGiDevices(i).PresentOnBus = False
                Next
                ' DisplayDeviceAddresses only appends items, so the combo box is cleared first to
                ' avoid duplicate addresses.
                If TableExsist Then
                    numberOfRecords = RS485BusTable.Rows.Count
                    'Now that we have the number of active devices, lets fill the Combo Box with those devices
                    ToolStripComboBox1.Items.Clear()
                    ToolStripStatusLabel8.Text = "Total Devices: " & numberOfRecords & "/1"
                    DisplayDeviceAddresses()
                    ' + binds tighter than &, so the zero-based index becomes a one-based number;
                    ' after DisplayDeviceAddresses selects index 0, the label reads "Current
                    ' Device: 1".
                    ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1
                Else
                    'if table file DeviceInfo.dat didn't exist, use default settings for device communication
                    ToolStripStatusLabel8.Text = "Total Devices: " & 1 & "/" & "0"
                    ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1
                End If
            Catch ex As Exception
                ' Any exception from the steps above is shown to the user and written to the
                ' console; nothing is retried.
                MessageBox.Show("The file [c:\deviceinfo.dat] can not be created: " & ex.Message & ControlChars.NewLine & "Please correct settings and try again!")
                Console.WriteLine("The file can not be created")
            End Try
        End If

    End Sub


    Private Sub mnuFile_Read_Click(sender As System.Object, e As System.EventArgs) Handles mnuFile_Read.Click
        ' One menu item both opens and closes the log, because OpenCloseAlarmLogFile branches on
        ' AlarmLogFileOpened.
        OpenCloseAlarmLogFile()
    End Sub

    ''' <summary>
    ''' When no log is open, it proposes a file name built from the current device's serial number
    ''' and a timestamp, opens the chosen file and wraps it in ALsw. When a log is open, it closes
    ''' the writer and the stream and resets the menu and toolbar text.
    ''' </summary>
    Private Sub OpenCloseAlarmLogFile()
        Dim saveDialog As New SaveFileDialog()
        Dim ind As Integer
        Dim FName As String
        Dim DevName As String
        Dim stampedName As String
        Const FileString = "/"
        If Not AlarmLogFileOpened Then
            saveDialog.Filter = "ELMENIA Alarm Log Files (*.PAL)|*.pal|All Files (*.*)|*.*"
            saveDialog.FilterIndex = 1
            saveDialog.RestoreDirectory = True
            DevName = ComPorts.allGiDevices(CurDevInd).SerialNumber
            ' Removes every '*' one at a time, because InStr returns the 1-based position of the
            ' first match or 0. Example: "AB*12*" becomes "AB12*", then "AB12", and the loop
            ' stops.
            Do
                ind = InStr(DevName, "*")
                ' A nonzero position converts to True, so this runs only when a '*' was found.
                If ind Then
                    DevName = Microsoft.VisualBasic.Left(DevName, ind - 1) & Mid(DevName, ind + 1)
                End If
            Loop Until ind = 0
            ' Serial "AB12" gives "AB12_MM-dd-yyyy_HH-mm-ss" filled with the current time; an
            ' empty serial drops the leading underscore.
            If Len(DevName) > 0 Then
                stampedName = DevName & DateTime.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                stampedName = DateTime.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            FName = stampedName
            ' Keeps only the text after the last colon, because a colon cannot appear in a Windows
            ' file name. Example: "X:Y_..." becomes "Y_...". The timestamp pattern uses hyphens,
            ' so it adds no colons itself.
            Do
                ind = InStr(FName, ":")
                If ind Then FName = Mid(FName, ind + 1)
            Loop Until ind = 0
            saveDialog.FileName = FName & "_AlarmLog"
            If saveDialog.ShowDialog = DialogResult.OK Then
                Try
                    ' SaveFileDialog.OpenFile opens the chosen file for writing and creates or
                    ' overwrites it.
                    AlarmLogStream = saveDialog.OpenFile()
                    If (AlarmLogStream IsNot Nothing) Then
                        ALsw = New StreamWriter(AlarmLogStream)
                        AlarmLogFileName = saveDialog.FileName
                        ' The flag is set only after a stream was obtained, so a cancelled or
                        ' failed dialog leaves logging off and the next click tries to open a file
                        ' again.
                        AlarmLogFileOpened = True
                        mnuFile_Read.Text = "Close Alarm Log File"
                        ToolStripButton11.Text = "Close"
                        ToolStripButton11.Checked = True
                    Else
                        MessageBox.Show("Error opening File: " & saveDialog.FileName & "   Can not open!")

                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
            End If
        Else
            ' Closing the writer first flushes its buffered text into the stream before the stream
            ' itself is closed.
            ALsw.Close()
            AlarmLogStream.Close()
            mnuFile_Read.Text = "Open Alarm Log File"
            ToolStripButton11.Text = "Open"
            ToolStripButton11.Checked = False
            AlarmLogFileOpened = False
            AlarmLogFileName = ""
        End If
    End Sub

    Private Sub mnuTools_RS485BusConfig_Click(sender As System.Object, e As System.EventArgs)
        BusSettingsDialog.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fills myDeviceAddresses, myDeviceName and the combo box from RS485BusTable rows whose
    ''' Address is zero or greater, sorted ascending. It then selects the first entry and sets
    ''' strCurrentAddress and CurDevInd from it. Items are appended, so callers clear the combo box
    ''' beforehand. Without a table, four fixed addresses are listed.
    ''' </summary>
    Friend Sub DisplayDeviceAddresses()
        Const selectCriteria As String = "Address >= 0"
        Const sortOrder As String = "Address ASC"
        Dim foundRows As DataRow()
        Dim my_address_Strings As String()
        If TableExsist Then
            'Using the Select() command I've got an array of records sorted by the Address field with all address zero or greater (excluding fieldnames record).
            foundRows = RS485BusTable.Select(selectCriteria, sortOrder) 'Sort the Data Table object
            ' Column 1 is taken as the address and column 2 as the name. The array index follows
            ' the sort order, not table order: with rows at addresses 13 and 11, index 0 gets 11.
            For i = 0 To foundRows.GetUpperBound(0)
                myDeviceAddresses(i) = CStr(foundRows(i)(1))
                myDeviceName(i) = CStr(foundRows(i)(2))
                ToolStripComboBox1.Items.Add(CStr(foundRows(i)(1)))
            Next
            ToolStripComboBox1.AutoCompleteCustomSource.AddRange(New String() {"aaa", "bbb", "ccc"})
            ToolStripComboBox1.AutoCompleteSource = AutoCompleteSource.CustomSource
            ToolStripComboBox1.MaxDropDownItems = 8
            ' Changing SelectedIndex can raise SelectedIndexChanged, so the selection handler may
            ' run here; it only calls SyncCurrent once FormLoaded is set.
            ToolStripComboBox1.SelectedIndex = 0
            strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem())
            ' The combo box position equals the array position filled above, because both were
            ' filled in the same sorted loop.
            CurDevInd = ToolStripComboBox1.SelectedIndex
        Else
            'here we use default values if DeviceInfo.dat file doesn't exist
            ToolStripComboBox1.Items.AddRange(New String() {"11", "12", "13", "14"})
            ToolStripComboBox1.MaxDropDownItems = 8
            ToolStripComboBox1.SelectedIndex = 0
            strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem())
            CurDevInd = 0
        End If
    End Sub

    Private Sub ToolStripComboBox1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripComboBox1.Click
    End Sub

    ''' <summary>
    ''' In RS-485 mode (RS232 false), the new index is checked against
    ''' allGiDevices(...).PresentOnBus. An absent device brings a warning and a rollback to
    ''' SelectedDevInd; a present device becomes current and is synchronised once the form has
    ''' loaded. In RS-232 mode the handler changes nothing.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim newIndex As Integer
        newIndex = ToolStripComboBox1.SelectedIndex
        If Not RS232 Then
            If Not ComPorts.allGiDevices(newIndex).PresentOnBus Then
                MessageBox.Show("Currently selected device [#: " & (newIndex + 1).ToString() & "] is not enabled for RS-485 communication." & ControlChars.NewLine & "Make sure the device is actually connected to the RS-485 bus. Check RS-485 Bus Configuration settings!" & ControlChars.NewLine & "Click [OK] to continue.")
                ' Resetting SelectedIndex re-enters this handler with the earlier index, and the
                ' nested call runs the same checks for that device.
                ToolStripComboBox1.SelectedIndex = SelectedDevInd
                strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem())
                CurDevInd = SelectedDevInd
            Else
                strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem())
                CurDevInd = ToolStripComboBox1.SelectedIndex
                SelectedDevInd = CurDevInd
                ToolStripStatusLabel7.Text = "Current Device: " & ToolStripComboBox1.SelectedIndex + 1
                ' The FormLoaded guard keeps selections made during loading from queuing device
                ' commands.
                If FormLoaded Then SyncCurrent()
            End If
        End If
    End Sub

    Private Sub SynchroniseCurrentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SynchroniseCurrentToolStripMenuItem.Click
        SyncCurrent()
    End Sub

    ''' <summary>
    ''' Opens the port if needed, refuses when the current RS-485 device is not marked present, then
    ''' queues fourteen read commands and sets SyncCurrentActive. It only queues the commands and
    ''' does not wait for any replies.
    ''' </summary>
    Private Sub SyncCurrent()
        Dim tmp As Integer
        If Not UserPort1.PortOpen Then
            ' PortOpen takes the result of OpenComPort, and the two AccessForm calls refresh the
            ' settings and status displays; later methods repeat this same open-on-demand block.
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        If Not RS232 Then
            If Not ComPorts.allGiDevices(CurDevInd).PresentOnBus Then
                MessageBox.Show("Currently selected device [#: " & (CurDevInd + 1).ToString() & "] is not enabled for RS-485 communication." & ControlChars.NewLine & "Make sure the device is actually connected to the RS-485 bus. Check RS-485 Bus Configuration settings!" & ControlChars.NewLine & "Click [OK] to continue.")
                Exit Sub
            End If
        End If
        ProgressBar1.Visible = True
        ' The range 1 to 14 with step 1 matches the fourteen commands queued below.
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 14
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("mr,1")             'Read Inst. Model Number (mr,1)
        ComPorts.SendComandToTxQueue("mi")               'Read Meter Info (mi)
        ComPorts.SendComandToTxQueue("u")                'Read SW Rev (u)
        ComPorts.SendComandToTxQueue("de")               'Read Device Events (de)
        ComPorts.SendComandToTxQueue("dm")               'Read Device Misc Monitoring (dm)
        ComPorts.SendComandToTxQueue("fa,s")             'Read Flow Alarms Status (fa, s)
        ComPorts.SendComandToTxQueue("ta,s")             'Read Temperature Differential Alarms Status (ta,s)
        ComPorts.SendComandToTxQueue("o,1,s")            'Read OUT1 Config and Status (o,1,s)
        ComPorts.SendComandToTxQueue("o,2,s")            'Read OUT2 Config and Status (o,2,s)
        ComPorts.SendComandToTxQueue("mr,1000")          'Read Live Data (mr,1000)
        ComPorts.SendComandToTxQueue("pt,r")             'Read Pulse Totalizer (pt,r)
        ComPorts.SendComandToTxQueue("pt,s")             'Read Pulse Totalizer reset date-time (pt,s)
        ComPorts.SendComandToTxQueue("mt,r")             'Read mt,r (r3100 Inst. total)
        ComPorts.SendComandToTxQueue("mt,s")             'Read mt,s (r3100 Total at DateTime)
        SyncCurrentActive = True
    End Sub

    Private Sub MeterSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MeterSettingsToolStripMenuItem.Click
        MeterSettings()
    End Sub

    ''' <summary>
    ''' Opens the port if needed, then shows MeterSettingsDialog modally without queuing anything
    ''' first.
    ''' </summary>
    Private Sub MeterSettings()
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        MeterSettingsDialog.ShowDialog()
    End Sub

    Private Sub ExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        ExportConfigFile()
    End Sub
    ''' <summary>
    ''' Queues the product info and model number reads before asking for confirmation, so those
    ''' requests are sent even if the user then cancels. Cancel is the default button.
    ''' </summary>
    Private Sub ExportConfigFile()
        Const msg1 = "You are about to Export Device original Calibration and Configuration Parameters!" & ControlChars.NewLine & "Do You Want to Export Configuration Parameters?"
        Const msg2 = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim answer As MsgBoxResult

        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("mr,95")             'Read Inst. Product Info (mr,95)
        ComPorts.SendComandToTxQueue("mr,1")             'Read Inst. Model Number (mr,1)
        answer = MsgBox(msg1, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, msg2)
        If answer = MsgBoxResult.Ok Then
            CF_Export.ShowDialog()
        End If

    End Sub
    Private Sub ImportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        ImportConfigurationFile()
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the export, with the model number read queued before the product
    ''' info read, ahead of the confirmation prompt.
    ''' </summary>
    Private Sub ImportConfigurationFile()
        Const msg1 = "WARNING: Proceeding with this may cause loosing of the Device original Calibration and Configuration Parameters!" & ControlChars.NewLine & "Do You Want to Import Configuration Parameters?"
        Const msg2 = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim answer As MsgBoxResult

        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("mr,1")             'Read Inst. Model Number (mr,1)
        ComPorts.SendComandToTxQueue("mr,95")             'Read Inst. Product Info (mr,95)
        answer = MsgBox(msg1, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, msg2)
        If answer = MsgBoxResult.Ok Then
            CF_Import.ShowDialog()
        End If
    End Sub

    Private Sub EditConfigurationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EditConfigurationToolStripMenuItem.Click
        EditConfiguration()
    End Sub
    ''' <summary>
    ''' Queues a model number read, plus the "mw,1000,1" command when ProductionVersion is set,
    ''' before confirmation. ReadyToReadEE is cleared on each confirmed open, just before EditConfig
    ''' is shown modally.
    ''' </summary>
    Private Sub EditConfiguration()
        Const msg1 = "WARNING: Proceeding with this may cause loosing of the Meter original Configuration Parameters!" & ControlChars.NewLine & "Do You Want to Edit Meter Configuration Parameters?"
        Const msg2 = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim answer As MsgBoxResult
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("mr,1")             'Read Inst. Model Number (mr,1)
        If ProductionVersion Then ComPorts.SendComandToTxQueue("mw,1000,1")
        answer = MsgBox(msg1, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, msg2)
        If answer = MsgBoxResult.Ok Then
            EditConfig.ReadyToReadEE = False
            EditConfig.ShowDialog()
        End If

    End Sub

    Private Sub rtbMonitor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles rtbMonitor.KeyPress
        ' Only backspace (&H8) is forwarded to the port here, as ControlChars.Back.
        If Asc(e.KeyChar) = &H8 Then UserPort1.WriteToComPort(ControlChars.Back)

    End Sub

    ''' <summary>
    ''' The port is opened before DL_FromFile is shown; EL_FromEE below follows the same order,
    ''' while EL_FromFile is shown without touching the port.
    ''' </summary>
    Private Sub LoadFromFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        DL_FromFile.ShowDialog()
    End Sub


    Private Sub LoadFromEEPROMToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs)
        If Not UserPort1.PortOpen Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        EL_FromEE.ShowDialog()
    End Sub

    Private Sub LoadFromFileToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs)
        EL_FromFile.ShowDialog()
    End Sub

    Private Sub RunPIUpdateCurrentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RunPIUpdateCurrentToolStripMenuItem.Click
        RunStopPIUpdateCurrent()
    End Sub

    ''' <summary>
    ''' Toggles on RunPIupdateActive. Starting hides the terminal, disables most menus and buttons,
    ''' synchronises the current device, may raise the PI read interval, and widens the form.
    ''' Stopping shrinks the form to 680, re-enables the controls (the RS-485-only items only when
    ''' Settings.Default.InterfaceType is set), and ends PI logging along with its timer.
    ''' </summary>
    Private Sub RunStopPIUpdateCurrent()
        If Not RunPIupdateActive Then
            RunPIupdateActive = True
            rtbMonitor.Visible = False
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
            RunPIUpdateCurrentToolStripMenuItem.Text = "Stop PI Update (Current)"
            ToolsToolStripMenuItem1.Enabled = False
            PropertiesToolStripMenuItem.Enabled = False
            mnuCommands_OpenOrClosePort1.Enabled = False
            mnu_Commands_OpenTerminal.Enabled = False
            ToolStripComboBox1.Enabled = False
            ToolStripButton1.Enabled = False
            ToolStripButton11.Enabled = False
            OpenToolStripButton.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton3.Enabled = False
            ToolStripButton5.Enabled = False
            ToolStripButton6.Enabled = False
            ToolStripButton7.Enabled = False
            ToolStripButton8.Enabled = False
            ToolStripButton9.Enabled = False
            ToolStripButton10.Enabled = False
            TableLayoutInitialized = False
            ' SyncCurrent may return without queuing anything if the device is absent, but the
            ' mode stays active either way.
            SyncCurrent()
            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                ' Example: with TPoption "Y" and savedPVSampleInt 100, the interval becomes 200;
                ' at 250, or with any other TPoption, the interval is left as it was.
                If savedPVSampleInt < 200 Then
                    tmrPIRead.Interval = 200
                End If
            End If
            SynchroniseCurrentToolStripMenuItem.Enabled = False
            SynchroniseAllToolStripMenuItem.Enabled = False
            RunPIUpdateAllToolStripMenuItem.Enabled = False
            FileToolStripMenuItem.Enabled = False
            GlobalToolStripMenuItem.Enabled = False
            ReadFlowToolStripMenuItem.Enabled = False
            'Set Main form width based on Tpoption set
            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                ' The form and group box are made wider when the device reports TPoption "Y".
                Me.Width = 910
                GroupBox1.Width = 880
            Else
                Me.Width = 820
                GroupBox1.Width = 788
            End If
            'Added 10-26-12
            TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)
            txtEvRegister.Visible = True
            EventCodeHold = 0
            'show PI Logging Control
            btnPILogControl.Visible = True
            btnPILogControl.Text = "Start PI Log"

            TAlarmStatusHold = "D"
            PAlarmStatusHold = "D"

            ' This button's checked state tracks the mode; the stop branch clears it.
            ToolStripButton4.Checked = True
            Me.Refresh()

        Else
            'Line 2 added 10-26-12
            Label11.Visible = False
            Label11.Location = New Point(693, 57)
            Label10.Visible = False
            Me.Refresh()
            RunPIupdateActive = False
            GroupBox1.Visible = False
            Me.Width = 680
            RunPIUpdateCurrentToolStripMenuItem.Text = "Run PI Update (Current)"
            ToolsToolStripMenuItem1.Enabled = True
            PropertiesToolStripMenuItem.Enabled = True
            mnuCommands_OpenOrClosePort1.Enabled = True
            mnu_Commands_OpenTerminal.Enabled = True
            ReadFlowToolStripMenuItem.Enabled = True
            SynchroniseCurrentToolStripMenuItem.Enabled = True
            ToolStripComboBox1.Enabled = True
            ToolStripButton1.Enabled = True
            ToolStripButton11.Enabled = True
            OpenToolStripButton.Enabled = True
            ToolStripButton2.Enabled = True
            ToolStripButton3.Enabled = True
            ToolStripButton5.Enabled = True
            ToolStripButton6.Enabled = True
            ToolStripButton7.Enabled = True
            ToolStripButton8.Enabled = True
            ToolStripButton9.Enabled = True
            ToolStripButton10.Enabled = True
            ' The bus-related menu items are re-enabled only when InterfaceType is True; otherwise
            ' they keep whatever state they had before.
            If Settings.Default.InterfaceType Then
                SynchroniseAllToolStripMenuItem.Enabled = True
                RunPIUpdateAllToolStripMenuItem.Enabled = True
                RS485BusConfigurationToolStripMenuItem.Enabled = True
                HWRS485AddressToolStripMenuItem.Enabled = True
                ToolStripComboBox1.Enabled = True
                GlobalToolStripMenuItem.Enabled = True
            End If
            FileToolStripMenuItem.Enabled = True
            txtEvRegister.Visible = False
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            cmdResetDER.Visible = False
            EventCodeHold = 0
            'hide and stop PI Logging
            btnPILogControl.Visible = False
            btnPILogControl.Enabled = False
            ' Stopping the mode also ends any PI log recording: the flag is cleared and the record
            ' timer is stopped.
            PILogRecActive = False
            tmrPIRecord.Stop()
            tmrPIRecord.Enabled = False
            ToolStripButton4.Checked = False
            Me.Refresh()
        End If
    End Sub

End Class
