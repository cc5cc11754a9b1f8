Public Class DL_FromFile

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then ShowFile(OpenFileDialog1.FileName)
    End Sub

    ' A PI log (File > Open PI Log File): the "Device ID" line goes next to the file name, the
    ' titles and units lines make the column heads and every other line a row.
    Friend Sub ShowFile(ByVal path As String)
        Dim heads As New List(Of String), rows As New List(Of String())
        lblFileName.Text = path
        For Each l In IO.File.ReadAllLines(path)
            Dim c = Cells(l)
            If l.StartsWith("Device ID") Then
                lblFileName.Text = path & "    " & String.Join(";  ", c.Skip(1))
            ElseIf l.StartsWith("Date and Time") Then
                heads.AddRange(c)
            ElseIf l.StartsWith(" ") Then
                ' Units stand under the first titles after the date.
                For k = 0 To c.Length - 1
                    heads(k + 1) &= " [" & c(k) & "]"
                Next
            ElseIf c.Length > 0 AndAlso Not l.StartsWith("-") Then
                rows.Add(c)
            End If
        Next
        FillGrid(DataGridView1, heads, rows)
    End Sub

    ' The logs pad their columns with tabs: the cells are the non-empty pieces between them.
    Friend Shared Function Cells(ByVal line As String) As String()
        Return line.Split(ControlChars.Tab).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToArray()
    End Function

    Friend Shared Sub FillGrid(ByVal grid As DataGridView, ByVal heads As List(Of String), ByVal rows As List(Of String()))
        grid.Rows.Clear()
        grid.Columns.Clear()
        For k = 0 To Math.Max(heads.Count, rows.Select(Function(r) r.Length).DefaultIfEmpty(0).Max()) - 1
            grid.Columns.Add("Column" & k, If(k < heads.Count, heads(k), ""))
        Next
        For Each r In rows
            grid.Rows.Add(r)
        Next
        grid.AutoResizeColumns()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
