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

End Class
