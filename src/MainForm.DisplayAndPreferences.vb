Imports System.IO.Ports
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents StopToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DigitalOutput1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ManualOnToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DigitalOutput2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ManualOnToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents AnalogOutCalibrationToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents GasTableCalibrationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents EEMemoryAccessToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HWRS485AddressToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents EnableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ReadFlowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel16 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel17 As ToolStripStatusLabel
    Friend WithEvents Label11 As Label
    Friend WithEvents TempSensorCalibrationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel18 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel19 As ToolStripStatusLabel
    Friend WithEvents ReadTemperatureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label13 As Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SetSpanToolStripMenu As ToolStripMenuItem
    Friend WithEvents PulseWidthToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PulseCountsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem3 As ToolStripMenuItem

    ''' <summary>
    ''' VB array bounds are inclusive, so each array holds 65 entries, indexes 0 to 64, shared by
    ''' all instances.
    ''' </summary>
    Friend Shared myDeviceAddresses(64) As String
    Friend Shared AllPIDevIndexes(64) As Integer

#Region "Routines directly called by AccessFormMarshalDelegate"

    Private Sub AccessForm(ByVal action As String,
                           ByVal formText As String,
                           ByVal textColor As Color)
        ' This routine has a single point of entry that handles all invocations of actions
        ' that change the form, whether initiated from the GUI thread or from other threads.

        '  Parameters:
        '    action.  A string identifying what action to take
        '    FormText.  The string to display (for those actions that display a string)

        ' The following case statement takes the requested action and calls the
        ' appropriate routine.

        ' Change the form depending on the parameters passed to the routine.

        Select Case action
            Case "AppendToReceiveCommandBufer"
                IncomingBuffer = ""
                IncomingBuffer = formText
                ' The buffer is replaced rather than appended, so MakeData sees only the text
                ' passed in this call.
                MakeData(IncomingBuffer)

            Case "DisplayTransmitedDataInTr"

                Dim sign As String = "!"
                Dim pos As Integer
                Dim val As String
                pos = InStr(formText, sign)
                If (pos = 1) Then          'It is an error message since first char is !
                    val = Mid(formText, pos + 1, 2)
                    If val <> "00" Then    'Analog input calibration does not trigger a packet 
                        ' Any reply other than "!00" starts the receive timeout, including text
                        ' that only holds "!" later on. Text too short to hold two characters
                        ' after the "!" also starts it, because Mid then returns fewer than two
                        ' characters.
                        tmrRxTimeOut.Start()
                    Else
                        ' For "!00" no timer is started and the global request flag is cleared, so
                        ' no reply is awaited.
                        AllPI_Glob_Request = False
                    End If
                Else
                    tmrRxTimeOut.Start()
                End If
                lblTr.ForeColor = textColor
                lblTr.Text = formText

            Case "AppendToMonitorTextBox"
                ' Append both the received and the transmitted data to the monitor
                If rtbMonitor.Visible Then
                    ' Text arriving while the monitor is hidden is dropped, not queued for later
                    ' display.
                    rtbMonitor.SelectionColor = colorReceive
                    rtbMonitor.AppendText(formText)
                    ' Scroll to show last appended text
                    rtbMonitor.SelectionColor = colorTransmit

                    rtbMonitor.ScrollToCaret()
                    ' Trimming starts only after the text passes maximumTextBoxLength, which is
                    ' 10000 characters.
                    If rtbMonitor.TextLength > maximumTextBoxLength Then TrimTextBoxContents()
                End If

            Case "DisplayStatus"
                DisplayStatus(formText, textColor)

            Case "DisplayCurrentSettings"
                DisplayCurrentSettings()

            ' Unknown actions are silently ignored. Callers must match these strings exactly,
            ' including their spelling.
            Case Else

        End Select

    End Sub

    Private Sub AccessFormMarshal(ByVal action As String,
                                  ByVal formText As String,
                                  ByVal textColor As Color)
        ' This routine passes a string identifying the calling function, the string
        ' to be printed, and the color to the routine
        ' AccessForm on the GUI thread.

        ' Only AccessForm should call this routine to avoid creating thousands
        ' of GUI calls when redrawing the frequently-changing status
        ' information such as transmit and receive counts.

        Dim args() As Object
        AccessFormMarshalDelegate1 = New AccessFormMarshalDelegate(AddressOf AccessForm)
        ReDim args(2)
        args(0) = action
        args(1) = formText
        ' The argument order must match the AccessForm parameters: action, text, colour.
        args(2) = textColor
        ' Invoke is synchronous: the calling thread waits until AccessForm has run on the GUI
        ' thread. Invoke throws if the form's handle has not been created or is already disposed.
        Me.Invoke(AccessFormMarshalDelegate1, args)

    End Sub


    ''' <summary>
    ''' Displays the current settings for all items in the Settings menu
    ''' </summary>
    Private Sub DisplayCurrentSettings()
        Dim PortState As String

        PortState = ""

        If ComPorts.comPortExists Then
            ' With no selected port, PortState stays empty and the open/close menu text is left
            ' unchanged.
            If UserPort1.SelectedPort IsNot Nothing Then
                If UserPort1.SelectedPort.IsOpen Then
                    PortState = "OPEN"
                    mnuCommands_OpenOrClosePort1.Text = ButtonTextClosePort
                Else
                    PortState = "CLOSED"
                    mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
                End If
            End If

            ' CStr turns an unselected item into an empty string, but ToString on the handshake
            ' item needs a selection. "N 8 1" is fixed text and is not read from the port.
            UpdateStatusLabel(CStr(MyPortSettingsDialog.cmbInterfaceType.SelectedItem) & "   " & CStr(MyPortSettingsDialog.cmbPort.SelectedItem) & "   " & CStr(MyPortSettingsDialog.cmbBitRate.SelectedItem) & "   N 8 1   Handshake: " & MyPortSettingsDialog.cmbHandshaking.SelectedItem.ToString & "   " & PortState)
        Else
            DisplayStatus(ComPorts.noComPortsMessage, Color.Red)
            UpdateStatusLabel("")
        End If
    End Sub

    ''' <summary>
    ''' Displays exception information in the status textbox.
    ''' </summary>
    ''' <param name="moduleName">the name of the routine in which the exception occurred</param>
    ''' <param name="ex">the exception</param>
    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        Dim message As String
        message = "Exception: " & ex.Message & " Module: " & moduleName & ". Method: " & ex.TargetSite.Name
        DisplayStatus(message, Color.Red)
    End Sub

    ''' <summary>
    ''' Displays a message in the Status TextBox
    ''' </summary>
    ''' <param name="status">a string containing the status</param>
    ''' <param name="textColor">the color of the string</param>
    Private Sub DisplayStatus(ByVal status As String, ByVal textColor As Color)
        Me.rtbStatus.ForeColor = textColor
        ' Only the latest status is shown, because each call replaces the previous text.
        Me.rtbStatus.Text = status
    End Sub

    ''' <summary>
    ''' Gets user preferences 
    ''' </summary>
    Private Sub GetPreferences()
        'Gets a reference to any saved preferences.
        'The Visual Basic Settings designer internally accesses these preferences

        'COM Port parameters
        UserPort1.SavedPortName = My.Settings.ComPort
        UserPort1.SavedBitRate = My.Settings.BitRate
        UserPort1.SavedHandshake = My.Settings.Handshaking
        ' False means RS-232 and True means RS-485; SavePreferences writes the same mapping back.
        UserPort1.SavedInterface = My.Settings.InterfaceType                           'RS232 or RS485                                        
        savedOpenPortOnStartup = My.Settings.OpenComPortOnStartup
        UserPort1.SavedTxRxMonitor = My.Settings.TxRxMonitor
        savedTxRxMonitor = My.Settings.TxRxMonitor
        'Error parameters
        savedErrorRep = My.Settings.ErrorRep
        savedNumOfErrors = My.Settings.NumOfErrors
        'Rate parameters
        savedPVSampleInt = My.Settings.PVSampleInt
        savedTxTimeInterval = My.Settings.TxTimeInterval
        savedLogSampleInt = My.Settings.LogSampleInt
        savedRxTimeOut = My.Settings.RxTimeOut

        savedPIlogMask = My.Settings.PIlogMask
        MyPortSettingsDialog.CheckBox1.Checked = My.Settings.PIlogHeader

        ' RS-485 bus commands and addressing are disabled for RS-232, since they only apply to a
        ' multi-drop bus.
        If My.Settings.InterfaceType = False Then                                      'RS232 selected
            RS232 = True
            Me.SynchroniseAllToolStripMenuItem.Enabled = False
            Me.RunPIUpdateAllToolStripMenuItem.Enabled = False
            Me.RS485BusConfigurationToolStripMenuItem.Enabled = False
            Me.HWRS485AddressToolStripMenuItem.Enabled = False
            Me.GlobalToolStripMenuItem.Enabled = False
            Me.ToolStripComboBox1.Enabled = False
        Else                                                                           'RS485 selected
            RS232 = False
            Me.SynchroniseAllToolStripMenuItem.Enabled = True
            Me.RunPIUpdateAllToolStripMenuItem.Enabled = True
            Me.RS485BusConfigurationToolStripMenuItem.Enabled = True
            Me.HWRS485AddressToolStripMenuItem.Enabled = True
            Me.GlobalToolStripMenuItem.Enabled = True
            Me.ToolStripComboBox1.Enabled = True
        End If

        ' System.Windows.Forms.Timer requires a positive interval in milliseconds, so the saved
        ' timeout must be at least 1.
        tmrRxTimeOut.Interval = savedRxTimeOut
    End Sub

    ''' <summary>
    ''' Sets up the form's initial values for display elements
    ''' </summary>
    Private Sub InitializeDisplayElements()
        ' The monitor is kept to about 10000 characters to limit memory and redraw cost.
        maximumTextBoxLength = 10000
        rtbMonitor.SelectionColor = colorTransmit

        If rtbMonitor.Visible Then
            mnu_Commands_OpenTerminal.Text = "Close Terminal"
        Else
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
        End If

    End Sub
    ''' <summary>
    ''' Saves preferences at shutdown.
    ''' </summary>
    Private Sub SavePreferences()
        ' Like all the Settings routines, this routine takes pains to avoid 
        ' forcing a write to the myPreferences object's settings file.
        ' Each setting is written only if it differs from current value of the
        ' corresponding current .Setting value.  Because myPreferences tracks 
        ' whether a setting has changed, it will only write the settings file
        ' if a field has changed.

        Dim rs232Selected As Boolean

        ' With no port selected nothing is saved, not even settings unrelated to the port.
        If MyPortSettingsDialog.cmbPort.SelectedIndex > -1 Then
            'COM Preferences
            My.Settings.ComPort = MyPortSettingsDialog.cmbPort.SelectedItem.ToString
            My.Settings.BitRate = CInt(MyPortSettingsDialog.cmbBitRate.SelectedItem)
            ' DirectCast works only if the combo box items are Handshake values and not strings.
            My.Settings.Handshaking = DirectCast(MyPortSettingsDialog.cmbHandshaking.SelectedItem, Handshake)
            My.Settings.OpenComPortOnStartup = MyPortSettingsDialog.chkOpenComPortOnStartup.Checked
            My.Settings.TxRxMonitor = MyPortSettingsDialog.chkMonitor.Checked
            My.Settings.ErrorRep = MyPortSettingsDialog.chkErrorRep.Checked
            My.Settings.NumOfErrors = MyPortSettingsDialog.numErrEventLimit.Value
            ' Val reads the leading number and gives 0 for text with none, so a blank box is saved
            ' as 0. For example, "250ms" is saved as 250.
            My.Settings.PVSampleInt = CInt(Val(MyPortSettingsDialog.txtSampleInterval.Text))
            My.Settings.TxTimeInterval = CInt(Val(MyPortSettingsDialog.txtTxTimeInterval.Text))
            My.Settings.LogSampleInt = CInt(Val(MyPortSettingsDialog.txtLogSampleInterval.Text))
            My.Settings.RxTimeOut = CInt(Val(MyPortSettingsDialog.txtRxTimeOut.Text))
            My.Settings.PIlogMask = MyPortSettingsDialog.GetPIlogMask()
            My.Settings.PIlogHeader = MyPortSettingsDialog.CheckBox1.Checked
            ' Any interface item other than exactly "RS-232" is stored as RS-485.
            rs232Selected = (MyPortSettingsDialog.cmbInterfaceType.SelectedItem.ToString = "RS-232")

            If rs232Selected Then
                My.Settings.InterfaceType = False
            Else
                My.Settings.InterfaceType = True
            End If

            ' Write out the User.Config file if it's changed.

            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Sets initial port parameters to allow the program to start communicating with
    ''' a serial device.
    ''' </summary>
    Private Sub SetInitialPortParameters()
        ' All serial device communication occurs through the UserPort object.
        ' However, the MyPortSettingsDialog object is responsible for changing
        ' UserPort's parameters by responding to user mouse clicks. In the Port Settings
        ' dialog box, controls indicate the parameters that can be selected.

        GetPreferences()

        If ComPorts.comPortExists Then
            ' Preferences are applied before the parameters are saved, so the dialog's change
            ' detection compares against the preferred values.
            UsePreferencesToSelectParameters()
            ' Save values so that changes can be detected on exit from dialog box
            MyPortSettingsDialog.SavePortParameters()  ' Saves com port parameters
            MyPortSettingsDialog.SaveControlParameters() ' Saves app control parameters
        Else
            ' Set up to detect insertion of a port
            Me.tmrLookForPortChanges.Start()
            ' Indicate no COM ports found.
            DisplayStatus(ComPorts.noComPortsMessage, Color.Red)
        End If

        ' Finally, make sure that the GUI and Port parameters are in sync initially

        UserPort1.ParameterChanged = False

    End Sub


#End Region  ' Routines called directly from AccessFormMarshalDelegate

End Class
