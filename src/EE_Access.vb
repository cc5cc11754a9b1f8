''' <summary>
''' Form for reading and writing single EEPROM addresses on a device by queuing text commands
''' through SendComandToTxQueue: "mr,&lt;address&gt;" to read and "mw,&lt;address&gt;,&lt;value&gt;"
''' to write. Reads come from the numAddress spinner via button, click or Enter, and every read path
''' rejects addresses above 101. Writes come from numAddWrite and txtWriteVal and are only reachable
''' after the user checks CheckBox1 and confirms a warning, which enables GroupBox2.
''' MainForm.ProductionVersion changes the rules: when it is false, addresses 0 to 19 are refused
''' for writing; when it is true, they are allowed, and loading the form also queues one command and
''' arms a one-shot one-second timer that queues another.
''' </summary>
Public Class EE_Access

    Public Sub New()

        EE_Access_Active = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Cleared by the constructor and by Cancel; this form never sets it to True.
    ''' </summary>
    Public EE_Access_Active As Boolean


    Private Sub EE_Access_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The form always opens with write access locked, whatever state it was left in.
        CheckBox1.Checked = 0
        GroupBox2.Enabled = 0

        ' The spinner minimum mirrors the write check in btnWrite_Click, so a non-production build
        ' cannot even select a protected address below 20.
        If Not MainForm.ProductionVersion Then
            numAddWrite.Minimum = 20
            numAddWrite.Value = 20
        Else ' ProductionVersion True means Production Version
            numAddWrite.Minimum = 0
            numAddWrite.Value = 0

            ' One-shot timer: Timer1_Tick stops itself on its first tick, so its command is queued
            ' once, one second after this one.
            Timer1.Interval = 1000
            SendComandToTxQueue("mw,1000,1")
            Timer1.Enabled = 1
            Timer1.Start()
        End If
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        EE_Access_Active = False
        CheckBox1.Checked = 0
        GroupBox2.Enabled = 0
        ' Setting DialogResult closes the form when it was shown as a modal dialog.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        If numAddress.Value <= 101 Then
            SendComandToTxQueue("mr," + CStr(numAddress.Value))
        Else
            MessageBox.Show("EE Address Value is out of the range [0-101]: " + CStr(numAddress.Value) + ChrW(13) + ChrW(10) + "Please correct EE Address and try again!")
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim Check_For_Write_Ok As MsgBoxResult
        Dim Message As String
        Dim Title As String

        Message = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters and Setting!" + ChrW(13) + ChrW(10) + "Do You Want Open Direct Write Access to EEPROM Memory?"

        Title = "Click [OK] to Proceed, [Cancel] to Quit"

        If CheckBox1.Checked Then
            ' DefaultButton2 makes Cancel the default, so pressing Enter declines the warning.
            Check_For_Write_Ok = MsgBox(Message, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, Title)
            If Check_For_Write_Ok = MsgBoxResult.Ok Then
                GroupBox2.Enabled = 1
            Else
                ' Unchecking here raises CheckedChanged again with Checked False, which also runs
                ' the Else branch below.
                CheckBox1.Checked = 0
                GroupBox2.Enabled = 0
            End If
        Else
            GroupBox2.Enabled = 0
        End If
    End Sub

    Private Sub numAddress_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles numAddress.KeyPress
        Dim KeyAscii As Integer = 0

        KeyAscii = Asc(e.KeyChar)
        ''the function IsNumeric returns whether a value is numeric
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 Then
            If KeyAscii = 13 Then
                If numAddress.Value <= 101 Then
                    SendComandToTxQueue("mr," + CStr(numAddress.Value))
                Else
                    MessageBox.Show("EE Address Value is out of the range [0-101]: " + CStr(numAddress.Value) + ChrW(13) + ChrW(10) + "Please correct EE Address and try again!")
                End If
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = 1 ''once Handled is set to true then no further action is taken on the keystroke.
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        If numAddWrite.Value <= 101 Then
            ' Example: with ProductionVersion false, address 15 fails "> 19" and falls to the
            ' write-protected message, while address 20 passes; with it true, any address from 0
            ' to 101 passes.
            If (numAddWrite.Value > 19 And Not MainForm.ProductionVersion) Or MainForm.ProductionVersion Then
                ' Only emptiness is checked; the text is sent as typed, including any commas or
                ' spaces.
                If (Len(txtWriteVal.Text) > 0) Then
                    SendComandToTxQueue("mw," + CStr(numAddWrite.Value) + "," + txtWriteVal.Text)
                Else
                    MessageBox.Show("Argument Value can not be empty! Not Valid Value: " + txtWriteVal.Text + ChrW(13) + ChrW(10) + "Please correct Argument Value and try again!")
                End If
            ElseIf Not MainForm.ProductionVersion Then
                MessageBox.Show("EE Addresses below 20 are Write Protected! Not Valid Address: " + CStr(numAddWrite.Value) + ChrW(13) + ChrW(10) + "Please correct EE Address and try again!")
            End If
        Else
            MessageBox.Show("EE Address Value is out of the range [0-101]: " + CStr(numAddWrite.Value) + ChrW(13) + ChrW(10) + "Please correct EE Address and try again!")
        End If
    End Sub

    Private Sub txtWriteVal_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtWriteVal.KeyPress
        Dim KeyAscii As Integer = 0

        KeyAscii = Asc(e.KeyChar)
        ' Enter repeats exactly the validation and command of btnWrite_Click; keep the two in step
        ' when changing either.
        If KeyAscii = 13 Then 'checking for "ENTER" code
            If numAddWrite.Value <= 101 Then
                If (numAddWrite.Value > 19 And Not MainForm.ProductionVersion) Or MainForm.ProductionVersion Then
                    If (Len(txtWriteVal.Text) > 0) Then
                        SendComandToTxQueue("mw," + CStr(numAddWrite.Value) + "," + txtWriteVal.Text)
                    Else
                        MessageBox.Show("Argument Value can not be empty! Not Valid Value: " + txtWriteVal.Text + ChrW(13) + ChrW(10) + "Please correct Argument Value and try again!")
                    End If
                Else
                    MessageBox.Show("EE Addresses below 20 are Write Protected! Not Valid Address: " + CStr(numAddWrite.Value) + ChrW(13) + ChrW(10) + "Please correct EE Address and try again!")
                End If
            Else
                MessageBox.Show("EE Address Value is out of the range [0-101]: " + CStr(numAddWrite.Value) + ChrW(13) + ChrW(10) + "Please correct EE Address and try again!")
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = 1 ''once Handled is set to true then no further action is taken on the keystroke.
        End If
    End Sub

    Private Sub numAddress_Click(sender As System.Object, e As System.EventArgs) Handles numAddress.Click
        ' Unlike the button and Enter paths, an out-of-range address here is ignored without a
        ' message.
        If numAddress.Value <= 101 Then
            SendComandToTxQueue("mr," + CStr(numAddress.Value))
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        ' Stopping first keeps the command from repeating on later ticks.
        Timer1.Stop()
        If MainForm.ProductionVersion Then
            SendComandToTxQueue("WRITE,9,10962")
        End If
        Timer1.Enabled = 0
    End Sub

End Class
