''' <summary>
''' Event log (sl,s / sl,r / sl,l replies, ComPorts.Replies.SL_L_PI.vb).
''' </summary>
Public Class SEL_Panel

    Public Shared panelInstance As SEL_Panel

    ''' <summary>
    ''' Because panelInstance is Public Shared, other code reaches the same panel through it; this
    ''' method fills it on first use, when it is still Nothing.
    ''' </summary>
    Public Shared Function GetInstance() As SEL_Panel
        If panelInstance Is Nothing Then
            panelInstance = New SEL_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SEL_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
