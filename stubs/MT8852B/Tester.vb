' Stand-in for the Anritsu MT8852B tester (a device): its settings store and command set. GPIB
' address 27 is the tester, 26 its own signal generator and 28 an MG3700A identity. Settings are
' kept as "HEADER n,PARAM[,SUB]" -> value and answered in the echo form "HEADER n,PARAM[,SUB],value".
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class Tester
    Friend Shared ReadOnly TestNames As String() = {"LEOP", "LEICD", "LEMI", "LESS", "LEMP", "LEPRI", "LEPS"}
    Private Shared ReadOnly PacketTypes As String() = {"BLE", "2LE", "LR2", "LR8", "BLECTE", "2LECTE"}
    Private Shared ReadOnly Phys As String() = {"BLE", "2LE", "LR2", "LR8"}
    ''' <summary>The program's defaults of each test: frequency kind, then PARAM[,SUB],value items.</summary>
    Private Shared ReadOnly TestDefaults As String() = {
        "LEOPCFG TX NUMPKTS,10 AVGMXLIM,10 AVGMNLIM,-20 PEAKLIM,3 AVGMXCTELIM,20 AVGMNCTELIM,-20 PEAKCTELIM,3",
        "LEICDCFG TX NUMPKTS,10 MXPOSLIM,150000 MXNEGLIM,150000 DFTBLERATE,20000 DFTBLELIM,50000 INITDFTBLERATE,23000 " &
            "MXPOSCTELIM,150000 MXNEGCTELIM,150000 DFTBLECTERATE,19200 DFTBLECTELIM,50000 INITDFTBLECTERATE,19200 " &
            "MXPOS2CTELIM,150000 MXNEG2CTELIM,150000 DFTBLE2CTERATE,19200 DFTBLE2CTELIM,50000 INITDFTBLE2CTERATE,13600 " &
            "MXPOSLRLIM,150000 MXNEGLRLIM,150000 DFTBLELRRATE,19200 DFTBLELRLIM,50000 INITDFTBLELRRATE,19200",
        "LEMICFG TX NUMPKTS,10 TOGGLE,ONCE F1AVGMIN,225000 F1AVGMAX,275000 F2MAXLIM,185000 F1AVG2MIN,450000 " &
            "F1AVG2MAX,550000 F2MAX2LIM,370000 F1F2MAX,0.8",
        "LESSCFG RX NUMPKTS,1500 TXPWR,-70 TXPWRLR2,-75 TXPWRLR8,-82 FERLIM,30.8 DIRTYTX,ON",
        "LEMPCFG RX NUMPKTS,1500 TXPWR,-10 FERLIM,30.8",
        "LEPRICFG - MRXFREQ,FREQ,2440000000 NUMPKTS,1500 NUMCYC,3 PKTNUMMODE,RANDOM TXPWR,-30 LOWPERLIM,50 HIGHPERLIM,65.4",
        "LEPSCFG TX NUMPKTS,10 REFPWRLIM,0.25 SLOTPWRLIM,0.25 CTESLOT,1US,FALSE CTESLOT,2US,TRUE NUMANT,2 NUMANTMODE,Manual ANTSWPAT,A"}
    Private Shared ReadOnly SystemDefaults As String() = {"EUTSRCE,USB", "EUTRS232,115200", "EUTHANDSHAKE,NONE", "USBADAPTOR,PORT,A",
        "CONFIG,RANGE,AUTO", "CONFIG,FILTER,1.3MHZ", "SCPTSET,LPSTFAIL,OFF", "SCPTSET,LPCONT,OFF", "SCPTSET,LOOPCNT,1"}
    Private Shared ReadOnly Number As New Regex("^([+-]?(?:\d+\.?\d*|\.\d+)(?:E[+-]?\d+)?)\s*(MHZ|KHZ|HZ|DBM|DB)?$", RegexOptions.IgnoreCase)

    Private ReadOnly server As Server
    Private ReadOnly table As New Dictionary(Of String, String)
    Private mode As String = "SCRIPT"
    Private singleTest As String = "LEOP"
    Private runEnd As Date = Date.MinValue
    Private measureMHz As Integer = 2402
    Private results As Results
    Private samples As Byte() = {}
    Private ReadOnly errors As New List(Of String)
    Private ReadOnly bbpLog As New List(Of String)
    Private ReadOnly eutLog As New List(Of String)
    Private frozen As Boolean
    ' The generator's burst (for the packets a DUT Rx test receives) and the DUT's Rx test.
    Private genStart As Date = Date.MinValue
    Private genStop As Date = Date.MaxValue
    Private genFrames As Long
    Private genSpacingUs As Double = 625
    Private genDirty As Boolean
    Private rxActive As Boolean
    Private rxStart As Date
    Private rxChannelMHz As Integer
    Private rxPhy As String = "BLE"

    Public Sub New(ByVal owner As Server)
        server = owner
        Reset()
    End Sub

    ''' <summary>Runs one command line from GPIB address 26, 27 or 28; returns the reply or Nothing.</summary>
    Public Function Handle(ByVal address As Integer, ByVal line As String) As String
        SyncLock Me
            Try
                line = line.Trim
                If line = "" Then Return Nothing
                Dim space As Integer = line.IndexOf(" "c)
                Dim header As String = If(space < 0, line, line.Substring(0, space)).ToUpperInvariant
                Dim args As String = If(space < 0, "", line.Substring(space + 1).Trim)
                Dim tokens As String() = If(args = "", New String() {}, args.Split(","c).Select(Function(t) t.Trim).ToArray)
                Select Case address
                    Case 27 : Return TesterCommand(line, header, tokens)
                    Case 26 : Return GeneratorCommand(header, tokens)
                    Case Else
                        ' Address 28 answers only *IDN? and *OPC? and silently ignores every other
                        ' command, unlike a real MG3700A signal generator, which has a full
                        ' command set of its own.
                        If header = "*IDN?" Then Return "ANRITSU,MG3700A," & Serial(address) & ",1.00.00"
                        Return If(header = "*OPC?", "1", Nothing)
                End Select
            Catch ex As Exception
                Console.Error.WriteLine("MT8852B stand-in: " & line & ": " & ex.Message)
                errors.Add("0!0!EXECUTION ERROR " & line)
                Return Nothing
            End Try
        End SyncLock
    End Function

    Private Shared Function Serial(ByVal address As Integer) As String
        Return "62000000" & address
    End Function

    Private Function GeneratorCommand(ByVal header As String, ByVal tokens As String()) As String
        Select Case header
            Case "*IDN?" : Return "ANRITSU,MT8852B-VSG," & Serial(26) & "," & server.Version
            Case "*OPC?" : Return "1"
            ' Always answers 0, even after a failed command has been logged as an execution error.
            ' Under IEEE 488.2, a real instrument sets the execution-error bit of its event status
            ' register and keeps it until *ESR? reads it or *CLS clears it.
            Case "*ESR?" : Return "0"
            Case "LEPKTGEN", "LEPKTGENX", "LESIGGEN" : PacketGenerator(tokens)
        End Select
        Return Nothing
    End Function

    Private Function TesterCommand(ByVal line As String, ByVal header As String, ByVal tokens As String()) As String
        If Not frozen And Not header.StartsWith("LOG") And header <> "READLOG" And header <> "FRZLOG" Then bbpLog.Add(line)
        Dim n As String = If(tokens.Length > 0, tokens(0), "")
        Select Case header
            Case "*IDN?" : Return "ANRITSU,MT8852B," & Serial(27) & "," & server.Version
            Case "OPTSTATUS?" : Return server.Options
            Case "*OPC?" : Return "1"
            ' Always answers 0, including after errors have been added to the error list. A real
            ' IEEE 488.2 instrument reports the execution-error bit here until the register is
            ' read or cleared with *CLS.
            Case "*ESR?" : Return "0"
            Case "*INS?" : Return If(Now >= runEnd, "4", "0")
            Case "*CLS" : errors.Clear()
            Case "*RST"
                ' The scripts (HEADER n,… for n 1-10) stay in the tester's memory; SCPTRST resets one.
                Dim scripts = table.Where(Function(s) Regex.IsMatch(s.Key, "^\S+ (10|[1-9])(,|$)")).ToList
                Reset()
                scripts.ForEach(Sub(s) table(s.Key) = s.Value)
            Case "OPMD"
                mode = n.ToUpperInvariant
                If mode = "STEST" AndAlso tokens.Length > 1 Then singleTest = tokens(1).ToUpperInvariant
            ' Results are produced by the Results class rather than measured, and the run ends a
            ' fixed 1.5 s later whatever tests and packet counts the script selects. A real
            ' tester's run time grows with the packets it has to measure.
            Case "RUN"
                Dim script As String = table("SCPTSEL ")
                results = New Results(table, script, If(mode = "STEST", {singleTest},
                    TestNames.Where(Function(t) Setting("SCPTCFG " & script & "," & t) = "ON")))
                runEnd = Now.AddMilliseconds(1500)
            Case "ABORT" : runEnd = Now
            Case "SCPTCFG?"
                Return "SCPTCFG " & n & String.Concat(Enumerable.Repeat(",OFF", 14)) &
                    String.Concat({"LEOP", "LEICD", "LEMI", "LESS", "LEMP", "LEPS"}.Select(Function(t) "," & Setting("SCPTCFG " & n & "," & t)))
            Case "SCPTRST" : ScriptDefaults(n)
            Case "LESCPTCFG"
                Store(header, tokens)
                ' The script-wide packet type or test mode goes to the same key of every test.
                If tokens.Length = 4 Then
                    For Each test As String In TestNames
                        Store(test & "CFG", tokens)
                    Next
                End If
            Case "ORESULT" : Return results.Line(tokens(2).ToUpperInvariant, -1, tokens(1), False)
            Case "XRESULT" : Return results.Line(n.ToUpperInvariant, "LMH".IndexOf(tokens(1).ToUpperInvariant.Last), If(tokens.Length > 2, "1", ""), True)
            Case "SERVULP", "SERVULPX", "SERVULPX2"
                ' The measurement ends at once, so *INS? shows it done when the program polls.
                Dim name As String = n.ToUpperInvariant
                results = New Results(table, table("SCPTSEL "), TestNames.Where(Function(t) name.StartsWith(t)),
                                      CInt(Val(tokens(1))), If(server.DUT.Active, server.DUT.ChannelMHz, measureMHz))
            Case "SYSCAL"
                ' CALSETUP,<pattern>,<length>,<MHz - 2402>,…: the channel the tester measures on.
                If n.ToUpperInvariant = "CALSETUP" AndAlso tokens.Length > 3 Then measureMHz = 2402 + CInt(Val(tokens(3)))
            Case "SERVSDATA"
                Dim tx As Transmitter = If(server.DUT.Active Or Not GeneratorRunning(), server.DUT, server.Generator)
                samples = Capture.Samples(tx, CInt(Val(n)))
            Case "SERVRDATA"
                Dim block(4095) As Byte
                Dim offset As Integer = (CInt(Val(n)) - 1) * block.Length
                If offset >= 0 And offset < samples.Length Then Array.Copy(samples, offset, block, 0, Math.Min(block.Length, samples.Length - offset))
                Return Text.Encoding.GetEncoding(28591).GetString(block)
            Case "SETBLECAPTYP"
                server.DUT.CaptureType = n.ToUpperInvariant
                server.Generator.CaptureType = server.DUT.CaptureType
            Case "LEPKTGEN", "LEPKTGENX", "LESIGGEN" : PacketGenerator(tokens)
            Case "ERRLST"
                Dim reply As String = If(errors.Count = 0, "0!0!NO ERROR", errors.Last)
                errors.Clear()
                Return reply
            Case "LOGINIT" : LogOf(n).Clear()
            Case "LOGLINES" : Return LogOf(n).Count.ToString
            Case "READLOG"
                Dim log As List(Of String) = LogOf(n)
                Dim i As Integer = CInt(Val(tokens(1)))
                Return If(i >= 0 And i < log.Count, log(i), "")
            Case "FRZLOG" : frozen = n.ToUpperInvariant = "TRUE"
            Case Else
                If header.StartsWith("ULPDUT") Then Return DeviceUnderTest(header, tokens)
                If header.EndsWith("?") Then Return Query(header.TrimEnd("?"c), tokens)
                Store(header, tokens)
        End Select
        Return Nothing
    End Function

    Private Function LogOf(ByVal name As String) As List(Of String)
        Return If(name.ToUpperInvariant = "EUT", eutLog, bbpLog)
    End Function

    Private Function Setting(ByVal key As String) As String
        Dim value As String = Nothing
        table.TryGetValue(key, value)
        Return value
    End Function

