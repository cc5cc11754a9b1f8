' A single shared panel configures the current device's flow units, flow measurement mode, pulse
' measure interval and two NRF settings by queuing text commands through SendComandToTxQueue. On
' load it fills the unit and time-base lists, selects the device's stored unit with its spaces
' removed, queues a batch of read commands through UpdateParameters, and only then sets
' SetUpCompleted. The execute button compares each control with the device record in allGiDevices
' at MainForm.CurDevInd and queues a write for each value that differs. A background worker lists
' directories under directory that match wildCards into searchResults, which its completion
' handler checks.
#Region "FindDialog"
Public Class FindDirectoriesPanel
    Inherits TaskPanelBase
    ''' <summary>
    ''' Set by GetInstance; the selection handlers exit while it is Nothing, so a panel built with
    ''' New and never fetched through GetInstance queues no unit commands.
    ''' </summary>
    Public Shared panelInstance As FindDirectoriesPanel
    Dim searchResults As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    Dim directory As String
    Dim recurse As Boolean
    Dim wildCards() As String
    ''' <summary>
    ''' Stays False until Load ends, so selecting items while the lists are being filled and
    ''' initialised does not queue any unit commands.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    Friend Shared KF_II_Name() As String = {"AIR ", "Ar", "C2H2", "NH3", "C4H10", "Cl2", "CO", "CO2", "CHCl3", "C2H6", "C2H4", _
                                            "CF3CH2F", "F2", "CHF3", "He", "H2", "HCl", "H2S", "C6H14", "CH4", "Ne", "N2O", _
                                            "NO2", "NO", "NF3", "O2", "Ozone", "C3H8", "C3H6", "SO2", "SF6", "Xe"}

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object afterwards, so control
    ''' values carry over between showings.
    ''' </summary>
    Shared Function GetInstance() As FindDirectoriesPanel
        If (panelInstance Is Nothing) Then
            panelInstance = New FindDirectoriesPanel()
        End If
        Return panelInstance
    End Function

    Private Sub FindDirectories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim vs As String
        Me.SuspendLayout()

        GroupBox2.Text = "Measuring Units and Flow Measurement Mode"
        ExececuteMethodButton.Visible = True
        InitializeUserControls()

        ' The guard stops a repeated Load from adding the 29 units twice; index 28, "User", is the
        ' entry that cmbVolUnits_SelectedIndexChanged treats as a custom unit.
        If cmbVolUnits.Items.Count = 0 Then
            'fill ComboBox with available Volume and Mass flow units
            cmbVolUnits.Items.AddRange(New String() {"%", "ml/sec", "ml/min", "ml/hr", "L/sec", "L/min", "L/hr", "m3/sec", "m3/min", "m3/hr", _
                                                     "f3/sec", "f3/min", "f3/hr", "Gl/sec", "Gl/Min", "Gal/hr", "g/sec", "g/min", "g/hr", _
                                                     "kg/sec", "kg/min", "kg/hr", "Lb/sec", "Lb/min", "Lb/hr", "t/sec", "t/min", "t/hr", "User"})
        End If

        If Len(allGiDevices(MainForm.CurDevInd).VolFlowUnits) > 0 Then
            vs = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            ' Removes one space per pass until InStr finds none, e.g. "ml / min" becomes "ml/min",
            ' which matches a list item.
            Do
                i = InStr(vs, " ")
                If i <> 0 Then vs = Strings.Left(vs, i - 1) & Mid$(vs, i + 1)
            Loop While i <> 0
            cmbVolUnits.SelectedItem = vs
        Else
            cmbVolUnits.SelectedItem = "%"
        End If

        If cmbTimeBase.Items.Count = 0 Then
            cmbTimeBase.Items.AddRange(New String() {"Second", "Minute", "Hour"})
        End If
        Me.ResumeLayout()
        Me.Update()

        ' RadioButton1 stands for mode "C" and RadioButton2 for mode "W" when the execute button
        ' builds its mode command.
        RadioButton1.Checked = True
        RadioButton2.Checked = False

        ' UpdateParameters sets cmbVolUnits here while SetUpCompleted is still False, so that
        ' selection sends nothing back to the device.
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

        Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
            Dim message As String
            Dim title As String
            Dim style As MessageBoxButtons
            Dim CmndCnt As Integer = 0
            Dim NewMode As String

            message = "Are you sure that you would like to Activate N2 Roll Back Feature?" & vbCrLf & _
                                        "Make sure the K-Factor parameter for Process Gas set to correct value!"
            title = "N2 Roll Back Activation Requst"
            style = MessageBoxButtons.YesNo

            ' Val reads the leading number, so "1500" and "1500.0" compare equal and nothing is
            ' sent; a value such as 400 fails CheckLimits and is skipped, while the later settings
            ' are still checked.
            If Val(txtUDKfactor.Text) <> Val(allGiDevices(MainForm.CurDevInd).PulseMeasurInterval) Then
                If CheckLimits(Val(txtUDKfactor.Text)) Then
                    CmndCnt = CmndCnt + 1

                    SendComandToTxQueue("i," & txtUDKfactor.Text)
                End If
            End If

            NewMode = "C"
            If RadioButton1.Checked Then
                NewMode = "C"
            Else
                NewMode = "W"
            End If

            ' The mode command goes out only when the radio choice differs from the device's
            ' stored FlowMeasureMode.
            If allGiDevices(MainForm.CurDevInd).FlowMeasureMode <> NewMode Then
                SendComandToTxQueue("mm," & NewMode)
                CmndCnt = CmndCnt + 1
            End If

            ' The stored NRF values are text, so they are parsed and rounded with CInt before
            ' comparison; for example, a stored "10" and an up-down value of 10 send nothing.
            If numNRFtimeInterval.Value <> CInt(Val(allGiDevices(MainForm.CurDevInd).PWM_NRF_TimeLimit)) Then
                SendComandToTxQueue("NR,T," & numNRFtimeInterval.Value)
                CmndCnt = CmndCnt + 1
            End If

            If numNRFnumOfSamples.Value <> CInt(Val(allGiDevices(MainForm.CurDevInd).PWM_NRF_NumSampl)) Then
                SendComandToTxQueue("NR,N," & numNRFnumOfSamples.Value)
                CmndCnt = CmndCnt + 1
            End If
            ' The bar is shown only when at least one command was queued. Its Maximum is the
            ' number of commands plus one, as Value starts at the Minimum of 1.
            If CmndCnt > 0 Then
                MainForm.ProgressBar1.Visible = True
                MainForm.ProgressBar1.Minimum = 1
                MainForm.ProgressBar1.Maximum = CmndCnt + 1
                MainForm.ProgressBar1.Value = 1
                MainForm.ProgressBar1.Step = 1
            End If

        End Sub

        ''' <summary>
        ''' Returns True for 500 through 60000 inclusive; any other value shows the range message
        ''' and returns False.
        ''' </summary>
        Private Function CheckLimits(ByVal Interval As Double) As Boolean
            CheckLimits = True
            If Interval < 500 Or Interval > 60000 Then
                MessageBox.Show("Pulse Measure Interval Value is out of the range [500-60000]: " & Interval.ToString & vbCrLf & _
                                    "Please correct settings and try again!")
                CheckLimits = False
            End If
        End Function
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads directory, recurse and wildCards, so those must be set
    ''' before the worker starts; on an exception searchResults keeps whatever it held before.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            If recurse = True Then
                searchResults = My.Computer.FileSystem.GetDirectories(directory, FileIO.SearchOption.SearchAllSubDirectories, wildCards)
            Else
                searchResults = My.Computer.FileSystem.GetDirectories(directory, FileIO.SearchOption.SearchTopLevelOnly, wildCards)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' searchResults is Nothing when no search has ever completed without an exception.
        If searchResults Is Nothing OrElse searchResults.Count < 1 Then
            Exit Sub
        End If
        For Each result In searchResults
        Next
    End Sub

    Private Sub GroupBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Leave

    End Sub

    ''' <summary>
    ''' Minimum 1 and Maximum 8 leave seven steps on the bar, one for each of the seven query
    ''' commands queued below.
    ''' </summary>
    Private Sub UpdateParameters()

        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 8
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        SendComandToTxQueue("u")
        SendComandToTxQueue("mr,36")
        SendComandToTxQueue("mr,37")
        SendComandToTxQueue("mr,38")
        SendComandToTxQueue("mm")
        SendComandToTxQueue("i")
        SendComandToTxQueue("nr,s")

        cmbVolUnits.SelectedItem = allGiDevices(MainForm.CurDevInd).VolFlowUnits
    End Sub

    Private Sub cmbVolUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVolUnits.SelectedIndexChanged
        Dim str As String = " "
        Dim rate As String = "0"

        If SetUpCompleted = False Then
            Exit Sub
        End If

        If panelInstance Is Nothing Then Exit Sub
        If cmbVolUnits.SelectedIndex < 0 Then Exit Sub
        ' Indices 0 to 27 are fixed units, which are sent as "u,<unit>" only when they differ from
        ' the stored unit; index 28, "User", goes on to the custom-unit path.
        If cmbVolUnits.SelectedIndex < 28 Then
            If cmbVolUnits.SelectedItem.ToString <> allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
                SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString)
            End If
            Exit Sub
        End If

        Dim tbstr As String = "M"
        Dim tbm As String = "60"
        ' When no time base is selected (index -1), the defaults of "M" and "60" stay in effect.
        Select Case cmbTimeBase.SelectedIndex
            Case 0
                tbstr = "S"
                tbm = "1"
            Case 1
                tbstr = "M"
                tbm = "60"
            Case 2
                tbstr = "H"
                tbm = "3600"
        End Select
        If chbUseDensity.Checked = True Then
            str = "Y"
            rate = "1"
        Else
            str = "N"
            rate = "0"
        End If

        ' The record is updated before the command is queued; for example, factor "2.5", Hour and
        ' density checked give "u,User,2.5,H,Y".
        allGiDevices(MainForm.CurDevInd).UDUnitKfactor = txtUDUfactor.Text
        allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = tbstr
        allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = str
        'send new custom unit factor to mD
        SendComandToTxQueue("u," & cmbVolUnits.SelectedItem.ToString & "," & txtUDUfactor.Text & "," & tbstr & "," & str)
    End Sub

    ''' <summary>
    ''' After the guards nothing is queued, so a new time base reaches the device only when a unit
    ''' selection is sent.
    ''' </summary>
    Private Sub cmbTimeBase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTimeBase.SelectedIndexChanged
        Dim str As String = "F"
        If SetUpCompleted = False Then
            Exit Sub
        End If

        If panelInstance Is Nothing Then Exit Sub
        If cmbTimeBase.SelectedIndex < 0 Then Exit Sub

    End Sub


    Private Sub txtUDUfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDUfactor.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Digits, backspace (8) and period (46) pass; any other key is marked Handled, so it never
        ' reaches the text box.
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> 8 And keyAscii <> 46 Then
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUDKfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDKfactor.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Unlike the unit factor box, the period is rejected here, so only whole-number intervals
        ' can be typed.
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> 8 Then
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub numNRFtimeInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numNRFtimeInterval.ValueChanged

    End Sub
End Class
#End Region
