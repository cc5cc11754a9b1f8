''' <summary>
''' Stepped set points (ps replies, ComPorts.Replies.PS_READ_F_CO_G.vb): row k is step k + 1.
''' </summary>
Public Class DataLog_Panel

    ''' <summary>
    ''' Set by the first GetInstance call and returned by every later one.
    ''' </summary>
    Public Shared panelInstance As DataLog_Panel

    ''' <summary>
    ''' SPText and TimeText have 17 slots (0 to 16) but chkMask has only 16, so the last row gets
    ''' text boxes and no Step check box.
    ''' </summary>
    Friend SPText(16) As TextBox
    Friend TimeText(16) As TextBox
    Friend chkMask(15) As CheckBox

    Public Shared Function GetInstance() As DataLog_Panel
        If panelInstance Is Nothing Then
            panelInstance = New DataLog_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
        For k As Integer = 0 To 16
            If k <= 15 Then
                ' Row k sits 26 px below row k - 1, with tab order check box 3k, set point 3k + 1
                ' and time 3k + 2; row 2 starts at y 57 with tabs 6, 7 and 8.
                chkMask(k) = New CheckBox With {.AutoSize = True, .Location = New Point(5, 5 + k * 26), .Name = "chkMask" & k, .TabIndex = 3 * k, .Text = "Step " & (k + 1)}
                Panel1.Controls.Add(chkMask(k))
            End If
            SPText(k) = New TextBox With {.Location = New Point(100, 3 + k * 26), .Name = "SPText" & k, .Size = New Size(100, 20), .TabIndex = 3 * k + 1}
            TimeText(k) = New TextBox With {.Location = New Point(210, 3 + k * 26), .Name = "TimeText" & k, .Size = New Size(100, 20), .TabIndex = 3 * k + 2}
            Panel1.Controls.Add(SPText(k))
            Panel1.Controls.Add(TimeText(k))
        Next
    End Sub

    Private Sub DataLog_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
