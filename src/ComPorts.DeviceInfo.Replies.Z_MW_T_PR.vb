Imports System.IO.Ports
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class ComPorts

#Region "Declaration Section"
  ''' <summary>
  ''' Live readings and states per device. Entries are indexed by MainForm.CurDevInd, and trailing
  ''' letters name the reply each field comes from.
  ''' </summary>
  Public Structure DeviceProcessInfo
    Dim SetPoint As String
    Dim VolFlow As String
    Dim TempReading As String
    Dim PressReading As String
    Dim MassFlow As String
    Dim Total1HitLimit As Boolean
    Dim Total2HitLimit As Boolean
    Dim FlowAlarmStatusHold As String
    Dim TempAlarmStatusHold As String
    Dim Total1Reading As String
    Dim Total2Reading As String
    Dim BackDoorEnabled As String
    Dim FlowAlarmReading As String
    Dim AllPIErrorCounter As Integer
    Dim ActuallyOnBus As Boolean
    Dim DiagnosticEventReg As String
    Dim CalTimerReading As String 'Z,T
    Dim AutoZeroStatus As String 'Z,N
    Dim AutoZeroNowStatus As String 'Z,S
    Dim ZeroValue As String 'Z,V
    Dim TempAlarmReading As String
    Dim PressAlarmReading As String
  End Structure 'DeviceProcessInfo

  ''' <summary>
  ''' Configuration values per device, indexed by MainForm.CurDevInd like allPiDevices.
  ''' </summary>
  Public Structure DeviceGeneralInfo
    Dim FullScaleFlow As String
    Dim DeviceFunction As String 'U
    Dim TPoption As String
    Dim FOutputType As String 'F
    Dim TOutputType As String 'T
    Dim VolFlowUnits As String 'V
    Dim MassFlowUnits As String 'M
    Dim SavedSetPoint As String 'N
    Dim PresentOnBus As Boolean
    Dim PowerOnDelay As String 'D
    Dim FlowUnitsConditions As String 'C
    Dim SerialNumber As String 'I
    Dim ModelNumber As String 'X
    Dim FlowingFluid As String 'A
    Dim UserTagNumber As String 'U
    Dim FlowAlarmMode As String 'K
    Dim FlowAlarmPV As String
    Dim HighFlowAlarmLimit As Double
    Dim LowFlowAlarmLimit As Double
    Dim FlowAlarmDelay As String
    Dim FlowAlarmLatch As Boolean 'K
    Dim FlowAlarmLatchCode As String 'K
    Dim TempAlarmLatchCode As String 'R
    Dim RS485Address As String
    Dim HighTempAlarmLimit As String
    Dim LowTempAlarmLimit As String
    Dim TempAlarmDelay As String
    Dim TempAlarmLatch As Boolean
    Dim TempAlarmLatchHigh As Boolean 'R
    Dim PresAlarmMode As String
    Dim HighPresAlarmLimit As String
    Dim LowPresAlarmLimit As String
    Dim PresAlarmDelay As String
    Dim PresAlarmLatch As Boolean 'P
    Dim Total1Mode As String
    Dim Total1PV As String
    Dim StartTotal1atFlow As Double
    Dim Total1VolLimit As Double
    Dim Total1PODelay As String
    Dim Total1AutoResetMode As Boolean 'G
    Dim Total1ARDelay As String 'G
    Dim N2_RollBack As String
    Dim Total2Mode As String
    Dim Total2PV As String
    Dim StartTotal2atFlow As Double
    Dim Total2VolLimit As Double
    Dim Total2PODelay As String
    Dim Total2AutoResetMode As Boolean 'H
    Dim Total2ARDelay As String 'H
    Dim Total2Locked As Boolean 'H
    Dim Total2CountDirection As String 'H
    Dim POMode As String 'P
    Dim POStartFlow As String 'P
    Dim POUnitPerPulse As String 'P
    Dim POActiveTime As String 'P
    Dim AO1PV As String
    Dim AO1Value4mA As String
    Dim AO1Value20mA As String
    Dim AO2PV As String
    Dim AO2Value4mA As String
    Dim AO2Value20mA As String
    Dim VolFlowEUindex As String
    Dim DigOptOut1 As String
    Dim DigOptOut2 As String
    Dim PWM_NRF_NumSampl As String
    Dim PWM_NRF_TimeLimit As String
    Dim PWM_NRF_ErrorLimit As String
    Dim PWM_VortexFreqSource As String
    Dim PWM_PulseMeasureInt As String
    Dim PWM_FlowDamping As String
    Dim PWM_TurbWindow As String
    Dim PWM_FlowLinearizer As String
    Dim FFT_AttMode As String
    Dim FFT_TargetLevel As String
    Dim FFT_SampleRate As String
    Dim FFT_TriggerLevel As String
    Dim FFT_NoizeThresh As String
    Dim FFT_Mode As String
    Dim FFT_DampingMode As String
    Dim LowFreqCutOff As String
    Dim HighFreqCutOff As String
    Dim CalibrationFactor As String
    Dim LowFlowCutOff As String
    Dim FF_Type As String 'FF
    Dim FF_Index As String 'FF
    Dim FD_at_STD As String
    Dim GD_MolWaight As String 'GD
    Dim GD_CritTempF As String 'GD
    Dim GD_CritPresPSIA As String 'GD
    Dim FlowReadingAveraging As String
    Dim CalibrationFluidName As String
    Dim STD_T As String
    Dim STD_P As String
    Dim Normal_T As String
    Dim Normal_P As String
    Dim Actual_T As String
    Dim Actual_P As String 'Actual_P
    Dim API_Dens As String 'API_Dens
    Dim MatedDeviceSerNumber As String
    Dim API_K1 As String
    Dim OG_DensityMode As String
    Dim GasTableNumber As String
    Dim FlowAlarmLatchHigh As Boolean 'K
    Dim GT_CalibrationDate As String
    Dim GT_CalDateDue As String
    Dim OperGasKF_RelN2 As String
    Dim DecimalPointPrecision As String
    Dim KFInternalIndexName As String
    Dim UDUnitKfactor As String
    Dim UDUnitTimeBase As String
    Dim UDUnitUseDensity As String
    Dim KfactorMode As String
    Dim KFInternalIndex As String
    Dim KFUserDefindVal As String
    Dim SEL_CI As String
    Dim SEL_RC As String
    Dim SEL_Date As String
    Dim SEL_Time As String
    Dim SEL_Code As String
    Dim SEL_LM As String
    Dim LCD_Diagnostic As String
    Dim LCD_Mask As String
    Dim DiagnosticEvent As String
    Dim PSP_Loop As String
    Dim PSP_RunFlag As Boolean
    Dim PSP_Mask As String
    Dim LCD_Contrast As String
    Dim LCD_BackLight As String
    Dim KFInternalIndexValue As String
    Dim DL_CI As String
    Dim UserTagName As String
    Dim UserDefTagName As String
    Dim TempAlarmMode As String
    Dim FlowMeasureMode As String
    Dim PulseMeasurInterval As String
  End Structure 'DeviceGeneralInfo


  ''' <summary>
  ''' Arguments(0) holds the sub-command letter for Z replies and the memory index for MW replies;
  ''' the Z handler accepts only NumOfArg = 1.
  ''' </summary>
  Friend Structure CommandInfo 'structure to hold each commnad with it's arguments
    Dim Command As String
    Dim NumOfArg As Integer
    Dim Arguments() As String
    Dim ValidationField As String
  End Structure 'CommandInfo

  Friend Delegate Function WriteToComPortDelegate(ByVal textToWrite As String) As Boolean

  Friend Delegate Sub UserInterfaceDataEventHandler(ByVal action As String, _
                                            ByVal formText As String, ByVal textColor As Color)

#End Region 'Declaration Section

#Region "Process Message Section"
''' <summary>
''' Handles replies to Z sub-commands; the letter in myCommandInfo.Arguments(0) chooses the reply
''' format expected, upper or lower case alike.
''' </summary>
Friend Function Process_Z_Message(ByVal Reply As String) As Boolean
    'Procedure will process response from the serial port 
    ' and 
    'it parses out the IComCode and Zero Point value
    Dim ReplyField As String
    Dim CommaIndx, NumOfArg As Integer
    Dim RetVal As Boolean = False
    Dim ValueStr As String
    Dim Delimiter As String
    Dim GasTablePanelClosed As Boolean
    Dim ZeroPercent As Double
    Delimiter = ","
    GasTablePanelClosed = False
    GasTablePanelClosed = GasTablePanel.panelInstance Is Nothing
    '----- Z,N message processing Start-----------------------------
    Select Case myCommandInfo.Arguments(0)
      Case "n", "N"
        If myCommandInfo.NumOfArg = 1 Then
          NumOfArg = 1
          ' The reply must be exactly "ZN". The "N" status set here is what the Z,S handler checks
          ' before finishing a run.
          If Reply = "ZN" Then
            allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N"
          Else
            Console.WriteLine("Not a Z,N command")
            Return RetVal
          End If
        Else
          Console.WriteLine("Wrong Number of Arguments for Z,N command")
          Return RetVal
        End If
        '----- Z,N message processing END-------------------------------
        '----- Z,W message processing Start-----------------------------
      Case "w", "W"
        If myCommandInfo.NumOfArg = 1 Then
          NumOfArg = 1
          ' ZW is only checked for a match; nothing is stored.
          If Reply = "ZW" Then
          Else
            Console.WriteLine("Not a Z,W command")
            Return RetVal
          End If
          '--- Z,W Message processing END-------------------------------
        Else
          Console.WriteLine("Wrong Number of Arguments for Z,W command")
          Return RetVal
        End If
        '----- Z,S Message processing Start-----------------------------
      Case "s", "S"
        If myCommandInfo.NumOfArg = 1 Then 'Number of Arguments
          NumOfArg = 1
          ' Error#6 is taken as the end of a zero-now run, but only while the run is active and
          ' the status is still "N"; otherwise it is ignored.
          If Reply = "Error#6" Then
            If EL_FromEE.DoZeroNow_Active Then
              If allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N" Then
                ' Status "D" marks the run as done, and the screen is put back to its idle state:
                ' buttons enabled, timer stopped, progress hidden.
                allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "D"
                EL_FromEE.Button5.Enabled = True
                EL_FromEE.Timer1.Stop()
                EL_FromEE.Timer1.Enabled = False
                EL_FromEE.DoZeroNow_Active = False
                EL_FromEE.Label5.Visible = False
                EL_FromEE.GroupBox1.Enabled = True
                EL_FromEE.Button2.Enabled = True
                EL_FromEE.ProgressBar1.Visible = False
                EL_FromEE.Label3.Visible = False
              End If
            End If
          Else 'Reply is not Error#6
            ' InStr is 1-based and gives 0 when there is no comma. For "ZNI,2100" it gives 4, so
            ' the code is "ZNI" and the value is "2100".
            CommaIndx = InStr(Reply, Delimiter, CompareMethod.Binary)
            If CommaIndx > 0 Then 'Found delimiter ','
              ReplyField = Left(Reply, CommaIndx - 1)
              ' The diagnostic label is written only while that form is loaded.
              If Diagnostic.FormCompLoaded Then
                Diagnostic.lblDescr(3).Text = Reply 'COMMAND
              End If
              If ReplyField = "ZNI" Then
                allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N"
                If EL_FromEE.DoZeroNow_Active Then
                  EL_FromEE.Label5.Visible = True
                End If
                ' A reply of "ZNI," leaves an empty value and takes the missing-argument path.
                ValueStr = Mid(Reply, CommaIndx + 1)
                If Len(ValueStr) > 0 Then 'Verify 2nd argument exist
                  allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus = ValueStr
                  If EL_FromEE.DoZeroNow_Active Then
                    EL_FromEE.lblDacZeroCounts.Text = ValueStr
                    EL_FromEE.lblDacZeroCounts.BackColor = Color.Beige
                    ' CInt throws on text that is not numeric, so the value must be a plain
                    ' integer that also fits the progress bar's range.
                    EL_FromEE.ProgressBar1.Value = CInt(ValueStr)
                    ' Counts are shown as a percent of the distance to the nearer end of 0..4095.
                    ' For example, 3000 gives (4095-3000)/40.95 = 26.74 %, 1000 gives 24.42 %, and
                    ' exactly 2047 is shown as 50 %.
                    If CInt(ValueStr) > 2047 Then
                      ZeroPercent = (4095 - CInt(ValueStr)) / 40.95
                    ElseIf CInt(ValueStr) < 2047 Then
                      ZeroPercent = CInt(ValueStr) / 40.95
                    Else
                      ZeroPercent = 50
                    End If
                    EL_FromEE.Label3.Text = Format(ZeroPercent, "##0.0#") & " %"
                  End If
                Else 'string is 0 length
                  Console.WriteLine("Zero value Argument is missing for Z,S command")
                  Return RetVal
                End If 'End Check for the Zero value of Argument
              Else 'Command is other thanZNI i.e ZNF,
                ' Any other code ends an active zero-now run the same way Error#6 does.
                If EL_FromEE.DoZeroNow_Active Then
                  allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "D"
                  EL_FromEE.Button5.Enabled = True
                  EL_FromEE.Timer1.Stop()
                  EL_FromEE.Timer1.Enabled = False
                  EL_FromEE.DoZeroNow_Active = False
                  EL_FromEE.Label5.Visible = False
                  EL_FromEE.GroupBox1.Enabled = True
                  EL_FromEE.Button2.Enabled = True
                  EL_FromEE.ProgressBar1.Visible = False
                  EL_FromEE.Label3.Visible = False
                Else 'ZNF, Not received AND NOT doing Zero Now
                  Console.WriteLine("Command is not: Z,S")
                End If
                Return RetVal
              End If 'Checking for the argument
            Else 'Missing Delimeter ','
              ' A reply with no comma is only logged; nothing is stored and no screen changes.
              Console.WriteLine("Delimiter ',' missing during Z,S command, while AutoZero active")
            End If 'Check for comma delimiter
          End If 'Check for "Error6" condition
        Else 'Wrong Number of Arguments for Z,S
          Console.WriteLine("Wrong Number of Arguments for Z,S command")
          Return RetVal
        End If 'CheckNumber of Arguments
        '--- Z,S Message processing END-------------------------------
        '----- Z,V Message processing Start-----------------------------
      Case "v", "V"
        If myCommandInfo.NumOfArg = 1 Then 'Number of Arguments
          NumOfArg = 1
          CommaIndx = InStr(Reply, Delimiter, CompareMethod.Binary)
          If CommaIndx > 0 Then 'Found delimiter ','
            ReplyField = Left(Reply, CommaIndx - 1)
            'Verify Z,V command
            If ReplyField = "ZV" Then
              ValueStr = Mid(Reply, CommaIndx + 1)
              If Len(ValueStr) > 0 Then 'Verify 2nd argument exist and validate
                allPiDevices(MainForm.CurDevInd).ZeroValue = ValueStr
                ' ZeroValue is stored before this check, so a value outside 0..4095 is kept in the
                ' device state but not put on the control. CInt throws on non-numeric text.
                If CInt(ValueStr) >= 0 And CInt(ValueStr) < 4096 Then
                  EL_FromEE.NumericUpDown1.Value = (CInt(ValueStr))
                End If
              Else
                Console.WriteLine("Second argument is missing for Z,V command")
                Return RetVal
              End If
            Else
              Console.WriteLine("Not a Z,V command")
              Return RetVal
            End If
          Else
            Console.WriteLine("Delimiter is missing for Z,V command")
            Return RetVal
          End If
          '--- Z,V Message processing END-------------------------------
        Else
          Console.WriteLine("Wrong Number of Arguments for Z,V command")
          Return RetVal
        End If
    End Select
    Return RetVal
  End Function 'end Z_ command processing

  ''' <summary>
  ''' Parses "MW,&lt;index&gt;,&lt;data&gt;" replies to memory-write requests; the sent index is in
  ''' myCommandInfo.Arguments(0).
  ''' </summary>
  Friend Function Process_MW_Message(ByVal Reply As String) As Boolean
    'Procedure will process response from the serial port 
    'and
    'it parses out the AlarmLimit Data
    Dim ReplyField As String
    Dim CommaIndx, CommandIndex As Integer
    Dim RetVal As Boolean = False
    Dim RestOfReply, DataStr As String
    Dim Delimiter As String
    Delimiter = ","
    ' CType throws if the sent argument is not numeric.
    CommandIndex = CType(myCommandInfo.Arguments(0), Integer)
    ' The raw reply is echoed before any checks, so malformed replies are shown on the EE access
    ' screen too.
    If EE_Access.EE_Access_Active Then
      EE_Access.Label5.Text = Reply
    End If
    Select Case CommandIndex
      ' Indexes outside 0..101 are not parsed at all.
      Case 0 To 101
        If Len(Reply) > 0 Then 'Verify Reply (2nd argument) exist
          CommaIndx = InStr(Reply, Delimiter, CompareMethod.Binary)
          If CommaIndx > 0 Then 'Found one delimiter ','
            ReplyField = Left(Reply, CommaIndx - 1)
            If ReplyField = "MW" Then
              ' Only the first two commas split the reply. For "MW,100,TAG,1" the index is "100"
              ' and the data is "TAG,1".
              RestOfReply = Mid(Reply, CommaIndx + 1)
              CommaIndx = InStr(RestOfReply, Delimiter, CompareMethod.Binary)
              If CommaIndx > 0 Then 'Found second delimiter ','
                ReplyField = Left(RestOfReply, CommaIndx - 1)
                ' A reply for a different index than the one sent is rejected; CInt throws if that
                ' field is not numeric.
                If CInt(ReplyField) = CommandIndex Then 'Received EE index matches
                  DataStr = Mid(RestOfReply, CommaIndx + 1)
                  If Len(DataStr) > 0 Then 'Verify 3rd argument exist
                    ' Of the accepted indexes, only 100 stores anything: the user-defined tag
                    ' name.
                    Select Case CommandIndex
                      Case 100
                        allGiDevices(MainForm.CurDevInd).UserDefTagName = DataStr
                      Case Else
                        Return RetVal
                    End Select
                  Else
                    Console.WriteLine("The length of second argument in MW command is zero")
                    Return RetVal
                  End If
                Else
                  If CommandIndex = 100 Then
                    'Label is different from the one is sent
                    Console.WriteLine("Received EE Index: " & ReplyField & " does not match with EE index in MW command: " & CommandIndex)
                  End If
                  Return RetVal
                End If
              Else
                Console.WriteLine("Second delimiter missing for MW command")
                Return RetVal
              End If
            Else
              Console.WriteLine("Not a MW command")
              Return RetVal
            End If
          Else
            Console.WriteLine("First delimiter missing for MW command")
            Return RetVal
          End If
        Else
          Console.WriteLine("No Reply for MW command")
          Return RetVal
        End If
      Case Else
    End Select
  End Function 'Process_MW_Message

  ''' <summary>
  ''' Takes the temperature reply, either Error#1 or a reading, and stores it for the current
  ''' device.
  ''' </summary>
  Friend Function Process_T_Message(ByVal Reply As String) As Boolean
    'Procedure will alternately process responses from the serial port
    'Both device types will only return 1 response (format Error#1 or
    'nnn.n Deg C). So, this parses the incoming string
    'and sends it to the Temperature Reading label.
    Dim x As Integer
    Dim RetVal As Boolean = False
    Dim Count As Boolean = False
    Dim RequiredCount As Integer = 1
    ' An empty reply stores nothing.
    If Len(Reply) > 0 Then 'Verify Data (3rd argument) exist
      '-----to verify if PIupdate is active    
      If MainForm.RunAllPIupdateActive = False Then
        If MainForm.SyncAllActive = False Then
          allPiDevices(MainForm.CurDevInd).TempReading = Reply
          ' Error#1 is read as no RTD fitted; any other non-empty reply counts as RTD present.
          If Reply = "Error#1" Then
            MainForm.ToolStripStatusLabel16.Text = "RTD: N"
            allGiDevices(MainForm.CurDevInd).TPoption = "N"
          Else
            MainForm.ToolStripStatusLabel16.Text = "RTD: Y"
            allGiDevices(MainForm.CurDevInd).TPoption = "Y"
            If MainForm.RunPIupdateActive = False Then
            End If
          End If
        End If
      End If
      '------Verify sync all device is inactive and RunPIupdate button pressed to enable serial communication
      If MainForm.SyncAllActive = False And MainForm.RunAllPIupdateActive Then
        allPiDevices(MainForm.CurDevInd).TempReading = Reply
      End If
      x = x + 1
    Else
      Console.WriteLine("Data Field is missing for T command")
      Return RetVal
    End If
    If x = RequiredCount Then
      RetVal = True
    End If
    Return RetVal
  End Function

  ''' <summary>
  ''' Takes the pressure reply, either Error#1 or a reading, and stores it for the current device.
  ''' </summary>
  Friend Function Process_PR_Message(ByVal Reply As String) As Boolean
    'Procedure will alternately process responses from the serial port
    'Both device types will only return 1 response (format Error#1 or
    'nnn.n PSIA. So, this parses the incoming string
    'and sends it to the Pressure Reading label.
    Dim x As Integer
    Dim RetVal As Boolean = False
    Dim Count As Boolean = False
    Dim RequiredCount As Integer = 1
    If Len(Reply) > 0 Then 'Verify Data (3rd argument) exist
      '-----to verify if PIupdate is active    
      If MainForm.RunAllPIupdateActive = False Then
        If MainForm.SyncAllActive = False Then
          allPiDevices(MainForm.CurDevInd).PressReading = Reply
        End If
      End If
      '------Verify sync all device is inactive and RunPIupdate button pressed to enable serial communication
      If MainForm.SyncAllActive = False And MainForm.RunAllPIupdateActive Then
        allPiDevices(MainForm.CurDevInd).PressReading = Reply
      End If
      x = x + 1
    Else
      Console.WriteLine("Data Field is missing for TR command")
      Return RetVal
    End If
    If x = RequiredCount Then
      RetVal = True
    End If
    Return RetVal
  End Function
#End Region 'Process Message Section

End Class 'ComPorts
