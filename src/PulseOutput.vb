''' <summary>
''' Pulse output settings (p replies, ComPorts.Replies.PT_P.vb).
''' </summary>
Public Class PulseOutput

    Public Shared panelInstance As PulseOutput

    ''' <summary>
    ''' Creates the form lazily: nothing is built until the first call, and later calls reuse the
    ''' object held in the shared field while it is set.
    ''' </summary>
    Public Shared Function GetInstance() As PulseOutput
        If panelInstance Is Nothing Then
            panelInstance = New PulseOutput()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub PulseOutput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
