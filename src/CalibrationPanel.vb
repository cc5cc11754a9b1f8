''' <summary>
''' Calibration settings (cs and c replies, ComPorts.Replies.FT_CS_GD.vb).
''' </summary>
Public Class CalibrationPanel

    Public Shared panelInstance As CalibrationPanel

    ''' <summary>
    ''' Creates the panel on the first call and returns that same instance on later calls, until
    ''' panelInstance is set back to Nothing.
    ''' </summary>
    Public Shared Function GetInstance() As CalibrationPanel
        If panelInstance Is Nothing Then
            panelInstance = New CalibrationPanel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CalibrationPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
