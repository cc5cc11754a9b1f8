Public Class FlowAlarmPanel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.5.vb)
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

    Private Sub FlowAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

End Class
