''' <summary>
''' Empty panel; the S reply handler only tests panelInstance (ComPorts.Replies.Dispatch_MI_S.vb).
''' </summary>
Public Class FF_Panel

    Public Shared panelInstance As FF_Panel

    Public Shared Function GetInstance() As FF_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FF_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FF_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
