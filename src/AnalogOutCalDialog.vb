Public Class AnalogOutCalDialog

    Friend FormAILoaded As Boolean = False
    ' Output the "read,0" reading belongs to: 1 = flow (TabPage2), 2 = temperature (TabPage1).
    Friend ProgCurrentInd As Integer
    ' Output types from the "mi" reply: "V" = 0-5 Vdc, "C" = 4-20 mA (flow / temperature).
    Friend AnalogInterfaceOut As String = ""
    Friend TAnalogInterfaceOut As String = ""
    ' DAC counts of the calibration points: 0/1 flow offset/span, 2/3 temperature offset/span
    ' (-1 until a point is chosen); CalPoint is the point Up/Down trim.
    Private CalCnt() As Integer = {-1, -1, -1, -1}
    Private CalPoint As Integer = -1

    Private Sub AnalogOutCalDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormAILoaded = True
        ProgCurrentInd = 1
    End Sub

    ' Reads the output under test (the reply fills the reading label of ProgCurrentInd).
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If TxQueueTailIndex < 18 Then SendComandToTxQueue("read,0")
    End Sub

    ' The "mi" reply relabels the page now selected for its output type.
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ProgCurrentInd = TabControl1.SelectedIndex + 1
        CalPoint = -1
        SendComandToTxQueue("mi")
    End Sub

    ' Test: drives the output at the test value in %F.S. (write,2 flow, write,3 temperature).
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click, Button6.Click
        ProgCurrentInd = If(sender Is Button2, 1, 2)
        CalPoint = -1
        SendComandToTxQueue("write," & ProgCurrentInd + 1 & "," & If(sender Is Button2, numFlowTest.Value, numTempTest.Value))
    End Sub

    ' Offset/Span put the DAC (write,0 flow, write,1 temperature) at the counts of that point,
    ' nominal at first: 0 V or 4 mA and full output; Up/Down trim them by one count.
    Private Sub CalPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlowOffset.Click, btnFlowSpan.Click, btnTempOffset.Click, btnTempSpan.Click
        CalPoint = Array.IndexOf(New Object() {btnFlowOffset, btnFlowSpan, btnTempOffset, btnTempSpan}, sender)
        SendCounts(0)
    End Sub

    Private Sub Trim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlowUp.Click, btnFlowDown.Click, btnTempUp.Click, btnTempDown.Click
        If CalPoint >= 0 Then SendCounts(If(sender Is btnFlowUp Or sender Is btnTempUp, 1, -1))
    End Sub

    Private Sub SendCounts(ByVal delta As Integer)
        ProgCurrentInd = CalPoint \ 2 + 1
        CalCnt(CalPoint) = Counts(CalPoint) + delta
        SendComandToTxQueue("write," & CalPoint \ 2 & "," & CalCnt(CalPoint))
    End Sub

    Private Function Counts(ByVal p As Integer) As Integer
        If CalCnt(p) < 0 Then CalCnt(p) = If(p Mod 2 = 1, 4094, If(If(p < 2, AnalogInterfaceOut, TAnalogInterfaceOut) = "C", 819, 0))
        Return CalCnt(p)
    End Function

    ' Save Calibration: the offset and span counts of the page shown go to the meter's
    ' calibration memory (flow 10/11, temperature 12/13) through the write window.
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim p As Integer = TabControl1.SelectedIndex * 2
        SendComandToTxQueue("mw,1000,1")
        SendComandToTxQueue("mw," & 10 + p & "," & Counts(p))
        SendComandToTxQueue("mw," & 11 + p & "," & Counts(p + 1))
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ' Leaving the dialog ends the calibration: page "D" and the write window are closed.
    Private Sub AnalogOutCalDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer3.Stop()
        FormAILoaded = False
        MainForm.AnalogCalActive = False
        SendComandToTxQueue("write,4,N")
        SendComandToTxQueue("mw,1000,0")
    End Sub

End Class
