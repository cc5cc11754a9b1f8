Public Class TemperatureSensorCal

    ' Span and offset steps: TempSensorCal picks the label the "read,2" reply (ADC counts) fills.
    Private Sub btnSpan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpan.Click, btnOffset.Click
        TempSensorCal = If(sender Is btnSpan, 1, 2)
        SendComandToTxQueue("read,2")
    End Sub

    ' The two ADC readings go to the meter's calibration memory (16 span, 17 offset) through
    ' the write window.
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SendComandToTxQueue("mw,1000,1")
        SendComandToTxQueue("mw,16," & lblADCSpan.Text)
        SendComandToTxQueue("mw,17," & lblADCOffset.Text)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub TemperatureSensorCal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TempSensorCal = 0
    End Sub

End Class
