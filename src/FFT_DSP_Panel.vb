''' <summary>
''' FFT DSP settings (ft replies, ComPorts.Replies.FT_CS_GD.vb).
''' </summary>
Public Class FFT_DSP_Panel

    Public Shared panelInstance As FFT_DSP_Panel

    ''' <summary>
    ''' Creates the panel on the first call and hands the same shared instance back on every later
    ''' call.
    ''' </summary>
    Public Shared Function GetInstance() As FFT_DSP_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FFT_DSP_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FFT_DSP_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
