Public Class TempAlarmPanel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.6.vb)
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

    Private Sub TempAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

End Class
