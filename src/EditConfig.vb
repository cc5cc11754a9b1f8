''' <summary>
''' A form for editing a meter's stored configuration: twelve rows, each tying a parameter number to
''' a description, an editable value and a unit. On every load it queues one read ("mr") command per
''' parameter number, and Save queues one write ("mw") command per row, one row per tick of Timer1.
''' Both paths use the same order of numbers (1, 2, 7, 8, 56, 59, 95 to 100), so row index,
''' parameter number and textbox must stay aligned. MainForm.ProductionVersion decides whether rows
''' 0 to 3 can be edited and written. The date buttons and key filters only change the textbox
''' contents before a save.
''' </summary>
Public Class EditConfig
    ''' <summary>
    ''' Guards the one-time building of the grid in the Load handler, so a later load of the same
    ''' instance does not add a second set of controls to TableLayoutPanel1.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False
    ''' <summary>
    ''' Column 0 of the grid holds the parameter number shown for each row. The four arrays share
    ''' indexes: entry i of labels, lblDescr, txtBoxes and Ulabels all sit in grid row i. Only
    ''' indexes 0 to 11 are filled, so any loop over these arrays must stop at 11 or handle Nothing.
    ''' </summary>
    Private labels(19) As Label
    Private lblDescr(19) As Label
    ''' <summary>
    ''' Friend so that other code can put read-back values into the boxes. Timer1_Tick sends the
    ''' Text of txtBoxes(i) unchanged as the value for row i.
    ''' </summary>
    Friend txtBoxes(19) As TextBox
    Private Ulabels(19) As Label
    ''' <summary>
    ''' Set True on every load and False when the form closes through Cancel or after a finished
    ''' save, so other code can tell whether this form is waiting for read-back values.
    ''' </summary>
    Friend ReadyToReadEE As Boolean = False
    ''' <summary>
    ''' Index of the next row Timer1_Tick writes. It runs 0 to 12, and 12 means the save is
    ''' finished. Button2 resets it to 0.
    ''' </summary>
    Friend StateCounter As Integer = 0

    Private Sub EditConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form's own progress bar only tracks a save. During the read that this load starts,
        ' MainForm's progress bar is used instead.
        ProgressBar1.Visible = False

        If Not FormCompLoaded Then
            ' Everything inside this block runs only on the first load of this instance. Each row
            ' gets the same four cells: column 0 number, column 1 description, column 2 textbox,
            ' column 3 unit.
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

            labels(0) = New Label
            labels(0).Size = New System.Drawing.Size(30, 20)
            labels(0).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(0).Text = "1"
            TableLayoutPanel1.Controls.Add(labels(0), 0, 0)
            labels(1) = New Label
            labels(1).Size = New System.Drawing.Size(30, 20)
            labels(1).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(1).Text = "2"
            TableLayoutPanel1.Controls.Add(labels(1), 0, 1)
            labels(2) = New Label
            labels(2).Size = New System.Drawing.Size(30, 20)
            labels(2).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(2).Text = "7"
            TableLayoutPanel1.Controls.Add(labels(2), 0, 2)
            labels(3) = New Label
            labels(3).Size = New System.Drawing.Size(30, 20)
            labels(3).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(3).Text = "8"
            TableLayoutPanel1.Controls.Add(labels(3), 0, 3)
            labels(4) = New Label
            labels(4).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(4).Text = "56"
            TableLayoutPanel1.Controls.Add(labels(4), 0, 4)
            labels(5) = New Label
            labels(5).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(5).Text = "59"
            TableLayoutPanel1.Controls.Add(labels(5), 0, 5)
            labels(6) = New Label
            labels(6).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(6).Text = "95"
            TableLayoutPanel1.Controls.Add(labels(6), 0, 6)
            labels(7) = New Label
            labels(7).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(7).Text = "96"
            TableLayoutPanel1.Controls.Add(labels(7), 0, 7)
            labels(8) = New Label
            labels(8).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(8).Text = "97"
            TableLayoutPanel1.Controls.Add(labels(8), 0, 8)
            labels(9) = New Label
            labels(9).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(9).Text = "98"
            TableLayoutPanel1.Controls.Add(labels(9), 0, 9)

            labels(10) = New Label
            labels(10).Size = New System.Drawing.Size(30, 20)
            labels(10).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(10).Text = "99"
            TableLayoutPanel1.Controls.Add(labels(10), 0, 10)

            labels(11) = New Label
            labels(11).Size = New System.Drawing.Size(30, 20)
            labels(11).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            labels(11).Text = "100"
            TableLayoutPanel1.Controls.Add(labels(11), 0, 11)

            lblDescr(0) = New Label
            lblDescr(0).AutoSize = False
            lblDescr(0).Size = New System.Drawing.Size(150, 20)
            lblDescr(0).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(0).Text = "Serial Number"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)
            lblDescr(1) = New Label
            lblDescr(1).Size = New System.Drawing.Size(90, 20)
            lblDescr(1).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(1).Text = "Model Number"
            TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)
            lblDescr(2) = New Label
            lblDescr(2).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(2).Text = "Meter Size"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)
            lblDescr(3) = New Label
            lblDescr(3).Size = New System.Drawing.Size(130, 20)
            lblDescr(3).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(3).Text = "Manufacture Info"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)
            lblDescr(4) = New Label
            lblDescr(4).Size = New System.Drawing.Size(130, 20)
            lblDescr(4).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(4).Text = "Full Scale Range"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)
            lblDescr(5) = New Label
            lblDescr(5).Size = New System.Drawing.Size(130, 20)
            lblDescr(5).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(5).Text = "Fluid Density"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)
            lblDescr(6) = New Label
            lblDescr(6).Size = New System.Drawing.Size(130, 20)
            lblDescr(6).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(6).Text = "Fluid Name"
            TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)
            lblDescr(7) = New Label
            lblDescr(7).Size = New System.Drawing.Size(130, 20)
            lblDescr(7).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(7).Text = "Calibrated By"
            TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)
            lblDescr(8) = New Label
            lblDescr(8).Size = New System.Drawing.Size(130, 20)
            lblDescr(8).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(8).Text = "Calibrated At"
            TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)
            lblDescr(9) = New Label
            lblDescr(9).Size = New System.Drawing.Size(160, 20)
            lblDescr(9).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(9).Text = "Calibration Date"
            TableLayoutPanel1.Controls.Add(lblDescr(9), 1, 9)
            lblDescr(10) = New Label
            lblDescr(10).Size = New System.Drawing.Size(130, 20)
            lblDescr(10).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(10).Text = "Calibration Due Date"
            TableLayoutPanel1.Controls.Add(lblDescr(10), 1, 10)
            lblDescr(11) = New Label
            lblDescr(11).Size = New System.Drawing.Size(150, 20)
            lblDescr(11).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            lblDescr(11).Text = "User Tag Name"
            TableLayoutPanel1.Controls.Add(lblDescr(11), 1, 11)


            ' MaxLength limits only what the user can type. Text set from code, such as the date
            ' buttons, can be longer.
            txtBoxes(0) = New TextBox
            txtBoxes(0).BackColor = System.Drawing.Color.White
            txtBoxes(0).Size = New System.Drawing.Size(130, 20)
            txtBoxes(0).Text = ""
            txtBoxes(0).MaxLength = 19
            ' Has the same effect as the Enabled assignments on rows 1 to 3, because a new TextBox
            ' starts out enabled. Rows 4 to 11 stay editable in both modes.
            If Not MainForm.ProductionVersion Then txtBoxes(0).Enabled = False
            ' The serial number box accepts digits, '-', Backspace and Enter.
            AddHandler txtBoxes(0).KeyPress, AddressOf Me.TextBox3_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(0), 2, 0)
            txtBoxes(1) = New TextBox
            txtBoxes(1).BackColor = System.Drawing.Color.White
            txtBoxes(1).Size = New System.Drawing.Size(160, 20)
            txtBoxes(1).Text = ""
            txtBoxes(1).MaxLength = 19
            txtBoxes(1).Enabled = MainForm.ProductionVersion
            TableLayoutPanel1.Controls.Add(txtBoxes(1), 2, 1)
            txtBoxes(2) = New TextBox
            txtBoxes(2).BackColor = System.Drawing.Color.White
            txtBoxes(2).Size = New System.Drawing.Size(75, 20)
            txtBoxes(2).Text = ""
            txtBoxes(2).MaxLength = 12
            ' Enter in the meter size box can also fill the full-scale box (row 4), as
            ' TextBox55_KeyPress shows.
            AddHandler txtBoxes(2).KeyPress, AddressOf Me.TextBox55_KeyPress
            txtBoxes(2).Enabled = MainForm.ProductionVersion
            TableLayoutPanel1.Controls.Add(txtBoxes(2), 2, 2)
            txtBoxes(3) = New TextBox
            txtBoxes(3).BackColor = System.Drawing.Color.White
            txtBoxes(3).Size = New System.Drawing.Size(130, 20)
            txtBoxes(3).Text = ""
            txtBoxes(3).MaxLength = 11
            TableLayoutPanel1.Controls.Add(txtBoxes(3), 2, 3)
            txtBoxes(3).Enabled = MainForm.ProductionVersion
            txtBoxes(4) = New TextBox
            txtBoxes(4).BackColor = System.Drawing.Color.White
            txtBoxes(4).Size = New System.Drawing.Size(75, 20)
            txtBoxes(4).Text = ""
            txtBoxes(4).MaxLength = 12
            ' Rows 4 and 5 are decimal values, so their filter accepts '.' but not '-'.
            AddHandler txtBoxes(4).KeyPress, AddressOf Me.TextBox5_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(4), 2, 4)
            txtBoxes(5) = New TextBox
            txtBoxes(5).BackColor = System.Drawing.Color.White
            txtBoxes(5).Size = New System.Drawing.Size(130, 20)
            txtBoxes(5).Text = ""
            txtBoxes(5).MaxLength = 12
            AddHandler txtBoxes(5).KeyPress, AddressOf Me.TextBox5_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(5), 2, 5)
            txtBoxes(6) = New TextBox
            txtBoxes(6).BackColor = System.Drawing.Color.White
            txtBoxes(6).Size = New System.Drawing.Size(160, 20)
            txtBoxes(6).Text = ""
            txtBoxes(6).MaxLength = 19
            TableLayoutPanel1.Controls.Add(txtBoxes(6), 2, 6)
            txtBoxes(7) = New TextBox
            txtBoxes(7).BackColor = System.Drawing.Color.White
            txtBoxes(7).Size = New System.Drawing.Size(160, 20)
            txtBoxes(7).Text = ""
            txtBoxes(7).MaxLength = 19
            TableLayoutPanel1.Controls.Add(txtBoxes(7), 2, 7)
            txtBoxes(8) = New TextBox
            txtBoxes(8).BackColor = System.Drawing.Color.White
            txtBoxes(8).Size = New System.Drawing.Size(160, 20)
            txtBoxes(8).Text = ""
            txtBoxes(8).MaxLength = 19
            TableLayoutPanel1.Controls.Add(txtBoxes(8), 2, 8)
            txtBoxes(9) = New TextBox
            txtBoxes(9).BackColor = System.Drawing.Color.White
            txtBoxes(9).Size = New System.Drawing.Size(130, 20)
            txtBoxes(9).Text = ""
            txtBoxes(9).MaxLength = 11
            ' The two date rows accept '/' and '-' along with digits. The date buttons write month
            ' names, which this filter would block if typed, but setting Text from code does not
            ' raise KeyPress.
            AddHandler txtBoxes(9).KeyPress, AddressOf Me.TextBox6_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(9), 2, 9)

            txtBoxes(10) = New TextBox
            txtBoxes(10).BackColor = System.Drawing.Color.White
            txtBoxes(10).Size = New System.Drawing.Size(130, 20)
            txtBoxes(10).Text = ""
            txtBoxes(10).MaxLength = 11
            AddHandler txtBoxes(10).KeyPress, AddressOf Me.TextBox6_KeyPress
            TableLayoutPanel1.Controls.Add(txtBoxes(10), 2, 10)
            txtBoxes(11) = New TextBox
            txtBoxes(11).BackColor = System.Drawing.Color.White
            txtBoxes(11).Size = New System.Drawing.Size(160, 20)
            txtBoxes(11).Text = ""
            txtBoxes(11).MaxLength = 19
            TableLayoutPanel1.Controls.Add(txtBoxes(11), 2, 11)

            Ulabels(0) = New Label
            Ulabels(0).Size = New System.Drawing.Size(30, 20)
            Ulabels(0).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(0).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(0), 3, 0)
            Ulabels(1) = New Label
            Ulabels(1).Size = New System.Drawing.Size(50, 20)
            Ulabels(1).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(1).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(1), 3, 1)
            Ulabels(2) = New Label
            Ulabels(2).Size = New System.Drawing.Size(30, 20)
            Ulabels(2).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(2).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(2), 3, 2)
            Ulabels(3) = New Label
            Ulabels(3).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(3).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(3), 3, 3)
            Ulabels(4) = New Label
            Ulabels(4).Size = New System.Drawing.Size(60, 20)
            Ulabels(4).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' Unit labels are fixed text and are never sent to the meter.
            Ulabels(4).Text = "litr/min"
            TableLayoutPanel1.Controls.Add(Ulabels(4), 3, 4)
            Ulabels(5) = New Label
            Ulabels(5).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(5).Text = "gram/cm3"
            TableLayoutPanel1.Controls.Add(Ulabels(5), 3, 5)
            Ulabels(6) = New Label
            Ulabels(6).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(6).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(6), 3, 6)
            Ulabels(7) = New Label
            Ulabels(7).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(7).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(7), 3, 7)
            Ulabels(8) = New Label
            Ulabels(8).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(8).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(8), 3, 8)


            Ulabels(9) = New Label
            Ulabels(9).Size = New System.Drawing.Size(30, 20)
            Ulabels(9).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(9).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(9), 3, 9)

            Ulabels(10) = New Label
            Ulabels(10).Size = New System.Drawing.Size(30, 20)
            Ulabels(10).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(10).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(10), 3, 10)
            Ulabels(11) = New Label
            Ulabels(11).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Ulabels(11).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(11), 3, 11)

            ' Set only after every control exists, so a failure partway through the block leaves
            ' the flag False.
            FormCompLoaded = True
        End If

        ' The steps below run on every load, so each time the form opens it shows values read
        ' fresh from the device at MainForm.CurDevInd.
        ReadyToReadEE = True
        lblGTNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
        ' UpdateParameters queues the read commands and returns without waiting for replies.
        UpdateParameters()
    End Sub


    Friend Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Filters by character code. 45 is '-' and 8 (Keys.Back) is Backspace. Enter is also let
        ' through, because Keys.Enter is 13, the carriage return that Enter produces as a KeyChar.
        Dim keyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> Keys.Back And keyAscii <> 45 Then
            If keyAscii = Keys.Enter Then
            Else
                ' Setting the code to 0 only marks the key as rejected. e.Handled = True below is
                ' what stops the character from reaching the TextBox.
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Friend Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Same rules as TextBox3_KeyPress, except the extra allowed character is 46 ('.') instead
        ' of '-'. So "12.5" can be typed but not "-12.5".
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> Keys.Back And keyAscii <> 46 Then
            If keyAscii = Keys.Enter Then
            Else
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Friend Sub TextBox55_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Integer = Asc(e.KeyChar)
        Dim TableN As Integer = 4
        ' Accepts digits, '.', Backspace and Enter, the same as TextBox5_KeyPress. Enter also does
        ' a lookup.
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> Keys.Back And keyAscii <> 46 Then
            If keyAscii = Keys.Enter Then
                If MainForm.ProductionVersion Then
                    ' Val reads the leading number of the text and CInt rounds it. For example,
                    ' "6" gives 6 and fills row 4 with "37.854118". "6.5" rounds to 6 under
                    ' banker's rounding. Text with no leading digits gives 0, which matches no
                    ' case.
                    TableN = CInt(Val(txtBoxes(2).Text))
                    ' Only 4, 6, 8 and 10 have an entry. Any other size leaves the full-scale box
                    ' as it was, and outside production mode Enter never changes it.
                    Select Case TableN
                        Case 4
                            txtBoxes(4).Text = "18.927059"
                        Case 6
                            txtBoxes(4).Text = "37.854118"
                        Case 8
                            txtBoxes(4).Text = "64.352000"
                        Case 10
                            txtBoxes(4).Text = "132.489412"
                    End Select
                End If
            Else
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Friend Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' The date filter: digits, Backspace, Enter, '-' (45) and '/' (47), so values such as
        ' 01/02/2024 or 01-02-2024 can be typed by hand.
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> Keys.Back And keyAscii <> 45 And keyAscii <> 47 Then
            If keyAscii = Keys.Enter Then
            Else
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Cancel writes nothing more: it stops a save under way (rows already sent stay written) and
    ''' hides the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stopping Timer1 halts Timer1_Tick before it reaches its next row. Because each tick
        ' stops and restarts the timer, no further write command is queued after this.
        Timer1.Stop()
        ' Puts MainForm's queue timer interval back to 250 ms, the same value UpdateParameters
        ' sets.
        MainForm.tmrTxQueue.Interval = 250
        ReadyToReadEE = False
        Me.DialogResult = DialogResult.Cancel
    End Sub


    Private Sub UpdateParameters()
        ' populate the table with values read from EEPROM
        Dim i As Integer = 0
        ' The base number for the last six reads: 95 + 0 to 95 + 5 gives 95 to 100, matching rows
        ' 6 to 11.
        Dim ind As Integer = 95
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        ' Twelve steps, one for each read command below. The unlock command is not counted.
        MainForm.ProgressBar1.Maximum = 12
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1   '12 quiries
        If MainForm.ProductionVersion Then
            ' Queued before any "mr" command, so in production mode it reaches the device ahead of
            ' the reads.
            SendComandToTxQueue("WRITE,9,10962")    'unlock EEPROM reading
        End If
        ' The read order matches grid rows 0 to 11, so the nth reply belongs to the nth row.
        SendComandToTxQueue("mr,1")
        SendComandToTxQueue("mr,2")
        SendComandToTxQueue("mr,7")
        SendComandToTxQueue("mr,8")
        SendComandToTxQueue("mr,56")
        SendComandToTxQueue("mr,59")
        ' Set between the two groups of reads. It changes how fast MainForm's queue timer sends,
        ' not which commands are queued.
        MainForm.tmrTxQueue.Interval = 250
        For i = 0 To 5
            SendComandToTxQueue("mr," & CStr(ind + i))
        Next

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Resetting to 0 makes every save start at row 0, even after an earlier save was cancelled
        ' partway through.
        StateCounter = 0
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 12
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1   '12 quiries
        ' One row is queued every 400 ms, so a full save of twelve rows takes about 4.8 seconds
        ' before the closing message.
        Timer1.Interval = 400
        Timer1.Enabled = True
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Base for rows 6 to 11: 89 + 6 = 95 through 89 + 11 = 100, the same numbers
        ' UpdateParameters reads.
        Dim ind As Integer = 89
        ' Stopping the timer at the start of each tick means a slow tick cannot start a second
        ' one. The timer is restarted only after the row is queued.
        Timer1.Stop()
        If StateCounter < 12 Then
            Dim percent As Integer = CInt((StateCounter / 12) * 100)
            Select Case StateCounter
                ' Rows 0 to 3 are sent only in production mode. Otherwise their tick still passes
                ' and the progress bar still steps, so the save always takes twelve ticks.
                Case 0
                    If MainForm.ProductionVersion Then
                        SendComandToTxQueue("mw,1," & txtBoxes(StateCounter).Text)
                    End If
                Case 1
                    If MainForm.ProductionVersion Then
                        SendComandToTxQueue("mw,2," & txtBoxes(StateCounter).Text)
                    End If
                Case 2
                    If MainForm.ProductionVersion Then
                        SendComandToTxQueue("mw,7," & txtBoxes(StateCounter).Text)
                    End If
                Case 3
                    If MainForm.ProductionVersion Then
                        SendComandToTxQueue("mw,8," & txtBoxes(StateCounter).Text)
                    End If
                Case 4
                    SendComandToTxQueue("mw,56," & txtBoxes(StateCounter).Text)
                Case 5
                    SendComandToTxQueue("mw,59," & txtBoxes(StateCounter).Text)
                Case 6, 7, 8, 9, 10, 11
                    ' For example, StateCounter 9 sends "mw,98," followed by the calibration date
                    ' text. The text is appended as is, so an empty box sends a command that ends
                    ' in a comma.
                    SendComandToTxQueue("mw," & CStr(ind + StateCounter) & "," & txtBoxes(StateCounter).Text)
            End Select

            ProgressBar1.PerformStep()
            ' Incremented after sending, so the tick with StateCounter 11 sends the last row and
            ' the next tick, with 12, takes the Else branch.
            StateCounter += 1
            Timer1.Start()
        Else
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            ' The message box is modal and opens after all twelve commands have been queued, which
            ' is not the same as every command having been sent.
            MessageBox.Show("Meter Configuration Parameters have been Up Loaded to the EEPROM." & vbNewLine & _
            "Click [OK] to continue.", "System Monitor")
            ReadyToReadEE = False
            ' A finished save closes the form with Cancel as its result, the same as the Cancel
            ' button, so callers cannot tell the two outcomes apart by DialogResult alone.
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim sdf As String
        Dim dateV As Date
        Dim dateDV As Date
        Dim d As String
        Dim monthsV As Double = 6
        ' In a custom .NET format, MMM is the current culture's abbreviated month name and '/' is
        ' the culture's date separator, so the text depends on the machine's regional settings.
        sdf = "dd/MMM/yyyy"
        dateV = Date.Now
        d = Format(dateV, sdf)
        ' DateAdd by months keeps the day of the month and clamps it when the target month is
        ' shorter. For example, 31 August plus 6 months gives the last day of February.
        dateDV = DateAdd(DateInterval.Month, monthsV, dateV)
        Dim dueDate As String = Format(dateDV, sdf)
        ' Row 9 is the calibration date (parameter 98) and row 10 the due date (parameter 99).
        ' Nothing reaches the meter until Save runs.
        txtBoxes(9).Text = d
        txtBoxes(10).Text = dueDate
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim sdf As String
        Dim dateV As Date
        Dim dateDV As Date
        Dim d As String
        ' Same as the 6-month button, with a 12-month interval. The 31st of a month plus 12 months
        ' stays on the 31st, since the month is the same.
        Dim monthsV As Double = 12
        sdf = "dd/MMM/yyyy"
        dateV = Date.Now
        d = Format(dateV, sdf)
        dateDV = DateAdd(DateInterval.Month, monthsV, dateV)
        Dim dueDate As String = Format(dateDV, sdf)
        txtBoxes(9).Text = d
        txtBoxes(10).Text = dueDate
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim sdf As String
        Dim dateV As Date
        Dim dateDV As Date
        Dim d As String
        ' A 24-month interval, so the due year is two years ahead and the month and day match
        ' today's.
        Dim monthsV As Double = 24
        sdf = "dd/MMM/yyyy"
        dateV = Date.Now
        d = Format(dateV, sdf)
        dateDV = DateAdd(DateInterval.Month, monthsV, dateV)
        Dim dueDate As String = Format(dateDV, sdf)
        txtBoxes(9).Text = d
        txtBoxes(10).Text = dueDate
    End Sub

    Private Sub cmdBlank_Click(sender As System.Object, e As System.EventArgs) Handles cmdBlank.Click
        Dim sdf As String
        Dim dateV As Date
        Dim dateDV As Date
        Dim d As String
        Dim monthsV As Double = 6
        sdf = "dd/MMM/yyyy"
        dateV = Date.Now
        d = Format(dateV, sdf)
        dateDV = DateAdd(DateInterval.Month, monthsV, dateV)
        Dim dueDate As String = Format(dateDV, sdf)
        txtBoxes(9).Text = d
        ' The due date is set to eleven spaces, the same length as that box's MaxLength of 11. A
        ' later save therefore sends blanks for parameter 99 rather than an empty value.
        txtBoxes(10).Text = "           "
    End Sub
End Class
