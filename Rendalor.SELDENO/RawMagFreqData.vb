''' <summary>
''' Samples captured by the MT8852B: magnitude in dBm and frequency deviation in kHz.
''' </summary>
Public Class RawMagFreqData

    Public FreqSamples() As Double
    Public MagSamples() As Double
    Public Sample_Rate As Double
    Public sampleratesampling As Integer

    ''' <summary>
    ''' Bytes is the size of all blocks read; each sample takes 4 bytes.
    ''' </summary>
    Public Sub SetSize(ByVal bytes As Integer)
        ReDim FreqSamples(bytes \ 4 - 1)
        ReDim MagSamples(bytes \ 4 - 1)
    End Sub

    ''' <summary>
    ''' Block 1 holds the first 1024 samples. A sample is the frequency deviation in 0.1 kHz, then
    ''' the magnitude in 0.01 dBm, each a signed 16-bit little-endian number.
    ''' </summary>
    Public Sub SampleBlock(ByVal block As Integer, ByVal data As Byte())
        Dim first As Integer = (block - 1) * 1024
        For i As Integer = 0 To Math.Min(data.Length \ 4, FreqSamples.Length - first) - 1
            FreqSamples(first + i) = BitConverter.ToInt16(data, 4 * i) / 10
            MagSamples(first + i) = BitConverter.ToInt16(data, 4 * i + 2) / 100
        Next
    End Sub

End Class
