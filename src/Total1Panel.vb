Public Class Total1Panel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.Replies.D_FC_U.vb, ComPorts.Replies.MT.vb)
    Public Shared panelInstance As Total1Panel

    REM The first call creates the panel; later calls return the same instance.
    Public Shared Function GetInstance() As Total1Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total1Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Reset reads the meter again: the unit (for the volume labels), then the mt,s and mt,r replies
    ' fill the controls (ComPorts.Replies.MT.vb).
    Private Sub Total1Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, ResetValuesButton.Click
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        FlowAlarmPanel.Queue("u", "mt,s", "mt,r")
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        RadioButton2.Checked = Not RadioButton1.Checked
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        With allGiDevices(MainForm.CurDevInd)
            SendTotal("mt", RadioButton1.Checked, txtAlarmHFL.Text, txtAlarmLFL.Text, .Total1Mode, .StartTotal1atFlow, .Total1VolLimit)
        End With
    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetTotal("mt", "Main")
    End Sub

    ''' <summary>
    ''' Queues, for the main ("mt") or pilot ("pt") totalizer, a command for each setting that differs
    ''' from the meter's record: mode E/D, start totalizing flow (f, %FS) and volume limit (l).
    ''' </summary>
    Friend Shared Sub SendTotal(ByVal Cmd As String, ByVal Enabled As Boolean, ByVal StartFlow As String, ByVal Limit As String, _
                                ByVal OldMode As String, ByVal OldStart As Double, ByVal OldLimit As Double)
        Dim Cmds As New List(Of String)
        If If(Enabled, "E", "D") <> OldMode Then Cmds.Add(Cmd & "," & If(Enabled, "E", "D"))
        If Val(StartFlow) <> OldStart Then Cmds.Add(Cmd & ",f," & StartFlow)
        If Val(Limit) <> OldLimit Then Cmds.Add(Cmd & ",l," & Limit)
        FlowAlarmPanel.Queue(Cmds.ToArray())
    End Sub

    ' Resets the totalizer reading to zero once the user confirms, as the maintenance timer reset does.
    Friend Shared Sub ResetTotal(ByVal Cmd As String, ByVal Name As String)
        If MsgBox("Do You Want to Reset the " & Name & " Totalizer to Zero?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, _
                  "Click [OK] to Proceed, [Cancel] to Quit") = MsgBoxResult.Ok Then SendComandToTxQueue(Cmd & ",z")
    End Sub

End Class
