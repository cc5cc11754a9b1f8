''' <summary>
''' A single shared panel that shows general information about the device chosen by
''' MainForm.CurDevInd. Loading the panel or clicking reset sets the device label and calls
''' UpdateParameters. UpdateParameters sets up the main form's progress bar for nine steps and
''' queues nine device commands. It then fills the information labels from that device's entries in
''' allGiDevices and MainForm.myDeviceName.
''' </summary>
Public Class CopyFilePanel
    Inherits TaskPanelBase
    

    ''' <summary>
    ''' Kept private so that the panel is only obtained through GetInstance.
    ''' </summary>
    Private Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Creates the panel on the first call and returns that same instance on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As CopyFilePanel
        If panelInstance Is Nothing Then
            panelInstance = New CopyFilePanel
        End If
        Return panelInstance
    End Function

    Private Sub CopyFilePanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeUserControls()

        ExececuteMethodButton.Visible = False
        GroupBox2.Text = "General Information"
    End Sub
    Private Sub InitializeUserControls()

        MethodNameLabel.Text = "Device: " + MainForm.myDeviceName(MainForm.CurDevInd)
        UpdateParameters()
    End Sub
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        InitializeUserControls()
        UpdateParameters()
    End Sub
    Private Sub ExececuteMethodButton_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave
        ExececuteMethodButton.Visible = True

    End Sub


    ''' <summary>
    ''' The progress bar runs from 1 to 9 with a step of 1, one step for each of the nine queued
    ''' commands.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 9
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("i")
        SendComandToTxQueue("nr,s")
        SendComandToTxQueue("mr,1")
        SendComandToTxQueue("mr,2")
        SendComandToTxQueue("fd")
        SendComandToTxQueue("mi")
        SendComandToTxQueue("mm")
        SendComandToTxQueue("fl")
        SendComandToTxQueue("mr,98")
        ' Every label reads from the same CurDevInd index, so all of them describe one device.
        lblSerialNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
        lblModelNumber.Text = allGiDevices(MainForm.CurDevInd).ModelNumber
        lblTagNumber.Text = MainForm.myDeviceName(MainForm.CurDevInd)
        lblDeviceFunction.Text = allGiDevices(MainForm.CurDevInd).FD_at_STD
        lblMeterFullScale.Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
        lblTPOption.Text = allGiDevices(MainForm.CurDevInd).GT_CalibrationDate


    End Sub
End Class
