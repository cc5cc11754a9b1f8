Public Class HW_RS485Find

    ' Flags shared with the "u" and "n" reply parsers (ComPorts.Replies.MR_N.vb, ComPorts.Replies.D_FC_U.vb).
    Friend SearchAddress_Active As Boolean = False
    Friend AddressFound As Boolean = False
    Friend NewAddressCheck_Request As Boolean = False
    Friend AddressChanged_Success As Boolean = False
    ' Address of the one meter on the bus: the current device's when the dialog is opened
    ' (MainForm.ToolsMenu.vb), then the one found or changed to.
    Friend AddressHold As String = ""
    ' Addresses a search still has to try.
    Private ToTry As New Queue(Of String)
    ' 0 = idle, 1 = searching, 2 = address change sent, 3 = new address check sent.
    Private Stage As Integer

    Private Sub HW_RS485Find_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Return
        lblReply.Text = ""
        lblNotify1.Visible = False
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        ' The current device's address first, then 01 to 99.
        ToTry = New Queue(Of String)({AddressHold})
        For a = 1 To 99
            ToTry.Enqueue(a.ToString("00"))
        Next
        AddressFound = False
        SearchAddress_Active = True
        lblReply.Text = "Searching..."
        Stage = 1
        tmrStep.Start()
    End Sub

    Private Sub btnChange_Click(sender As System.Object, e As System.EventArgs) Handles btnChange.Click
        AddressChanged_Success = False
        lblNotify1.Visible = False
        MainForm.strCurrentAddress = AddressHold
        ComPorts.SendComandToTxQueue("a," & txtNewAddress.Text)
        Stage = 2
        tmrStep.Start()
    End Sub

    ' One step at a time: the next command is queued once the last one is answered or timed out.
    Private Sub tmrStep_Tick(sender As System.Object, e As System.EventArgs) Handles tmrStep.Tick
        If ComPorts.TxQueueTailIndex > 0 OrElse Not MainForm.UserPort1.ReadyToTransmit Then Return
        Select Case Stage
            Case 1
                If AddressFound Or ToTry.Count = 0 Then
                    SearchAddress_Active = False
                    Stage = 0
                    If AddressFound Then AddressHold = MainForm.strCurrentAddress
                    lblReply.Text = If(AddressFound, "Address: " & AddressHold, "No device found")
                Else
                    MainForm.strCurrentAddress = ToTry.Dequeue()
                    ComPorts.SendComandToTxQueue("u")
                End If
            Case 2
                ' The meter now answers at the new address: the "u" reply reports success.
                MainForm.strCurrentAddress = txtNewAddress.Text
                NewAddressCheck_Request = True
                ComPorts.SendComandToTxQueue("u")
                Stage = 3
            Case 3
                Stage = 0
                If AddressChanged_Success Then
                    ' The bus table entry of that device follows.
                    Dim table As DataTable = BusSettingsDialog.GetBusTable()
                    For Each row As DataRow In table.Rows
                        If Val(row("Address")) = Val(AddressHold) Then row("Address") = Val(txtNewAddress.Text)
                    Next
                    AddressHold = txtNewAddress.Text
                    BusSettingsDialog.SaveBusTable(table)
                Else
                    NewAddressCheck_Request = False
                    lblNotify1.ForeColor = Color.Red
                    lblNotify1.Text = "No reply at address " & txtNewAddress.Text
                    lblNotify1.Visible = True
                End If
        End Select
        If Stage = 0 Then tmrStep.Stop()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ' Stops any search or check and gives the main window back its current device.
    Private Sub HW_RS485Find_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        tmrStep.Stop()
        Stage = 0
        SearchAddress_Active = False
        NewAddressCheck_Request = False
        MainForm.strCurrentAddress = CStr(MainForm.ToolStripComboBox1.SelectedItem)
    End Sub

End Class
