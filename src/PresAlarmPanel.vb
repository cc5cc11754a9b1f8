''' <summary>
''' Pressure alarm settings (pa replies, ComPorts.Replies.PA.vb).
''' </summary>
Public Class PresAlarmPanel

    Public Shared panelInstance As PresAlarmPanel

    ''' <summary>
    ''' Builds the panel on demand and caches it in panelInstance, so repeated calls reach the same
    ''' form and its controls rather than a fresh copy.
    ''' </summary>
    Public Shared Function GetInstance() As PresAlarmPanel
        If panelInstance Is Nothing Then
            panelInstance = New PresAlarmPanel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub PresAlarmPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
