Imports Rendalor.SELDENO
Imports Rendalor.SELDENO.BinaryUtils
Imports Xunit

''' <summary>
''' The program's bit rules: the LE CRC-24, the PRBS generator and the binary and hex conversions.
''' </summary>
Public Class BinaryUtilsTests

    <Fact>
    Public Sub Crc24GivesTheLeCheckValueContinuesFromASeedAndLeavesZeroAfterItself()
        Dim crc As New CRC(24, &H65BUL)
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes("123456789")
        ' The catalogued CRC-24/BLE check value C25A56, read from the register's other end.
        Assert.Equal(&H6A5A43UI, crc.GenerateCRC(data, &H555555UI))
        Assert.Equal(&H6A5A43UI, crc.GenerateCRC(data.Skip(4).ToArray, crc.GenerateCRC(data.Take(4).ToArray, &H555555UI)))
        ' Sent after the data, most significant bit first, the CRC leaves the register at zero.
        Dim sent As Byte() = New Byte() {&H6A, &H5A, &H43}.Select(Function(b) ReverseByteBits(b)).ToArray
        Assert.Equal(0UI, crc.GenerateCRC(data.Concat(sent).ToArray, &H555555UI))
    End Sub

    <Fact>
    Public Sub Prbs9RepeatsEvery511BitsWith256OnesAndOnlyTerms2To64AreAccepted()
        ' 511 bytes are eight periods; 256 ones in 511 bits rules out the periods 7 and 73.
        Dim bytes As Byte() = New PRBS().Bytes(9, 511, 511)
        Dim bits As Integer() = bytes.SelectMany(Function(b) Enumerable.Range(0, 8).Select(Function(i) (b >> i) And 1)).ToArray
        Assert.Equal(bits.Take(511), bits.Skip(511).Take(511))
        Assert.Equal(256, bits.Take(511).Sum)
        Assert.Throws(Of Exception)(Sub() Call New PRBS().Config(65, 1))
        Assert.Throws(Of Exception)(Sub() Call New PRBS().Config(1, 1))
    End Sub

    <Fact>
    Public Sub BinaryAndHexConversionsPadAndOrderTheirDigits()
        Assert.Equal("0101", toBinary(5UL, 4))
        Assert.Equal("1010", toBinaryReversed(5UL, 4))
        Assert.Equal("0000101010111100", toBinary("ABC"))
        Assert.Equal("0000000000011111", toBinary("1F", 2))
        Assert.Equal("000101", fillZeros("101", 6))
        Assert.Equal("00FF", myHex(255UL, 4))
        Assert.Equal("12345", myHex(&H12345UL, 2))
        Assert.Equal(CByte(&H83), ReverseByteBits(&HC1))
        Assert.Equal({"A"c, "7"c, ChrW(8), ChrW(0)}, {"a"c, "7"c, ChrW(8), "g"c}.Select(AddressOf HexOnly))
    End Sub

End Class
