Public Class FlowAlarmPanel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.Replies.FA.vb)
    Public Shared panelInstance As FlowAlarmPanel

    REM The first call creates the panel; later calls return the same instance.
    Public Shared Function GetInstance() As FlowAlarmPanel
        If panelInstance Is Nothing Then
            panelInstance = New FlowAlarmPanel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Reset reads the meter again; the fa,s and fa,r replies fill the controls (ComPorts.Replies.FA.vb).
    Private Sub FlowAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, ResetValuesButton.Click
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        Queue("fa,s", "fa,r")
    End Sub

    ' The parsers only set or clear RadioButton1, so "Disabled" follows it.
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        RadioButton2.Checked = Not RadioButton1.Checked
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        With allGiDevices(MainForm.CurDevInd)
            SendAlarm("fa", RadioButton1.Checked, txtAlarmLFL.Text, txtAlarmHFL.Text, NumericUpDown1.Value, CheckBox2.Checked, CheckBox1.Checked, _
                      .FlowAlarmMode, .LowFlowAlarmLimit, .HighFlowAlarmLimit, .FlowAlarmDelay, .FlowAlarmLatchCode)
        End With
    End Sub

    ''' <summary>
    ''' Queues, for the flow ("fa") or temperature ("ta") alarm, a command for each setting that
    ''' differs from the meter's record: mode E/D, low (l) and high (h) limit, delay (a) and latch
    ''' code (b: bit 0 low, bit 1 high, as the sync reply decodes it).
    ''' </summary>
    Friend Shared Sub SendAlarm(ByVal Cmd As String, ByVal Enabled As Boolean, ByVal Low As String, ByVal High As String, ByVal Delay As Decimal, _
                                ByVal LatchLow As Boolean, ByVal LatchHigh As Boolean, ByVal OldMode As String, ByVal OldLow As Double, _
                                ByVal OldHigh As Double, ByVal OldDelay As String, ByVal OldLatch As String)
        Dim Cmds As New List(Of String)
        Dim Mode As String = If(Enabled, "E", "D")
        Dim Latch As Integer = If(LatchLow, 1, 0) + If(LatchHigh, 2, 0)
        If Mode <> OldMode Then Cmds.Add(Cmd & "," & Mode)
        If Val(Low) <> OldLow Then Cmds.Add(Cmd & ",l," & Low)
        If Val(High) <> OldHigh Then Cmds.Add(Cmd & ",h," & High)
        If Delay <> CInt(Val(OldDelay)) Then Cmds.Add(Cmd & ",a," & CInt(Delay))
        If Latch <> CInt(Val(OldLatch)) Then Cmds.Add(Cmd & ",b," & Latch)
        Queue(Cmds.ToArray())
    End Sub

    ''' <summary>
    ''' Queues the commands and sizes the progress bar to them, as the other panels do (used by the
    ''' alarm and totalizer panels).
    ''' </summary>
    Friend Shared Sub Queue(ByVal ParamArray Commands() As String)
        If Commands.Length = 0 Then Exit Sub
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = Commands.Length + 1
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        For Each c In Commands
            SendComandToTxQueue(c)
        Next
    End Sub

End Class
