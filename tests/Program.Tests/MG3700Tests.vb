Imports System.IO
Imports Rendalor.SELDENO
Imports Rendalor.SELDENO.Modulators
Imports Xunit

''' <summary>
''' Writes waveform files into the assembly's folder and reads the bytes and info lines back,
''' checking what WriteFile puts in each file and that a refused call leaves none behind.
''' </summary>
Public Class MG3700Tests

    ' MG3700.WriteFile writes into the program's folder (My.Application.Info.DirectoryPath).
    Private Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(MG3700).Assembly.Location)

    <Fact>
    Public Sub WriteFileMakesWaveformOfTheSamplesPaddedToTheInterval()
        Dim iq() As IQComplex = {New IQComplex With {.I = 1, .Q = 0}, New IQComplex With {.I = -0.5, .Q = 0.25}}
        Dim pattern As New MG3700(1000000.0, iq)
        ' At 1,000,000 samples a second the test expects this interval to give 4 samples in all,
        ' so two zero pairs follow the two given pairs.
        pattern.InterPacketInterval = 0.004
        Assert.Equal(0, pattern.WriteFile("ULPPackets", "MG3700TestPattern"))
        Dim data() As Byte = File.ReadAllBytes(Path.Combine(Folder, "MG3700TestPattern.wvd"))
        Dim words(data.Length \ 2 - 1) As Short
        Buffer.BlockCopy(data, 0, words, 0, data.Length)
        Assert.Equal(New Short() {32767, 0, -16384, 8192, 0, 0, 0, 0}, words)
        Dim info() As String = File.ReadAllLines(Path.Combine(Folder, "MG3700TestPattern.wvi"))
        Assert.Contains("package=ULPPackets", info)
        Assert.Contains("samples=4", info)
        Assert.Contains("packetsamples=2", info)
    End Sub

    <Fact>
    Public Sub WriteFileRefusesAnEmptyPackageNameAndWritesNothing()
        ' A fresh GUID in the name keeps files left by other runs out of the file check below.
        Dim patternName As String = "MG3700EmptyPackage" & Guid.NewGuid().ToString("N")
        Dim pattern As New MG3700(1000000.0, New IQComplex(0) {})
        ' Success is 0, so any other return counts as the refusal here.
        Assert.NotEqual(0, pattern.WriteFile("", patternName))
        Assert.Empty(Directory.GetFiles(Folder, patternName & ".*"))
    End Sub

End Class
