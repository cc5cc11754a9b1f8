''' <summary>
''' Imports a meter configuration file of "index,value" lines. OpenFile checks the file and lists
''' its lines in the grid. btnWrite_Click turns the grid rows into "mw" commands held in the pending
''' queue. Timer1 moves them into the shared Tx queue a few at a time. The button and the timer
''' share pending and written; closing the form stops the timer and drops any commands not yet sent.
''' </summary>
Public Class CF_Import

    Private pending As New Queue(Of String)
    Private written As Integer

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then OpenFile(OpenFileDialog1.FileName)
    End Sub

    ' Shows a file of "index,value" lines (EE addresses 0..101, as Export writes them); any other
    ' file is refused.
    Friend Sub OpenFile(ByVal path As String)
        Dim lines = IO.File.ReadAllLines(path)
        Dim n As Integer
        ' Each line needs at least one character before its first comma, and that text must parse
        ' as an integer from 0 to 101; an empty file is refused. For example, "25,3.5" passes,
        ' while ",5" and "102,1" fail.
        Dim ok = lines.Length > 0 AndAlso lines.All(Function(l) l.IndexOf(","c) > 0 AndAlso Integer.TryParse(l.Substring(0, l.IndexOf(","c)), n) AndAlso n >= 0 AndAlso n <= 101)
        DataGridView1.Rows.Clear()
        btnWrite.Enabled = ok
        ProgressBar1.Value = 0
        lblStatus.Text = ""
        If Not ok Then
            lblFileName.Text = ""
            MsgBox("This is not a configuration file (one ""index,value"" line per EE address 0-101):" & ControlChars.NewLine & path, MsgBoxStyle.Exclamation, "Import Configuration File")
            Exit Sub
        End If
        lblFileName.Text = path
        For Each l In lines
            DataGridView1.Rows.Add(l.Substring(0, l.IndexOf(","c)), l.Substring(l.IndexOf(","c) + 1))
        Next
    End Sub

    ' Addresses below 20 are write protected outside the production build, as in EE Access.
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        For Each r As DataGridViewRow In DataGridView1.Rows
            If CInt(r.Cells(0).Value) > 19 Or MainForm.ProductionVersion Then pending.Enqueue("mw," & CStr(r.Cells(0).Value) & "," & CStr(r.Cells(1).Value))
        Next
        written = pending.Count
        ProgressBar1.Maximum = written
        btnWrite.Enabled = False
        lblStatus.Text = "Writing to the meter..."
        Timer1.Start()
    End Sub

    ' Feeds the writes a few at a time (the Tx queue holds only 20) and reports when all are sent.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Do While pending.Count > 0 AndAlso TxQueueTailIndex < 10
            SendComandToTxQueue(pending.Dequeue())
        Loop
        ' The bar counts commands handed to the Tx queue: with 82 queued and 10 sent, it shows 10.
        ProgressBar1.Value = written - pending.Count
        ' The run ends only when both queues are empty, so the message comes after the last
        ' command has left the Tx queue.
        If pending.Count = 0 AndAlso TxQueueTailIndex = 0 Then
            Timer1.Stop()
            btnWrite.Enabled = True
            lblStatus.Text = written & " values written."
            MsgBox(written & " configuration values have been written to the meter.", MsgBoxStyle.Information, "Import Configuration File")
        End If
    End Sub

    Private Sub CF_Import_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Stop()
        ' Commands still waiting here are dropped and never sent.
        pending.Clear()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
