Imports System.Globalization
Imports System.IO

''' <summary>
''' An MG3700 waveform pattern made from IQ samples. WriteFile writes a parameter file and a binary
''' IQ file into the program's folder and hands both to makewvfile (MG37WP03.dll), which writes
''' {pattern}.wvd and {pattern}.wvi there.
''' </summary>
Public Class MG3700
    Private ReadOnly _sampleRate As Double
    Private ReadOnly _iq As Modulators.IQComplex()

    ''' <summary>
    ''' Total packet and inter-packet time in ms: the waveform repeats at this interval.
    ''' </summary>
    Public Property InterPacketInterval As Double

    Public Sub New(ByVal sampleRate As Double, ByVal iq As Modulators.IQComplex())
        _sampleRate = sampleRate
        _iq = iq
    End Sub

    ''' <summary>
    ''' Writes {pattern}.txt (key=value lines: package, pattern, samplerate, samples, interval) and
    ''' {pattern}.bin (I and Q interleaved as 16-bit signed little-endian, 32767 = 1.0) and returns
    ''' makewvfile's result, 0 on success. An empty package name is refused with -1, as the form
    ''' refuses it, and nothing is written.
    ''' </summary>
    Public Function WriteFile(ByVal packageName As String, ByVal patternName As String) As Integer
        If String.IsNullOrEmpty(packageName) Then Return -1
        Dim folder As String = My.Application.Info.DirectoryPath
        Dim paramFile As String = Path.Combine(folder, patternName & ".txt")
        Dim binaryFile As String = Path.Combine(folder, patternName & ".bin")
        File.WriteAllText(paramFile, String.Format(CultureInfo.InvariantCulture,
            "package={0}{5}pattern={1}{5}samplerate={2}{5}samples={3}{5}interval={4}{5}",
            packageName, patternName, _sampleRate, _iq.Length, InterPacketInterval, vbLf))
        Using writer As New BinaryWriter(File.Create(binaryFile))
            For Each sample As Modulators.IQComplex In _iq
                writer.Write(ToWord(sample.I))
                writer.Write(ToWord(sample.Q))
            Next
        End Using
        Return makewvfile(paramFile, binaryFile)
    End Function

    Private Shared Function ToWord(ByVal value As Double) As Short
        Return CShort(Math.Max(-1.0, Math.Min(1.0, value)) * 32767)
    End Function
End Class
