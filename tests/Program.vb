Imports System.Threading

''' <summary>
''' Runs the program's forms as the program does: on one thread with its own message loop, where
''' the default instances (MainForm, ...) live. Tests hand work to that thread and wait on it.
''' </summary>
Friend Module Program
    Private host As Control
    Private ReadOnly hostReady As New ManualResetEvent(False)

    Private Sub EnsureStarted()
        If host IsNot Nothing Then Return
        Dim t As New Thread(Sub()
                                host = New Control()
                                host.CreateControl()
                                hostReady.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        hostReady.WaitOne()
    End Sub

    Friend Function Run(Of T)(f As Func(Of T)) As T
        EnsureStarted()
        Return CType(host.Invoke(f), T)
    End Function

    Friend Sub Run(a As Action)
        EnsureStarted()
        host.Invoke(a)
    End Sub

    ''' <summary>Starts a on the program's thread without waiting, for work that opens a modal box.</summary>
    Friend Sub Post(a As Action)
        EnsureStarted()
        host.BeginInvoke(a)
    End Sub

    ''' <summary>
    ''' Waits for a message box or other modal form whose text contains caption, clicks its button
    ''' whose text is button (OK, Cancel, Yes, No, ...) and returns the form's message text.
    ''' </summary>
    Friend Function Answer(caption As String, button As String, Optional ms As Integer = 10000) As String
        Dim message As String = Nothing
        Assert.True(WaitFor(Function()
                                For Each w As Form In Application.OpenForms
                                    If w.Visible AndAlso w.Text.Contains(caption) Then
                                        Dim all As New List(Of Control)
                                        Dim pending As New Queue(Of Control)({w})
                                        While pending.Count > 0
                                            Dim c = pending.Dequeue()
                                            all.Add(c)
                                            For Each child As Control In c.Controls
                                                pending.Enqueue(child)
                                            Next
                                        End While
                                        Dim b = all.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = button)
                                        If b Is Nothing Then Continue For
                                        ' Mono's message box draws its text itself and keeps it in msgbox_text.
                                        Dim text = w.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        message = If(text?.GetValue(w), "") & " " & String.Join(" ", all.OfType(Of Label).Select(Function(x) x.Text)) & " " & w.Text
                                        If TypeOf w Is MelsaNia.MainForm Then Continue For
                                        b.PerformClick()
                                        Return True
                                    End If
                                Next
                                Return False
                            End Function, ms), "no window '" & caption & "' with a " & button & " button")
        Return message
    End Function

    ''' <summary>The main window, started once as My.Application starts it.</summary>
    Friend Function Main() As MelsaNia.MainForm
        Return Run(Function()
                       Dim f = MelsaNia.My.MyProject.Forms.MainForm
                       If Not f.Visible Then f.Show()
                       Return f
                   End Function)
    End Function

    ''' <summary>True when c, drawn as on screen, shows text: a dark pixel inside its border.</summary>
    Friend Function ShowsText(c As Control) As Boolean
        Return Run(Function()
                       Using b As New System.Drawing.Bitmap(c.Width, c.Height)
                           c.DrawToBitmap(b, New System.Drawing.Rectangle(0, 0, c.Width, c.Height))
                           For x = 2 To c.Width - 3
                               For y = 2 To c.Height - 3
                                   If b.GetPixel(x, y).GetBrightness() < 0.4 Then Return True
                               Next
                           Next
                       End Using
                       Return False
                   End Function)
    End Function

    ''' <summary>Waits until cond, read on the program's thread, holds; False after ms.</summary>
    Friend Function WaitFor(cond As Func(Of Boolean), Optional ms As Integer = 15000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do
            If Run(cond) Then Return True
            Thread.Sleep(50)
        Loop While sw.ElapsedMilliseconds < ms
        Return False
    End Function
End Module

''' <summary>
''' The program's port on the stand-in's serial line (tests/run.sh starts it on ELMENIA_PORT).
''' </summary>
Friend Module Line
    Friend ReadOnly Property PortName As String
        Get
            Return If(Environment.GetEnvironmentVariable("ELMENIA_PORT"), "/dev/ttyACM0")
        End Get
    End Property

    ''' <summary>
    ''' Opens Properties > Port Settings as a user does, lets change set the dialog's controls and
    ''' presses OK.
    ''' </summary>
    Friend Sub PortSettings(f As MelsaNia.MainForm, change As Action(Of MelsaNia.PortSettingsDialog))
        Post(Sub() f.mnuProperties_PortSettings1.PerformClick())
        Assert.True(WaitFor(Function() f.MyPortSettingsDialog.cmdOK.CanSelect))
        Run(Sub()
                change(f.MyPortSettingsDialog)
                f.MyPortSettingsDialog.cmdOK.PerformClick()
            End Sub)
        Assert.True(WaitFor(Function() Not f.MyPortSettingsDialog.Visible))
    End Sub

    ''' <summary>
    ''' Chooses the stand-in's port and the interface in Port Settings and opens the port with
    ''' Commands > Open Port, as a user does. RS-485 talks to meter 11 (device 1).
    ''' </summary>
    Friend Function OpenPort(rs485 As Boolean) As MelsaNia.MainForm
        Dim f = Program.Main()
        PortSettings(f, Sub(dlg)
                            dlg.SelectComPort(PortName)
                            dlg.SelectInterfaceType(rs485)
                        End Sub)
        Run(Sub()
                If f.mnuCommands_OpenOrClosePort1.Text Is MelsaNia.MainForm.ButtonTextOpenPort Then f.mnuCommands_OpenOrClosePort1.PerformClick()
                f.UserPort1.ReadyToTransmit = True
                MelsaNia.ComPorts.TxQueueTailIndex = 0
            End Sub)
        Assert.True(Run(Function() f.UserPort1.SelectedPort.IsOpen AndAlso f.UserPort1.SelectedPort.PortName = PortName))
        Return f
    End Function

    ''' <summary>Waits until the transmit queue is empty and the last reply is in.</summary>
    Friend Function WaitIdle(f As MelsaNia.MainForm, Optional ms As Integer = 20000) As Boolean
        Return WaitFor(Function() MelsaNia.ComPorts.TxQueueTailIndex = 0 AndAlso f.UserPort1.ReadyToTransmit, ms)
    End Function
End Module

''' <summary>Each line the program writes to the meter, from its creation until Dispose.</summary>
Friend Class SentLines
    Inherits Concurrent.ConcurrentQueue(Of String)
    Implements IDisposable

    Private ReadOnly record As MelsaNia.ComPorts.UserInterfaceDataEventHandler = Sub(action, text, color) If action = "DisplayTransmitedDataInTr" Then Enqueue(text)

    Friend Sub New()
        AddHandler MelsaNia.ComPorts.UserInterfaceData, record
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler MelsaNia.ComPorts.UserInterfaceData, record
    End Sub
End Class
