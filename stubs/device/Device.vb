' Device.vb - stand-in for the real gas flow meter/controller, used for running and testing
' BelraTra on a machine without hardware. It is not part of the program.
'
' It reads CR-terminated commands on stdin (LF and 0x08 are dropped) and writes exactly one
' CR-terminated reply per command on stdout, after about 25 ms, with no echo and no prompt:
'   RS-232 form  "cmd,args"        -> "<payload>"        (answered by the first device)
'   RS-485 form  "!addr,cmd,args"  -> "!addr,<payload>"  (answered only by a hosted address)
' Command line: the RS-485 addresses it hosts, default "11 12 13 14".
' Every reply comes from the state kept per device (flow, set point, valve, alarm, totalizer,
' diagnostic event register, EEPROM registers, auto-zero, auto-tune...). Reply formats follow the
' parsers in src/ComPorts*.vb (see shared/docs/device-protocol.md). An unknown command is answered
' with "?".
'
' Address change: "mw,1001,<newaddr>" (register 1001, not used anywhere in src) is answered
' "MW,1001,<newaddr>" from the old address, then the device answers only at <newaddr>.
' "mw,1000,1" / "mw,1000,0" switch maintenance mode (valve DAC driven by "write,2,<dac>").
' "mw,1002,<counts>" (not used in src) stands for a signal applied at the analog input: read,1
' then answers "AIN:<counts>", as for the analog input calibration; "mw,1002,-1" removes it.
Option Strict Off
Imports System.Globalization
Imports System.IO
Imports System.Threading

Module Program
    Dim Devs As New List(Of Dev)
    Dim Out As Stream
    Friend Clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

    Sub Main(args As String())
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        If args.Length = 0 Then args = New String() {"11", "12", "13", "14"}
        For i = 0 To args.Length - 1
            Devs.Add(New Dev(args(i), i))
        Next
        Dim inp = Console.OpenStandardInput()
        Out = Console.OpenStandardOutput()
        Dim line As New Text.StringBuilder
        Dim buf(255) As Byte
        Do
            Dim n = inp.Read(buf, 0, buf.Length)
            If n <= 0 Then Exit Do
            For i = 0 To n - 1
                Dim c = buf(i)
                If c = 13 Then
                    HandleLine(line.ToString()) : line.Clear()
                ElseIf c <> 10 And c <> 8 Then
                    line.Append(ChrW(c))
                End If
            Next
        Loop
    End Sub

    Function SameAddr(a As String, b As String) As Boolean
        Dim x, y As Integer
        If Integer.TryParse(a, x) And Integer.TryParse(b, y) Then Return x = y
        Return a = b
    End Function

    Sub HandleLine(line As String)
        Dim reply As String
        If line.StartsWith("!") Then
            Dim p = line.IndexOf(","c)
            If p < 0 Then Return
            Dim a = line.Substring(1, p - 1).Trim()
            Dim d = Devs.Find(Function(x) SameAddr(x.Addr, a))
            If d Is Nothing Then Return               ' not ours: stay silent like a real slave
            reply = "!" & a & "," & d.Execute(line.Substring(p + 1))   ' a: the address as asked
        Else
            reply = Devs(0).Execute(line)
        End If
        Thread.Sleep(25)
        Dim b = Text.Encoding.ASCII.GetBytes(reply & vbCr)
        Out.Write(b, 0, b.Length)
        Out.Flush()
    End Sub

    Function N(x As Double) As String
        Return x.ToString("0.0##", CultureInfo.InvariantCulture)
    End Function

    Function D(s As String) As Double
        Dim x As Double
        Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, x)
        Return x
    End Function
End Module

