' Handles the Tools menu of the main form, plus a timer that runs once and then either restarts
' the periodic read timer or hides the read-out controls. Every menu handler opens the serial port
' if it is closed, marks it ready to transmit and refreshes the settings and status display
' through AccessForm. The analog handler does this only after OK; the others do it before showing
' anything. Handlers that can overwrite stored calibration first ask for confirmation. After OK
' they set shared flags and dialog fields, queue device commands with ComPorts.SendComandToTxQueue
' and only then open a modal dialog, so commands and timers are in place before the dialog takes
' over. The current device is always read as ComPorts.allGiDevices(CurDevInd).
Imports System.IO.File
Imports System.IO.Path
Imports System.IO.Directory
Imports System.Console
Imports System.IO.StringReader
Imports System.Threading
Imports System.Math
Imports System
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label

#Region "Private Declarations"


    ''Delegate and Sub Make Access to Form elements invoked from different Threads
    Private Delegate Sub AccessFormMarshalDelegate(ByVal action As String, ByVal textToAdd As String, ByVal textColor As Color)

#End Region

#Region "Timers"
    ''' <summary>
    ''' Runs once per enable, because Timer1 switches itself off at the end. With RunPIupdateActive
    ''' set it restarts tmrPIRead. With neither flag set it hides the read-out controls, narrows the
    ''' form to 780 and resets EventCodeHold to 0. With only RunAllPIupdateActive set it just stops.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If RunPIupdateActive = True Then
            tmrPIRead.Start()
        ElseIf RunAllPIupdateActive = False Then
            txtEvRegister.Visible = False
            tmrPIRead.Enabled = False
            Me.Width = 780
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            cmdResetDER.Visible = False
            EventCodeHold = 0
            btnPILogControl.Enabled = False

        End If

        Timer1.Enabled = False
    End Sub
#End Region

