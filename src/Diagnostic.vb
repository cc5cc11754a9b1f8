''' <summary>
''' Runs a diagnostic dialog that polls a device by placing text commands on a shared transmit queue
''' and lets the user write test values. InitializeUserControls builds twelve rows of caption, reply
''' box and check box in TableLayoutPanel1. Each check box click recounts the checked rows into
''' ReadInd and ComNum. Timer1 then re-arms itself on every tick and queues one command per flagged
''' row, holding off while TxQueueTailIndex is above 17. Timer2 fires once after the rows exist to
''' fill the first two captions from the current device. CheckBox3 unlocks GroupBox2 and GroupBox4,
''' and Enter in the numeric boxes range-checks the text and queues a write command.
''' </summary>
Public Class Diagnostic

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set once the rows are built, so a second Load on the same instance keeps the existing rows
    ''' and their check states instead of adding another set.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False
    ''' <summary>
    ''' The arrays have 17 slots, but every loop in this class uses only indices 0 to 11, one per
    ''' row.
    ''' </summary>
    Friend labels(0 To 16) As Label
    Friend lblDescr(0 To 16) As Label
    Friend chkMask(0 To 16) As CheckBox
    ''' <summary>
    ''' ReadInd(n) copies chkMask(n).Checked as of the last recount in Load or CheckBox_Click;
    ''' Timer1_Tick reads only this copy, never the check boxes.
    ''' </summary>
    Friend ReadInd(0 To 16) As Boolean
    Friend ComNum As Integer = 0                         'desired Read command number
    ''' <summary>
    ''' A value of zero here means Timer1 is idle, and that is the only case in which CheckBox_Click
    ''' restarts it.
    ''' </summary>
    Friend ComNumHold As Integer = 0                     'used to determine change in read command
    '**********************************************************************
    Public RefModeHold As String = "D"                   'current refrigerant flow mode (A, L, % of F.S. for SCCM, LPM, %)
    Public ValveModeHold As String = "C"                 'current valve mode (A, 5, C)
    Public EU_Hold As String = "%"
    Public AZ_Hold As String = "N"

    Private Sub Diagnostic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim n As Byte = 0
        ComNum = 0
        InitializeUserControls()

        ' On a first load the check boxes are new and unchecked, so ComNum ends at 0; on a
        ' reloaded instance the kept check states are counted.
        For n = 0 To 11
            If chkMask(n).Checked Then
                ReadInd(n) = True
                ComNum = ComNum + 1
            Else
                ReadInd(n) = False
            End If

        Next
        'set read command number and start read commands if FW version is suitable
        ComNumHold = ComNum

        Timer1.Enabled = True
        ' The poll period grows with the row count: 1 to 4 rows give 1 s, 5 to 7 rows give 2 s,
        ' and 8 or more give 3 s; CheckBox_Click uses a finer scale.
        If (ComNum < 5) Then
            Timer1.Interval = 1000
        ElseIf (ComNum < 8) Then
            Timer1.Interval = 2000
        Else
            Timer1.Interval = 3000
        End If

        If (ComNum > 0) Then
            Timer1.Start()
        End If

        ' The write groups start locked, and only CheckBox3_CheckedChanged enables them.
        GroupBox2.Enabled = False
        GroupBox4.Enabled = False

    End Sub

    ''' <summary>
    ''' Builds the 12 read rows once: unit caption, reply and poll check box. Row 0 polls "f" and
    ''' row n "read,n-1"; Timer2 then puts the flow and count units on rows 0 and 1.
    ''' </summary>
    Private Sub InitializeUserControls()
        ' This guard stops a repeated Load from adding a second set of controls to the same table
        ' cells.
        If FormCompLoaded Then Exit Sub
        For n As Integer = 0 To 11
            labels(n) = New Label With {.Text = If(n = 0, "Flow", "read," & n - 1), .TextAlign = ContentAlignment.MiddleLeft, .Anchor = AnchorStyles.Left}
            lblDescr(n) = New Label With {.Size = New Size(125, 20), .BorderStyle = BorderStyle.FixedSingle, .BackColor = Color.White, .TextAlign = ContentAlignment.MiddleLeft}
            chkMask(n) = New CheckBox With {.Size = New Size(20, 20)}
            ' All twelve check boxes share CheckBox_Click, which recounts every row rather than
            ' looking at the sender.
            AddHandler chkMask(n).Click, AddressOf CheckBox_Click
            TableLayoutPanel1.Controls.Add(labels(n), 0, n)
            TableLayoutPanel1.Controls.Add(lblDescr(n), 1, n)
            TableLayoutPanel1.Controls.Add(chkMask(n), 2, n)
        Next
        FormCompLoaded = True
        ' Timer2 is started only here, after the rows exist, so its tick can write labels(0) and
        ' labels(1).
        Timer2.Start()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Stop()
        Timer1.Enabled = False
        If (CheckBox3.Checked = True) Then
            ' The lowercase n is queued here. Unchecking on the next line raises
            ' CheckBox3_CheckedChanged, which also queues write,4,N and locks both groups, so two
            ' write,4 commands go out.
            SendComandToTxQueue("write,4,n")
            CheckBox3.Checked = False
        End If

        ' On a form shown with ShowDialog, setting DialogResult closes it; Timer1 is stopped first
        ' so no further reads are queued after closing.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Rebuilds ReadInd and ComNum from all twelve boxes on every click. For example, checking a
    ''' third box while two are checked gives ComNum 3 and a 1 s period.
    ''' </summary>
    Friend Sub CheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m As Byte = 0
        ComNum = 0
        For m = 0 To 11
            If chkMask(m).Checked Then
                ReadInd(m) = True
                ComNum = ComNum + 1
            Else
                ReadInd(m) = False
            End If
        Next

        ' The scale is 1 to 4 rows for 1000 ms, 5 to 7 rows for 1500 ms, exactly 8 rows for 2000
        ' ms, and 9 to 12 rows for 2500 ms; checking a ninth box gives 2500.
        If (ComNum < 5) Then
            Timer1.Interval = 1000
        ElseIf (ComNum < 8) Then
            Timer1.Interval = 1500
        ElseIf (ComNum < 9) Then
            Timer1.Interval = 2000
        Else
            Timer1.Interval = 2500
        End If
        If (ComNum > 0) Then
            ' The timer is started only when the count goes from zero to non-zero. While rows are
            ' polled, Timer1_Tick re-arms itself. When the count drops to 0, the next tick sends
            ' nothing and does not re-arm.
            If (ComNumHold = 0) Then
                Timer1.Start()
            End If
        End If
        ComNumHold = ComNum
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first keeps ticks from piling up while commands are queued; the timer is
        ' restarted only at the end.
        Timer1.Stop()

        ' When the tail index is above 17, the tick sends nothing and waits one full interval
        ' before trying again.
        If (TxQueueTailIndex > 17) Then
            'Do nothing, wait until pervious command is processed
            Timer1.Start()
        Else
            Dim i As Integer
            ' Commands go out in row order. With rows 0 and 3 flagged, each tick queues "f" and
            ' then "read,2".
            For i = 0 To 11
                If ReadInd(i) Then
                    Select Case (i)
                        Case 0                             'read flow
                            SendComandToTxQueue("f")
                        Case 1 To 11
                            SendComandToTxQueue("read," & i - 1)
                    End Select
                End If
            Next
            ' Once every box is cleared, ComNum is 0 and the polling stops after this tick.
            If (ComNum > 0) Then
                Timer1.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' These one-shot reads ask for ids 11, 13 and 14, which lie beyond the read,0 to read,10 range
    ''' the rows poll; read,4 is the same read that row 5 polls.
    ''' </summary>
    Private Sub btnVFUstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SendComandToTxQueue("read,11")
    End Sub

    Private Sub btnADUstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SendComandToTxQueue("read,4")
    End Sub
    Private Sub btnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SendComandToTxQueue("read,13")
    End Sub

    Private Sub btnTPoption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SendComandToTxQueue("read,14")
    End Sub

    ''' <summary>
    ''' The key filter works the same way in every numeric box. Digits and backspace (8) pass, and
    ''' Enter (13) validates and queues a write. Any other key is zeroed and marked Handled, so it
    ''' never reaches the box.
    ''' </summary>
    Private Sub txtDAC1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) Then
            If KeyAscii = 13 Then
                ' The range is 0 to 4095 inclusive, checked after IsNumeric. For example, 4095 is
                ' queued as "write,0,4095", while 4096 brings up the message. The text is sent
                ' exactly as typed.
                If IsNumeric(txtDAC1.Text) AndAlso (Val(txtDAC1.Text) >= 0) And (Val(txtDAC1.Text) <= 4095) Then
                    SendComandToTxQueue("write,0," & txtDAC1.Text)
                Else
                    MessageBox.Show("Flow Analog Output DAC[A] Value is out of the range [0-4095] counts: " & txtDAC1.Text & vbCrLf &
                                    "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The filter is the same as txtDAC1's, but Enter only passes through and nothing is queued.
    ''' </summary>
    Private Sub txtDAC2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'DAC[B] Temp. Analog Output
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' This also runs when code changes Checked, as Button1 does, so every change queues write,4
    ''' with Y or N.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            SendComandToTxQueue("write,4,Y")
            lblADUstatus.Text = "Update Disabled: Y"
            GroupBox2.Enabled = True
            GroupBox4.Enabled = True
        Else
            SendComandToTxQueue("write,4,N")
            lblADUstatus.Text = "Update Disabled: N"
            GroupBox2.Enabled = False
            GroupBox4.Enabled = False
        End If
    End Sub

    Private Sub txtmACh1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'DAC[D] Back Light PWM [CCR4], 0 - 80%
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' This filter also lets '.' (46) through so that decimals can be typed.
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) And (Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmACh2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmACh2.KeyPress
        'DAC[D] Back Light PWM [CCR4], 0 - 80%
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) And (Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
                ' The lower bound is inclusive and the upper bound exclusive: 79.9 is sent as
                ' "write,5,79.9", while 80 brings up the message.
                If Val(txtmACh2.Text) >= 0 And Val(txtmACh2.Text) < 80 Then
                    SendComandToTxQueue("write,5," & txtmACh2.Text)
                Else
                    MessageBox.Show("Back Light PWM [CCR4] Value is out of the range [0-80] %: " & txtmACh2.Text & vbCrLf &
                                    "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDPch1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDPch1.KeyPress
        'DAC[C] Temp. Analog +/- 10 C 
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Both '.' (46) and '-' (45) are allowed, so negative decimals such as -5.5 can be typed.
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) And (Not (KeyAscii = 46)) And (Not (KeyAscii = 45)) Then
            If KeyAscii = 13 Then
                ' Values from -10 through 109.99 inclusive are accepted and queued as write,3 with
                ' the text as typed.
                If Val(txtDPch1.Text) >= -10 And Val(txtDPch1.Text) <= 109.99 Then
                    SendComandToTxQueue("write,3," & txtDPch1.Text)
                Else
                    MessageBox.Show("Temperature Analog Output Value is out of the range [-10.0 to 109.99] deg. C: " & txtDPch1.Text & vbCrLf &
                                    "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDPch2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'DAC[C] Temp D/A Analog Output,  2 No External Connection
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtVortexFreq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' The branches here run the reverse way from the other filters. Digits and backspace fall
        ' to the else and are dropped, while any other key, Enter included, reaches the box and
        ' nothing is queued.
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) Then
            If KeyAscii = 13 Then
            End If
        Else
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Setting Checked from code does not raise Click, so ReadInd keeps its old flags. Because the
    ''' timer is stopped here, those flags are not used, and the next user click rebuilds them from
    ''' the now-cleared boxes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim n As Byte = 0
        ComNum = 0
        For n = 0 To 11
            chkMask(n).Checked = False
        Next
        ComNum = 0
        ' Resetting the held count to 0 makes the next checked box restart Timer1.
        ComNumHold = ComNum
        Timer1.Interval = 1000
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Clears the reply column and the status label but leaves the captions and check states as
    ''' they are.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim n As Byte = 0
        For n = 0 To 11
            lblDescr(n).Text = ""
        Next
        lblADUstatus.Text = ""
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtDAC1Reg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC1Reg.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) And (Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
                ' Values from 0 to 110 inclusive are accepted and queued as write,2.
                If Val(txtDAC1Reg.Text) >= 0 And Val(txtDAC1Reg.Text) <= 110 Then
                    SendComandToTxQueue("write,2," & txtDAC1Reg.Text)
                Else
                    MessageBox.Show("Flow Analog Output Value is out of the range [0-110.0] %FS: " & txtDAC1Reg.Text & vbCrLf &
                                    "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtDAC2Reg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDAC2Reg.KeyPress
        'DAC[B] Temp. Analog Output
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) Then
            If KeyAscii = 13 Then
                ' Values from 0 to 4095 inclusive are accepted and queued as write,1, after the
                ' same IsNumeric check as txtDAC1.
                If IsNumeric(txtDAC2Reg.Text) AndAlso (Val(txtDAC2Reg.Text) >= 0) And (Val(txtDAC2Reg.Text) <= 4095) Then
                    SendComandToTxQueue("write,1," & txtDAC2Reg.Text)
                Else
                    MessageBox.Show("Temperature Analog Output DAC[B] Value is out of the range [0-4095] counts: " & txtDAC2Reg.Text & vbCrLf &
                                    "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtDAC3Reg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'DAC[C] Temp. D/A Analog Output, 2 No External Connection
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) Then
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Stopping on the first tick makes Timer2 a one-shot, run once per form instance.
        Timer2.Stop()
        Timer2.Enabled = False

        ' Row 0 polls "f", so its caption becomes the flow units of the entry in allGiDevices at
        ' MainForm.CurDevInd.
        labels(0).Text = allGiDevices(MainForm.CurDevInd).VolFlowUnits
        ' PulseMeasurInterval is divided by 1000 and formatted "##.0#". For example, "2500"
        ' becomes "cnt/2.5s", and "1000" becomes "cnt/1.0s" because the format keeps at least one
        ' decimal.
        labels(1).Text = "cnt/" & Format(Val(allGiDevices(MainForm.CurDevInd).PulseMeasurInterval) / 1000, "##.0#") & "s"
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(KeyAscii))) And (Not (KeyAscii = 8)) And (Not (KeyAscii = 46)) Then
            If KeyAscii = 13 Then
                ' The range is 0 inclusive to 110 exclusive: 109.9 is queued as "write,7,109.9",
                ' while 110 brings up the message.
                If Val(TextBox1.Text) >= 0 And Val(TextBox1.Text) < 110 Then
                    SendComandToTxQueue("write,7," & TextBox1.Text)
                Else
                    MessageBox.Show("Simulated Flow Ratet Value is out of the range [0-110.0] % F.S.: " & TextBox1.Text & vbCrLf &
                                    "Please correct settings and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
