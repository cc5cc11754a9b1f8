' Holds the shared state of the main window as fields: communication flags and counters,
' per-device control arrays, request flags with their index and value holders, saved settings, and
' logging and alarm flags. The constructor runs InitializeComponent after all field initializers
' have run, so the tables, tooltip and default strings already exist when it starts. Dispose
' releases the components container before handing off to the base form.
Imports VB = Microsoft.VisualBasic

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until assigned, which is why Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Public ProductionVersion As Boolean = False
    Public RS232 As Boolean = True
    Public CommErrorCounter As Integer = 0
    ''' <summary>
    ''' Starts as an empty table with no columns, so code can reference it without a null check
    ''' before any schema is added.
    ''' </summary>
    Public RS485BusTable As DataTable = New DataTable()
    ''' <summary>
    ''' A VB bound of 64 gives 65 slots, indices 0 through 64, each Nothing until set.
    ''' </summary>
    Public myDeviceName(64) As String
    Public TableExsist As Boolean = False

    Friend EventCodeHold As Integer
    Friend AllPISPRequest As Boolean
    Friend AllPIallRead As Boolean
    Friend AllDevSynchronized As Boolean
    Friend FormLoaded As Boolean
    Friend AllPI_TM1_Request As Boolean
    Friend AllPI_TM2_Request As Boolean
    Friend AllPI_Alm_Request As Boolean
    Friend AllPI_TAlm_Request As Boolean
    Friend AllPI_Glob_Request As Boolean
    Friend AllPI_EU_Request As Boolean
    Friend AnalogCalActive As Boolean
    Friend SetSpanActive As Boolean
    ''' <summary>
    ''' Empty-string defaults let these be compared or concatenated at once, without a null check.
    ''' </summary>
    Friend EU_Hold As String = ""
    Friend EU_All_PI_Command As String = ""
    Friend GlobalAlarmRequest As String = ""
    Friend GlobalTotalizerRequest As String = ""
    Friend GlobalPTotalizerRequest As String = ""
    Friend TableLayoutInitialized As Boolean
    Friend MeasureModeHold As String = ""
    Friend PulseMeasureIntervalHold As String = ""

    ''' <summary>
    ''' Each control array declares the same upper bound of 64, so one index from 0 to 64 reaches
    ''' the matching element in every array; all elements are Nothing until controls are created and
    ''' stored.
    ''' </summary>
    Friend DeviceNum(64) As System.Windows.Forms.Label

    Friend TagName(64) As System.Windows.Forms.Label

    Friend SetPoint(64) As System.Windows.Forms.TextBox

    Friend FlowRate(64) As System.Windows.Forms.Label

    Friend Totalizer(64) As System.Windows.Forms.Label

    Friend Totalizer2(64) As System.Windows.Forms.Label

    Friend FlowAlarm(64) As System.Windows.Forms.Label

    Friend DiagEvents(64) As System.Windows.Forms.Label

    Friend Tot1OnOff(64) As System.Windows.Forms.Button

    Friend Tot2OnOff(64) As System.Windows.Forms.Button

    Friend AlmOnOff(64) As System.Windows.Forms.Button

    Friend Tot1Panel(64) As System.Windows.Forms.Panel

    Friend Tot2Panel(64) As System.Windows.Forms.Panel

    Friend AlmPanel(64) As System.Windows.Forms.Panel

    Friend cboEngUnit(64) As System.Windows.Forms.ComboBox

    Friend EUCondition(64) As System.Windows.Forms.Label

    Friend TempReading(64) As System.Windows.Forms.Label

    Friend PressReading(64) As System.Windows.Forms.Label

    Friend TAlmOnOff(64) As System.Windows.Forms.Button

    Friend TAlmPanel(64) As System.Windows.Forms.Panel

    Friend PAlmOnOff(64) As System.Windows.Forms.Button

    Friend PAlmPanel(64) As System.Windows.Forms.Panel

    Friend TempAlarm(64) As System.Windows.Forms.Label

    Friend PressAlarm(64) As System.Windows.Forms.Label

    Private Const ModuleName As String = "MainForm"
    ''' <summary>
    ''' Fixed captions that callers can compare against a button's text to tell which port action it
    ''' offers.
    ''' </summary>
    Friend Const ButtonTextOpenPort As String = "Open Port"
    Friend Const ButtonTextClosePort As String = "Close Port"
    Private maximumTextBoxLength As Integer
    Private IncomingBuffer As String = ""
    Private strRxTerm As String = ""
    Private blFlagCR As Boolean
    Private tqBackColor As Color
    Private AccessFormMarshalDelegate1 As AccessFormMarshalDelegate
    Private monitorTextLength As Integer

    Friend savedOpenPortOnStartup As Boolean
    Friend savedTxRxMonitor As Boolean
    Friend savedErrorRep As Boolean
    Friend savedNumOfErrors As Integer
    Friend savedTxTimeInterval As Integer
    Friend savedLogSampleInt As Integer
    Friend savedRxTimeOut As Integer

    Friend FAlarmStatusHold As String = ""
    Friend AllPI_TM1_Index As Integer
    Friend AllPI_TM1_RawIndex As Integer
    ''' <summary>
    ''' No initializer, so this starts as Nothing, unlike the empty-string holders above.
    ''' </summary>
    Friend AllPI_TM1_Value As String
    Friend strAllPI_TM1_Address As String
    Friend AllPI_TM2_Index As Integer
    Friend AllPI_TM2_RawIndex As Integer
    Friend AllPI_TM2_Value As String
    Friend strAllPI_TM2_Address As String
    Friend AllPI_Alm_Index As Integer
    Friend AllPI_Alm_RawIndex As Integer
    Friend AllPI_Alm_Value As String
    Friend strAllPI_Alm_Address As String
    Friend AllPI_TAlm_Index As Integer
    Friend AllPI_TAlm_RawIndex As Integer
    Friend AllPI_TAlm_Value As String
    Friend strAllPI_TAlm_Address As String
    Friend AllPI_EU_Index As Integer
    Friend AllPI_EU_Value As String
    Friend strAllPI_EU_Address As String

    ''' <summary>
    ''' Default colours, green for received and red for transmitted.
    ''' </summary>
    Private colorReceive As Drawing.Color = Color.Green
    Private colorTransmit As Drawing.Color = Color.Red
    Friend RunPIupdateActive As Boolean = False
    Friend RunAllPIupdateActive As Boolean = False
    Friend PITable As DataTable = New DataTable()

    Friend SyncCurrentActive As Boolean = False
    Friend SyncAllActive As Boolean = False

    Friend PILogFileOpened As Boolean = False
    Friend PILogFileHeader As Boolean = False
    Friend PILogRecActive As Boolean = False
    Friend AllPILogRecActive As Boolean = False
    Friend AlarmLogFileOpened As Boolean = False

    Friend Total1HitLimit As Boolean = False
    Friend Total2HitLimit As Boolean = False
    Friend MixtureActive As Boolean = False

    ''' <summary>
    ''' Created by a field initializer, so it exists before the constructor calls
    ''' InitializeComponent.
    ''' </summary>
    Private toolTip1 As System.Windows.Forms.ToolTip = New System.Windows.Forms.ToolTip()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Excludes this method from the debugger's Just My Code stepping.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' then and not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
