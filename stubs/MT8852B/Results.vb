' Stand-in for the Anritsu MT8852B tester (a device): the results of the last script run, single
' test or measurement, from a simple model of the device under test (output power near 0 dBm,
' frequency offset near +10 kHz, small drift, 250 kHz deviation for LE 1M, receiver sensitivity near
' -90 dBm), judged against the limits stored in the script when it ran.
Imports System.Globalization

''' <summary>
''' Builds each reply from a noise model instead of a measurement, whereas the device reports what
''' it measures from the radio signal. The random numbers behind LEOP, LEICD, LEMI and LEPS are
''' seeded from the test, the length of the name after the test, and the channel. LEPRI's are seeded
''' without the channel, and LESS and LEMP use none. So the same settings, channels and result name
''' always give the same figures.
''' </summary>
Public Class Results
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly cfg As Dictionary(Of String, String)
    Private ReadOnly script As String
    Private ReadOnly ran As List(Of String)
    Private ReadOnly packets As Integer
    Private ReadOnly channelMHz As Integer

    ''' <summary>A run of the tests named in script n; a measurement gives its packet count and channel.</summary>
    Public Sub New(ByVal settings As Dictionary(Of String, String), ByVal scriptNumber As String, ByVal tests As IEnumerable(Of String),
                   Optional ByVal packetCount As Integer = 0, Optional ByVal channel As Integer = 0)
        cfg = New Dictionary(Of String, String)(settings)
        script = scriptNumber
        ran = tests.ToList
        packets = packetCount
        channelMHz = channel
    End Sub

    ''' <summary>FER % of the device's receiver at a level: rises steeply below the sensitivity point
    ''' of the PHY and above the maximum input power (-3 dBm).</summary>
    Public Shared Function FrameErrorRate(ByVal levelDbm As Double, ByVal phy As String, ByVal dirty As Boolean) As Double
        Dim sensitivity As Double = {-90, -87, -95, -99}(Math.Max(0, Array.IndexOf({"BLE", "2LE", "LR2", "LR8"}, phy))) + If(dirty, 1, 0)
        Return Math.Min(100, 30.8 * (10 ^ ((sensitivity - levelDbm) / 2) + 10 ^ ((levelDbm + 3) / 2)))
    End Function

    Private Function Setting(ByVal test As String, ByVal param As String) As String
        Dim value As String = Nothing
        cfg.TryGetValue(test & "CFG " & script & "," & param, value)
        Return If(value, "")
    End Function

    Private Function Limit(ByVal test As String, ByVal param As String) As Double
        Return Val(Setting(test, param))
    End Function

    ''' <summary>The channels (MHz) of one hop (0-2 = L/M/H) or, for -1, of every hop the test ran on.</summary>
    Private Function Channels(ByVal test As String, ByVal hop As Integer) As List(Of Integer)
        Dim list As New List(Of Integer)
        If Not ran.Contains(test) Then Return list
        If channelMHz > 0 Then
            If hop <= 0 Then list.Add(channelMHz)
            Return list
        End If
        For h As Integer = 0 To 2
            If hop >= 0 And hop <> h Then Continue For
            If test = "LEPRI" Then
                If h = 1 Then list.Add(CInt(Limit(test, "MRXFREQ,FREQ") / 1000000.0))
            ElseIf Setting(test, "LMH"(h) & "FREQSEL") = "ON" Then
                list.Add(CInt(Limit(test, "LMH"(h) & If(test = "LESS" Or test = "LEMP", "RX", "TX") & "FREQ,FREQ") / 1000000.0))
            End If
        Next
        Return list
    End Function

    Private Shared Function Gauss(ByVal random As Random) As Double
        Return Math.Sqrt(-2 * Math.Log(1 - random.NextDouble)) * Math.Cos(2 * Math.PI * random.NextDouble)
    End Function

    Private Shared Function F(ByVal x As Double, Optional ByVal format As String = "0.00") As String
        Return x.ToString(format, Inv)
    End Function

    ''' <summary>The reply to ORESULT TEST,k,NAME (hop -1, suffix k) or XRESULT NAME, HOPOFFx[, 1]
    ''' (x True, suffix "1" or "").</summary>
    Public Function Line(ByVal name As String, ByVal hop As Integer, ByVal suffix As String, ByVal x As Boolean) As String
        Dim test As String = Tester.TestNames.FirstOrDefault(Function(t) name.StartsWith(t))
        If test Is Nothing Then Return Nothing
        Dim flavour As String = name.Substring(test.Length)
        Dim phy As String = If(flavour.Contains("2M") Or flavour.StartsWith("2LE"), "2LE", If(flavour.Contains("LR8"), "LR8", If(flavour.Contains("LR2"), "LR2", "BLE")))
        ' The sensitivity results exist only in the X layout, also for the summary.
        If test = "LESS" Or test = "LEMP" Then x = True
        Dim fields As New List(Of String) From {If(x, "X" & name & If(hop < 0, "", suffix), name & suffix)}
        If x Then fields.Add(If(hop < 0, "TEST", "HOPOFF" & "LMH"(hop)))
        Dim chans As List(Of Integer) = Channels(test, hop)
        fields.Add(If(chans.Count > 0, "TRUE", "FALSE"))
        Dim count As Integer = If(packets > 0, packets, CInt(Limit(test, "NUMPKTS")))
        Dim pass As Boolean = chans.Count > 0
        Dim seed As Integer = Array.IndexOf(Tester.TestNames, test) * 7 + flavour.Length
        Select Case test
            Case "LEOP"
                ' Per packet: average power and peak above it (dB).
                Dim power As New List(Of Double), peak As New List(Of Double)
                For Each mhz As Integer In chans
                    Dim random As New Random(mhz * 1009 + seed)
                    For i As Integer = 1 To count
                        power.Add(0.4 - 0.01 * (mhz - 2402) + 0.15 * Gauss(random))
                        peak.Add(1.2 + 0.3 * Math.Abs(Gauss(random)))
                    Next
                Next
                Dim cte As String = If(flavour.Contains("CTE"), "CTE", "")
                Dim failed As Integer = Enumerable.Range(0, power.Count).Count(Function(i) power(i) > Limit(test, "AVGMX" & cte & "LIM") Or
                    power(i) < Limit(test, "AVGMN" & cte & "LIM") Or peak(i) > Limit(test, "PEAK" & cte & "LIM"))
                fields.AddRange({F(Avg(power), "+0.00;-0.00"), F(Max(power), "+0.00;-0.00"), F(Min(power), "+0.00;-0.00"), F(Max(peak)), failed.ToString, power.Count.ToString})
                pass = pass And failed = 0
            Case "LEICD"
                ' Per packet (Hz): average offset, drift, drift rate and initial drift rate.
                Dim offset As New List(Of Double), drift As New List(Of Double), rate As New List(Of Double), initial As New List(Of Double)
                For Each mhz As Integer In chans
                    Dim random As New Random(mhz * 1009 + seed)
                    For i As Integer = 1 To count
                        offset.Add(10000 + 50 * (mhz - 2440) + 2500 * Gauss(random))
                        drift.Add(3000 * Gauss(random))
                        rate.Add(Math.Abs(1500 * Gauss(random)))
                        initial.Add(Math.Abs(1200 * Gauss(random)))
                    Next
                Next
                Dim kind As String = If(phy = "LR8", "LR", If(flavour.Contains("CTE"), If(phy = "2LE", "2CTE", "CTE"), ""))
                Dim withInitial As Boolean = suffix = "1"
                Dim failed As Integer = Enumerable.Range(0, offset.Count).Count(Function(i) offset(i) > Limit(test, "MXPOS" & kind & "LIM") Or
                    offset(i) < -Limit(test, "MXNEG" & kind & "LIM") Or Math.Abs(drift(i)) > Limit(test, "DFTBLE" & kind & "LIM") Or
                    rate(i) > Limit(test, "DFTBLE" & kind & "RATE") Or (withInitial And initial(i) > Limit(test, "INITDFTBLE" & kind & "RATE")))
                fields.AddRange({F(Avg(offset), "0.0"), F(Max(offset), "0.0"), F(Min(offset), "0.0"), F(Max(rate), "0.0"), F(Avg(drift), "0.0"),
                                 F(Max(drift.Select(Function(v) Math.Abs(v)).ToList), "0.0"), failed.ToString, offset.Count.ToString})
                pass = pass And failed = 0
                If withInitial Then
                    fields.Add(If(pass, "PASS", "FAIL"))
                    fields.Add(F(Max(initial), "0.0"))
                    Return String.Join(",", fields)
                End If
            Case "LEMI"
                ' Per packet (Hz): f1 average, f2 average and ten f2 max (LR8: f1 max) samples.
                Dim deviation As Double = If(phy = "2LE", 500000, 250000)
                Dim f1 As New List(Of Double), f2 As New List(Of Double), f2max As New List(Of Double)
                For Each mhz As Integer In chans
                    Dim random As New Random(mhz * 1009 + seed)
                    For i As Integer = 1 To count
                        f1.Add(deviation * (1 + 0.015 * Gauss(random)))
                        f2.Add(f1.Last * If(phy = "LR8", 1, 0.92) * (1 + 0.01 * Gauss(random)))
                        For s As Integer = 1 To 10
                            f2max.Add(f2.Last * (1 + 0.04 * Gauss(random)))
                        Next
                    Next
                Next
                Dim two As String = If(phy = "2LE", "2", "")
                Dim failed As Integer = f1.Where(Function(v) v < Limit(test, "F1AVG" & two & "MIN") Or v > Limit(test, "F1AVG" & two & "MAX")).Count
                Dim lowMax As Integer = f2max.Where(Function(v) v < Limit(test, "F2MAX" & two & "LIM")).Count
                Dim ratio As Double = If(f1.Count > 0, Avg(f2) / Avg(f1), 0)
                pass = pass And failed = 0 And lowMax <= 0.001 * f2max.Count
                If phy = "LR8" Then
                    fields.AddRange({F(Max(f1), "0.0"), F(Avg(f1), "0.0"), F(Min(f2max), "0.0"), lowMax.ToString, f2max.Count.ToString, failed.ToString, f1.Count.ToString})
                Else
                    fields.AddRange({F(Max(f1), "0.0"), F(Avg(f1), "0.0"), F(Min(f2max), "0.0"), F(Avg(f2), "0.0"), F(ratio, "0.000"), lowMax.ToString, f2max.Count.ToString, failed.ToString, f1.Count.ToString})
                    pass = pass And ratio >= Limit(test, "F1F2MAX")
                End If
                fields.Add(If(pass, "PASS", "FAIL"))
                fields.Add(f2max.Count.ToString)
                Return String.Join(",", fields)
            Case "LEPS"
                ' Per packet (dB): reference power deviation, largest and average slot deviation.
                Dim reference As New List(Of Double), slotMax As New List(Of Double), slotAvg As New List(Of Double)
                For Each mhz As Integer In chans
                    Dim random As New Random(mhz * 1009 + seed)
                    For i As Integer = 1 To count
                        reference.Add(Math.Abs(0.06 * Gauss(random)))
                        slotMax.Add(0.12 + Math.Abs(0.03 * Gauss(random)))
                        slotAvg.Add(0.05 + Math.Abs(0.01 * Gauss(random)))
                    Next
                Next
                Dim failed As Integer = Enumerable.Range(0, reference.Count).Count(Function(i) reference(i) > Limit(test, "REFPWRLIM") Or slotMax(i) > Limit(test, "SLOTPWRLIM"))
                fields.AddRange({F(Max(reference), "0.000"), F(Max(slotMax), "0.000"), F(Avg(slotAvg), "0.000"), failed.ToString, reference.Count.ToString})
                pass = pass And failed = 0
            Case "LESS", "LEMP"
                ' The generator sends at TXPWR (LESS long range: TXPWRLR2/LR8); lost packets count as failed.
                Dim level As Double = Limit(test, If(test = "LESS" And phy.StartsWith("LR"), "TXPWR" & phy, "TXPWR"))
                Dim fer As Double = FrameErrorRate(level, phy, Setting(test, "DIRTYTX") = "ON")
                Dim tested As Integer = count * chans.Count
                Dim lost As Integer = CInt(Math.Round(tested * fer / 100))
                Dim measured As Double = If(tested > 0, 100.0 * lost / tested, 0)
                fields.AddRange({F(measured, "0.000"), lost.ToString, tested.ToString})
                pass = pass And measured <= Limit(test, "FERLIM")
            Case "LEPRI"
                ' Each cycle the tester corrupts about 57 % of its packets; the device's own losses add.
                Dim cycles As Integer = If(chans.Count > 0, CInt(Limit(test, "NUMCYC")), 0)
                Dim random As New Random(seed)
                Dim numberMode As String = Setting(test, "PKTNUMMODE").ToUpperInvariant
                Dim fer As Double = FrameErrorRate(Limit(test, "TXPWR"), phy, False)
                fields.AddRange({numberMode, cycles.ToString})
                For c As Integer = 1 To cycles
                    Dim sent As Integer = If(numberMode = "RANDOM", CInt(count * (0.8 + 0.4 * random.NextDouble)), count)
                    Dim received As Integer = CInt(Math.Round(sent * (0.43 + 0.02 * Gauss(random)) * (1 - fer / 100)))
                    Dim per As Double = If(sent > 0, 100.0 * (sent - received) / sent, 0)
                    Dim ok As Boolean = per >= Limit(test, "LOWPERLIM") And per <= Limit(test, "HIGHPERLIM")
                    fields.AddRange({F(per), received.ToString, sent.ToString, If(ok, "PASS", "FAIL")})
                    pass = pass And ok
                Next
        End Select
        fields.Add(If(pass, "PASS", "FAIL"))
        Return String.Join(",", fields)
    End Function

    Private Shared Function Avg(ByVal values As List(Of Double)) As Double
        Return If(values.Count = 0, 0, values.Average)
    End Function

    Private Shared Function Max(ByVal values As List(Of Double)) As Double
        Return If(values.Count = 0, 0, values.Max)
    End Function

    Private Shared Function Min(ByVal values As List(Of Double)) As Double
        Return If(values.Count = 0, 0, values.Min)
    End Function
End Class
