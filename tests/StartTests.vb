''' <summary>
''' Checks that the main window comes up loaded and titled, showing port settings and a zero error
''' count.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ProgramStartsToMainWindowWithPortStatus()
        Dim f = Program.Main()
        Assert.True(Run(Function() f.FormLoaded))
        Assert.Equal("ELMENIA Communication Utility", Run(Function() f.Text))
        Dim status = Run(Function() f.ToolStripStatusLabel4.Text)
        ' Runs of three spaces are collapsed before matching.
        Assert.Matches("^RS-(232|485) /dev/\S+ \d+ N 8 1 Handshake: \w+ (OPEN|CLOSED)$", status.Replace("   ", " "))
        Assert.Equal("EC:0", Run(Function() f.ToolStripStatusLabel5.Text))
    End Sub

End Class
