' Stand-in for the ELMENIA flow meter, used to run the program here in place of the device.
' Usage: mono ElmeniaMeter.exe <device path> [address ...]   (default address 11)
' It serves the pty end given: a frame "!AA,<command>" CR is RS-485 and is answered "!AA,<reply>" CR LF
' by the meter at address AA (none answers "00", but every meter carries it out); any other frame is
' RS-232 and is answered "<reply>" CR LF by the first meter.
' Address change (RS-485): "!<old>,a,<NN>" makes the meter reply "!<old>,A:<NN>" and from then on
' answer at NN only (NN 01..99, not in use by another meter; otherwise the reply gives the old address).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading

Module Program
    Private ReadOnly Meters As New List(Of Meter)
    Private Output As FileStream

    Function Main(args As String()) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: mono ElmeniaMeter.exe <device path> [address ...]")
            Return 2
        End If
        If Path.GetFullPath(args(0)) = "/dev/ttyS0" Then Return 2
        CultureInfo.DefaultThreadCurrentCulture = CultureInfo.InvariantCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        For Each a In If(args.Length > 1, args.Skip(1).ToArray(), {"11"})
            If Address(a) < 0 Then Console.Error.WriteLine("bad address " & a) : Return 2
            Meters.Add(New Meter(a))
        Next
        Try
            Using input As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1),
                  out As New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                Output = out
                Dim buf(255) As Byte, line As New StringBuilder()
                Do
                    Dim n = input.Read(buf, 0, buf.Length)
                    If n = 0 Then Thread.Sleep(50)
                    For i = 0 To n - 1
                        Dim b = buf(i)
                        If b = 13 Then
                            Handle(line.ToString())
                            line.Clear()
                        ElseIf b = 8 Then
                            If line.Length > 0 Then line.Length -= 1
                        ElseIf b >= 32 AndAlso b <= 126 AndAlso line.Length < 256 Then
                            line.Append(ChrW(b))
                        End If
                    Next
                Loop
            End Using
        Catch e As IOException
            Console.Error.WriteLine("line closed: " & e.Message)
            Return 1
        End Try
    End Function

    Private Function Address(text As String) As Integer
        Dim n As Integer
        Return If(Integer.TryParse(text, NumberStyles.None, CultureInfo.InvariantCulture, n), n, -1)
    End Function

    Private Sub Handle(frame As String)
        If frame = "" Then Return
        If Not frame.StartsWith("!") Then
            Send(Command(Meters(0), frame))
            Return
        End If
        Dim c = frame.IndexOf(","c)
        If c < 0 Then Return
        Dim addr = frame.Substring(1, c - 1), cmd = frame.Substring(c + 1)
        If addr = "00" Then
            If Not IsAddressChange(cmd) Then Meters.ForEach(Sub(m) m.Execute(cmd))
            Return
        End If
        Dim meter = Meters.Find(Function(m) Address(addr) >= 0 AndAlso Address(m.Address) = Address(addr))
        If meter IsNot Nothing Then Send("!" & meter.Address & "," & Command(meter, cmd))
    End Sub

    Private Function IsAddressChange(cmd As String) As Boolean
        Return cmd = "a" OrElse cmd.StartsWith("a,")
    End Function

    Private Function Command(meter As Meter, cmd As String) As String
        If Not IsAddressChange(cmd) Then Return meter.Execute(cmd)
        Dim n = Address(cmd.Substring(1).TrimStart(","c))
        If n > 0 AndAlso n < 100 AndAlso Not Meters.Exists(Function(m) m IsNot meter AndAlso Address(m.Address) = n) Then
            meter.Address = n.ToString("00")
        End If
        Return "A:" & meter.Address
    End Function

    ' Replies go out 30 ms after the CR (protocol.md §1.9: 20-100 ms).
    Private Sub Send(payload As String)
        Thread.Sleep(30)
        Dim bytes = Encoding.ASCII.GetBytes(payload & vbCrLf)
        Output.Write(bytes, 0, bytes.Length)
        Output.Flush()
    End Sub
End Module
