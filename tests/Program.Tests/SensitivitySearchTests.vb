Imports Rendalor.SELDENO
Imports Xunit

''' <summary>
''' The Sensitivity Search tab: Run steps the LESS transmit power of script 9 on the tester stand-in,
''' whose receiver model loses packets below about -89 dBm with a dirty transmitter.
''' </summary>
<Collection("StandIn")>
Public Class SensitivitySearchTests
    Inherits StandInTest

    Public Sub New()
        ' As Connect joins them: the session of the MT8852B found at address 27 drives the tester.
        MT8852B_Instr = New VisaUtils.Instrument
        MT8852B_Instr.OpenInstrument("GPIB0::27::INSTR")
        MT8852B_Tester = New MT8852B.Instrument(MT8852B_Instr.mbSession, main.lblStatus)
        main.cmbChannelSensTests.Text = "2440 MHz"
        main.stoppwr.Text = "-90"
        main.stepsize.Text = "1"
        main.perlimit.Text = "10"
    End Sub

    Private Function Lines() As String()
        Return main.pwrvsper_text_box.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub SearchEndsAtTheFirstLevelWherePERPassesTheLimit()
        main.startpwr.Text = "-85"
        Click(main.runsens_search)
        ' -88 dBm loses 9.73 % of the packets, -89 dBm 30.80 %: above the 10 % limit, so -90 is not run.
        Assert.Equal({"2440 MHz", "dBm" & vbTab & "PER (%)", "-85.0" & vbTab & "0.33", "-86.0" & vbTab & "1.00",
                      "-87.0" & vbTab & "3.07", "-88.0" & vbTab & "9.73", "-89.0" & vbTab & "30.80"}, Lines().Skip(1).ToArray)
        Assert.False(main.stopsens_search.Enabled)
    End Sub

    <Fact>
    Public Sub StopEndsTheSearchEarly()
        main.startpwr.Text = "-60"
        After(2500, Sub() Click(main.stopsens_search))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Click(main.runsens_search)
        ' Each level takes the stand-in 1.5 s, so the 31 levels from -60 to -90 dBm would take 45 s.
        Assert.True(watch.Elapsed.TotalSeconds < 15)
        Assert.Equal("Stopped", Lines().Last)
        Assert.InRange(Lines().Length, 4, 6)
        Assert.False(main.stopsens_search.Enabled)
    End Sub

End Class
