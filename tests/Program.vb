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

    ''' <summary>The main window, started once as My.Application starts it.</summary>
    Friend Function Main() As MelsaNia.MainForm
        Return Run(Function()
                       Dim f = MelsaNia.My.MyProject.Forms.MainForm
                       If Not f.Visible Then f.Show()
                       Return f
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
