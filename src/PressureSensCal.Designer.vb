<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PressureSensCal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblADCSpan = New System.Windows.Forms.Label()
        Me.lblADCOffset = New System.Windows.Forms.Label()
        Me.lblHiCounts = New System.Windows.Forms.Label()
        Me.lblLowCounts = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblADCSpan
        '
        Me.lblADCSpan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblADCSpan.Location = New System.Drawing.Point(12, 12)
        Me.lblADCSpan.Name = "lblADCSpan"
        Me.lblADCSpan.Size = New System.Drawing.Size(100, 20)
        Me.lblADCSpan.TabIndex = 0
        '
        'lblADCOffset
        '
        Me.lblADCOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblADCOffset.Location = New System.Drawing.Point(130, 12)
        Me.lblADCOffset.Name = "lblADCOffset"
        Me.lblADCOffset.Size = New System.Drawing.Size(100, 20)
        Me.lblADCOffset.TabIndex = 1
        '
        'lblHiCounts
        '
        Me.lblHiCounts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHiCounts.Location = New System.Drawing.Point(12, 45)
        Me.lblHiCounts.Name = "lblHiCounts"
        Me.lblHiCounts.Size = New System.Drawing.Size(100, 20)
        Me.lblHiCounts.TabIndex = 2
        '
        'lblLowCounts
        '
        Me.lblLowCounts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLowCounts.Location = New System.Drawing.Point(130, 45)
        Me.lblLowCounts.Name = "lblLowCounts"
        Me.lblLowCounts.Size = New System.Drawing.Size(100, 20)
        Me.lblLowCounts.TabIndex = 3
        '
        'PressureSensCal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 80)
        Me.Controls.Add(Me.lblLowCounts)
        Me.Controls.Add(Me.lblHiCounts)
        Me.Controls.Add(Me.lblADCOffset)
        Me.Controls.Add(Me.lblADCSpan)
        Me.Name = "PressureSensCal"
        Me.Text = "Pressure Sensor Calibration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblADCSpan As System.Windows.Forms.Label
    Friend WithEvents lblADCOffset As System.Windows.Forms.Label
    Friend WithEvents lblHiCounts As System.Windows.Forms.Label
    Friend WithEvents lblLowCounts As System.Windows.Forms.Label

End Class
