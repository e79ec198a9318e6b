' Stand-in for the Anritsu MT8852B tester (a device): capture samples. The transmitter's burst as last
' commanded, as the tester's receiver sees it, at the capture rate (4 MS/s, or 16 MS/s for an LE 2M
' capture type): GFSK (BT 0.5, +-250 kHz at LE 1M, +-500 kHz at LE 2M) starting
' 20 us into the capture, at tx.LevelDbm, with noise near -90 dBm around it. A sample is 4 bytes: the
' frequency deviation in 0.1 kHz, then the magnitude in 0.01 dBm, each a signed 16-bit little-endian
' number (the layout RawMagFreqData.SampleBlock reads).
Public Module Capture

    Public Function Samples(ByVal tx As Transmitter, ByVal count As Integer) As Byte()
        Dim symbolRate As Double = If(tx.Phy = "2LE", 2000000.0, 1000000.0)
        Dim perSymbol As Double = If(tx.CaptureType = "2LE", 16000000.0, 4000000.0) / symbolRate
        Dim symbols As Integer() = If(tx.Active, Burst(tx), New Integer() {})
        Dim deviation As Double = 250 * symbolRate / 1000000.0
        Dim noise As New Random
        Dim data(4 * Math.Max(count, 0) - 1) As Byte

        For i As Integer = 0 To count - 1
            ' Time in symbols from the burst start; the level ramps in dB over 2 symbols each side.
            Dim t As Double = i / perSymbol - 0.00002 * symbolRate
            Dim ramp As Double = Math.Max(0, Math.Min(1, Math.Min(t + 2, symbols.Length + 2 - t) / 2))
            Dim mag As Double = -90 + (tx.LevelDbm + 90) * ramp + noise.NextDouble() - 0.5
            Dim freq As Double = (noise.NextDouble() - 0.5) * 1600
            If ramp > 0 Then
                freq = (noise.NextDouble() - 0.5) * 4
                For k As Integer = Math.Max(0, CInt(Math.Floor(t)) - 3) To Math.Min(symbols.Length - 1, CInt(Math.Floor(t)) + 3)
                    freq += deviation * (2 * symbols(k) - 1) * Pulse(t - k - 0.5)
                Next
            End If
            BitConverter.GetBytes(CShort(Math.Round(freq * 10))).CopyTo(data, 4 * i)
            BitConverter.GetBytes(CShort(Math.Round(mag * 100))).CopyTo(data, 4 * i + 2)
        Next
        Return data
    End Function

    ''' <summary>
    ''' The packet's symbols in air order: preamble, access address, PDU (header = payload pattern
    ''' code, length, CTEInfo if any, payload) least significant bit first, CRC-24 (init 555555) bit
    ''' 23 first, then the CTE if any; for LR2 and LR8 FEC-coded, with the coded preamble.
    ''' </summary>
    Private Function Burst(ByVal tx As Transmitter) As Integer()
        Dim code As Integer = Array.IndexOf({"PRBS9", "11110000", "10101010", "PRBS15", "ONES", "ZEROS", "00001111", "01010101"}, tx.Pattern)
        If code < 0 Then code = CInt(tx.Pattern)
        ' A CTE packet has the header's CP bit set and its CTEInfo after the length.
        Dim pdu As New List(Of Byte) From {CByte(code Or If(tx.CteInfo > 0, &H20, 0)), CByte(tx.PayloadLength)}
        If tx.CteInfo > 0 Then pdu.Add(CByte(tx.CteInfo))
        If code = 0 Or code = 3 Then
            pdu.AddRange(Prbs(If(code = 0, 9, 15), If(code = 0, 4, 1), tx.PayloadLength))
        Else
            Dim fill As Byte() = {0, &HF, &H55, 0, &HFF, 0, &HF0, &HAA}
            pdu.AddRange(Enumerable.Repeat(fill(code), tx.PayloadLength))
        End If

        Dim address As New List(Of Integer)
        For i As Integer = 0 To 31
            address.Add(CInt((tx.AccessAddress >> i) And 1UI))
        Next
        Dim body As New List(Of Integer)
        For Each b As Byte In pdu
            For i As Integer = 0 To 7
                body.Add((b >> i) And 1)
            Next
        Next
        Dim crc As Integer = Crc24(pdu)
        For i As Integer = 23 To 0 Step -1
            body.Add((crc >> i) And 1)
        Next

        Dim symbols As New List(Of Integer)
        If tx.Phy = "LR2" Or tx.Phy = "LR8" Then
            For i As Integer = 0 To 79
                symbols.Add(If((i Mod 8) >= 2 And (i Mod 8) <= 5, 1, 0))
            Next
            ' Coding indicator 0 (S=8) or 1 (S=2), then TERM1 and TERM2.
            address.AddRange(If(tx.Phy = "LR8", {0, 0, 0, 0, 0}, {1, 0, 0, 0, 0}))
            body.AddRange({0, 0, 0})
            symbols.AddRange(Coded(address, 8))
            symbols.AddRange(Coded(body, If(tx.Phy = "LR8", 8, 2)))
        Else
            For i As Integer = 0 To If(tx.Phy = "2LE", 15, 7)
                symbols.Add(address(0) Xor (i And 1))
            Next
            symbols.AddRange(address)
            symbols.AddRange(body)
        End If
        ' The CTE after the CRC: a tone of 1s for CTETime x 8 us.
        symbols.AddRange(Enumerable.Repeat(1, (tx.CteInfo And &H1F) * If(tx.Phy = "2LE", 16, 8)))
        Return symbols.ToArray
    End Function

    ''' <summary>Bytes of the PRBS whose register of n bits, all ones, feeds back bit 0 xor bit tap.</summary>
    Private Function Prbs(ByVal n As Integer, ByVal tap As Integer, ByVal count As Integer) As Byte()
        Dim reg As Integer = (1 << n) - 1
        Dim result(count - 1) As Byte
        For i As Integer = 0 To count * 8 - 1
            result(i \ 8) = result(i \ 8) Or CByte((reg And 1) << (i Mod 8))
            reg = (reg >> 1) Or (((reg Xor (reg >> tap)) And 1) << (n - 1))
        Next
        Return result
    End Function

    ''' <summary>CRC-24 of the LE link layer: polynomial 00065B, init 555555, bits least significant first.</summary>
    Private Function Crc24(ByVal data As IEnumerable(Of Byte)) As Integer
        Dim reg As Integer = &H555555
        For Each b As Byte In data
            For i As Integer = 0 To 7
                Dim feedback As Integer = ((b >> i) Xor (reg >> 23)) And 1
                reg = ((reg << 1) And &HFFFFFF) Xor (feedback * &H65B)
            Next
        Next
        Return reg
    End Function

    ''' <summary>
    ''' LE coded PHY: rate 1/2 convolutional code (1 + D + D^2 + D^3, 1 + D^2 + D^3), then for S=8
    ''' each coded bit as 4 symbols.
    ''' </summary>
    Private Function Coded(ByVal bits As List(Of Integer), ByVal s As Integer) As List(Of Integer)
        Dim result As New List(Of Integer)
        Dim state As Integer = 0
        For Each b As Integer In bits
            For Each bit As Integer In {b Xor (state And 1) Xor ((state >> 1) And 1) Xor (state >> 2), b Xor ((state >> 1) And 1) Xor (state >> 2)}
                result.AddRange(If(s = 8, If(bit = 1, {1, 1, 0, 0}, {0, 0, 1, 1}), {bit}))
            Next
            state = ((state << 1) Or b) And 7
        Next
        Return result
    End Function

    ''' <summary>
    ''' Frequency of one symbol's Gaussian-filtered pulse (BT 0.5), t symbols from its middle: a long
    ''' run of equal symbols sums to 1.
    ''' </summary>
    Private Function Pulse(ByVal t As Double) As Double
        Dim a As Double = 2 * Math.PI * 0.5 / Math.Sqrt(Math.Log(2))
        Return Q(a * (t - 0.5)) - Q(a * (t + 0.5))
    End Function

    ''' <summary>Gaussian tail probability, erfc by Abramowitz and Stegun 7.1.26.</summary>
    Private Function Q(ByVal x As Double) As Double
        Dim z As Double = Math.Abs(x) / Math.Sqrt(2)
        Dim u As Double = 1 / (1 + 0.3275911 * z)
        Dim erfc As Double = u * (0.254829592 + u * (-0.284496736 + u * (1.421413741 + u * (-1.453152027 + u * 1.061405429)))) * Math.Exp(-z * z)
        Return If(x >= 0, erfc / 2, 1 - erfc / 2)
    End Function

End Module
