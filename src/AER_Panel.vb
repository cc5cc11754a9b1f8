''' <summary>
''' Shows a 16-row diagnostic events register as a table and exchanges command strings with the
''' device through ComPorts.SendComandToTxQueue. On load it builds, once, sixteen rows, each with a
''' row number, a fixed event description, a reading label set to "O" and a mask checkbox, then
''' requests "de" and "dm". The refresh and reset-values buttons resend that same pair; only the
''' reset path also shows the main form's progress bar. Row i of the mask checkboxes maps to bit i:
''' one button packs the checked boxes into a four-digit hex mask sent as "dm,0x....", and another
''' clears them all and sends "dm,0x0000". Clearing the register itself sends "de,r", but only after
''' a Yes/No confirmation, and a shared field with GetInstance lets callers reuse one panel object.
''' </summary>
Public Class AER_Panel

    ''' <summary>
    ''' Becomes True only at the end of the Load handler, after the rows exist and the first
    ''' "de"/"dm" requests are queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Declared with an upper bound of 16, so each array holds indices 0 to 16, but only 0 to 15
    ''' are filled, one per table row. This array holds the row-number labels in column 0.
    ''' </summary>
    Dim labels(16) As Label
    Dim lblDescr(16) As Label
    ''' <summary>
    ''' Readings column (column 2), each starting as "O". Friend access lets other code in the
    ''' assembly change a row's text by its index.
    ''' </summary>
    Friend Ulabels(16) As Label
    ''' <summary>
    ''' Mask checkboxes in column 3. Button1 reads checkbox i as bit i of the mask, and Button2
    ''' clears them all.
    ''' </summary>
    Friend chkMask(16) As CheckBox
    ''' <summary>
    ''' Guards InitializeUserControls so the 64 table controls are created only once per panel, even
    ''' if Load runs again.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False
    ''' <summary>
    ''' Backing field for GetInstance. It is public and writable, so other code can also replace or
    ''' clear the shared panel.
    ''' </summary>
    Public Shared panelInstance As AER_Panel

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object on later calls. The
    ''' constructor stays public, so a panel made with New is not stored here.
    ''' </summary>
    Public Shared Function GetInstance() As AER_Panel
        If panelInstance Is Nothing Then
            panelInstance = New AER_Panel
        End If

        Return panelInstance
    End Function

    Private Sub AER_Panel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Layout is suspended while the 64 controls are added, so the table is laid out once at
        ' ResumeLayout rather than after every Add.
        Me.SuspendLayout()

        Me.GroupBox2.Text = "Diagnostic Events Register"
        InitializeUserControls()
        Me.ResumeLayout()
        ' Update repaints the built table before the command strings are queued.
        Me.Update()
        UpdateParameters()
        ' Set last, so it stays False if building the controls or queuing the commands throws.
        SetUpCompleted = True
    End Sub
    ''' <summary>
    ''' Initialize the controls on the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeUserControls()
        ' The method-name label is emptied and hidden on every load, outside the one-time guard
        ' below.
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        '
        If FormCompLoaded = False Then
            ' Everything inside this block runs only while FormCompLoaded is False. Running it
            ' again would add a second set of labels and checkboxes to TableLayoutPanel1.
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            ' Controls.Add takes (control, column, row). Column 0 shows the row numbers 1 to 16
            ' for array indices 0 to 15, so labels(n) sits in row n.
            labels(0) = New System.Windows.Forms.Label
            labels(0).Size = New System.Drawing.Size(30, 20)
            labels(0).TextAlign = ContentAlignment.MiddleLeft
            labels(0).Text = "1"
            TableLayoutPanel1.Controls.Add(labels(0), 0, 0)
            labels(1) = New System.Windows.Forms.Label
            labels(1).Size = New System.Drawing.Size(30, 20)
            labels(1).TextAlign = ContentAlignment.MiddleLeft
            labels(1).Text = "2"
            TableLayoutPanel1.Controls.Add(labels(1), 0, 1)
            labels(2) = New System.Windows.Forms.Label
            labels(2).Size = New System.Drawing.Size(30, 20)
            labels(2).TextAlign = ContentAlignment.MiddleLeft
            labels(2).Text = "3"
            TableLayoutPanel1.Controls.Add(labels(2), 0, 2)
            labels(3) = New System.Windows.Forms.Label
            labels(3).Size = New System.Drawing.Size(30, 20)
            labels(3).TextAlign = ContentAlignment.MiddleLeft
            labels(3).Text = "4"
            TableLayoutPanel1.Controls.Add(labels(3), 0, 3)
            labels(4) = New System.Windows.Forms.Label
            labels(4).TextAlign = ContentAlignment.MiddleLeft
            labels(4).Text = "5"
            TableLayoutPanel1.Controls.Add(labels(4), 0, 4)

            labels(5) = New System.Windows.Forms.Label
            labels(5).TextAlign = ContentAlignment.MiddleLeft
            labels(5).Text = "6"
            TableLayoutPanel1.Controls.Add(labels(5), 0, 5)

            labels(6) = New System.Windows.Forms.Label
            labels(6).TextAlign = ContentAlignment.MiddleLeft
            labels(6).Text = "7"
            TableLayoutPanel1.Controls.Add(labels(6), 0, 6)

            labels(7) = New System.Windows.Forms.Label
            labels(7).TextAlign = ContentAlignment.MiddleLeft
            labels(7).Text = "8"
            TableLayoutPanel1.Controls.Add(labels(7), 0, 7)

            labels(8) = New System.Windows.Forms.Label
            labels(8).TextAlign = ContentAlignment.MiddleLeft
            labels(8).Text = "9"
            TableLayoutPanel1.Controls.Add(labels(8), 0, 8)


            labels(9) = New System.Windows.Forms.Label
            labels(9).Size = New System.Drawing.Size(30, 20)
            labels(9).TextAlign = ContentAlignment.MiddleLeft
            labels(9).Text = "10"
            TableLayoutPanel1.Controls.Add(labels(9), 0, 9)

            labels(10) = New System.Windows.Forms.Label
            labels(10).Size = New System.Drawing.Size(30, 20)
            labels(10).TextAlign = ContentAlignment.MiddleLeft
            labels(10).Text = "11"
            TableLayoutPanel1.Controls.Add(labels(10), 0, 10)

            labels(11) = New System.Windows.Forms.Label

            labels(11).TextAlign = ContentAlignment.MiddleLeft
            labels(11).Text = "12"
            TableLayoutPanel1.Controls.Add(labels(11), 0, 11)

            labels(12) = New System.Windows.Forms.Label

            labels(12).TextAlign = ContentAlignment.MiddleLeft
            labels(12).Text = "13"
            TableLayoutPanel1.Controls.Add(labels(12), 0, 12)

            labels(13) = New System.Windows.Forms.Label

            labels(13).TextAlign = ContentAlignment.MiddleLeft
            labels(13).Text = "14"
            TableLayoutPanel1.Controls.Add(labels(13), 0, 13)

            labels(14) = New System.Windows.Forms.Label

            labels(14).TextAlign = ContentAlignment.MiddleLeft
            labels(14).Text = "15"
            TableLayoutPanel1.Controls.Add(labels(14), 0, 14)


            labels(15) = New System.Windows.Forms.Label

            labels(15).TextAlign = ContentAlignment.MiddleLeft
            labels(15).Text = "16"
            TableLayoutPanel1.Controls.Add(labels(15), 0, 15)
            'create the description
            lblDescr(0) = New System.Windows.Forms.Label

            lblDescr(0).TextAlign = ContentAlignment.MiddleLeft
            ' Column 1 holds the fixed event descriptions. The text at index n shares row n with
            ' Ulabels(n) and chkMask(n), and chkMask(n) is packed as bit n of the mask.
            lblDescr(0).Text = "CPU Temp. High"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)

            lblDescr(1) = New System.Windows.Forms.Label

            lblDescr(1).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(1).Text = "Flow > 125% F.S."
            TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)

            lblDescr(2) = New System.Windows.Forms.Label

            lblDescr(2).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(2).Text = "High Flow Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)

            lblDescr(3) = New System.Windows.Forms.Label
            lblDescr(3).Size = New System.Drawing.Size(130, 20)
            lblDescr(3).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(3).Text = "Low Flow Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)

            lblDescr(4) = New System.Windows.Forms.Label
            lblDescr(4).Size = New System.Drawing.Size(130, 20)
            lblDescr(4).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(4).Text = "High Temperature Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)

            lblDescr(5) = New System.Windows.Forms.Label
            lblDescr(5).Size = New System.Drawing.Size(140, 20)
            lblDescr(5).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(5).Text = "Low Temperature Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)

            lblDescr(6) = New System.Windows.Forms.Label
            lblDescr(6).Size = New System.Drawing.Size(140, 20)
            lblDescr(6).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(6).Text = "Temperature Above Limit"
            TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)

            lblDescr(7) = New System.Windows.Forms.Label
            lblDescr(7).Size = New System.Drawing.Size(140, 20)
            lblDescr(7).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(7).Text = "Temperature Below Limit"
            TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)

            lblDescr(8) = New System.Windows.Forms.Label
            lblDescr(8).Size = New System.Drawing.Size(130, 20)
            lblDescr(8).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(8).Text = "Main Totalizer ≥ Limit"
            TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)

            lblDescr(9) = New System.Windows.Forms.Label
            lblDescr(9).Size = New System.Drawing.Size(130, 20)
            lblDescr(9).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(9).Text = "Pilot Totalizer ≥ Limit"
            TableLayoutPanel1.Controls.Add(lblDescr(9), 1, 9)

            lblDescr(10) = New System.Windows.Forms.Label
            lblDescr(10).Size = New System.Drawing.Size(130, 20)
            lblDescr(10).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(10).Text = "EEPROM Failure"
            TableLayoutPanel1.Controls.Add(lblDescr(10), 1, 10)

            lblDescr(11) = New System.Windows.Forms.Label
            lblDescr(11).Size = New System.Drawing.Size(130, 20)
            lblDescr(11).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(11).Text = "DC/DC Voltage too High"
            TableLayoutPanel1.Controls.Add(lblDescr(11), 1, 11)

            lblDescr(12) = New System.Windows.Forms.Label
            lblDescr(12).Size = New System.Drawing.Size(130, 20)
            lblDescr(12).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(12).Text = "DC/DC Voltage too Low"
            TableLayoutPanel1.Controls.Add(lblDescr(12), 1, 12)

            lblDescr(13) = New System.Windows.Forms.Label
            lblDescr(13).Size = New System.Drawing.Size(130, 20)
            lblDescr(13).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(13).Text = "Communication Error"
            TableLayoutPanel1.Controls.Add(lblDescr(13), 1, 13)

            lblDescr(14) = New System.Windows.Forms.Label
            lblDescr(14).Size = New System.Drawing.Size(130, 20)
            lblDescr(14).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(14).Text = "Reserved"
            TableLayoutPanel1.Controls.Add(lblDescr(14), 1, 14)

            lblDescr(15) = New System.Windows.Forms.Label
            lblDescr(15).Size = New System.Drawing.Size(130, 20)
            lblDescr(15).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(15).Text = "Fatal ERROR"
            TableLayoutPanel1.Controls.Add(lblDescr(15), 1, 15)


            'create the readings
            Ulabels(0) = New System.Windows.Forms.Label
            ' Column 2 readings start as "O" until other code writes them through the Friend
            ' Ulabels array.
            Ulabels(0).Size = New System.Drawing.Size(30, 20)
            Ulabels(0).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(0).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(0), 2, 0)

            Ulabels(1) = New System.Windows.Forms.Label
            Ulabels(1).Size = New System.Drawing.Size(30, 20)
            Ulabels(1).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(1).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(1), 2, 1)


            Ulabels(2) = New System.Windows.Forms.Label
            Ulabels(2).Size = New System.Drawing.Size(30, 20)
            Ulabels(2).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(2).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(2), 2, 2)


            Ulabels(3) = New System.Windows.Forms.Label
            Ulabels(3).Size = New System.Drawing.Size(30, 20)
            Ulabels(3).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(3).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(3), 2, 3)


            Ulabels(4) = New System.Windows.Forms.Label
            Ulabels(4).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(4).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(4), 2, 4)

            Ulabels(5) = New System.Windows.Forms.Label
            Ulabels(5).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(5).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(5), 2, 5)

            Ulabels(6) = New System.Windows.Forms.Label
            Ulabels(6).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(6).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(6), 2, 6)

            Ulabels(7) = New System.Windows.Forms.Label
            Ulabels(7).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(7).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(7), 2, 7)

            Ulabels(8) = New System.Windows.Forms.Label
            Ulabels(8).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(8).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(8), 2, 8)


            Ulabels(9) = New System.Windows.Forms.Label
            Ulabels(9).Size = New System.Drawing.Size(30, 20)
            Ulabels(9).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(9).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(9), 2, 9)

            Ulabels(10) = New System.Windows.Forms.Label
            Ulabels(10).Size = New System.Drawing.Size(30, 20)
            Ulabels(10).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(10).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(10), 2, 10)

            Ulabels(11) = New System.Windows.Forms.Label

            Ulabels(11).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(11).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(11), 2, 11)
            Ulabels(12) = New System.Windows.Forms.Label

            Ulabels(12).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(12).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(12), 2, 12)
            Ulabels(13) = New System.Windows.Forms.Label

            Ulabels(13).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(13).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(13), 2, 13)
            Ulabels(14) = New System.Windows.Forms.Label

            Ulabels(14).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(14).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(14), 2, 14)

            Ulabels(15) = New System.Windows.Forms.Label

            Ulabels(15).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(15).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(15), 2, 15)
            ' One unchecked box per row in column 3. The Byte loop variable is widened to the
            ' Integer row argument of Controls.Add.
            For i As Byte = 0 To 15 Step 1
                chkMask(i) = New System.Windows.Forms.CheckBox
                chkMask(i).Checked = False
                TableLayoutPanel1.Controls.Add(chkMask(i), 3, i)
            Next
            ' Marks the table as built so later calls skip the whole block.
            FormCompLoaded = True
        End If


    End Sub
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Re-requests the register and mask from the device instead of restoring any value held
        ' locally.
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

    End Sub
    'Update all of the data on the form
    Private Sub UpdateParameters()
        ' Prepares the main form's progress bar with a range of 1 to 2 and the value at its
        ' minimum. This method does not advance the bar.
        My.Forms.MainForm.ProgressBar1.Visible = True
        My.Forms.MainForm.ProgressBar1.Minimum = 1
        My.Forms.MainForm.ProgressBar1.Maximum = 2
        My.Forms.MainForm.ProgressBar1.Value = 1
        My.Forms.MainForm.ProgressBar1.Step = 1
        ' Queues the register request ("de") before the mask request ("dm").
        ComPorts.SendComandToTxQueue("de")

        ComPorts.SendComandToTxQueue("dm")

    End Sub
    Private Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        ' Sends the same two requests as UpdateParameters but leaves the progress bar untouched.
        ComPorts.SendComandToTxQueue("de")

        ComPorts.SendComandToTxQueue("dm")

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The boxes are cleared before the zero mask is sent, so the panel already shows the state
        ' that "dm,0x0000" asks for.
        For i As Integer = 0 To 15 Step 1
            chkMask(i).Checked = False
        Next
        ComPorts.SendComandToTxQueue("dm,0x0000")

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim MaskString As String
        Dim HexString As String
        Dim BitMask As Integer = 0
        For i = 0 To 15 Step 1
            ' Sets bit i for each checked box and leaves the others unchanged. For example,
            ' checking rows 0 and 3 gives 1 Or 8 = 9, and checking only row 15 gives 1 << 15 =
            ' 32768.
            BitMask = If(chkMask(i).Checked, 1 << i, 0) Or BitMask
        Next
        ' Hex returns uppercase digits without leading zeros, so the branches below left-pad the
        ' result to four digits. For example, 9 becomes "9" and then "0x0009", 0 becomes "0" and
        ' then "0x0000", and 32768 becomes "8000" and stays "0x8000".
        HexString = Hex(BitMask)
        If Len(HexString) = 0 Then
            MaskString = "0x0000"
        ElseIf Len(HexString) = 1 Then
            MaskString = "0x000" + HexString

        ElseIf Len(HexString) = 2 Then
            MaskString = "0x00" + HexString

        ElseIf Len(HexString) = 3 Then
            MaskString = "0x0" + HexString

        Else
            ' Sixteen bits give at most FFFF, so this branch always receives exactly four digits.
            MaskString = "0x" + HexString

        End If

        ' The device receives the command name, a comma and the padded mask, for example
        ' "dm,0x0009".
        ComPorts.SendComandToTxQueue("dm," + MaskString)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim Buttons As MessageBoxButtons
        Dim Title As String
        Dim Message As String = "Are you sure that you would like to Reset Diagnostic Events Register?"
        Title = "Diagnostic Events Register Reset Requst"
        Buttons = MessageBoxButtons.YesNo
        ' The register-clear command is sent only when the user answers Yes; answering No sends
        ' nothing.
        Dim Response As DialogResult = MessageBox.Show(Message, Title, Buttons)
        If Response = DialogResult.Yes Then
            ' "de,r" clears the diagnostic register itself, whereas Button2 changes only the mask.
            ComPorts.SendComandToTxQueue("de,r")
        End If
    End Sub
End Class
