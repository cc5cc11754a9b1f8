Imports System
Imports System.IO.Ports

Public Class FUC_Panel : Inherits TaskPanelBase

    REM This section allows for most recent User Control INSTANCE to be shared among all Pages
    Public Shared panelInstance As FUC_Panel

    REM This section allows for CONTAINER FORM to add only ONE instance of this UserControl
    Public Shared Function GetInstance() As FUC_Panel
        ' The first call creates the panel and every later call returns that same instance.
        If panelInstance Is Nothing Then
            panelInstance = New FUC_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend SetUpCompleted As Boolean = False

#Region "Control Events and Routines"

    REM ********************** IMPORTANT MESSAGE **************************
    REM This lets the FORM representing this user control to be completely assembled before proceeding
    Private Sub FUC_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        REM Initialize User Defined User Controls
        Me.SuspendLayout()
        GroupBox2.Name = "General Settings"
        Call Me.InitializeUserControls()
        Me.ResumeLayout()
        ' Repaints the assembled panel before the device reads are queued.
        Me.Update()
        Call UpdateParameters()
        ' Set only after the initial reads have been queued.
        SetUpCompleted = True

    End Sub
    REM *************************************************************************

    Private Sub InitializeUserControls()
        REM Initializes any user controls on this task panel.
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        REM 'Clean all parameters by getting them from INSTRUMENT
        Call UpdateParameters()

    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 4
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        Call ComPorts.SendComandToTxQueue("bl")
        ' Reads from location 100, the same one the tag name write uses.
        Call ComPorts.SendComandToTxQueue("mr,100")
        Call ComPorts.SendComandToTxQueue("c,r")

    End Sub
    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim CmndCnt As Integer = 0

        REM Compare INSTRUMENT contents with the values on the screen and then send commands as needed to ELMENIA.
        '5.5.2 (bl)LCD BackLight
        If (NumericUpDown1.Value = CInt(Val(allGiDevices(MainForm.CurDevInd).LCD_BackLight))) Then
        Else
            ' Sent only when the value differs from the device's stored level. The control allows
            ' 0 to 80, so 40 goes out as "bl,40".
            Call ComPorts.SendComandToTxQueue("bl," & NumericUpDown1.Value)
            CmndCnt += 1
        End If

        REM 5.5.7 (mw,100,Tag Name) User Defined Tag
        If (txtUserTagName.Text = allGiDevices(MainForm.CurDevInd).UserDefTagName) Then
        Else
            ' Text is capped at 19 characters by MaxLength and is appended unchanged after
            ' "mw,100,".
            Call ComPorts.SendComandToTxQueue("mw,100," & txtUserTagName.Text)
            CmndCnt += 1
        End If

        ' If nothing changed, no command is queued and the progress bar is left as it was.
        If CmndCnt > 0 Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            ' One queued command gives a minimum and maximum of 1.
            MainForm.ProgressBar1.Maximum = CmndCnt
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If


    End Sub

    Private Sub txtUserTagName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUserTagName.KeyPress
        Dim keyAscii As Integer

        keyAscii = Asc(e.KeyChar)

        ' Asc returns 0 only for the null character, so only that key is dropped.
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        REM 'Hours
        Call ComPorts.SendComandToTxQueue("c,r")

    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Dim Msg1 As String : Dim Msg2 As String : Dim Ans1 As MsgBoxResult

        REM Ask for User input
        Msg1 = "WARNING: Proceeding with this will reset ELMENIA Maintenance Pilot Timer!" & vbNewLine
        Msg1 &= "Do You Want Reset ELMENIA Maintenance Pilot Timer?"
        Msg2 = "Click [OK] to Proceed, [Cancel] to Quit"

        ' DefaultButton2 makes Cancel the default, so pressing Enter does not reset the timer.
        Ans1 = MsgBox(Msg1, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, Msg2)

        REM c,z
        If Ans1 = MsgBoxResult.Ok Then
            Call ComPorts.SendComandToTxQueue("c,z")
        End If


    End Sub

End Class
