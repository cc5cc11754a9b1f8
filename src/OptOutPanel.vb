' Lets the user choose which condition drives each of two optically isolated outputs on the
' current device. On Load, both combo boxes get the same eleven options in a fixed order, and then
' a query is queued for each output. A committed selection is turned into a short code by its list
' index. A command "o,<output>,<code>" is queued only when that code differs from the value stored
' for the current device. The panel is shared through GetInstance, and ResetValuesButton simply
' repeats the two queries.
Imports MelsaNia.ComPorts

Partial Public Class OptOutPanel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Created by the first GetInstance call and returned unchanged by later calls.
    ''' </summary>
    Public Shared panelInstance As OptOutPanel
    ''' <summary>
    ''' Becomes True only after the Load handler has queued the first two queries.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub


    Public Shared Function GetInstance() As OptOutPanel
        If panelInstance Is Nothing Then
            panelInstance = New OptOutPanel
        End If
        Return panelInstance
    End Function

    Private Sub OptOutPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        MyBase.GroupBox2.Text = "ELMENIA Optically isolated Outputs Assignment"
        ExececuteMethodButton.Visible = False
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub


    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False

        ' The guard keeps a second Load from adding the items twice and from resetting the
        ' selection to "Disabled".
        If cmbOptOut1.Items.Count = 0 Then
            ' The item order must match the Select Case in the commit handlers, because index 0
            ' maps to "D" through index 10, which maps to "MC".
            cmbOptOut1.Items.AddRange(New Object() {"Disabled", "Low Flow Alarm", "High Flow Alarm", "Range Between H & L Flow", "Main Totalizer > limit", "Pilot Totalizer > limit", "High Temperature Alarm", "Low Temperature Alarm", "Range Between H & L Temp", "Diagnostic Events", "Manual On Control"})
            cmbOptOut1.SelectedItem = "Disabled"
        End If
        If cmbOptOut2.Items.Count = 0 Then
            ' Index 4 has different text here than in cmbOptOut1, but both handlers map it to
            ' "MT".
            cmbOptOut2.Items.AddRange(New Object() {"Disabled", "Low Flow Alarm", "High Flow Alarm", "Range Between H & L Flow", "Totalizer reading > limit", "Pilot Totalizer > limit", "High Temperature Alarm", "Low Temperature Alarm", "Range Between H & L Temp", "Diagnostic Events", "Manual On Control"})
            cmbOptOut2.SelectedItem = "Disabled"
        End If
    End Sub

    Private Sub cmbOptOut1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptOut1.SelectedIndexChanged


    End Sub

    Private Sub cmbOptOut1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptOut1.SelectionChangeCommitted
        ' If no Case matches, as with SelectedIndex -1, the code stays "D".
        Dim newVal = "D"
        Select Case cmbOptOut1.SelectedIndex
            Case 0 : newVal = "D"
            Case 1 : newVal = "FL"
            Case 2 : newVal = "FH"
            Case 3 : newVal = "FR"
            Case 4 : newVal = "MT"
            Case 5 : newVal = "PT"
            Case 6 : newVal = "TH"
            Case 7 : newVal = "TL"
            Case 8 : newVal = "TR"
            Case 9 : newVal = "DE"
            Case 10 : newVal = "MC"
        End Select
        ' This comparison stops an unchanged choice from sending a command. For example, picking
        ' "High Flow Alarm" (index 2) gives "FH", which is sent only if DigOptOut1 is not already
        ' "FH".
        If allGiDevices(MainForm.CurDevInd).DigOptOut1 <> newVal Then
            SendComandToTxQueue("o,1," & newVal)
        End If
    End Sub

    Private Sub cmbOptOut2_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptOut2.SelectionChangeCommitted
        Dim newVal = "D"
        Select Case cmbOptOut2.SelectedIndex
            Case 0 : newVal = "D"
            Case 1 : newVal = "FL"
            Case 2 : newVal = "FH"
            Case 3 : newVal = "FR"
            Case 4 : newVal = "MT"
            Case 5 : newVal = "PT"
            Case 6 : newVal = "TH"
            Case 7 : newVal = "TL"
            Case 8 : newVal = "TR"
            Case 9 : newVal = "DE"
            Case 10 : newVal = "MC"
        End Select
        ' For example, index 6 ("High Temperature Alarm") queues "o,2,TH" unless DigOptOut2 is
        ' already "TH".
        If allGiDevices(MainForm.CurDevInd).DigOptOut2 <> newVal Then
            SendComandToTxQueue("o,2," & newVal)
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave
        ExececuteMethodButton.Visible = True
    End Sub
    ''' <summary>
    ''' Puts the main form's progress bar at the start of a range from 1 to 2 with a step of 1. It
    ''' then queues the query for output 1 before the query for output 2.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("o,1,s")
        SendComandToTxQueue("o,2,s")
    End Sub

End Class