#Region "Utility Menu"
    Private Sub AnalogOutCalibrationToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalogOutCalibrationToolStripMenuItem1.Click
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult

        msg = "WARNING: Your meter's Analog Interface was calibrated at the factory. There is no need" & vbCrLf &
        "to perform additional analog calibration, unless EEPROM variables" & vbCrLf &
        "were accidentally changed or some PCB components were replaced.  " & vbCrLf &
        "Proceeding with this may cause loosing of the device original Analog Calibration Parameters!" & vbCrLf &
        "Do You Want to perform Analog Interface Calibration?"    ' Define message.
        ' DefaultButton2 makes Cancel the default button, so pressing Enter on the warning
        ' declines. The same style is used by every confirmation in this file.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        ' Display message.
        response = MsgBox(msg, style, title)

        ' Nothing is opened, flagged or queued unless the user confirms. This is the only handler
        ' that opens the port after the prompt rather than before it.
        If response = MsgBoxResult.Ok Then
            'Port availability and State check

            If UserPort1.PortOpen = False Then
                ' The result of OpenComPort becomes the open state, while ReadyToTransmit is set
                ' True whatever that result is. The same three steps repeat in every handler
                ' below.
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True
                ' Refreshes the settings and status display right after the open attempt, passing
                ' empty text and black for both actions.
                Call AccessForm("DisplayCurrentSettings", "", Color.Black)
                Call AccessForm("DisplayStatus", "", Color.Black)
            End If

            ' All dialog state is set before ShowDialog, because this handler regains control only
            ' when the modal dialog closes. AnalogCalActive is not reset here after the dialog
            ' returns.
            AnalogOutCalDialog.Button2.Enabled = False
            AnalogOutCalDialog.Button10.Enabled = False
            AnalogCalActive = True
            AnalogOutCalDialog.TabControl1.SelectedTab = AnalogOutCalDialog.TabPage2

            ' The first tab is always enabled. The second is enabled only when TPoption is exactly
            ' "Y"; any other value, such as "N", disables it.
            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                AnalogOutCalDialog.TabControl1.TabPages(0).Enabled = True
                AnalogOutCalDialog.TabControl1.TabPages(1).Enabled = True
            Else
                AnalogOutCalDialog.TabControl1.TabPages(0).Enabled = True
                AnalogOutCalDialog.TabControl1.TabPages(1).Enabled = False

            End If
            ' The commands are queued in this order after the tab setup. Timer3 is started between
            ' them and before ShowDialog, so it is already ticking while the dialog is modal.
            ComPorts.SendComandToTxQueue("mi")      'stop sensor data meter data update 
            AnalogOutCalDialog.Timer3.Start()       'enable PI Data timer to update Rs485 current address
            ComPorts.SendComandToTxQueue("mw,1000,1")           'open analog write window for 1000mS
            ComPorts.SendComandToTxQueue("write,4,D")           'open Eprom page "D" for analog calibration editing

            AnalogOutCalDialog.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' Asks for no confirmation and queues nothing. It only makes sure the port is open and sets
    ''' the shared EE_Access form's active flag before showing it modally.
    ''' </summary>
    Private Sub EEMemoryAccessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EEMemoryAccessToolStripMenuItem.Click

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        EE_Access.EE_Access_Active = True
        EE_Access.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only ensures the port is open, then shows the diagnostic dialog modally; no flags or
    ''' commands are set here.
    ''' </summary>
    Private Sub DiagnosticToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagnosticToolStripMenuItem.Click
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        Diagnostic.ShowDialog()
    End Sub

    ''' <summary>
    ''' The port is opened before the warning, so it stays open even when the user cancels.
    ''' </summary>
    Private Sub GasTableCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasTableCalibrationToolStripMenuItem.Click
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        msg = "WARNING: Proceeding with this may cause loosing of the meter original Linearizer Table!" & vbCrLf &
        "Do You Want to perform Linearizer Table Calibration?"    ' Define message.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        response = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then
            LTCalibration.ShowDialog()
        End If
    End Sub

    Private Sub HWRS485AddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HWRS485AddressToolStripMenuItem.Click
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim timecounter As Double = 100

        msg = "WARNING: Make sure only one ELMENIA Flow Meter which address is beeing searched or changed is connected to RS-485 bus!" & vbCrLf &
            "If more than one Devices are connected to the RS-485 bus you may assign the same address" & vbCrLf &
            "  to multiple devices. This will create collision during communication and destroy functionality of the RS-485 bus!" & vbCrLf &
            "Do You have only One ELMENIA Flow Meter connected to the RS-485 bus?"    ' Define message.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        ' As in the gas table handler, the port is opened before the warning appears, so a
        ' cancelled search still leaves it open.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' Display message.
        response = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then
            ' Both the form-wide strCurrentAddress and the finder dialog's AddressHold take the
            ' current device's stored address before the dialog opens. The settings dialog title
            ' also reads strCurrentAddress.
            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS485Address
            HW_RS485Find.AddressHold = ComPorts.allGiDevices(CurDevInd).RS485Address
            HW_RS485Find.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Queues one request and returns at once without a dialog; this handler shows no result
    ''' itself.
    ''' </summary>
    Private Sub ReadFlowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadFlowToolStripMenuItem.Click
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("f")      ' displays Flow in CC/mm, Cf/mm, kg/s, T/sek 
    End Sub

    Private Sub TempSensorCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TempSensorCalibrationToolStripMenuItem.Click
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        msg = "WARNING: Proceeding with this may cause loosing of the meter original Temperature Sensor Calibration Parameters!" & vbCrLf &
        "Do You Want to perform Temperature Sensor Calibration?"    ' Define message.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        ' Display message.
        response = MsgBox(msg, style, title)

        ' The TPoption check comes after the warning, so a device without "Y" still gets the
        ' warning before being told it lacks the sensors.
        If response = MsgBoxResult.Ok Then

            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                TemperatureSensorCal.ShowDialog()

            Else
                ' Shown only when TPoption is anything but "Y"; no command is queued and no dialog
                ' is opened.
                MessageBox.Show("This Flow Meter is not equiped with Temperature and Pressure sensors!" & vbCrLf &
                "Perform Cynchronize procedure and check meter T/P status on the buttom of the screen." & vbCrLf &
                "Click [OK] to continue.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as the temperature calibration handler, opening the pressure
    ''' calibration dialog instead.
    ''' </summary>
    Private Sub PressSensorCalibrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        msg = "WARNING: Proceeding with this may cause loosing of the meter original Pressure Sensor Calibration Parameters!" & vbCrLf &
        "Do You Want to perform Pressure Sensor Calibration?"    ' Define message.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        ' Display message.
        response = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then

            If ComPorts.allGiDevices(CurDevInd).TPoption = "Y" Then
                PressureSensCal.ShowDialog()
            Else
                MessageBox.Show("This Flow Meter is not equiped with Temperature and Pressure sensors!" & vbCrLf &
                "Perform Cynchronize procedure and check meter T/P status on the buttom of the screen." & vbCrLf &
                "Click [OK] to continue.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like the flow read, it queues a single request after making sure the port is open.
    ''' </summary>
    Private Sub ReadTemperatureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadTemperatureToolStripMenuItem.Click
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("t")      ' displays Temperature in degC Temperature
    End Sub

    ''' <summary>
    ''' Shares its steps with PulseCountsToolStripMenuItem_Click. The differences are
    ''' SetSpanUsingPulsWidth (True here), the measurement command suffix ("w" here, "c" there) and
    ''' the extra "i,5000" command that only the counts handler queues.
    ''' </summary>
    Private Sub PulseWidthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulseWidthToolStripMenuItem.Click
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim timecounter As Double = 100

        msg = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters" & vbCrLf &
        "Do You Want to perform Linearizer Table Initialization?"    ' Define message.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        'Port availability and State check
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If


        ' Set before the prompt, so the value "2000" is stored even when the user cancels.
        PulseMeasureIntervalHold = "2000"
        ' Display message.
        response = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then
            ' The flags and labels are set before ShowDialog because this handler cannot change
            ' them while the modal dialog is open.
            SetSpanActive = True
            SetSpanForm.SetSpanUsingPulsWidth = True
            SetSpanForm.Label2.Text = "Sensor Frequency Reading:"
            SetSpanForm.Label3.Text = "Hz"

            ' These three commands go into the queue ahead of the write window and the measurement
            ' start. The counts handler queues the same three with the last two swapped.
            ComPorts.SendComandToTxQueue("mm")       'stop measuring sensor's flow
            ComPorts.SendComandToTxQueue("i")       'stop measuring sensor's flow
            ComPorts.SendComandToTxQueue("mi")       'stop measuring sensor's flow

            ComPorts.SendComandToTxQueue("mw,1000,1")       'open sensor's Eprom page "m" for verification and editing
            ComPorts.SendComandToTxQueue("mm,w")         'Start Measuring Sensor Current Frequency
            ' SetSpanForm's timer is running, with a 750 ms interval, before ShowDialog is called,
            ' so it ticks while the dialog is modal.
            SetSpanForm.Timer1.Enabled = True       ' Start Timer to read PI Data
            SetSpanForm.Timer1.Interval = 750       ' Set Timer
            SetSpanForm.Timer1.Start()

            SetSpanForm.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' Counts variant: SetSpanUsingPulsWidth is False and measurement starts with the "c" suffix.
    ''' The same prompt, interval and timer setup are used as for pulse width.
    ''' </summary>
    Private Sub PulseCountsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulseCountsToolStripMenuItem.Click
        Dim msg, title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim timecounter As Double = 100

        msg = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters" & vbCrLf &
        "Do You Want to perform Linearizer Table Initialization?"    ' Define message.
        style = MsgBoxStyle.DefaultButton2 Or _
                MsgBoxStyle.Information Or MsgBoxStyle.OkCancel   ' define buttons and Title
        title = "Click [OK] to Proceed, [Cancel] to Quit"             ' Set title.

        'Port availability and State check
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            Call AccessForm("DisplayCurrentSettings", "", Color.Black)
            Call AccessForm("DisplayStatus", "", Color.Black)
        End If

        PulseMeasureIntervalHold = "2000"
        ' Display message.
        response = MsgBox(msg, style, title)

        If response = MsgBoxResult.Ok Then
            SetSpanActive = True
            SetSpanForm.SetSpanUsingPulsWidth = False
            SetSpanForm.Label2.Text = "Sensor Frequency Reading:"
            SetSpanForm.Label3.Text = "Hz"

            ComPorts.SendComandToTxQueue("mm")      'stop measuring sensor's flow

            ComPorts.SendComandToTxQueue("mi")      'stop meter's flow update
            ComPorts.SendComandToTxQueue("i")       'stop measuring sensor's flow

            ComPorts.SendComandToTxQueue("mw,1000,1")       'open sensor's Eprom page "m" for verification and editing
            ComPorts.SendComandToTxQueue("mm,c")         'Start Measuring Sensor Current Frequency
            ' Queued last, after the measurement start. The pulse width handler sends no such
            ' command.
            ComPorts.SendComandToTxQueue("i,5000")          'start measuring flow

            SetSpanForm.Timer1.Enabled = True           ' Start Timer to read PI Data
            SetSpanForm.Timer1.Interval = 750           ' Set Timer
            SetSpanForm.Timer1.Start()

            SetSpanForm.ShowDialog()

        End If

    End Sub


#End Region
End Class
