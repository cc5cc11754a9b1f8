''' <summary>
''' LCD settings (l replies, ComPorts.Replies.SL_L_PI.vb; mask at EEPROM address 28).
''' </summary>
Public Class LCD_Panel

    Public Shared panelInstance As LCD_Panel

    Friend chkMask(12) As CheckBox

    Public Shared Function GetInstance() As LCD_Panel
        If panelInstance Is Nothing Then
            panelInstance = New LCD_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
        For i As Integer = 0 To 12
            ' The 13 boxes (bits 0 to 12) fill columns of five: bit i goes to column i \ 5 and row
            ' i Mod 5, so bit 7 lands at x 145, y 160 with tab index 11.
            chkMask(i) = New CheckBox With {.AutoSize = True, .Location = New Point(20 + (i \ 5) * 125, 100 + (i Mod 5) * 30), .Name = "chkMask" & i, .TabIndex = 4 + i, .Text = "Bit " & i}
            GroupBox2.Controls.Add(chkMask(i))
        Next
    End Sub

    Private Sub LCD_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
