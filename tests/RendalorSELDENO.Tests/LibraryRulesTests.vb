Imports Rendalor.SELDENO.Modulators
Imports Xunit

''' <summary>
''' Each test drives a library type directly, with no tester or window involved.
''' </summary>
Public Class LibraryRulesTests

    <Fact>
    Public Sub FMModulatorStepsPhaseByRateTimesIndexOverTwoAndResets()
        ' Configure takes the 48000 and 1000 used for stepRad below and an index of 2. The
        ' assertions expect the phase after inputs 1 and -0.5 to be stepRad times their sum, 0.5.
        Dim m As New FMModulator
        m.Configure(48000, 1000, 2)
        Dim stepRad As Double = 2 * Math.PI * 1000 / 48000
        m.CalcNextValue(1)
        m.CalcNextValue(-0.5)
        Assert.Equal(Math.Cos(stepRad * 0.5), m.I(), 9)
        Assert.Equal(Math.Sin(stepRad * 0.5), m.Q(), 9)
        ' After reset, an input of 0 gives I = 1 and Q = 0, so the phase starts again from zero.
        m.reset()
        m.CalcNextValue(0)
        Assert.Equal(1.0, m.I(), 9)
        Assert.Equal(0.0, m.Q(), 9)
    End Sub

    <Fact>
    Public Sub RichTextContinuationReplacesLineBreakAndClearEmpties()
        Dim box As New RichTextBox
        Dim rt As New RichTextCreator
        rt.RTBox = box
        rt.Font = New Font("Arial", 8)
        rt.colour = Color.Black
        ' SLTxt joins its text to the line that AddTxt ended, and a later AddTxt starts a new
        ' line. After ClrTxt, SLTxt on the empty box gives one ended line.
        rt.AddTxt("Power")
        rt.SLTxt(" 3 dBm")
        rt.AddTxt("Drift")
        Assert.Equal("Power 3 dBm" & vbLf & "Drift" & vbLf, box.Text.Replace(vbCr, ""))
        rt.ClrTxt()
        Assert.Equal("", box.Text)
        rt.SLTxt("first")
        Assert.Equal("first" & vbLf, box.Text.Replace(vbCr, ""))
    End Sub

End Class
