Public Class EL_FromFile

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then ShowFile(OpenFileDialog1.FileName)
    End Sub

    ' An alarm log (File > Open Alarm Log File): lines of the all-devices run start with
    ' "Device: n", those of a single-device run with the time.
    Friend Sub ShowFile(ByVal path As String)
        lblFileName.Text = path
        Dim rows = IO.File.ReadAllLines(path).Select(Function(l) DL_FromFile.Cells(l)).Where(Function(c) c.Length > 0) _
            .Select(Function(c) If(c(0).StartsWith("Device"), c, {""}.Concat(c).ToArray())).ToList()
        DL_FromFile.FillGrid(DataGridView1, New List(Of String) From {"Device", "Date and Time", "Alarm", "Value"}, rows)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
