''' <summary>
''' Runs a one-timer sequence that sets the span of a device's linearizer table. Until Save, each
''' tick queues a read command (mode 1 for pulse width, 0 for pulse counts) and restarts the timer.
''' Save checks the factor in lblCalFactor, fills GasTableCnt and GasTablePfs with eleven descending
''' points, and sets intEE_Upload to 1. The next two ticks queue the upload commands in order, then
''' restore the held measure mode and interval and close the form. Cancel stops the timer and does
''' the same restore, and both exits clear MainForm.SetSpanActive.
''' </summary>
Public Class SetSpanForm
    ''' <summary>
    ''' Makes the first tick set the caption and switch to 500 ms polling; both exits reset it, so
    ''' the next session repeats this.
    ''' </summary>
    Private FirstReadingDone As Boolean = False
    Friend ValveModeHold As String
    Dim EEMemInd As Integer = 133, Arr_Ind As Integer = 0
    Friend GasTableCnt(11) As Integer, GasTablePfs(11) As String
    ''' <summary>
    ''' Upload stage: 0 while polling, 1 for the first upload tick, 2 for the final tick.
    ''' </summary>
    Dim intEE_Upload As Integer = 0
    Friend SetSpanUsingPulsWidth As Boolean = False

    Private Sub SetSpanForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Set Span for Linearizer Table: "
        ProgressBar1.Visible = False
        btnCancel.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is stopped on entry and restarted only at the end of a stage, so a tick never
        ' starts while commands are still being queued.
        Timer1.Stop()
        If Not FirstReadingDone Then
            If SetSpanUsingPulsWidth = True Then
                Me.Text = "Set Span for Linearizer Table: Using Pulse Width Reading"
            Else
                Me.Text = "Set Span for Linearizer Table: Using Pulse Counts Reading (Measure Interval = " & ComPorts.allGiDevices(MainForm.CurDevInd).PulseMeasurInterval & " ms)"
            End If
            Timer1.Interval = 500
            FirstReadingDone = True
        End If

        'show on device
        If intEE_Upload = 0 Then
            If SetSpanUsingPulsWidth = True Then
                ComPorts.SendComandToTxQueue("read,1")
            Else
                ComPorts.SendComandToTxQueue("read,0")
            End If

            ' Polling goes on every 500 ms until Save moves the stage to 1.
            Timer1.Start()
        ElseIf intEE_Upload = 1 Then
            ' Sends the label's raw text, not the Val-parsed value checked in Save.
            ComPorts.SendComandToTxQueue("mw,61," & lblCalFactor.Text)
            ProgressBar1.PerformStep()
            If MainForm.ProductionVersion Then ComPorts.SendComandToTxQueue("write,9,10962")
            intEE_Upload = 2
            Timer1.Start()
        Else
            ComPorts.SendComandToTxQueue("write,6,99")
            ProgressBar1.PerformStep()
            If MainForm.ProductionVersion Then 'Force Quadratic only for production.
                ComPorts.SendComandToTxQueue("mw,6," & lblCalFactor.Text)
            End If

            btnCancel.Enabled = True
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            intEE_Upload = 0
            MainForm.SetSpanActive = False
            FirstReadingDone = False
            ' The held mode and interval are re-sent only when the held mode is W or C.
            If MainForm.MeasureModeHold = "W" Or MainForm.MeasureModeHold = "C" Then
                'Realignment of GUI from gui buttons
                ComPorts.SendComandToTxQueue("mm," & MainForm.MeasureModeHold)         '1
                ComPorts.SendComandToTxQueue("i," & MainForm.PulseMeasureIntervalHold) '2
            End If
            ' A form shown modally closes when DialogResult is set, and the caller gets Cancel
            ' after a completed upload as well.
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Timer1.Stop()
        Timer1.Enabled = False
        FirstReadingDone = False
        MainForm.SetSpanActive = False
        If MainForm.MeasureModeHold = "W" Or MainForm.MeasureModeHold = "C" Then
            'Realignment of GUI from gui buttons
            ComPorts.SendComandToTxQueue("mm," & MainForm.MeasureModeHold)         '1
            ComPorts.SendComandToTxQueue("i," & MainForm.PulseMeasureIntervalHold) '2
        End If
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Val gives 0 for non-numeric text, so such input fails the range check.
        Dim myCalFactor = Val(lblCalFactor.Text), i As Integer, CountStep As Double

        Dim upplim, lowlim As Double
        If SetSpanUsingPulsWidth = True Then
            lowlim = 200 : upplim = 3000
        Else
            lowlim = 200 : upplim = 3000
        End If

        If myCalFactor >= lowlim And myCalFactor <= upplim Then
            Timer1.Stop() 'timer needs to be turned off until upload is completed Else upload will be effected
            Timer1.Enabled = False
            CountStep = myCalFactor / 10
            Dim PointCount = CInt(myCalFactor)
            For i = 0 To 10
                GasTableCnt(i) = PointCount
                PointCount = PointCount - CInt(CountStep)
            Next

            GasTableCnt(10) = 0
            Dim myPercentage_float As Double = 1.0
            For i = 0 To 10
                GasTablePfs(i) = Format(myPercentage_float, "#0.0##")
                myPercentage_float = myPercentage_float - 0.1
            Next
            GasTablePfs(10) = "0.000"

            ' Cancel stays disabled during the upload so it cannot cut the two-tick sequence
            ' short.
            btnCancel.Enabled = False
            ProgressBar1.Visible = True
            ' With a range of 1 to 3 and a step of 1, the two PerformStep calls in the upload
            ' ticks fill the bar.
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 3
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            intEE_Upload = 1
            Arr_Ind = 0
            EEMemInd = 61
            Timer1.Interval = 1000
            Timer1.Enabled = True
            Timer1.Start()
        Else
            If SetSpanUsingPulsWidth = True Then
                MessageBox.Show("Sensor Calibration Factgor Value is out of the range [200-3000] Pulses/Gal : [" & lblCalFactor.Text & "] " & vbCrLf & "Please correct settings and try again!")
            Else
                MessageBox.Show("Sensor Calibration Factgor Value is out of the range [200-3000] Pulses/Gal : [" & lblCalFactor.Text & "] " & vbCrLf & "Please correct settings and try again!")
            End If

        End If
    End Sub
End Class
