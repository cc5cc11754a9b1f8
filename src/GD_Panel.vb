''' <summary>
''' Gas data (gd replies, ComPorts.Replies.FT_CS_GD.vb).
''' </summary>
Public Class GD_Panel

    Public Shared panelInstance As GD_Panel

    ''' <summary>
    ''' Creates the panel on the first call, then keeps returning that one shared instance.
    ''' </summary>
    Public Shared Function GetInstance() As GD_Panel
        If panelInstance Is Nothing Then
            panelInstance = New GD_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub GD_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
