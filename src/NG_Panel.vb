''' <summary>
''' Natural gas settings (ng replies, ComPorts.Replies.OG_NG_C_DE_DM_DL.vb).
''' </summary>
Public Class NG_Panel

    Public Shared panelInstance As NG_Panel

    ''' <summary>
    ''' Creates a panel only while panelInstance is Nothing and stores it there, so callers share
    ''' one panel until the field is cleared or replaced.
    ''' </summary>
    Public Shared Function GetInstance() As NG_Panel
        If panelInstance Is Nothing Then
            panelInstance = New NG_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub NG_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
