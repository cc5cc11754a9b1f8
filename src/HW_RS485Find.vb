Public Class HW_RS485Find

    ' Flags shared with the "u" and "n" reply parsers (ComPorts.3.vb, ComPorts.4.vb).
    Friend SearchAddress_Active As Boolean = False
    Friend AddressFound As Boolean = False
    Friend NewAddressCheck_Request As Boolean = False
    Friend AddressChanged_Success As Boolean = False
    ' Address of the current device when the dialog is opened (MainForm.9.vb).
    Friend AddressHold As String = ""

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
