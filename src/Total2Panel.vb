Public Class Total2Panel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.8.vb, ComPorts.9.vb)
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

    Private Sub Total2Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

End Class
