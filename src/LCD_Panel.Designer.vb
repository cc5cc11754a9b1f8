<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LCD_Panel
    Inherits MelsaNia.TaskPanelBase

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumLCDContrast = New System.Windows.Forms.NumericUpDown()
        Me.NumLCD_BL = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumLCDContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumLCD_BL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 64)
        Me.DescriptionTextBox.Text = "Sets/Reads the LCD: mode, LT value, contrast, back light level and the mask of " & _
            "displayed items."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.NumLCD_BL)
        Me.GroupBox2.Controls.Add(Me.NumLCDContrast)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Text = "LCD Settings"
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"S", "Other"})
        Me.ComboBox1.Location = New System.Drawing.Point(20, 25)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(20, 60)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown1.TabIndex = 1
        '
        'NumLCDContrast
        '
        Me.NumLCDContrast.Location = New System.Drawing.Point(120, 60)
        Me.NumLCDContrast.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumLCDContrast.Name = "NumLCDContrast"
        Me.NumLCDContrast.Size = New System.Drawing.Size(60, 20)
        Me.NumLCDContrast.TabIndex = 2
        '
        'NumLCD_BL
        '
        Me.NumLCD_BL.Location = New System.Drawing.Point(220, 60)
        Me.NumLCD_BL.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumLCD_BL.Name = "NumLCD_BL"
        Me.NumLCD_BL.Size = New System.Drawing.Size(60, 20)
        Me.NumLCD_BL.TabIndex = 3
        '
        'LCD_Panel
        '
        Me.Name = "LCD_Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumLCDContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumLCD_BL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumLCDContrast As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumLCD_BL As System.Windows.Forms.NumericUpDown

End Class
