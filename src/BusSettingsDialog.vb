''' <summary>
''' RS-485 bus configuration. The bus table is kept in My.Settings.RS485Bus, one
''' "device number,address,name,active" line a device (File > Create RS-485 DB writes the default).
''' </summary>
Public Class BusSettingsDialog

    Friend ActiveDeviceNumber As Integer

    ''' <summary>
    ''' Builds the bus table from My.Settings.RS485Bus: columns Device, Address, Name and Active
    ''' ("0" = not on the bus). Sets MainForm.TableExsist when the table has rows.
    ''' </summary>
    Public Shared Function GetBusTable() As DataTable
        Dim table As New DataTable("RS485Bus")
        table.Columns.Add("Device", GetType(Integer))
        table.Columns.Add("Address", GetType(Integer))
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Active", GetType(String))
        If My.Settings.RS485Bus IsNot Nothing Then
            For Each line As String In My.Settings.RS485Bus
                Dim fields() As String = line.Split(","c)
                If fields.Length = 4 Then table.Rows.Add(CInt(fields(0)), CInt(fields(1)), fields(2), fields(3))
            Next
        End If
        MainForm.TableExsist = table.Rows.Count > 0
        Return table
    End Function

    Private Sub BusSettingsDialog_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Return
        DataGridView1.DataSource = GetBusTable()
        DataGridView1.Columns("Device").ReadOnly = True
        DataGridView1.Columns("Active").HeaderText = "Active (1/0)"
    End Sub

    ' A device added gets the next device number and is on the bus; the user gives its address
    ' and name. Rows index allGiDevices and the per-device arrays, which hold devices 1 to 64.
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim table As DataTable = CType(DataGridView1.DataSource, DataTable)
        If table.Rows.Count >= UBound(ComPorts.allGiDevices) Then
            MsgBox("The bus holds at most " & UBound(ComPorts.allGiDevices) & " devices.", MsgBoxStyle.Exclamation, "RS-485 Devices")
            Return
        End If
        table.Rows.Add(table.Rows.Count + 1, DBNull.Value, "", "1")
        DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells("Address")
        DataGridView1.Focus()
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        If DataGridView1.CurrentRow IsNot Nothing Then CType(DataGridView1.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    ' Only the Address column (Integer) can refuse a value.
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        MsgBox("The address must be a number.", MsgBoxStyle.Exclamation, "RS-485 Address")
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        DataGridView1.EndEdit()
        Dim table As DataTable = CType(DataGridView1.DataSource, DataTable)
        Dim addresses As New List(Of Integer)
        For Each row As DataRow In table.Rows
            ' A line of the bus table is "device,address,name,active".
            If row("Name").ToString.Contains(",") Then
                MsgBox("The name of device " & row("Device").ToString & " must not hold a comma.", MsgBoxStyle.Exclamation, "RS-485 Name")
                Return
            ElseIf IsDBNull(row("Address")) OrElse CInt(row("Address")) < 0 Then
                MsgBox("Device " & row("Device").ToString & " needs an address of 0 or more.", MsgBoxStyle.Exclamation, "RS-485 Address")
                Return
            ElseIf addresses.Contains(CInt(row("Address"))) Then
                MsgBox("Address " & row("Address").ToString & " is given twice. Each device needs its own address.", MsgBoxStyle.Exclamation, "RS-485 Address")
                Return
            End If
            addresses.Add(CInt(row("Address")))
        Next
        SaveBusTable(table)
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Saves the table into My.Settings.RS485Bus in address order, numbered from 1 (the address list
    ''' is sorted by address and its position indexes allGiDevices), then shows it in the main
    ''' window as at start: PresentOnBus, addresses, "Total Devices: n/m" and the address list.
    ''' </summary>
    Friend Sub SaveBusTable(table As DataTable)
        ' A new collection: one changed in place is saved empty under Mono.
        Dim lines As New Specialized.StringCollection
        For Each row As DataRow In table.Select("Address >= 0", "Address ASC")
            lines.Add(lines.Count + 1 & "," & row("Address").ToString & "," & row("Name").ToString & "," & row("Active").ToString)
        Next
        My.Settings.RS485Bus = lines
        With MainForm
            .RS485BusTable = GetBusTable()
            ActiveDeviceNumber = 0
            For i = 0 To .RS485BusTable.Rows.Count - 1
                ComPorts.allGiDevices(i).PresentOnBus = .RS485BusTable.Rows(i)("Active").ToString <> "0"
                ComPorts.allGiDevices(i).RS485Address = .RS485BusTable.Rows(i)("Address").ToString
                If ComPorts.allGiDevices(i).PresentOnBus Then ActiveDeviceNumber += 1
            Next
            ' A device removed is off the bus (synchronising looks at all records).
            For i = .RS485BusTable.Rows.Count To UBound(ComPorts.allGiDevices)
                ComPorts.allGiDevices(i).PresentOnBus = False
            Next
            .ToolStripStatusLabel8.Text = "Total Devices: " & .RS485BusTable.Rows.Count & "/" & ActiveDeviceNumber
            .ToolStripComboBox1.Items.Clear()
            .DisplayDeviceAddresses()
            .ToolStripStatusLabel7.Text = "Current Device: " & .ToolStripComboBox1.SelectedIndex + 1
        End With
    End Sub

End Class
