' Shows and edits calibration settings for the device at MainForm.CurDevInd, through one shared
' panel instance. On load it queues a command through ComPorts for each setting, and Reset queues
' the same set again. Execute compares each input box with the cached record in
' ComPorts.allGiDevices and queues a write only for values that differ and pass their range check.
' It then sizes MainForm's progress bar to the number of writes. Key press handlers limit what can
' be typed, and CheckLimits validates a pair of temperature alarm limits.
Option Strict Off
Option Explicit On
Imports System.Collections.ObjectModel


Partial Public Class GasTablePanel

    ''' <summary>
    ''' Public, so code outside GetInstance can also replace or clear the shared panel.
    ''' </summary>
    Public Shared panelInstance As GasTablePanel

    Private searchResults As ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards() As String
    ''' <summary>
    ''' Set to True only as the last step of Load, after the commands have been queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As GasTablePanel

        If panelInstance Is Nothing Then
            panelInstance = New GasTablePanel()
        End If

        Return panelInstance
    End Function

    Private Sub GasTablePanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Layout is suspended while the controls change and resumed afterwards. Update repaints
        ' the panel before the commands are queued.
        Me.SuspendLayout()
        GroupBox2.Text = "Calibration Parameters"
        ExececuteMethodButton.Visible() = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub
    Private Sub UpdateParameters()
        ' Sets the interval to 1000 ms; Timer1_Tick does nothing on a tick.
        Timer1.Interval = 1000
        ' The commands use the same keys that Execute writes later: fl, 61, co, fd and 95, in the
        ' same order.
        ComPorts.SendComandToTxQueue("fl")
        ComPorts.SendComandToTxQueue("mr,61")
        ComPorts.SendComandToTxQueue("co")
        ComPorts.SendComandToTxQueue("fd")
        ComPorts.SendComandToTxQueue("mr,95")
    End Sub

    Private Sub txtKalfactor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKalfactor.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Lets only digit characters and backspace (8) through, so no dot can be typed in this
        ' box.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 Then KeyAscii = 0
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtLowFlowCutOff_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLowFlowCutOff.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' The '.' key (46) is allowed here, and more than one dot can be typed. Val stops at the
        ' second dot, so "1.2.3" reads as 1.2; Execute refuses such text as not a number.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtFluidSTDdensity_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFluidSTDdensity.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Follows the cut-off box rule, allowing digits, backspace and '.'. Execute then checks
        ' the value against 0 to 1000.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtOperatingFluidName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOperatingFluidName.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only a character code of 0 is refused, so any typed text reaches the fluid name.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ExececuteMethodButton_Click(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Click
        Dim New_LinF As String

        ' The linearizer state is "E" when RadioButton1 is checked and "D" otherwise. A command is
        ' sent only if this differs from the cached PWM_FlowLinearizer.
        If (RadioButton1.Checked = True) Then
            New_LinF = "E"
        Else
            New_LinF = "D"
        End If
        ' Starts at 0 and counts each write that is queued.
        Dim CmndCnt As Integer

        If ComPorts.allGiDevices(MainForm.CurDevInd).PWM_FlowLinearizer <> New_LinF Then
            ComPorts.SendComandToTxQueue("fl," & New_LinF)
            CmndCnt = CmndCnt + 1
        End If

        'Meter Calibration Factor
        If CInt(Val(txtKalfactor.Text)) <> CInt(Val(ComPorts.allGiDevices(MainForm.CurDevInd).CalibrationFactor)) Then
            ' Both sides are rounded by CInt before the comparison, so "100" against a cached
            ' "100.4" sends nothing. A value outside 10 to 5000 only shows a message; the checks
            ' below still run.
            If CInt(Val(txtKalfactor.Text)) >= 10 And CInt(Val(txtKalfactor.Text)) <= 5000 Then
                ComPorts.SendComandToTxQueue("mw,61," + txtKalfactor.Text)
                CmndCnt = CmndCnt + 1
            Else
                System.Windows.Forms.MessageBox.Show("Meter Calibration Factor Value is out of the range [10-5000]: " + txtKalfactor.Text + vbCrLf + "Please correct settings and try again!")
            End If


        End If
        'LowFlowCutOff
        If Val(txtLowFlowCutOff.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).LowFlowCutOff) Then
            If IsNumeric(txtLowFlowCutOff.Text) AndAlso Val(txtLowFlowCutOff.Text) >= 0.0 And Val(txtLowFlowCutOff.Text) <= 10.0 Then
                ComPorts.SendComandToTxQueue("co," + txtLowFlowCutOff.Text)
                CmndCnt = CmndCnt + 1
            Else
                System.Windows.Forms.MessageBox.Show("Meter Low Flow Cut Off Value is out of the range [0-10.0]: " + txtLowFlowCutOff.Text + vbCrLf + "Please correct settings and try again!")
            End If


        End If

        'F.D. At STD 
        If Val(txtFluidSTDdensity.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).FD_at_STD) Then
            If IsNumeric(txtFluidSTDdensity.Text) AndAlso Val(txtFluidSTDdensity.Text) >= 0.0 And Val(txtFluidSTDdensity.Text) <= 1000.0 Then
                ComPorts.SendComandToTxQueue("fd," + txtFluidSTDdensity.Text)
                CmndCnt = CmndCnt + 1
            Else
                System.Windows.Forms.MessageBox.Show("Fluid STD Density Value is out of the range [0-1000.0]: " + txtFluidSTDdensity.Text + vbCrLf + "Please correct settings and try again!")
            End If


        End If

        'Operating Fluid Name
        If (txtOperatingFluidName.Text <> ComPorts.allGiDevices(MainForm.CurDevInd).FlowingFluid) Then
            ' Compared as an exact string, with no range or content check before sending.
            ComPorts.SendComandToTxQueue("mw,95," + txtOperatingFluidName.Text)
            CmndCnt = CmndCnt + 1
        End If


        ' When no write is queued, the progress bar is left unchanged.
        If CmndCnt > 0 Then
            MainForm.ProgressBar1.Visible = True
            ' One more than the count, as Value starts at the Minimum of 1: the bar is full once
            ' every queued write has gone out.
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = CmndCnt + 1
            MainForm.ProgressBar1.Value = 1
            ' A step of 1 advances the bar by one unit for each step taken.
            MainForm.ProgressBar1.Step = 1

        End If

    End Sub

    Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub
    ''' <summary>
    ''' Returns True unless a check fails. Val turns non-numeric text into 0, and only the first
    ''' failing check shows a message.
    ''' </summary>
    Friend Shared Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean
        Dim Hi, Low As Double
        CheckLimits = True
        Hi = Val(HiLimit)
        Low = Val(LowLimit)
        If Hi > 260 Or Low > 260 Then
            MessageBox.Show("Temperature Alarm Limits Values more than 260 deg C: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
        If Hi < -20.1 Or Low < -20.1 Then
            MessageBox.Show("Temperature Alarm Limits Values less than -20.1 deg C: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
        ' Equal limits fail, because Hi must be strictly greater. For example, "100" and "100"
        ' fail, while "-20.1" and "260" pass.
        If Low >= Hi Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If

    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

    End Sub
End Class
