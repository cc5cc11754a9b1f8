Public Class AnalogOutCalDialog

    Friend FormAILoaded As Boolean = False
    Friend ProgCurrentInd As Integer
    ' Output types from the "mi" reply: "V" = 0-5 Vdc, "C" = 4-20 mA (flow / temperature).
    Friend AnalogInterfaceOut As String = ""
    Friend TAnalogInterfaceOut As String = ""

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
