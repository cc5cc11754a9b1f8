''' <summary>
''' Common frame of the Device Settings panels: the settings group with its Execute and Reset
''' buttons, and the description of the panel below it. A panel adds its own controls to GroupBox2
''' and handles the two buttons.
''' </summary>
Public Class TaskPanelBase

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
