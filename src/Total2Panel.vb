Public Class Total2Panel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.Replies.MT.vb, ComPorts.Replies.PT_P.vb)
    Public Shared panelInstance As Total2Panel

    REM The first call creates the panel; later calls return the same instance.
    Public Shared Function GetInstance() As Total2Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total2Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Reset reads the meter again: the unit (for the volume labels), then the pt,s and pt,r replies
    ' fill the controls (ComPorts.Replies.PT_P.vb).
    Private Sub Total2Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, ResetValuesButton.Click
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        FlowAlarmPanel.Queue("u", "pt,s", "pt,r")
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        RadioButton2.Checked = Not RadioButton1.Checked
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        With allGiDevices(MainForm.CurDevInd)
            Total1Panel.SendTotal("pt", RadioButton1.Checked, txtAlarmHFL.Text, txtAlarmLFL.Text, .Total2Mode, .StartTotal2atFlow, .Total2VolLimit)
        End With
    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Total1Panel.ResetTotal("pt", "Pilot")
    End Sub

End Class
