<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPanelBase
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ExececuteMethodButton = New System.Windows.Forms.Button()
        Me.ResetValuesButton = New System.Windows.Forms.Button()
        Me.DescriptionGroupBox = New System.Windows.Forms.GroupBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.MethodNameLabel = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.DescriptionGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ExececuteMethodButton)
        Me.GroupBox2.Controls.Add(Me.ResetValuesButton)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(401, 315)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Location = New System.Drawing.Point(57, 274)
        Me.ExececuteMethodButton.Name = "ExececuteMethodButton"
        Me.ExececuteMethodButton.Size = New System.Drawing.Size(120, 25)
        Me.ExececuteMethodButton.TabIndex = 90
        Me.ExececuteMethodButton.Text = "Execute"
        Me.ExececuteMethodButton.UseVisualStyleBackColor = True
        '
        'ResetValuesButton
        '
        Me.ResetValuesButton.Location = New System.Drawing.Point(225, 274)
        Me.ResetValuesButton.Name = "ResetValuesButton"
        Me.ResetValuesButton.Size = New System.Drawing.Size(120, 25)
        Me.ResetValuesButton.TabIndex = 91
        Me.ResetValuesButton.Text = "Reset"
        Me.ResetValuesButton.UseVisualStyleBackColor = True
        '
        'DescriptionGroupBox
        '
        Me.DescriptionGroupBox.Controls.Add(Me.DescriptionTextBox)
        Me.DescriptionGroupBox.Location = New System.Drawing.Point(3, 318)
        Me.DescriptionGroupBox.Name = "DescriptionGroupBox"
        Me.DescriptionGroupBox.Size = New System.Drawing.Size(401, 100)
        Me.DescriptionGroupBox.TabIndex = 1
        Me.DescriptionGroupBox.TabStop = False
        Me.DescriptionGroupBox.Text = "Description"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 19)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.ReadOnly = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(384, 20)
        Me.DescriptionTextBox.TabIndex = 0
        Me.DescriptionTextBox.TabStop = False
        '
        'MethodNameLabel
        '
        Me.MethodNameLabel.AutoSize = True
        Me.MethodNameLabel.Location = New System.Drawing.Point(6, 422)
        Me.MethodNameLabel.Name = "MethodNameLabel"
        Me.MethodNameLabel.Size = New System.Drawing.Size(0, 13)
        Me.MethodNameLabel.TabIndex = 2
        '
        'TaskPanelBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MethodNameLabel)
        Me.Controls.Add(Me.DescriptionGroupBox)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "TaskPanelBase"
        Me.Size = New System.Drawing.Size(410, 437)
        Me.GroupBox2.ResumeLayout(False)
        Me.DescriptionGroupBox.ResumeLayout(False)
        Me.DescriptionGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ExececuteMethodButton As System.Windows.Forms.Button
    Friend WithEvents ResetValuesButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MethodNameLabel As System.Windows.Forms.Label

End Class
