Public Class Total1Panel : Inherits TaskPanelBase

    REM The most recent instance, shared with the reply parsers (ComPorts.4.vb, ComPorts.8.vb)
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

    Private Sub Total1Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

End Class
