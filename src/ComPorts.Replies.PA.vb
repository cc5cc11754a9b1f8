' Parses a device's reply to a pressure-alarm command and stores the values on the current device
' entry, picked by MainForm.CurDevInd in allGiDevices or allPiDevices. The expected reply format
' comes from Arguments(0) of the shared myCommandInfo, so that object must describe the command
' this reply answers. When the pressure-alarm panel already exists its controls are refreshed too,
' and an enable/disable reply may also repaint a main-form indicator. The result is True only when
' the number of fields parsed equals the count that branch expects.
Imports MelsaNia.ComPorts.CommandInfo
Imports System.IO.Ports

Partial Public Class ComPorts

    ''' <summary>
    ''' Each format error writes a console message and returns False. A wrong NumOfArg for "s",
    ''' "E"/"D" or "r", or an unmatched Arguments(0), also returns False, but with no message.
    ''' </summary>
    Friend Function Process_PA_Message(ByVal Reply As String) As Boolean
        Dim Field As String, Count As Integer, x As Integer, N As Integer, Rest As String
        ' Delimiter starts as ":" and is switched to "," inside the "s" branch once the prefix is
        ' split off.
        Dim Status As Boolean = False, Delimiter As String = ":", isPresAlmNull As Boolean = False

        ' The panel's existence is tested once here, so the GetInstance calls below are made only
        ' if an instance existed on entry.
        isPresAlmNull = (PresAlarmPanel.panelInstance Is Nothing)

        With myCommandInfo
            Select Case .Arguments(0)
                Case "s"
                    If .NumOfArg = 1 Then
                        ' A status reply looks like "PAS:R,10,20". For that reply the prefix is
                        ' "PAS", the mode becomes "E", the low limit is "10" and the high limit is
                        ' "20", giving Count 3.
                        N = 3
                        x = InStr(Reply, Delimiter)
                        If x > 0 Then
                            Field = Left(Reply, x - 1)
                            If Field = "PAS" Then
                                Rest = Mid(Reply, x + 1)
                                Delimiter = ","
                                x = InStr(Rest, Delimiter)
                                If x > 0 Then
                                    Field = Left(Rest, x - 1)
                                    ' Any first field other than "R", including an empty one,
                                    ' stores mode "D" and unchecks the radio button.
                                    If Field = "R" Then
                                        allGiDevices(MainForm.CurDevInd).PresAlarmMode = "E"
                                    Else
                                        allGiDevices(MainForm.CurDevInd).PresAlarmMode = "D"
                                    End If
                                    If Not isPresAlmNull Then
                                        If Field = "R" Then
                                            PresAlarmPanel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            PresAlarmPanel.GetInstance.RadioButton1.Checked = False
                                        End If
                                    End If
                                    Rest = Mid(Rest, x + 1)
                                    Count = Count + 1
                                    x = InStr(Rest, Delimiter)
                                    If x > 0 Then
                                        Field = Left(Rest, x - 1)
                                        allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = Field
                                        If Not isPresAlmNull Then PresAlarmPanel.GetInstance.txtAlarmLPL.Text = Field
                                        Rest = Mid(Rest, x + 1)
                                        Count = Count + 1
                                        ' Everything after the second comma becomes the high
                                        ' limit, including any further commas.
                                        If Len(Rest) > 0 Then
                                            allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = Rest
                                            If Not isPresAlmNull Then PresAlarmPanel.GetInstance.txtAlarmHPL.Text = Rest
                                            Count = Count + 1
                                        Else
                                            Console.WriteLine("Argument#3 is missing")
                                            Return Status
                                        End If
                                    Else
                                        Console.WriteLine("Argument#2 is missing")
                                        Return Status
                                    End If
                                Else
                                    Console.WriteLine("Argument#1 is missing")
                                    Return Status
                                End If
                            Else
                                Console.WriteLine("Command is not: pa")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                            Return Status
                        End If
                        ' Every path that reaches this line has added three to Count, so Status
                        ' becomes True.
                        If Count = N Then Status = True
                    End If
                Case "E", "D"
                    If .NumOfArg = 1 Then
                        N = 1
                        ' An enable/disable reply looks like "PAE" or "PAD". Everything after the
                        ' first two characters is stored as the mode without further checks.
                        Field = Left(Reply, 2)
                        If Field = "PA" Then
                            Rest = Mid(Reply, 3)
                            If Len(Rest) > 0 Then
                                allGiDevices(MainForm.CurDevInd).PresAlarmMode = Rest
                                Count = Count + 1
                                ' The indicator is repainted only while RunPIupdateActive is set
                                ' and SyncCurrentActive is not. Any mode other than "D" shows as
                                ' green "E".
                                If MainForm.RunPIupdateActive Then
                                    If Not MainForm.SyncCurrentActive Then
                                        If Rest = "D" Then
                                            MainForm.PAlmOnOff(0).BackColor = Color.Red
                                            MainForm.PAlmOnOff(0).Text = "D"
                                        Else
                                            MainForm.PAlmOnOff(0).BackColor = Color.GreenYellow
                                            MainForm.PAlmOnOff(0).Text = "E"
                                        End If
                                    End If
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Command is not: PA,E or PA,D")
                            Return Status
                        End If
                        If Count = N Then Status = True
                    End If
                Case "h", "l"
                    If .NumOfArg = 2 Then
                        N = 1
                        ' A limit reply looks like "PAH:50", which stores "50" as the high limit.
                        ' With no colon, InStr returns 0 and Mid(Reply, 1) yields the whole reply,
                        ' so "PAH50" is stored as "PAH50".
                        Field = Left(Reply, 3)
                        x = InStr(Reply, Delimiter)
                        Rest = Mid(Reply, x + 1)
                        If Field = "PAH" Then
                            allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = Rest
                        ElseIf Field = "PAL" Then
                            allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = Rest
                        Else
                            Console.WriteLine("Command is not: PA,H or PA,L")
                            Return Status
                        End If
                        ' The panel is not touched here; only the device field changes.
                        Count = Count + 1
                        If Count = N Then Status = True
                    Else
                        Console.WriteLine("Wrong number of arguments")
                        Return Status
                    End If
                Case "r"
                    If .NumOfArg = 1 Then
                        N = 1
                        ' The reply is a bare reading letter with no prefix. An empty reply gets
                        ' the delimiter message even though no delimiter is parsed.
                        If Len(Reply) > 0 Then
                            ' A non-empty reply other than N, L, H or D leaves Count at 0, so the
                            ' result is False with no message.
                            If Reply = "N" Or Reply = "L" Or Reply = "H" Or Reply = "D" Then
                                ' The reading is stored in allPiDevices, while the mode checked
                                ' below is read from allGiDevices at the same index.
                                allPiDevices(MainForm.CurDevInd).PressAlarmReading = Reply
                                Count = Count + 1
                                If Not isPresAlmNull Then
                                    ' With the alarm mode "D", the label is greyed out and shows
                                    ' "D" whatever the reading. Otherwise it shows the reading,
                                    ' with a yellow background for any value but "N".
                                    If allGiDevices(MainForm.CurDevInd).PresAlarmMode = "D" Then
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.Text = "D"
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.BackColor = Color.WhiteSmoke
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.Enabled = False
                                    Else
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.Enabled = True
                                        PresAlarmPanel.GetInstance.lblPAlarmStatus.Text = Reply
                                        If Not Reply = "N" Then
                                            PresAlarmPanel.GetInstance.lblPAlarmStatus.BackColor = Color.Yellow
                                        Else
                                            PresAlarmPanel.GetInstance.lblPAlarmStatus.BackColor = Color.WhiteSmoke
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                            Return Status
                        End If
                        If Count = N Then Status = True
                    End If
            End Select
        End With
        ' This is also reached when Arguments(0) matches no case, in which case Status is still
        ' False.
        Return Status
    End Function

End Class
