Public Class CF_Export

    ' While set, "mr" replies for EE addresses 0..101 are stored here (ComPorts.Replies.MR_N.vb); the reply
    ' for address 101 starts Timer2.
    Friend EE_Export_Active As Boolean = False
    Friend myIndex(101) As String, myValue(101) As String
    Private nextAddress As Integer

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Array.Clear(myIndex, 0, myIndex.Length)
        Array.Clear(myValue, 0, myValue.Length)
        nextAddress = 0
        ProgressBar1.Value = 0
        lblStatus.Text = "Reading the meter memory..."
        btnStart.Enabled = False
        EE_Export_Active = True
        Timer1.Start()
    End Sub

    ' Feeds the reads a few at a time: the Tx queue holds only 20 commands.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Do While nextAddress <= 101 AndAlso TxQueueTailIndex < 10
            SendComandToTxQueue("mr," & nextAddress)
            nextAddress += 1
        Loop
        ProgressBar1.Value = nextAddress
        If nextAddress > 101 Then Timer1.Stop()
    End Sub

    ' Started by the reply for address 101. The file name is asked for only when none is preset.
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        EE_Export_Active = False
        btnStart.Enabled = True
        lblStatus.Text = ""
        If SaveFileDialog1.FileName = "" AndAlso SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim path = SaveFileDialog1.FileName
        SaveFileDialog1.FileName = ""
        Using sw As New IO.StreamWriter(path)
            For i = 0 To 101
                If myIndex(i) IsNot Nothing Then sw.WriteLine(myIndex(i) & "," & myValue(i))
            Next
        End Using
        lblStatus.Text = "Saved to " & path
        MsgBox("The meter configuration has been exported to the file:" & ControlChars.NewLine & path, MsgBoxStyle.Information, "Export Configuration File")
    End Sub

    Private Sub CF_Export_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Stop()
        EE_Export_Active = False
        btnStart.Enabled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
