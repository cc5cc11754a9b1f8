''' <summary>
''' PWM DSP noise rejection filter (nr replies, ComPorts.Replies.O_NR.vb).
''' </summary>
Public Class PWM_DSP_Panel

    Public Shared panelInstance As PWM_DSP_Panel

    ''' <summary>
    ''' Only the first call, or one made after panelInstance is set back to Nothing, constructs a
    ''' panel; the rest return the one stored in the field.
    ''' </summary>
    Public Shared Function GetInstance() As PWM_DSP_Panel
        If panelInstance Is Nothing Then
            panelInstance = New PWM_DSP_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub PWM_DSP_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