Class Dev
    Shared GasNames() As String = {"Air", "Argon", "CO2", "CO", "Helium", "Hydrogen", "Methane", "Nitrogen", "Oxygen", "Propane"}
    Shared GasDens() As Double = {1.293, 1.784, 1.977, 1.25, 0.1786, 0.0899, 0.717, 1.2506, 1.429, 2.01}
    Shared GasK() As Double = {1.0, 1.45, 0.74, 1.0, 1.45, 1.01, 0.72, 1.0, 0.99, 0.36}
    Shared UnitList() As String = {"%", "SLPM", "SLPH", "MLPM", "MLPH", "SCFH", "LBPH", "LBPM", "UD"}

    Public Addr As String
    Dim Idx As Integer
    Dim Regs As New Dictionary(Of Integer, String)
    Dim Units As String = "%", UdK As String = "1.0", UdTb As String = "M"
    Dim RefMode As String = "D", Valve As String = "A"
    Dim SpPct As Double = 25
    Dim AlMode As String = "D", AlHi As Double = 90, AlLo As Double = 5
    Dim Relay() As String = {"N", "N"}
    Dim GasNum As Integer = 7
    Dim KMode As String = "D", KIdx As Integer = 7, KVal As Double = 1
    Dim TRun As Boolean, TStart As Double, TLimit As Double = -1, TAction As String = "N", Total As Double
    Dim AzMode As String = "E", AzRun As Boolean, AzT0 As Double, ZeroVal As Integer
    Dim AtRun As Boolean, AtT0 As Double, AtLevel As Integer
    Dim Dac(5) As Double, Manual As Boolean, ValveDacSet As Boolean
    Dim CalT0 As Double
    Dim Q As Double, LastT As Double
    Dim Events As Integer               ' diagnostic event register: bits as EventCodeDesc in src/ComPorts.vb

    Sub New(a As String, i As Integer)
        Addr = a : Idx = i
        For r = 0 To 63 : Regs(r) = "0" : Next
        For r = 100 To 134 : Regs(r) = "0" : Next
        Regs(1) = "SIM" & (104700 + i * 11).ToString() : Regs(2) = "BTM-100-SIM"
        Regs(3) = "8.02" : Regs(6) = "0" : Regs(8) = "3950" : Regs(9) = "12" : Regs(10) = "3960"
        Regs(11) = "790" : Regs(12) = "4000" : Regs(13) = "4000" : Regs(26) = "1.0" : Regs(27) = "60"
        For r = 0 To 9 : Regs(58 - 2 * r) = If(r = 9, 0, 3600 - r * 350).ToString() : Next   ' falling to 0, as VTL_Form uploads
        Regs(100) = GasNames(GasNum) : Regs(101) = N(100.0 * (i + 1)) : Regs(104) = N(GasDens(GasNum))
        Regs(105) = "Nitrogen" : Regs(108) = "2024-03-15" : Regs(109) = "2025-03-15"
        Regs(110) = "0.35" : Regs(111) = "0.015" : Regs(112) = "0.5"
        For s = 0 To 10
            Regs(133 - 2 * s) = (s * 150).ToString() : Regs(134 - 2 * s) = N(s / 10)
        Next
        Regs(1000) = "0"
        ZeroVal = 2031 + i
        Q = SpPct : LastT = Now()
    End Sub

    Function Now() As Double
        Return Clock.Elapsed.TotalSeconds
    End Function

    Function Fs() As Double
        Return Math.Max(D(Regs(101)), 0.001)
    End Function

    ' Factor from SLPM to the current units (per minute for *PM, per hour for *PH...).
    Function UnitFactor() As Double
        Select Case Units
            Case "SLPH" : Return 60
            Case "MLPM" : Return 1000
            Case "MLPH" : Return 60000
            Case "SCFH" : Return 2.11888
            Case "LBPM" : Return D(Regs(104)) / 453.592
            Case "LBPH" : Return D(Regs(104)) * 60 / 453.592
            Case "UD" : Return D(UdK) * If(UdTb = "S", 1 / 60.0, If(UdTb = "H", 60.0, 1.0))
        End Select
        Return 1
    End Function

    Function ToUnits(pct As Double) As Double
        If Units = "%" Then Return pct
        Return pct / 100 * Fs() * UnitFactor()
    End Function

    Function ToPct(v As Double) As Double
        If Units = "%" Then Return v
        Return v / UnitFactor() / Fs() * 100
    End Function

    Function TimeBase() As Double       ' seconds in the time unit of the flow units
        If Units = "UD" Then Return If(UdTb = "S", 1.0, If(UdTb = "H", 3600.0, 60.0))
        If Units.EndsWith("H") Then Return 3600
        Return 60
    End Function

    Function Target(t As Double) As Double
        If Manual And ValveDacSet And Regs(1000) = "1" Then Return Math.Max(0, Math.Min(105, (Dac(2) - 800) / 30))
        If Valve = "C" Then Return 0
        If Valve = "O" Then Return 105
        If RefMode = "A" Then Return 40 + 2 * Math.Sin(t / 20)
        Return SpPct
    End Function

    ' Measured flow in %FS: the lagged value plus a small deterministic ripple.
    Function FlowPct() As Double
        Dim t = LastT
        If Q < 0.01 And Target(t) = 0 Then Return 0
        Return Math.Max(0, Q + 0.15 * Math.Sin(1.7 * t + Idx) + 0.08 * Math.Sin(5.3 * t))
    End Function

    ' Advance flow, totalizer and timers to the present in 50 ms steps.
    Sub Update()
        Dim t1 = Now()
        While LastT < t1
            Dim dt = Math.Min(0.05, t1 - LastT)
            LastT += dt
            Q += (Target(LastT) - Q) * (1 - Math.Exp(-dt / If(Valve = "A", 1.5, 0.4)))
            If TRun Then
                Dim f = ToUnits(FlowPct())
                If f >= TStart Then Total += f * dt / TimeBase()
                If TLimit > 0 And Total >= TLimit Then
                    Events = Events Or 16                                 ' Totalizer#1 > Limit
                    If TAction = "C" Then Total = TLimit : TRun = False : Valve = "C"
                End If
            End If
            If AlMode = "E" Then                                          ' kept until "de,r"
                If FlowPct() > AlHi Then Events = Events Or 2            ' High Flow Alarm
                If FlowPct() < AlLo Then Events = Events Or 4            ' Low Flow Alarm
            End If
        End While
    End Sub

    Function Execute(cmdLine As String) As String
        Update()
        Dim p = cmdLine.Split(","c)
        Dim c = p(0).Trim().ToLower()
        Dim a(5) As String
        For i = 0 To 5
            a(i) = If(i + 1 < p.Length, p(i + 1).Trim(), "")
        Next
        Dim a0 = a(0).ToLower()
        Select Case c
            Case "f"
                Return N(ToUnits(FlowPct()))
            Case "e"
                Return N(Fs())
            Case "s"
                If a(0) <> "" Then SpPct = Math.Max(0, Math.Min(120, ToPct(D(a(0)))))
                Return "S" & N(ToUnits(SpPct))
            Case "u"
                If a0 = "ud" Then
                    If a(1) <> "" Then UdK = a(1) : Regs(26) = a(1)
                    If a(2) <> "" Then
                        UdTb = a(2).ToUpper()
                        Regs(27) = If(UdTb = "S", "1", If(UdTb = "H", "3600", "60"))
                    End If
                    Units = "UD"
                ElseIf a(0) <> "" And a0 <> "s" Then
                    Dim u = Array.Find(UnitList, Function(x) x = a(0).ToUpper())
                    If u Is Nothing Then Return "?"
                    Units = u
                End If
                Return If(Units = "UD", "UUD," & UdK & "," & UdTb, "U" & Units)
            Case "m"
                If a0 = "a" Then RefMode = "A" Else If a0 = "d" Then RefMode = "D" Else If a0 <> "s" And a0 <> "" Then Return "?"
                Return "M" & RefMode
            Case "v"
                If a0 = "a" Or a0 = "c" Or a0 = "o" Then
                    Valve = a0.ToUpper()
                ElseIf a0 <> "s" And a0 <> "" Then
                    Return "?"
                End If
                Return "V" & Valve
            Case "a"
                Select Case a0
                    Case "d" : AlMode = "D" : Return "AD"
                    Case "h" : If a(1) <> "" Then AlHi = D(a(1))
                        AlMode = "E" : Return "AH" & N(AlHi)
                    Case "l" : If a(1) <> "" Then AlLo = D(a(1))
                        AlMode = "E" : Return "AL" & N(AlLo)
                    Case "s"
                        If AlMode = "D" Then Return "N"
                        Dim q = FlowPct()
                        Return If(q > AlHi, "H", If(q < AlLo, "L", "N"))
                End Select
                Return "?"
            Case "r"
                Dim k = CInt(Val(a(0))) - 1
                If k < 0 Or k > 1 Then Return "?"
                Dim code = a(1).ToUpper()
                If code <> "S" And code <> "" Then
                    If "NTHLR".IndexOf(code) < 0 Or code.Length <> 1 Then Return "?"
                    Relay(k) = code
                End If
                Return "R" & Relay(k)
            Case "t"
                Select Case a0
                    Case "r", "1" : Return N(Total)
                    Case "z" : Total = 0 : Return "TZ"
                    Case "d" : TRun = False : Return "TD"
                    Case "s"
                        TRun = True
                        If a(1).ToLower() = "f" Then TStart = D(a(2)) : Return "TS" & N(TStart)
                        TStart = 0 : Return "TSN"
                    Case "p"
                        If a(1).ToLower() = "t" Then
                            TLimit = D(a(2)) : TAction = If(a(3).ToUpper() = "C", "C", "N")
                            Return "TPT" & N(TLimit) & TAction
                        End If
                        TLimit = -1 : TRun = False : Return "TPN"   ' no preset: stop counting
                End Select
                Return "?"
            Case "g"
                If a(0) <> "" Then
                    Dim g = CInt(Val(a(0)))
                    If g < 0 Or g >= GasNames.Length Then Return "?"
                    GasNum = g : Regs(100) = GasNames(g) : Regs(104) = N(GasDens(g))
                End If
                Return "G" & GasNum
            Case "k"
                Select Case a0
                    Case "d" : KMode = "D"
                    Case "i"
                        Dim i = CInt(Val(a(1)))
                        If i < 0 Or i > 134 Then Return "?"
                        KMode = "I" : KIdx = i
                    Case "e" : KVal = D(a(1)) : KMode = "E"
                    Case "s", ""
                    Case Else : Return "?"
                End Select
                If KMode = "I" Then Return "KI[" & KIdx & "]" & If(KIdx < 10, GasNames(KIdx), "Gas" & (KIdx + 1)) & "=" & _
                    N(If(KIdx < 10, GasK(KIdx), 0.3 + (KIdx Mod 17) * 0.1))
                If KMode = "E" Then Return "KE" & KVal.ToString("0.0####", CultureInfo.InvariantCulture)
                Return "KD"
            Case "c"
                If a0 = "c" Then CalT0 = Now() : Return "CC"
                Return (1234.5 + (Now() - CalT0) / 3600).ToString("0.00", CultureInfo.InvariantCulture)
            Case "mr"
                Dim r As Integer
                If Not Integer.TryParse(a(0), r) Then Return "?"
                If r = 101 Then Return N(Fs())
                Return If(Regs.ContainsKey(r), Regs(r), "0")
            Case "mw"
                Dim r As Integer
                Dim v = cmdLine.Substring(cmdLine.IndexOf(","c) + 1)
                v = If(v.IndexOf(","c) >= 0, v.Substring(v.IndexOf(","c) + 1).Trim(), "")
                If Not Integer.TryParse(a(0), r) Or v = "" Then Return "?"
                Dim reply = "MW," & r & "," & v
                Select Case r
                    Case 1001 : Addr = v                   ' address change (see header)
                    Case 1000 : Regs(r) = v : If v <> "1" Then ValveDacSet = False
                    Case 26 : UdK = v : Regs(r) = v
                    Case 27 : Regs(r) = v : UdTb = If(v = "1", "S", If(v = "3600", "H", "M"))
                    Case Else : Regs(r) = v
                End Select
                Return reply
            Case "read"
                Return ReadValue(CInt(Val(a(0))))
            Case "write"
                Dim i = CInt(Val(a(0)))
                If i = 4 Then
                    Manual = (a(1).ToUpper() = "D")
                ElseIf i >= 0 And i <= 5 Then
                    Dac(i) = D(a(1)) : If i = 2 Then ValveDacSet = True
                End If
                Return "OK"
            Case "z"
                Select Case a0
                    Case "e" : AzMode = "E" : Return "ZE"
                    Case "d" : AzMode = "D" : Return "ZD"
                    Case "n" : AzRun = True : AzT0 = Now() : Return "ZN"
                    Case "w" : AzRun = True : AzT0 = Now() : Return "ZW"     ' zero now
                    Case "v" : Return "ZV," & ZeroVal
                    Case "s"
                        If AzRun Then
                            Dim e = (Now() - AzT0) / 6
                            If e < 1 Then Return "ZNI," & CInt(1500 + e * (2040 + Idx - 1500))
                            AzRun = False : ZeroVal = 2040 + Idx
                        End If
                        Return "Z" & AzMode
                End Select
                Return "?"
            Case "at"
                If a0 = "s" Then
                    Dim lv = Math.Max(AtLevel, 1)
                    Dim gp = 0.2 + lv / 500.0, gi = 0.01 + lv / 5000.0, gd = 0.1 + lv / 100.0
                    If AtRun Then
                        Dim e = (Now() - AtT0) / 8
                        If e < 1 Then
                            Return "ATSI," & N(D(Regs(110)) + (gp - D(Regs(110))) * e) & "," & _
                                (D(Regs(111)) + (gi - D(Regs(111))) * e).ToString("0.000#", CultureInfo.InvariantCulture) & "," & _
                                N(D(Regs(112)) + (gd - D(Regs(112))) * e)
                        End If
                        AtRun = False
                        Regs(110) = N(gp) : Regs(111) = gi.ToString("0.000#", CultureInfo.InvariantCulture) : Regs(112) = N(gd)
                    End If
                    Return "ATSD," & Regs(110) & "," & Regs(111) & "," & Regs(112)
                ElseIf a0 = "stop" Then
                    AtRun = False : Return "ATSTOP"
                End If
                Dim l = CInt(Val(a(0)))
                If l < 1 Or l > 100 Then Return "?"
                AtLevel = l : AtRun = True : AtT0 = Now()
                Return "AT" & l
            Case "de"
                If a0 = "r" Then Events = 0
                Return "DE:" & Events.ToString("X4")
        End Select
        Return "?"
    End Function

    Function ReadValue(which As Integer) As String
        Dim fq = FlowPct(), t = LastT
        Select Case which
            Case 1 : If Regs.ContainsKey(1002) AndAlso D(Regs(1002)) >= 0 Then Return "AIN:" & Regs(1002)
                Return "AIN:" & CInt(If(Manual, Dac(1) * 0.985 + 14, If(RefMode = "A", 40 + 2 * Math.Sin(t / 20), SpPct) * 40))
            Case 2 : Return "ZERO:" & ZeroVal
            Case 3 : Return "AOUT:" & CInt(If(Manual, Dac(1), fq * 40))
            Case 4 : Return "VDAC:" & CInt(If(Manual And ValveDacSet, Dac(2), Math.Min(4095, If(Valve = "O", 4095, If(Valve = "C", 0, 800 + Q * 30)))))
            Case 5 : Return "AOF:" & N(If(Manual, Dac(5), fq / 100))
            Case 6 : Return "TEMP:" & N(24.8 + 0.3 * Math.Sin(t / 30))
            Case 7 : Return "SENS:" & CInt(ZeroVal + fq * 18)
            Case 8 : Return "VCC:" & N(5.02 + 0.01 * Math.Sin(t))
            Case 11 : Return "FW:" & Regs(3)
            Case 12 : Return "ADU:0"
            Case 13 : Return "PWR:" & N(24.1)
            Case 14 : Return "RTD=1"
        End Select
        Return "R" & which & ":0"
    End Function
End Class
