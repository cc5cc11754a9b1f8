Option Explicit On
Option Strict On
Option Compare Binary
Imports System.IO.Ports

Partial Public Class ComPorts

    'This class provides methods and events for handling industry standard COM ports.
    Private Const ModuleName As String = "ComPorts"
    Private Const MaxTxQueueLen As Integer = 20
    Private Const MaxSteps As Integer = 16

    ''' <summary>
    ''' Index 0 holds 0 and the last index (29) holds 1. Between them are seven groups of four,
    ''' where each value is 60, 60 and 24 times the one before it. Example: 1.66E-05, 0.001, 0.06,
    ''' 1.44.
    ''' </summary>
    Friend VolFlowUnitFactors() As Double = New Double() _
     {0, 0.0166666, 1, 60, 1440, _
      1.66E-05, 0.001, 0.06, 1.44, _
      0.0005886, 0.035315, 2.1189, 50.8536, _
      0.0044029, 0.264172, 15.8505, 380.412, _
      0.0036661, 0.2199691, 13.198301, 316.759232, _
      1.66E-08, 0.000001, 0.00006, 0.00144, _
      0.00010483, 0.0062898, 0.3773928, 9.0574286, _
      1}

    Friend Shared comPortExists As Boolean
    Friend Shared EventCodeDesc() As String = New System.String() _
     {"CPU Temp. Too High", _
      "Flow > 125% F.S.", _
      "High Flow Alarm", _
      "Low Flow Alarm", _
      "High Temperature Alarm", _
      "Low Temperature Alarm", _
      "Temperature Above Limit", _
      "Temperature Below Limit", _
      "Main Totalizer ≥ Limit", _
      "Pilot Totalizer ≥ Limit", _
      "EEPROM Failure", _
      "DC/DC converter Voltage too High", _
      "DC/DC converter Voltage too Low", _
      "Communication Error", _
      "Reserved", _
      "Fatal ERROR"}

    ''' <summary>
    ''' The upper bound is 64, so there are 65 entries, indexes 0..64.
    ''' </summary>
    Friend Shared allPiDevices(64) As DeviceProcessInfo
    Friend Shared allGiDevices(64) As DeviceGeneralInfo
    Friend Shared myCommandInfo As CommandInfo
    Friend Shared myPortNames() As String
    Friend Shared noComPortsMessage As String = "No COM ports found. Please attach a COM-port device."
    Friend Shared Rx_TimeOutComPortsMessage As String = "No responce from Slave device. Please check address or connection cable."
    ''' <summary>
    ''' MaxTxQueueLen is the upper bound, so the array has 21 slots, but SendComandToTxQueue only
    ''' fills slots 0..19.
    ''' </summary>
    Friend Shared TxQueue(MaxTxQueueLen) As String
    Friend Shared TxQueueHeadIndex As Integer = 0
    Friend Shared TxQueueTailIndex As Integer = 0
    Friend WriteToComPortDelegate1 As New WriteToComPortDelegate(AddressOf WriteToComPort)
    ''' <summary>
    ''' MaxSteps is the upper bound, so there are 17 entries, indexes 0..16.
    ''' </summary>
    Friend Shared PSPsetPoint(MaxSteps) As String
    Friend Shared PSPtime(MaxSteps) As String
    Friend Shared PSPmask(MaxSteps) As Boolean
    Friend Shared TempSensorCal As Integer = 0
    Friend Shared PresSensorCal As Integer = 0


    Friend Shared Event UserInterfaceData As UserInterfaceDataEventHandler

    Private SerialDataReceivedEventHandler1 As New SerialDataReceivedEventHandler(AddressOf DataReceived)
    Private SerialErrorReceivedEventHandler1 As New SerialErrorReceivedEventHandler(AddressOf ErrorReceived)
    ' Mono never raises SerialPort.DataReceived, so there the open port is polled for received bytes.
    Private WithEvents MonoRxPoll As New System.Timers.Timer(20) With {.AutoReset = False}
    Private WritenText As String
    Private TxCommand As String = ""
    Private m_RxString As String    'Declared at module level so that it is available for any functions in the module.
    Private m_ReadyToTransmit As Boolean
    Private m_ParameterChanged As Boolean
    Private m_PortChanged As Boolean
    Private m_PortOpen As Boolean
    Private m_PreviousPort As New SerialPort
    Private m_ReceivedDataLength As Integer
    Private m_SavedBitRate As Integer = 9600
    Private m_SavedHandshake As Handshake = Handshake.None
    Private m_SavedPortName As String = ""
    Private m_SelectedPort As New SerialPort
    Private m_SavedInterface As Boolean = False
    Private m_SavedTxRxMonitor As Boolean = False

    Friend Property ReadyToTransmit() As Boolean
        Get
            Return m_ReadyToTransmit
        End Get
        Set(value As Boolean)
            m_ReadyToTransmit = value
        End Set
    End Property

    Friend Property SavedTxRxMonitor() As Boolean
        Get
            Return m_SavedTxRxMonitor
        End Get
        Set(value As Boolean)
            m_SavedTxRxMonitor = value
        End Set
    End Property

    Friend Property SavedInterface() As Boolean
        Get
            Return m_SavedInterface
        End Get
        Set(value As Boolean)
            m_SavedInterface = value
        End Set
    End Property

    Friend Property ParameterChanged() As Boolean
        Get
            Return m_ParameterChanged
        End Get
        Set(value As Boolean)
            m_ParameterChanged = value
        End Set
    End Property

    Friend Property PortChanged() As Boolean
        Get
            Return m_PortChanged
        End Get
        Set(value As Boolean)
            m_PortChanged = value
        End Set
    End Property

    Friend Property PortOpen() As Boolean
        Get
            Return m_PortOpen
        End Get
        Set(value As Boolean)
            m_PortOpen = value
        End Set
    End Property

    Friend Property PreviousPort() As SerialPort
        Get
            Return m_PreviousPort
        End Get
        Set(value As SerialPort)
            m_PreviousPort = value
        End Set
    End Property

    Friend Property ReceivedDataLength() As Integer
        Get
            Return m_ReceivedDataLength
        End Get
        Set(value As Integer)
            m_ReceivedDataLength = value
        End Set
    End Property

    Friend Property SavedBitRate() As Integer
        Get
            Return m_SavedBitRate
        End Get
        Set(value As Integer)
            m_SavedBitRate = value
        End Set
    End Property

    Friend Property SavedHandshake() As Handshake
        Get
            Return m_SavedHandshake
        End Get
        Set(value As Handshake)
            m_SavedHandshake = value
        End Set
    End Property

    Friend Property SavedPortName() As String
        Get
            Return m_SavedPortName
        End Get
        Set(value As String)
            m_SavedPortName = value
        End Set
    End Property

    Friend Property SelectedPort() As SerialPort
        Get
            Return m_SelectedPort
        End Get
        Set(value As SerialPort)
            m_SelectedPort = value
        End Set
    End Property

    Friend Property RxString() As String
        Get
            Return m_RxString
        End Get
        Set(value As String)
            m_RxString = value
        End Set
    End Property

    ''' <summary>
    ''' This method closes the COM port.
    ''' </summary>
    ''' <param name="portToClose">Supply the SerialPort to close.</param>
    ''' <remarks></remarks>
    Friend Sub CloseComPort(ByVal portToClose As SerialPort)
        Try
            RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
            'Make sure there is a port to close.
            If Not IsNothing(portToClose) Then
                'Close the port if it's open.
                If portToClose.IsOpen Then
                    portToClose.Close()
                    RemoveHandler portToClose.DataReceived, SerialDataReceivedEventHandler1
                    RemoveHandler portToClose.ErrorReceived, SerialErrorReceivedEventHandler1
                    If portToClose Is SelectedPort Then MonoRxPoll.Stop()
                    RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                End If
            End If


        Catch ex As InvalidOperationException
            ' Setting PortChanged makes the next WriteToComPort call go through OpenComPort again.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method is called automatically when DataReceived events occur. 
    ''' </summary>
    ''' <param name="sender">The SerialData enumerates which type of Rx event occurred.</param>
    Friend Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        ' Declare variables.
        Dim receivedText As String

        Try
            ' Read all available bytes from the port.
            receivedText = SelectedPort.ReadExisting
            ' Counts characters of the decoded string, not raw bytes.
            ReceivedDataLength += receivedText.Length 'Update the summary of received bytes.
            RaiseEvent UserInterfaceData("AppendToReceiveCommandBufer", receivedText, Color.Black)
            RaiseEvent UserInterfaceData("AppendToMonitorTextBox", receivedText, Color.Black)

        Catch ex As Exception
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    Private Sub MonoRxPoll_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles MonoRxPoll.Elapsed
        If SelectedPort.IsOpen AndAlso SelectedPort.BytesToRead > 0 Then DataReceived(SelectedPort, Nothing)
        If SelectedPort.IsOpen Then MonoRxPoll.Start()
    End Sub

    Private Sub DisplayException(ByVal sourceModule As String, ByVal ex As Exception)
        Dim message As String = "Exception: " & ex.Message & " Module: " & sourceModule & ". Method: " & ex.TargetSite.Name
        RaiseEvent UserInterfaceData("DisplayStatus", message, Color.Red)
    End Sub

    ''' <summary>
    ''' Serial errors are only written to the console. They reach neither the UI nor
    ''' ReadyToTransmit.
    ''' </summary>
    Private Sub ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs)
        Select Case e.EventType
            Case SerialError.Frame
                Console.WriteLine("Framing error.")
            Case SerialError.Overrun
                Console.WriteLine("Character buffer overrun.")
            Case SerialError.RXOver
                Console.WriteLine("Input buffer overflow.")
            Case SerialError.RXParity
                Console.WriteLine("Parity error.")
            Case SerialError.TXFull
                Console.WriteLine("Output buffer full.")
        End Select

    End Sub

    ''' <summary>
    ''' Returns an array of available COM ports on the device.
    ''' </summary>
    Friend Shared Sub FindComPorts()
        ' Get list of available COM ports.
        myPortNames = SerialPort.GetPortNames()

        ' If COM ports exist, sort them alphabetically. 
        If myPortNames.Length > 0 Then
            comPortExists = True
            ' Sorting is textual, so "COM10" comes before "COM2".
            Array.Sort(myPortNames)
        Else
            comPortExists = False
        End If
    End Sub

    ''' <summary>
    ''' This method opens the COM port using the parameters selected within the form.
    ''' </summary>
    Friend Function OpenComPort() As Boolean
        Dim comPortOpen As Boolean = False
        Try
            ' Does nothing and returns False unless FindComPorts has found at least one port.
            If comPortExists = True Then
                ' If the port is open, close it. 
                If PreviousPort.IsOpen = True Then
                    CloseComPort(PreviousPort)
                End If
                ' If the port is not open, open it. 
                If (SelectedPort.IsOpen = False) Or (PortChanged = True) Then
                    SelectedPort.Open()
                    If SelectedPort.IsOpen Then
                        ' Timeouts are set after Open. A write that exceeds 5000 ms raises
                        ' TimeoutException, which WriteToComPort catches.
                        SelectedPort.ReadTimeout = 5000
                        SelectedPort.WriteTimeout = 5000
                        AddHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        AddHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        If Type.GetType("Mono.Runtime") IsNot Nothing Then MonoRxPoll.Start()
                        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                        RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
                        comPortOpen = True
                        PortChanged = False
                    End If
                End If
            End If

        Catch ex As InvalidOperationException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        End Try
        Return comPortOpen
    End Function

    ' AsyncResult object returned by the BeginInvoke call in the main thread.
    Friend Sub WriteCompleted(ByVal ar As IAsyncResult)
        ' Cast the asynchronous delegate contained in the AsyncResult back to
        ' the WriteToComPortDelegate that was created by the thread in the 
        ' main form. This allows the thread to access the delegate method.
        Dim AddressMark As String = "!"
        Dim TimeStampText As String = CType(ar.AsyncState, String)
        ' A delegate's BeginInvoke returns a Runtime.Remoting AsyncResult, which is what makes
        ' this cast valid.
        Dim delegateComplete As WriteToComPortDelegate = _
            DirectCast(DirectCast(ar, Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, WriteToComPortDelegate)
        ' Return the result from the method on the form thread
        Dim result As Boolean = delegateComplete.EndInvoke(ar)
        ' If the write failed, nothing changes here. ReadyToTransmit keeps its value and the
        ' command stays at the head of the queue.
        If result = True Then
            Dim ExtractedText As String
            TxCommand &= WritenText

            Dim CrPos As Integer
            Dim AddressMarkPos As Integer
            Dim sPrefix As String
            ' TxCommand is cleared once the first carriage return has been handled, so each
            ' completed write is examined only once. Any text after that first CR is dropped.
            Do
                CrPos = InStr(TxCommand, ControlChars.Cr)
                If CrPos <> 0 Then

                    AddressMarkPos = InStr(TxCommand, AddressMark)

                    ' Only text that starts with "!" has its address checked. "!00,..." (no
                    ' reply) leaves ReadyToTransmit True. Any other address, or a command sent
                    ' without the "!" prefix (RS232 mode), clears ReadyToTransmit. Either way the
                    ' queue head is removed.
                    If AddressMarkPos = 1 Then
                        ' Takes the two address characters after "!". For "!05,mt" followed by CR
                        ' this gives "05".
                        sPrefix = Mid$(TxCommand, AddressMarkPos + 1, 2)
                        If sPrefix <> "00" Then
                            ReadyToTransmit = False
                            If ComPorts.TxQueueTailIndex > 0 Then
                                ' ProcessTxQueue always sends TxQueue(0), so this removes the
                                ' command just written. The tail check keeps TxQueueTailIndex from
                                ' going below zero.
                                RecupTxQueue()
                            End If
                        Else
                            ReadyToTransmit = True
                            If ComPorts.TxQueueTailIndex > 0 Then RecupTxQueue()
                        End If
                    Else
                        ReadyToTransmit = False
                        If ComPorts.TxQueueTailIndex > 0 Then
                            RecupTxQueue()
                        End If
                    End If
                    ExtractedText = Left(TxCommand, CrPos - 1)
                    TxCommand = Mid(TxCommand, CrPos + 1)
                    RaiseEvent UserInterfaceData("DisplayTransmitedDataInTr", ExtractedText, Color.Red)
                    TxCommand = ""
                End If
            Loop Until CrPos = 0

            RaiseEvent UserInterfaceData("UpdateStatusLabel", "", Color.Black)
        End If
    End Sub

    ''' <summary>
    ''' This method writes a command to a serial port.
    ''' </summary>
    ''' <param name="textToWrite">Supply the text to write.</param>
    ''' <returns>Returns True for a successful write, otherwise returns False.</returns>
    Friend Function WriteToComPort(ByVal textToWrite As String) As Boolean
        Dim writeOK As Boolean
        Try
            If SelectedPort IsNot Nothing Then

                ' Open the selected COM port if it isn't already open.
                If (SelectedPort.IsOpen = False) Or (PortChanged = True) Then
                    PortOpen = OpenComPort()
                End If
            End If

            ' Transmit the string.
            If SelectedPort.IsOpen Then
                SelectedPort.Write(textToWrite)
                ' WriteCompleted inspects WritenText, so it is set only after Write returns
                ' without an exception.
                WritenText = textToWrite
                ' Write was successful
                writeOK = True
            End If

        Catch ex As TimeoutException
            DisplayException(ModuleName, ex)
        Catch ex As InvalidOperationException
            DisplayException(ModuleName, ex)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        Catch ex As UnauthorizedAccessException
            DisplayException(ModuleName, ex)
            CloseComPort(SelectedPort)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        End Try
        Return writeOK
    End Function

    Friend Shared Function SendComandToTxQueue(ByVal textToWrite As String) As Boolean
        Dim CommandSubmitted As Boolean = False
        ' Rejects the command when 20 are already queued. The caller gets False and the text is
        ' not stored.
        If TxQueueTailIndex < MaxTxQueueLen Then
            TxQueue(TxQueueTailIndex) = textToWrite
            ComPorts.TxQueueTailIndex += 1
            CommandSubmitted = True
        Else
            Console.WriteLine("TxQueue is overloaded: " & ComPorts.TxQueueTailIndex)
            CommandSubmitted = False
        End If
        Return CommandSubmitted
    End Function

    'This method accepts string "command" and splits the string into several parts. The command string may contain
    ':  A single string that represents the command - example "mt"
    ':  A command and one or multiple arguments - example "ss,50  or "sgl,100,60,50,10"
    Friend Function GetTxCommandInfo(ByVal Command As String) As Boolean
        Dim SeparatorLocation As Integer
        Dim n As Integer
        Dim Separator As String = ","

        ' Gives five argument slots (0..4), emptied on every call. A command with more than five
        ' arguments throws IndexOutOfRangeException at the assignments below.
        ReDim myCommandInfo.Arguments(4)
        Dim ExtractedString As String
        Dim NewCommand As String = Command
        n = 0
        Do
            SeparatorLocation = InStr(NewCommand, Separator)

            If SeparatorLocation > 0 Then
                ExtractedString = Left(NewCommand, SeparatorLocation - 1) 'For entered command ss,100 
                'ExtractedString will be equal to  "ss" on the  0  iteration
                'and will be equal to  "100"  on the  1-st  iteration
                NewCommand = Mid(NewCommand, SeparatorLocation + 1)
                'NewCommand will be equal to  "100"  on the  0  iteration
                'and will be equal to  ""  on the  1-st  iteration

                If n = 0 Then
                    myCommandInfo.Command = ExtractedString
                Else
                    myCommandInfo.Arguments(n - 1) = ExtractedString
                End If
                n += 1
            Else
                ' Text after the last comma becomes the final argument. "ss," ends here with an
                ' empty remainder, which gives Command "ss" and NumOfArg 0.
                If Len(NewCommand) > 0 And n > 0 Then

                    myCommandInfo.Arguments(n - 1) = NewCommand
                    n += 1
                End If
            End If
        Loop Until SeparatorLocation = 0
        'On the last iteration, ExctractedString will not have any more separators, and it will not be written
        'into myCommandInfo. However, if the string is not empty (there was at least one more argument), second
        '"Else" statement works, and argument is assigned to myCommandInfo.Arguments(n - 1).

        'If two or more iterations have been completed (n countains 2 or greater number) write the number of
        'arguments n - 1 to the myCommandInfo.NumOfArg, else myCommandInfo.NumOfArg will be 0.
        'Also, if the command contained one argument, assign it to the  myCommandInfo.Arguments(0).

        'If n is equal to 0 then all other variables  Arguments, NumOfArg   will be zero.
        'If n is equal to 1 then Arguments, NumOfArg will be zero. In this case, myCommandInfo.Arguments(0)
        'will be the command and myCommandInfo.Command will be the argument.
        If n > 0 Then
            ' Example: "sgl,100,60,50,10" ends with n = 5, so NumOfArg = 4 and Arguments(0..3)
            ' hold "100", "60", "50" and "10".
            myCommandInfo.NumOfArg = n - 1
        End If

        If n > 0 Then
            GetTxCommandInfo = True
        Else
            'This code is needed for such commands   mt   because it neither has a separators
            'in it ',' nor has any numbers behing it
            If Len(NewCommand) > 0 Then
                GetTxCommandInfo = True
                myCommandInfo.Command = NewCommand
                n = 0
                myCommandInfo.NumOfArg = n
            Else
                ' Empty input returns False. Command and NumOfArg keep their values from the
                ' previous call.
                GetTxCommandInfo = False
            End If
        End If

        myCommandInfo.ValidationField = ""

    End Function
    '================================================================================================================
    Friend Function ProcessTxQueue() As Boolean
        Dim DevAddress As String = ""
        ProcessTxQueue = False
        Dim TimeStamp As DateTime
        ' Nothing is sent while the queue is empty or while ReadyToTransmit is False.
        If ComPorts.TxQueueTailIndex > 0 Then
            If ReadyToTransmit = True Then
                ' Parses the head command into the shared myCommandInfo only to choose the target
                ' address. The text sent is TxQueue(0) unchanged, and the return value is ignored.
                GetTxCommandInfo(ComPorts.TxQueue(0))

                ' In RS232 mode DevAddress stays empty, so the command is sent without an "!AA,"
                ' prefix.
                If MainForm.RS232 = False Then
                    If MainForm.AllPI_Glob_Request And ComPorts.TxQueue(0) = MainForm.strGlobalCommand Then
                        ' A Global command goes to every meter at once (address 00).
                        DevAddress = "!00,"
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_TM1_Request Then
                        ' While the all-PI update is running, only "mt,D" or "mt,E" go to the TM1
                        ' address, matched exactly and case-sensitively. Every other command goes
                        ' to the current address. The branches below follow the same pattern.
                        If (myCommandInfo.Command = "mt") And (myCommandInfo.NumOfArg = 1) And ((myCommandInfo.Arguments(0) = "D") Or (myCommandInfo.Arguments(0) = "E")) Then
                            DevAddress = "!" & MainForm.strAllPI_TM1_Address & ","
                        Else
                            DevAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_TM2_Request Then
                        If (myCommandInfo.Command = "pt") And (myCommandInfo.NumOfArg = 1) And ((myCommandInfo.Arguments(0) = "D") Or (myCommandInfo.Arguments(0) = "E")) Then
                            DevAddress = "!" & MainForm.strAllPI_TM2_Address & ","
                        Else
                            DevAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_EU_Request Then
                        ' Unlike the other branches, any "u" command with at least one argument is
                        ' routed to the EU address.
                        If (myCommandInfo.Command = "u") And (myCommandInfo.NumOfArg > 0) Then
                            DevAddress = "!" & MainForm.strAllPI_EU_Address & ","
                        Else
                            DevAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_Alm_Request Then
                        If (myCommandInfo.Command = "fa") And (myCommandInfo.NumOfArg = 1) And ((myCommandInfo.Arguments(0) = "D") Or (myCommandInfo.Arguments(0) = "E")) Then
                            DevAddress = "!" & MainForm.strAllPI_Alm_Address & ","
                        Else
                            DevAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_TAlm_Request Then
                        If (myCommandInfo.Command = "ta") And (myCommandInfo.NumOfArg = 1) And ((myCommandInfo.Arguments(0) = "D") Or (myCommandInfo.Arguments(0) = "E")) Then
                            DevAddress = "!" & MainForm.strAllPI_TAlm_Address & ","
                        Else
                            DevAddress = "!" & MainForm.strCurrentAddress & ","
                        End If
                    Else
                        DevAddress = "!" & MainForm.strCurrentAddress & ","
                    End If

                End If

                Dim AsyncCommand As IAsyncResult
                Dim TimeStampText As String
                Dim CommandText As String = ComPorts.TxQueue(0)

                'DevAddress (string "!AA,") is added to the beginning of the command
                CommandText = DevAddress & CommandText & ControlChars.Cr
                TimeStamp = DateTime.Now
                ' The timestamp text is passed as the async state. WriteCompleted reads it back
                ' from ar.AsyncState.
                TimeStampText = TimeStamp.ToString
                ' The write runs on a thread-pool thread, and WriteCompleted runs there too, not
                ' on the UI thread. The queue head is removed only in WriteCompleted, so it stays
                ' in place while the write is pending.
                AsyncCommand = WriteToComPortDelegate1.BeginInvoke(CommandText, AddressOf WriteCompleted, TimeStampText)

                MainForm.ToolStripStatus_TQ.BackColor = Color.Yellow
                MainForm.ProgressBar1.PerformStep()
                ' The progress bar is hidden, and the menu and tool strip re-enabled, only once
                ' enough commands have been dispatched to reach Maximum.
                If MainForm.ProgressBar1.Value = MainForm.ProgressBar1.Maximum Then
                    MainForm.ProgressBar1.Visible = False
                    MainForm.MenuStrip1.Enabled = True
                    MainForm.ToolStrip1.Enabled = True
                End If
            End If
        End If
    End Function

    Friend Sub RecupTxQueue()
        ' Shifts entries 1..19 down one place and drops entry 0. The bound of 18 matches the 20
        ' slots (0..19) that SendComandToTxQueue fills. Slot 19 keeps its old text until it is
        ' overwritten.
        For ctrcmd As Integer = 0 To 18 Step 1
            ComPorts.TxQueue(ctrcmd) = ComPorts.TxQueue(ctrcmd + 1)
        Next ctrcmd
        ComPorts.TxQueueTailIndex -= 1
    End Sub
End Class
