Public Class CF_Export

    ' While set, "mr" replies for EE addresses 0..101 are stored here (ComPorts.3.vb); the reply
    ' for address 101 starts Timer2.
    Friend EE_Export_Active As Boolean = False
    Friend myIndex(101) As String, myValue(101) As String

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
