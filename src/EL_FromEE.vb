''' <summary>
''' Event log read from the device and zero adjustment. ComPorts fills allELRecords from
''' "sl,r,<i>" replies and drives the zero controls from z and read,2 replies.
''' </summary>
Public Class EL_FromEE

    ''' <summary>One event log record.</summary>
    Public Structure ELRecord
        Public EventIndex As String
        Public EL_Date As String
        Public EL_Time As String
        Public EventCode As String
        Public EventDescription As String
    End Structure

    ' Indexed by the <i> of "sl,r,<i>"; 0..999 covers any three-digit index.
    Friend allELRecords(999) As ELRecord
    Friend EL_Active As Boolean = False
    Friend DoZeroNow_Active As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
