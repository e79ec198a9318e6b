Public Class FMModulator

    Dim _SampleRate As Double
    ReadOnly Property SampleRate() As Double
        Get
            Return _SampleRate
        End Get
    End Property
    Private ModulationRate As Double
    Private ModIndex As Double
    Private NominalTick As Double

    Private Ivalue As Double
    Private Qvalue As Double
    Private tick As Double

    Public Sub Configure(ByVal Sample_Rate As Double, ByVal Modulation_Rate As Double, ByVal Modulation_Index As Double)
        _SampleRate = Sample_Rate
        ModulationRate = Modulation_Rate
        ModIndex = Modulation_Index
        ' Phase step in radians for an input of 1, e.g. rate 1000, index 2 at 48000 samples/s
        ' gives 2π·1000/48000 ≈ 0.131.
        NominalTick = 2 * Math.PI * (ModulationRate * Modulation_Index / 2) / _SampleRate
    End Sub

    Public Sub reset()
        tick = 0
    End Sub

    Public Sub CalcNextValue(ByVal Modulate As Double)

        ' Phase keeps accumulating across calls until reset, so the output stays continuous
        ' between samples.
        tick = tick + (NominalTick * Modulate)

        Ivalue = System.Math.Cos(tick)
        Qvalue = System.Math.Sin(tick)
    End Sub

    Public Function I() As Double
        Return Ivalue
    End Function

    Public Function Q() As Double
        Return Qvalue
    End Function
End Class
