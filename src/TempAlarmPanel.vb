Public Class TempAlarmPanel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.Replies.TA.vb)
    Public Shared panelInstance As TempAlarmPanel

    REM The first call creates the panel; later calls return the same instance.
    Public Shared Function GetInstance() As TempAlarmPanel
        If panelInstance Is Nothing Then
            panelInstance = New TempAlarmPanel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    ' Reset reads the meter again; the ta,s and ta,r replies fill the controls (ComPorts.Replies.TA.vb).
    Private Sub TempAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, ResetValuesButton.Click
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        FlowAlarmPanel.Queue("ta,s", "ta,r")
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        RadioButton2.Checked = Not RadioButton1.Checked
    End Sub

    ' Changed limits are sent only if they pass the temperature range check; the other settings still go.
    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        With allGiDevices(MainForm.CurDevInd)
            Dim Low As String = txtAlarmLTL.Text, High As String = txtAlarmHTL.Text
            If (Val(Low) <> Val(.LowTempAlarmLimit) Or Val(High) <> Val(.HighTempAlarmLimit)) AndAlso Not GasTablePanel.CheckLimits(High, Low) Then
                Low = .LowTempAlarmLimit : High = .HighTempAlarmLimit
            End If
            FlowAlarmPanel.SendAlarm("ta", RadioButton1.Checked, Low, High, NumericUpDown1.Value, CheckBox2.Checked, CheckBox1.Checked, _
                                     .TempAlarmMode, Val(.LowTempAlarmLimit), Val(.HighTempAlarmLimit), .TempAlarmDelay, .TempAlarmLatchCode)
        End With
    End Sub

End Class
