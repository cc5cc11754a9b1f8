' Stand-in for the ELMENIA flow meter, used to run the program here: one Meter keeps one meter's
' state in memory and computes every reply from it, in the formats the program's parsers read.
' Flow is kept in L/min and totals in litres; both are shown in the selected unit.
Imports System.Globalization

Public Class Meter
    Public Address As String

    Private Shared ReadOnly Rnd As New Random()
    Private Shared ReadOnly Units As String() = {"%", "ml/sec", "ml/min", "ml/hr", "L/sec", "L/min", "L/hr",
        "m3/sec", "m3/min", "m3/hr", "f3/sec", "f3/min", "f3/hr", "Gl/sec", "Gl/Min", "Gal/hr", "g/sec", "g/min",
        "g/hr", "kg/sec", "kg/min", "kg/hr", "Lb/sec", "Lb/min", "Lb/hr", "t/sec", "t/min", "t/hr", "User"}
    Private Shared ReadOnly OutCodes As String() = {"D", "FL", "FH", "FR", "MT", "PT", "TH", "TL", "TR", "DE", "MC"}
    Private Const SelSize As Integer = 32

    ' mr/mw memory; 56 is the full scale (L/min), 104 the fluid density (fd), 36/37/38 the user unit.
    Private ReadOnly Mem As New Dictionary(Of Integer, String)
    Private ReadOnly Writes As New Dictionary(Of Integer, String)
    Private ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    Private LastTime As Double
    Private Unit As String = "L/min"
    Private SetFlow As Double = 25
    Private Temp As Double = 23.5
    Private ReadOnly Rtd As String = "Y", FlowOut As String = "C", TempOut As String = "C"
    Private CutOff As Double = 1
    ' Alarms: index 0 = flow (%FS), 1 = temperature (deg C).
    Private ReadOnly AlMode As String() = {"E", "D"}
    Private ReadOnly AlLow As Double() = {10, 0}
    Private ReadOnly AlHigh As Double() = {90, 60}
    Private ReadOnly AlDelay As Integer() = {5, 5}
    Private ReadOnly AlLatch As Integer() = {0, 0}
    Private PaMode As String = "D", PaLow As Double = 0, PaHigh As Double = 100
    ' Totalizers: index 0 = main (mt), 1 = pilot (pt).
    Private ReadOnly TotMode As String() = {"E", "E"}
    Private ReadOnly TotStart As Double() = {2, 2}
    Private ReadOnly TotLimit As Double() = {10000, 500}
    Private ReadOnly TotLitres As Double() = {1234.567, 12.5}
    Private ReadOnly Outs As String() = {"FH", "D"}
    Private NrTime As Integer = 5, NrSamples As Integer = 8, Interval As Integer = 1000, Backlight As Integer = 50
    Private MeasMode As String = "C", Linearizer As String = "E", BackDoor As String = "N", SetPoint As String = "0.0"
    Private Hours As Double = 123.4
    Private Events, PrevCond As Integer, Mask As Integer = &HFFFF
    Private ReadOnly Sel As New List(Of String)
    Private SelTotal As Integer, SelMask As Integer = &HFFFF, SelLoop As String = "E"
    Private PsMode As String = "D", PsLoop As String = "D", PsRun As String = "S", PsMask As Integer
    Private ReadOnly PsPoint(16) As Double, PsTime(16) As Integer
    Private N2 As String = "D", KMode As String = "D", KIndex As Integer = 1, KUser As String = "1.0"
    Private FcCond As String = "STD", DlMask As Integer = &H3FFF
    Private ReadOnly Fp As New Dictionary(Of String, String) From {{"s", "72,15.48289"}, {"n", "32,14.69595"}, {"c", "70,14.69595"}}
    Private ZeroCounts As Integer = 2048, ZeroStart As Double = -1
    ' Analog outputs (0 flow, 1 temperature): DAC counts; page "D" (write,4,D) is analog calibration.
    Private ReadOnly Dac As Integer() = {819, 819}
    Private AoCh As Integer, PageD As Boolean

    Public Sub New(address As String)
        Me.Address = address
        Dim init As String() = {"1", "EL140012" & address, "2", "ELM-TRB-06", "7", "6", "8", "MFG240115", "20", "1",
            "28", "15", "36", "1.0", "37", "60", "38", "N", "48", "1", "56", "37.854118", "59", "0.9982", "61", "1500",
            "95", "Water", "96", "J.SMITH", "97", "LAB-1", "98", "15/Jan/2024", "99", "15/Jan/2025", "100", "TAG-001",
            "104", "0.9982", "105", "Water", "109", "15/Jan/2025",
            "10", "819", "11", "4094", "12", "819", "13", "4094"}
        For i = 0 To init.Length - 1 Step 2
            Mem(CInt(init(i))) = init(i + 1)
        Next
        For p = 0 To 10
            Mem(82 - 2 * p) = ((10 - p) / 10).ToString("0.000")
            Mem(83 - 2 * p) = (150 * (10 - p)).ToString()
        Next
    End Sub

    ' Carries out one command (the text after "!AA," or the whole RS-232 frame) and returns the reply payload.
    Public Function Execute(cmd As String) As String
        Advance()
        Dim a = cmd.Split(","c)
        Dim n = a.Length - 1
        Dim s1 = If(n >= 1, a(1), ""), s2 = If(n >= 2, a(2), "")
        Select Case a(0)
            Case "mi" : Return Mem(56) & "," & Rtd & "," & FlowOut & "," & TempOut
            Case "f" : Return Fmt(Conv(ShownFlow(), True))
            Case "t" : Return If(Rtd = "Y", (Temp + (Rnd.NextDouble() - 0.5) * 0.2).ToString("0.0"), "Error#1")
            Case "u" : Return UnitCmd(a)
            Case "mr" : Return MemRead(s1)
            Case "mw" : Return MemWrite(s1, If(n >= 2, String.Join(",", a, 2, n - 1), ""))
            Case "de"
                If s1 = "r" Then Events = 0
                Return "DE:" & Events.ToString("X4")
            Case "dm"
                SetHex(s1, Mask, &HFFFF)
                Return "DM:" & Mask.ToString("X4")
            Case "fa" : Return AlarmCmd(0, s1, s2)
            Case "ta" : Return AlarmCmd(1, s1, s2)
            Case "pa" : Return PresAlarmCmd(s1, s2)
            Case "mt" : Return TotCmd(0, s1, s2)
            Case "pt" : Return TotCmd(1, s1, s2)
            Case "o"
                Dim k = If(s1 = "2", 1, 0)
                SetOf(s2, Outs(k), OutCodes)
                Return "O" & (k + 1) & ":" & Outs(k)
            Case "nr", "NR"
                Select Case s1.ToLowerInvariant()
                    Case "t" : SetInt(s2, NrTime, 0, 99) : Return "NR:" & NrTime
                    Case "n" : SetInt(s2, NrSamples, 1, 32) : Return "NR:" & NrSamples
                End Select
                Return "NR:" & NrTime & "," & NrSamples
            Case "i"
                SetInt(s1, Interval, 1, 60000)
                Return "I:" & Interval
            Case "mm"
                SetOf(s1.ToUpperInvariant(), MeasMode, "C", "W")
                Return "MM:" & MeasMode
            Case "fl"
                SetOf(s1, Linearizer, "E", "D")
                Return "FL:" & Linearizer
            Case "co"
                SetNum(s1, CutOff, 0, 10)
                Return "CO:" & N1(CutOff)
            Case "fd"
                Dim d As Double
                If n >= 1 AndAlso SetNum(s1, d, 0, 1000) Then Mem(104) = s1
                Return "FD:" & Mem(104)
            Case "bl"
                SetInt(s1, Backlight, 0, 80)
                Return "BL:" & Backlight
            Case "c"
                If s1.ToLowerInvariant() = "z" Then Hours = 0 : Return "CZ"
                Return "CR:" & Hours.ToString("0.0")
            Case "read" : Return ReadCmd(s1)
            Case "write", "WRITE"
                Dim w As Integer, p As Double
                If Integer.TryParse(s1, w) Then Writes(w) = s2
                If w = 7 AndAlso SetNum(s2, p, 0, 110) Then SetFlow = p * Fs() / 100
                If w = 4 Then PageD = s2 = "D"
                If w < 2 Then AoCh = w : SetInt(s2, Dac(w), 0, 4095)
                ' A test value in %F.S. goes out through the calibration in memory 10..13.
                If (w = 2 Or w = 3) AndAlso SetNum(s2, p, 0, 110) Then
                    AoCh = w - 2
                    Dim lo = Val(Mem(10 + 2 * AoCh))
                    Dac(AoCh) = CInt(lo + (Val(Mem(11 + 2 * AoCh)) - lo) * p / 100)
                End If
                Return "OK"
            Case "s"
                If n >= 1 Then SetPoint = s1
                Return "S:" & SetPoint
            Case "n"
                SetOf(s1, N2, "E", "D")
                Return "N:" & N2
            Case "k" : Return KCmd(s1, s2)
            Case "fc"
                SetOf(s1, FcCond, "STD", "ACT")
                Return "FC " & FcCond
            Case "fp"
                Dim key = If(Fp.ContainsKey(s1), s1, "s")
                Dim t, pr As Double
                If n >= 3 AndAlso SetNum(s2, t, -1000, 1000) AndAlso SetNum(a(3), pr, 0, 10000) Then Fp(key) = s2 & "," & a(3)
                Return "FP" & key.ToUpperInvariant() & ":" & Fp(key)
            Case "ps" : Return PsCmd(a)
            Case "sl" : Return SelCmd(s1, s2)
            Case "dl"
                SetHex(s1, DlMask, &H3FFF)
                Return "DL:" & DlMask.ToString("X4")
            Case "z" : Return ZeroCmd(s1)
        End Select
        Return "OK"
    End Function

    ' Brings totals, maintenance hours, events and the event log up to the present.
    Private Sub Advance()
        Dim now = Clock.Elapsed.TotalSeconds, dt = now - LastTime
        LastTime = now
        Dim q = TrueFlow(), pct = 100 * q / Fs()
        For k = 0 To 1
            If TotMode(k) = "E" AndAlso q > 0 AndAlso pct >= TotStart(k) Then TotLitres(k) += q * dt / 60
        Next
        Hours += dt / 3600
        Dim cond = If(pct > 125, 2, 0)
        Dim fa = AlarmState(0), ta = AlarmState(1)
        If fa = "H" Then cond = cond Or 4
        If fa = "L" Then cond = cond Or 8
        If ta = "H" Then cond = cond Or 16
        If ta = "L" Then cond = cond Or 32
        For k = 0 To 1
            If Conv(TotLitres(k), False) >= TotLimit(k) Then cond = cond Or (256 << k)
        Next
        Dim rising = cond And Not PrevCond And Mask
        PrevCond = cond
        Events = Events Or (cond And Mask)
        For b = 0 To 15
            If (rising And SelMask And (1 << b)) = 0 Then Continue For
            If Sel.Count = SelSize Then
                If SelLoop <> "E" Then Continue For
                Sel.RemoveAt(0)
            End If
            SelTotal += 1
            Sel.Add(DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & " EV:" & SelTotal.ToString("000") & ":" & b)
        Next
    End Sub

    Private Function Fs() As Double
        Return Double.Parse(Mem(56))
    End Function

    ' Flow in L/min without noise, 0 below the low-flow cut-off.
    Private Function TrueFlow() As Double
        Return If(100 * SetFlow / Fs() < CutOff, 0, SetFlow)
    End Function

    Private Function ShownFlow() As Double
        Dim q = SetFlow * (1 + (Rnd.NextDouble() - 0.5) * 0.002)
        Return If(100 * q / Fs() < CutOff, 0, q)
    End Function

    Private Function UseDensity() As Boolean
        Return Mem(38) = "Y" OrElse Mem(38) = "1" OrElse Mem(38) = "89"
    End Function

    Private Function TimeBaseLetter() As String
        Return If(Mem(37) = "1", "S", If(Mem(37) = "3600", "H", "M"))
    End Function

    ' Converts litres (or, when rate, a flow in L/min) into the current unit; "%" totals are %FS*s.
    Private Function Conv(q As Double, rate As Boolean) As Double
        If Unit = "%" Then Return If(rate, 100, 6000) * q / Fs()
        Dim perUnit As Double = 1, mass As Boolean, minutes As Double
        If Unit = "User" Then
            perUnit = Double.Parse(Mem(36)) : mass = UseDensity() : minutes = Double.Parse(Mem(37)) / 60
        Else
            Dim p = Unit.ToLowerInvariant().Split("/"c)
            Select Case p(0)
                Case "ml" : perUnit = 0.001
                Case "m3" : perUnit = 1000
                Case "f3" : perUnit = 28.316847
                Case "gl", "gal" : perUnit = 3.785412
                Case "g" : perUnit = 0.001 : mass = True
                Case "kg" : mass = True
                Case "lb" : perUnit = 0.45359237 : mass = True
                Case "t" : perUnit = 1000 : mass = True
            End Select
            minutes = If(p(1) = "sec", 1 / 60, If(p(1) = "hr", 60, 1))
        End If
        q = q * If(mass, Double.Parse(Mem(104)), 1) / perUnit
        Return If(rate, q * minutes, q)
    End Function

    Private Function UnitCmd(a As String()) As String
        If a.Length > 1 Then
            Dim k = Array.FindIndex(Units, Function(x) String.Equals(x, a(1), StringComparison.OrdinalIgnoreCase))
            If k >= 0 Then Unit = Units(k)
            If a.Length > 4 AndAlso Unit = "User" Then
                Dim kf As Double
                If SetNum(a(2), kf, 0.000001, 1000000000.0) Then Mem(36) = a(2)
                Dim tb = Array.IndexOf({"S", "M", "H"}, a(3).ToUpperInvariant())
                If tb >= 0 Then Mem(37) = CInt(60 ^ tb).ToString()
                If a(4) = "Y" OrElse a(4) = "N" Then Mem(38) = a(4)
            End If
        End If
        If a.Length > 4 Then Return "U:" & Unit & "," & Mem(36) & "," & TimeBaseLetter() & "," & If(UseDensity(), "Y", "N")
        Return "U:" & Unit
    End Function

    Private Function MemRead(s As String) As String
        Dim i As Integer, v As String = Nothing
        If Not Integer.TryParse(s, i) Then Return "0"
        If i = 1000 Then Return "PV:" & BackDoor
        Return If(Mem.TryGetValue(i, v), v, "0")
    End Function

    ' Linked cells (full scale, density, user unit) only take values the meter can use.
    Private Function MemWrite(s As String, v As String) As String
        Dim i As Integer, d As Double
        If Not Integer.TryParse(s, i) Then Return "MW," & s & "," & v
        If i = 1000 Then
            BackDoor = If(v = "1" OrElse v = "Y", "Y", "N")
            Return "MW,1000," & v
        End If
        Dim ok = v <> ""
        Select Case i
            Case 36, 56, 61 : ok = SetNum(v, d, 0.000001, 1000000000.0)
            Case 104 : ok = SetNum(v, d, 0, 1000)
            Case 37 : ok = v = "1" OrElse v = "60" OrElse v = "3600"
            Case 38 : ok = Array.IndexOf({"N", "Y", "0", "1", "78", "89"}, v) >= 0
        End Select
        If ok Then Mem(i) = v
        Return "MW," & i & "," & MemRead(i.ToString())
    End Function

    Private Function AlarmState(k As Integer) As String
        If AlMode(k) <> "E" OrElse (k = 1 AndAlso Rtd <> "Y") Then Return "N"
        Dim v = If(k = 0, 100 * TrueFlow() / Fs(), Temp)
        Return If(v < AlLow(k), "L", If(v > AlHigh(k), "H", "N"))
    End Function

    Private Function AlarmCmd(k As Integer, s1 As String, s2 As String) As String
        Dim h = If(k = 0, "FA", "TA")
        Select Case s1
            Case "r" : Return h & ":" & AlarmState(k)
            Case "E", "D" : AlMode(k) = s1 : Return h & ":" & s1
            Case "l" : SetNum(s2, AlLow(k), -1000000.0, 1000000.0) : Return h & "L:" & N1(AlLow(k))
            Case "h" : SetNum(s2, AlHigh(k), -1000000.0, 1000000.0) : Return h & "H:" & N1(AlHigh(k))
            Case "a" : SetInt(s2, AlDelay(k), 0, 3600) : Return h & "A:" & AlDelay(k)
            Case "b" : SetInt(s2, AlLatch(k), 0, 3) : Return h & "B:" & AlLatch(k)
        End Select
        Return h & "S:" & AlMode(k) & "," & N1(AlLow(k)) & "," & N1(AlHigh(k)) & "," & AlDelay(k) & "," & AlLatch(k)
    End Function

    ' No pressure sensor: the reading is N while enabled, D while disabled.
    Private Function PresAlarmCmd(s1 As String, s2 As String) As String
        Select Case s1
            Case "E", "D" : PaMode = s1 : Return "PA" & s1
            Case "h" : SetNum(s2, PaHigh, -1000000.0, 1000000.0) : Return "PAH:" & N1(PaHigh)
            Case "l" : SetNum(s2, PaLow, -1000000.0, 1000000.0) : Return "PAL:" & N1(PaLow)
            Case "r" : Return If(PaMode = "E", "N", "D")
        End Select
        Return "PAS:" & If(PaMode = "E", "R", "D") & "," & N1(PaLow) & "," & N1(PaHigh)
    End Function

    Private Function TotCmd(k As Integer, s1 As String, s2 As String) As String
        Dim h = If(k = 0, "MT", "PT")
        Select Case s1
            Case "r" : Return h & "R:" & Fmt(Conv(TotLitres(k), False))
            Case "E", "D" : TotMode(k) = s1 : Return h & ":" & s1
            Case "l" : SetNum(s2, TotLimit(k), 0, 1000000000.0) : Return h & "L:" & N1(TotLimit(k))
            Case "f" : SetNum(s2, TotStart(k), 0, 100) : Return h & "F:" & N1(TotStart(k))
            Case "z" : TotLitres(k) = 0 : Return h & "Z"
        End Select
        Return h & "S:" & TotMode(k) & "," & N1(TotStart(k)) & "," & N1(TotLimit(k))
    End Function

    ' read,0/1: pulses of the meter K-factor (mr,61, pulses per gallon) at the present flow.
    Private Function ReadCmd(s As String) As String
        Dim hz = Double.Parse(Mem(61)) * ShownFlow() / 227.12472
        Select Case s
            Case "0"
                ' In page "D": DAC counts, the output it gives (5 counts high) and its unit.
                Dim mA = If(AoCh = 0, FlowOut, TempOut) = "C"
                If PageD Then Return "AO:" & Dac(AoCh) & "," & ((Dac(AoCh) + 5) * If(mA, 20, 5) / 4094).ToString("0.000") & "," & If(mA, "mA", "V")
                Return "CNT:" & Math.Round(hz * Interval / 1000)
            Case "1" : Return "FRQ:" & hz.ToString("0.0") & "Hz"
            Case "2" : Return "ADC:" & CInt((Temp + 50) * 4095 / 200)
            Case "10" : Return "PRS=0 counts"
        End Select
        Dim i As Integer, v As String = Nothing
        Integer.TryParse(s, i)
        Return "R" & i & ":" & If(Writes.TryGetValue(i, v), v, "0")
    End Function

    Private Function KCmd(s1 As String, s2 As String) As String
        Select Case s1
            Case "D" : KMode = "D" : Return "KD"
            Case "I" : KMode = "I" : SetInt(s2, KIndex, 0, 99) : Return "KI," & KIndex & "," & Mem(95)
            Case "U"
                Dim u As Double
                KMode = "U"
                If SetNum(s2, u, 0, 1000000000.0) Then KUser = s2
                Return "KU," & KUser
        End Select
        Return If(KMode = "I", "KI[" & KIndex & "]" & Mem(95), If(KMode = "U", "KU," & KUser, "KD"))
    End Function

    Private Function PsCmd(a As String()) As String
        Dim s1 = If(a.Length > 1, a(1), ""), s2 = If(a.Length > 2, a(2), "")
        Select Case s1
            Case "m" : SetOf(s2, PsMode, "E", "D") : Return "PSM:" & PsMode
            Case "l" : SetOf(s2, PsLoop, "E", "D") : Return "PSL:" & PsLoop
            Case "c" : SetOf(s2, PsRun, "R", "S") : Return "PSC:" & PsRun
            Case "a" : SetHex(s2, PsMask, &H1FFFF) : Return "PSA:" & PsMask.ToString("X5")
        End Select
        Dim i = 1
        SetInt(s2, i, 1, 17)
        If a.Length > 4 Then
            SetNum(a(3), PsPoint(i - 1), 0, 110)
            SetInt(a(4), PsTime(i - 1), 0, 100000)
        End If
        Return "PSP" & i.ToString("00") & ":" & N1(PsPoint(i - 1)) & "," & PsTime(i - 1)
    End Function

    Private Function SelCmd(s1 As String, s2 As String) As String
        Select Case s1
            Case "m" : SetHex(s2, SelMask, &HFFFF) : Return "SLM:" & SelMask.ToString("X4")
            Case "l" : SetOf(s2, SelLoop, "E", "D") : Return "SLL:" & SelLoop
            Case "r"
                Dim i As Integer
                Return If(Integer.TryParse(s2, i) AndAlso i >= 0 AndAlso i < Sel.Count, Sel(i), "EMPTY")
        End Select
        Return "SLS:" & SelTotal & "," & Sel.Count
    End Function

    ' z,n starts a 2 s zeroing run; z,s reports ZNI while it runs and ZNF with the new zero after.
    Private Function ZeroCmd(s1 As String) As String
        Dim now = Clock.Elapsed.TotalSeconds, raw = ZeroCounts + Rnd.Next(-3, 4)
        Select Case s1
            Case "n" : ZeroStart = now : Return "ZN"
            Case "w" : ZeroCounts = raw : Return "ZW"
            Case "s"
                If ZeroStart >= 0 AndAlso now - ZeroStart < 2 Then Return "ZNI," & raw
                If ZeroStart >= 0 Then ZeroCounts = raw : ZeroStart = -1
                Return "ZNF," & ZeroCounts
        End Select
        Return "ZV," & ZeroCounts
    End Function

    Private Shared Function SetNum(s As String, ByRef x As Double, lo As Double, hi As Double) As Boolean
        Dim v As Double
        If Not Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v) OrElse v < lo OrElse v > hi Then Return False
        x = v
        Return True
    End Function

    Private Shared Sub SetOf(s As String, ByRef x As String, ParamArray allowed As String())
        If Array.IndexOf(allowed, s) >= 0 Then x = s
    End Sub

    Private Shared Sub SetInt(s As String, ByRef x As Integer, lo As Integer, hi As Integer)
        Dim v As Integer
        If Integer.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, v) AndAlso v >= lo AndAlso v <= hi Then x = v
    End Sub

    Private Shared Sub SetHex(s As String, ByRef x As Integer, max As Integer)
        If s.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then s = s.Substring(2)
        Dim v As Integer
        If Integer.TryParse(s, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, v) AndAlso v >= 0 AndAlso v <= max Then x = v
    End Sub

    Private Shared Function N1(x As Double) As String
        Return x.ToString("0.0##", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Fmt(x As Double) As String
        Return x.ToString(If(Math.Abs(x) >= 1 OrElse x = 0, "0.000", "0.000###"), CultureInfo.InvariantCulture)
    End Function
End Class
