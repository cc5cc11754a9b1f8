''' <summary>
''' Event mask (sl,m and dl replies): chkMask(i) is bit i.
''' </summary>
Public Class SEM_Panel

    Public Shared panelInstance As SEM_Panel

    Friend chkMask(15) As CheckBox

    Public Shared Function GetInstance() As SEM_Panel
        If panelInstance Is Nothing Then
            panelInstance = New SEM_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
        For i As Integer = 0 To 15
            ' Lays the 16 boxes out in two columns of eight: i \ 8 picks the column's x (15 or
            ' 205) and i Mod 8 the row's y; for i = 9, x = 205 and y = 52.
            chkMask(i) = New CheckBox With {.AutoSize = True, .Location = New Point(15 + (i \ 8) * 190, 22 + (i Mod 8) * 30), .Name = "chkMask" & i, .TabIndex = i, .Text = EventCodeDesc(i)}
            GroupBox2.Controls.Add(chkMask(i))
        Next
    End Sub

    Private Sub SEM_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodNameLabel.Visible = False
    End Sub

End Class
