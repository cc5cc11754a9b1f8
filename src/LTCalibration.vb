Public Class LTCalibration

    ' Set while the table is read from EE addresses 83..62 (ComPorts.3.vb); EELoaded lets
    ' "read,1" replies show the sensor counts (ComPorts.15.vb).
    Friend EELoadActive As Boolean = False
    Friend EELoaded As Boolean = False

    ' The 11 linearizer points: index 0 is EE address 82 (PFS) / 83 (frequency), index 10 is 62 / 63.
    Friend FValue(10) As String, PFS(10) As String
    Friend txtFreqVal(10) As TextBox, txtPFS(10) As TextBox, lblFValue(10) As Label

    Public Sub New()
        InitializeComponent()
        ' One row per point below the column headers of GroupBox1.
        For i As Integer = 0 To 10
            Dim y As Integer = 40 + i * 26
            Dim lblPoint As New Label With {.Location = New Point(18, y + 3), .AutoSize = True, .Text = CStr(i)}
            txtPFS(i) = New TextBox With {.Location = New Point(55, y), .Size = New Size(70, 20), .Name = "txtPFS" & i, .TabIndex = 10 + 2 * i}
            lblFValue(i) = New Label With {.Location = New Point(135, y + 1), .Size = New Size(65, 18), .Name = "lblFValue" & i, .BorderStyle = BorderStyle.FixedSingle, .BackColor = Color.White}
            txtFreqVal(i) = New TextBox With {.Location = New Point(210, y), .Size = New Size(75, 20), .Name = "txtFreqVal" & i, .TabIndex = 11 + 2 * i}
            GroupBox1.Controls.AddRange(New Control() {lblPoint, txtPFS(i), lblFValue(i), txtFreqVal(i)})
        Next
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
