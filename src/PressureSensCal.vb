''' <summary>
''' Pressure sensor calibration. The read,10 reply fills the ADC span/offset labels when
''' PcalOption is 1, otherwise the high/low counts labels.
''' </summary>
Public Class PressureSensCal

    Friend PcalOption As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