#Region "Settings store"

    ''' <summary>HEADER n,PARAM[,SUB],value: all tokens but the last form the key (ANTSWLIST: the
    ''' rest of the line is the value); n,DEFAULT gives a test its defaults.</summary>
    Private Sub Store(ByVal header As String, ByVal tokens As String())
        If tokens.Length = 0 Then Return
        If tokens.Length = 2 AndAlso header.EndsWith("CFG") AndAlso tokens(1).ToUpperInvariant = "DEFAULT" Then
            TestSettingDefaults(header, tokens(0))
            Return
        End If
        Dim count As Integer = If(tokens.Length > 2 AndAlso tokens(1).ToUpperInvariant = "ANTSWLIST", 2, tokens.Length - 1)
        Dim key As String = header & " " & String.Join(",", tokens.Take(count)).ToUpperInvariant
        Dim value As String = String.Join(",", tokens.Skip(count))
        If header = "SYSCFG" Then
            table(key) = value
        Else
            table(key) = Convert(value)
        End If
    End Sub

    ''' <summary>Turns units into the units the queries answer in (MHZ/KHZ to Hz, DBM dropped) and
    ''' booleans into upper case.</summary>
    Private Shared Function Convert(ByVal value As String) As String
        Dim m As Match = Number.Match(value)
        If m.Success Then
            Dim x As Double = Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
            Select Case m.Groups(2).Value.ToUpperInvariant
                Case "MHZ" : x *= 1000000.0
                Case "KHZ" : x *= 1000.0
            End Select
            Return x.ToString("0.##########", CultureInfo.InvariantCulture)
        End If
        If value.Equals("TRUE", StringComparison.OrdinalIgnoreCase) Or value.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then Return value.ToUpperInvariant
        Return value
    End Function

    Private Function Query(ByVal header As String, ByVal tokens As String()) As String
        Dim key As String = header & " " & String.Join(",", tokens).ToUpperInvariant
        Dim value As String = Setting(key)
        If value Is Nothing Then
            errors.Add("0!0!UNDEFINED HEADER " & key)
            Return Nothing
        End If
        Return If(tokens.Length = 0, key & value, key & "," & value)
    End Function

    ''' <summary>Every setting back to its default; the generator stops.</summary>
    Private Sub Reset()
        table.Clear()
        For Each item As String In SystemDefaults
            Store("SYSCFG", item.Split(","c))
        Next
        For script As Integer = 1 To 10
            ScriptDefaults(script.ToString)
            Store("SCPTNM", {script.ToString, "SCRIPT" & script})
            Store("FIXEDOFF", {script.ToString, "0"})
            Store("PATHOFF", {script.ToString, "OFF"})
            Store("PATHTBL", {script.ToString, "1"})
        Next
        Store("SCPTSEL", {"1"})
        mode = "SCRIPT"
        runEnd = Date.MinValue
        results = New Results(table, "1", {})
        server.Generator.Active = False
    End Sub

    Private Sub ScriptDefaults(ByVal script As String)
        For Each test As String In TestNames
            TestSettingDefaults(test & "CFG", script)
            Store("SCPTCFG", {script, test, "ON"})
        Next
    End Sub

    Private Sub TestSettingDefaults(ByVal header As String, ByVal script As String)
        Dim items As String() = TestDefaults.First(Function(d) d.StartsWith(header & " ")).Split(" "c)
        Dim settings As New List(Of String)(items.Skip(2))
        If items(1) <> "-" Then
            For h As Integer = 0 To 2
                settings.Add("LMH"(h) & items(1) & "FREQ,FREQ," & (2402 + {0, 38, 78}(h)) & "MHZ")
                settings.Add("LMH"(h) & "FREQSEL,ON")
            Next
        End If
        For Each packetType As String In PacketTypes
            settings.Add("LEPKTTYPE," & packetType & "," & (packetType = "BLE").ToString)
        Next
        settings.Add("LETSTMODE,STANDARD,TRUE")
        settings.Add("LETSTMODE,STABLE,FALSE")
        For Each item As String In settings
            Store(header, (script & "," & item).Split(","c))
        Next
    End Sub

#End Region

#Region "Generator and device under test"

    ''' <summary>LEPKTGEN/LEPKTGENX/LESIGGEN sync,pattern,spacing µs,MHz,frames,dBm,dirty,altCRC[,length,PHY…],START|STOP.</summary>
    Private Sub PacketGenerator(ByVal tokens As String())
        Dim g As Transmitter = server.Generator
        Select Case tokens.Last.ToUpperInvariant
            Case "STOP"
                g.Active = False
                genStop = Now
            Case "START"
                Dim sync As UInteger
                If UInteger.TryParse(tokens(0).ToUpperInvariant.Replace("0X", ""), NumberStyles.HexNumber, CultureInfo.InvariantCulture, sync) Then g.AccessAddress = sync
                g.Pattern = tokens(1).ToUpperInvariant
                genSpacingUs = Math.Max(1, Val(tokens(2)))
                g.ChannelMHz = CInt(Val(tokens(3)))
                genFrames = 0
                If tokens.Length >= 9 Then
                    genFrames = CLng(Val(tokens(4)))
                    g.LevelDbm = Val(tokens(5))
                    genDirty = tokens(6).ToUpperInvariant = "ON"
                End If
                g.PayloadLength = If(tokens.Length >= 11, CInt(Val(tokens(8))), 37)
                g.Phy = If(tokens.Skip(4).Select(Function(t) t.ToUpperInvariant).FirstOrDefault(Function(t) Phys.Contains(t)), "BLE")
                g.Active = True
                genStart = Now
                genStop = Date.MaxValue
        End Select
    End Sub

    ''' <summary>Whether the generator is still sending its burst (frames 0: until STOP).</summary>
    Private Function GeneratorRunning() As Boolean
        If genFrames > 0 AndAlso Now > genStart.AddMilliseconds(genFrames * genSpacingUs / 1000) Then server.Generator.Active = False
        Return server.Generator.Active
    End Function

    ''' <summary>The ULPDUT… commands, sent on to the device under test as HCI commands.</summary>
    Private Function DeviceUnderTest(ByVal header As String, ByVal tokens As String()) As String
        Dim dut As Transmitter = server.DUT
        Select Case header
            Case "ULPDUTTXTEST", "ULPDUTENHTXTEST", "ULPDUTCTETXTEST"
                If header = "ULPDUTENHTXTEST" And tokens.Length = 5 Then tokens = tokens.Skip(1).ToArray
                dut.ChannelMHz = 2402 + 2 * CInt(Val(tokens(0)))
                dut.PayloadLength = CInt(Val(tokens(1)))
                dut.Pattern = tokens(2).ToUpperInvariant
                dut.Phy = If(tokens.Length > 3, tokens(3).ToUpperInvariant, "BLE")
                dut.CteInfo = If(header = "ULPDUTCTETXTEST", CInt(Val(tokens(6))) Or Array.IndexOf({"AOA", "AOD1", "AOD2"}, tokens(5).ToUpperInvariant) << 6, 0)
                dut.Active = True
                Dim payload As Integer = Array.IndexOf({"PRBS9", "11110000", "10101010", "PRBS15", "ONES", "ZEROS"}, dut.Pattern)
                Dim parameters As New List(Of Integer) From {CInt(Val(tokens(0))), dut.PayloadLength, If(payload < 0, CInt(Val(dut.Pattern)), payload)}
                If header = "ULPDUTTXTEST" Then
                    Hci("LE_Transmitter_Test", &H201E, parameters)
                Else
                    parameters.Add({0, 1, 2, 4, 3}(Array.IndexOf(Phys, dut.Phy) + 1))
                    Hci(If(header = "ULPDUTCTETXTEST", "LE_Transmitter_Test_v3", "LE_Enhanced_Transmitter_Test"), If(header = "ULPDUTCTETXTEST", &H2050, &H2034), parameters)
                End If
            Case "ULPDUTRXTEST", "ULPDUTENHRXTEST", "ULPDUTCTERXTEST"
                If header = "ULPDUTENHRXTEST" And tokens.Length = 4 Then tokens = tokens.Skip(1).ToArray
                rxChannelMHz = 2402 + 2 * CInt(Val(tokens(0)))
                rxPhy = If(tokens.Length > 1, tokens(1).ToUpperInvariant, "BLE")
                rxActive = True
                rxStart = Now
                Dim parameters As New List(Of Integer) From {CInt(Val(tokens(0)))}
                If header = "ULPDUTRXTEST" Then
                    Hci("LE_Receiver_Test", &H201D, parameters)
                Else
                    parameters.Add(Array.IndexOf({"BLE", "2LE", "BLR"}, rxPhy) + 1)
                    parameters.Add(If(tokens(2).ToUpperInvariant = "STABLE", 1, 0))
                    Hci(If(header = "ULPDUTCTERXTEST", "LE_Receiver_Test_v3", "LE_Enhanced_Receiver_Test"), If(header = "ULPDUTCTERXTEST", &H204F, &H2033), parameters)
                End If
            Case "ULPDUTTSTEND"
                Dim received As Integer = If(rxActive, PacketsReceived(), 0)
                dut.Active = False
                rxActive = False
                Hci("LE_Test_End", &H201F, New List(Of Integer), received And &HFF, received >> 8 And &HFF)
                Return "ULPDUTTSTEND 0," & received
        End Select
        Return Nothing
    End Function

    ''' <summary>The generator's packets sent on the DUT's Rx channel and PHY since the Rx test began,
    ''' less those lost at the generator's level.</summary>
    Private Function PacketsReceived() As Integer
        Dim g As Transmitter = server.Generator
        If genStart = Date.MinValue OrElse g.ChannelMHz <> rxChannelMHz Then Return 0
        If Not (g.Phy = rxPhy Or (rxPhy = "BLR" And g.Phy.StartsWith("LR"))) Then Return 0
        Dim first As Double = Math.Max(0, Math.Ceiling((rxStart - genStart).TotalMilliseconds * 1000 / genSpacingUs))
        Dim last As Double = Math.Floor(((If(Now < genStop, Now, genStop)) - genStart).TotalMilliseconds * 1000 / genSpacingUs)
        If genFrames > 0 Then last = Math.Min(last, genFrames - 1)
        Dim sent As Double = Math.Max(0, last - first + 1)
        Return CInt(Math.Round(sent * (1 - Results.FrameErrorRate(g.LevelDbm, g.Phy, genDirty) / 100)))
    End Function

    ''' <summary>Logs an HCI command to the device and its Command Complete event (status 0).</summary>
    Private Sub Hci(ByVal name As String, ByVal opcode As Integer, ByVal parameters As List(Of Integer), ByVal ParamArray returned As Integer())
        If frozen Then Return
        Dim bytes As New List(Of Integer) From {1, opcode And &HFF, opcode >> 8, parameters.Count}
        bytes.AddRange(parameters)
        eutLog.Add("HCI_" & name & ": " & String.Join(" ", bytes.Select(Function(b) b.ToString("X2"))))
        Dim evt As New List(Of Integer) From {4, &HE, 4 + returned.Length, 1, opcode And &HFF, opcode >> 8, 0}
        evt.AddRange(returned)
        eutLog.Add("HCI_Command_Complete: " & String.Join(" ", evt.Select(Function(b) b.ToString("X2"))))
    End Sub

#End Region
End Class
