Public Class LTCalibration

    ' Set while the table is read from EE addresses 83..62 (ComPorts.Replies.MR_N.vb); EELoaded lets
    ' "read,1" replies show the sensor frequency (ComPorts.Replies.PS_READ_F_CO_G.vb).
    Friend EELoadActive As Boolean = False
    Friend EELoaded As Boolean = False

    ' The 11 linearizer points: index 0 is EE address 82 (PFS) / 83 (frequency), index 10 is 62 / 63.
    Friend FValue(10) As String, PFS(10) As String
    Friend txtFreqVal(10) As TextBox, txtPFS(10) As TextBox, lblFValue(10) As Label
    ' Next table address Timer1 reads or writes (83 down to 62).
    Private NextAddr As Integer, Writing As Boolean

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

    ' Loads the table: Timer1 reads addresses 83..62 (the "mr" replies fill the rows).
    Private Sub LTCalibration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Writing = False
        StartTable()
        EELoadActive = True
    End Sub

    ' Write Table: Timer1 writes the rows back to 83..62 (Flow [%F.S.] as a 0..1 fraction).
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Writing = True
        StartTable()
    End Sub

    Private Sub StartTable()
        NextAddr = 83
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Timer1.Start()
    End Sub

    ' The queue holds 20 commands, so the 22 table commands go out as it drains; once the table
    ' is in, the live flow ("f") and sensor frequency ("read,1") are polled.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Do While NextAddr >= 62 And TxQueueTailIndex < 16
            Dim i As Integer = (83 - NextAddr) \ 2
            If Not Writing Then
                SendComandToTxQueue("mr," & NextAddr)
            Else
                SendComandToTxQueue("mw," & NextAddr & "," & If(NextAddr Mod 2 = 1, txtFreqVal(i).Text, Format(Val(txtPFS(i).Text) / 100, "0.000")))
                ProgressBar1.PerformStep()
            End If
            NextAddr -= 1
        Loop
        If NextAddr < 62 And Not EELoadActive And TxQueueTailIndex = 0 Then
            EELoaded = True
            ProgressBar1.Visible = False
            SendComandToTxQueue("f")
            SendComandToTxQueue("read,1")
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub LTCalibration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        EELoaded = False
        EELoadActive = False
    End Sub

End Class
