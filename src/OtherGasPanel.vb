''' <summary>
''' Other gas settings (og replies, ComPorts.Replies.OG_NG_C_DE_DM_DL.vb).
''' </summary>
Public Class OtherGasPanel

    Public Shared panelInstance As OtherGasPanel

    ''' <summary>
    ''' While panelInstance is Nothing, the call builds a panel and keeps it; otherwise it hands
    ''' back the kept panel instead of making another one.
    ''' </summary>
    Public Shared Function GetInstance() As OtherGasPanel
        If panelInstance Is Nothing Then
            panelInstance = New OtherGasPanel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OtherGasPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
