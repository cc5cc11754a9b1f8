''' <summary>
''' Gas mixture. While MixtureConfLoaded is set, the S reply stores the set point for the device
''' whose one-based number is in numDevNum(MixDevInd); 0 means no device.
''' </summary>
Public Class Mixture

    Friend MixtureConfLoaded As Boolean = False
    Friend MixDevInd As Integer = 0
    Friend numDevNum(3) As NumericUpDown

    Public Sub New()
        InitializeComponent()
        For i As Integer = 0 To 3
            numDevNum(i) = New NumericUpDown With {.Location = New Point(15, 22 + i * 28), .Maximum = 64, .Name = "numDevNum" & i, .Size = New Size(60, 20), .TabIndex = i}
            GroupBox1.Controls.Add(numDevNum(i))
        Next
    End Sub

End Class
