Public Class MeterSettingsDialog

    ''' <summary>
    ''' The form has no control box, so this button is the way out. Hide keeps the form instance.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Ends ShowDialog; under Mono a plain Hide leaves the main window disabled.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()             'dismiss the dialogue 

        ' Clearing the nodes means a later InitializeTreeView starts from an empty tree instead of
        ' adding a second "Device Parameters" root.
        TreeView1.Nodes.Clear()
    End Sub

    Private Sub MeterSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If MainForm.RS232 = True Then
            ' The device number is shown one-based; for example, CurDevInd 0 shows "Device Number:
            ' 1".
            Me.Text = "ELMENIA Settings: Device Number: " & CStr(MainForm.CurDevInd + 1) & "    RS-232 Address: N/A"
        Else
            Me.Text = "ELMENIA Settings: Device Number: " & CStr(MainForm.CurDevInd + 1) & "    RS-485 Address: " & MainForm.strCurrentAddress
        End If

        Call InitializeTreeView()
        TreeView1.Nodes(0).Expand()
    End Sub

    ''' <summary>
    ''' Child indices follow insertion order. Nodes(3) is "Alarms" and Nodes(4) is "Flow
    ''' Totalizers", so inserting a child earlier in the list shifts both.
    ''' </summary>
    Private Sub InitializeTreeView()
        ' Step 1 Add nodes.
        ' BeginUpdate and EndUpdate cause the tree not to redraw until
        ' all changes are complete, which is much faster.
        With TreeView1
            .BeginUpdate()
            .Nodes.Add("Device Parameters")
            .Nodes(0).Nodes.Add("General Info")             ' new Child
            .Nodes(0).Nodes.Add("Measuring Units & FM Mode")             ' new Child
            .Nodes(0).Nodes.Add("Calibration Parameters")             ' new Child
            .Nodes(0).Nodes.Add("Alarms")             ' new Child


            .Nodes(0).Nodes(3).Nodes.Add("Flow Alarm")             ' new Child
            .Nodes(0).Nodes(3).Nodes.Add("Temperature Alarm")             ' new Child

            .Nodes(0).Nodes.Add("Flow Totalizers")             ' new Child
            ' Nodes(4) exists only because "Flow Totalizers" was added on the line above.
            .Nodes(0).Nodes(4).Nodes.Add("Main Totalizer")             ' new Child
            .Nodes(0).Nodes(4).Nodes.Add("Pilot Totalizer")             ' new Child

            .Nodes(0).Nodes.Add("Opt. Output Assignment")             ' new Child
            .Nodes(0).Nodes.Add("General Settings")             ' new Child
            .Nodes(0).Nodes.Add("Diagnostic Events Register")             ' new Child

            .EndUpdate()
            .ExpandAll()
        End With
    End Sub

    ''' <summary>
    ''' Nodes are matched by their display text, so each Case must stay identical to the text added
    ''' in InitializeTreeView. Parent nodes match no Case and leave the right panel unchanged.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Select Case e.Node.Text


            Case "General Info"
                ' Clear removes the previous panel without disposing it, so only one panel is
                ' shown at a time.
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(CopyFilePanel.GetInstance())

            Case "Measuring Units & FM Mode"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(FindDirectoriesPanel.GetInstance())


            Case "Calibration Parameters"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(GasTablePanel.GetInstance())

            Case "Flow Alarm"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(FlowAlarmPanel.GetInstance())

            Case "Temperature Alarm"
                SplitContainer1.Panel2.Controls.Clear()
                ' Without the T/P option, the right panel is left empty.
                If ComPorts.allGiDevices(MainForm.CurDevInd).TPoption = "Y" Then
                    SplitContainer1.Panel2.Controls.Add(TempAlarmPanel.GetInstance())
                End If

            Case "Main Totalizer"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(Total1Panel.GetInstance())

            Case "Pilot Totalizer"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(Total2Panel.GetInstance())

            Case "Opt. Output Assignment"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(OptOutPanel.GetInstance())

            Case "General Settings"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(FUC_Panel.GetInstance())

            Case "Diagnostic Events Register"
                SplitContainer1.Panel2.Controls.Clear()

                SplitContainer1.Panel2.Controls.Add(AER_Panel.GetInstance())

        End Select

    End Sub


End Class
