Imports NationalInstruments.VisaNS
Imports Rendalor.SELDENO.MT8852B
Imports Xunit
Imports FREQS = Rendalor.SELDENO.MT8852B.TestCaseFreqConfig.FREQS

<Collection("StandIn")>
Public Class MT8852BDriverTests
    Private ReadOnly standIn As StandInFixture

    Public Sub New(ByVal fixture As StandInFixture)
        standIn = fixture
    End Sub

    <Fact>
    Public Sub ScriptConfigurationOfEachTestComesBackOnLoad()
        ' Each Connect gives a new Instrument. Script 4's values are sent by its Save, and the
        ' system settings by System.Save and SaveUSBPort together.
        Dim tester As Instrument = standIn.Connect()
        Dim s As Script = tester.Script(4)
        s.ScriptName = "ROUNDTRIP"
        s.LEOPConfig.NumberOfPackets = 25
        s.LEOPConfig.TestAverageHigh = 8
        s.LEOPConfig.CTETestPeakToAvg = 4
        ' The config's default property is indexed by frequency slot, here the medium one.
        s.LEOPConfig(FREQS.MEDFREQ) = 2420
        s.LEOPConfig.FreqSelected(FREQS.HIGHFREQ) = False
        s.LECDConfig.TestMaxPosOffset = 140
        s.LECDConfig.TestDriftRate = 19.2
        s.LEMIConfig.TestF1AvgLow = 230
        s.LEMIConfig.Toggle = LEMIConfig.MITOGGLE.Continuous
        s.LESSConfig.TxPower = -65
        s.LESSConfig.TxPowerLR8 = -80
        s.LESSConfig.Dirty = False
        s.LEMPConfig.TestFER = 20
        s.LEMPConfig(FREQS.HIGHFREQ) = 2478
        s.LEPRIConfig.NumberOfCycles = 4
        s.LEPRIConfig.PacketNumberMode = PacketNumberMode.Fixed
        s.LEPSConfig.TestSlot = 0.5
        s.LEPSConfig.NoOfAntenna = 3
        s.LEPSConfig.CTESlot1us = True
        s.Offsets.Mode = PathOffsetModes.FixedOffset
        s.Offsets.FixedOffset = -3.5
        s.Save()
        tester.System.EUTAddress = EUTAddressSource.EUTAddrSrcUSBADAPTOR_2_Wire
        tester.System.USBPort = USBPort.C
        tester.System.Save()
        tester.System.SaveUSBPort()

        ' Connecting reads the system settings back.
        Dim again As Instrument = standIn.Connect()
        Assert.Equal(EUTAddressSource.EUTAddrSrcUSBADAPTOR_2_Wire, again.System.EUTAddress)
        Assert.Equal(USBPort.C, again.System.USBPort)
        ' The script is read back with Load on a fresh Instrument, so its values come from the
        ' tester rather than from the object set above.
        Dim back As Script = again.Script(4)
        back.Load()
        Assert.Equal("ROUNDTRIP", back.ScriptName)
        Assert.Equal(25L, back.LEOPConfig.NumberOfPackets)
        Assert.Equal(8.0, back.LEOPConfig.TestAverageHigh)
        Assert.Equal(4.0, back.LEOPConfig.CTETestPeakToAvg)
        Assert.Equal(2420L, back.LEOPConfig(FREQS.MEDFREQ))
        Assert.False(back.LEOPConfig.FreqSelected(FREQS.HIGHFREQ))
        Assert.Equal(140.0, back.LECDConfig.TestMaxPosOffset)
        ' 19.2 is compared to six decimal places, as a Double parsed back from text need not equal
        ' the literal exactly.
        Assert.Equal(19.2, back.LECDConfig.TestDriftRate, 6)
        Assert.Equal(230.0, back.LEMIConfig.TestF1AvgLow)
        Assert.Equal(LEMIConfig.MITOGGLE.Continuous, back.LEMIConfig.Toggle)
        Assert.Equal(-65.0, back.LESSConfig.TxPower)
        Assert.Equal(-80.0, back.LESSConfig.TxPowerLR8)
        Assert.False(back.LESSConfig.Dirty)
        Assert.Equal(20.0, back.LEMPConfig.TestFER)
        Assert.Equal(2478L, back.LEMPConfig(FREQS.HIGHFREQ))
        Assert.Equal(4L, back.LEPRIConfig.NumberOfCycles)
        Assert.Equal(PacketNumberMode.Fixed, back.LEPRIConfig.PacketNumberMode)
        Assert.Equal(0.5, back.LEPSConfig.TestSlot)
        Assert.Equal(3, back.LEPSConfig.NoOfAntenna)
        Assert.True(back.LEPSConfig.CTESlot1us)
        Assert.Equal(PathOffsetModes.FIXED, back.Offsets.Mode)
        Assert.Equal(-3.5, back.Offsets.FixedOffset)
    End Sub

    <Fact>
    Public Sub ScriptRunGivesResultsAndAReportThatFailsOnATighterLimit()
        Dim tester As Instrument = standIn.Connect()
        ' Both handlers given to AddHandlers set the one event, so either of them ends the wait.
        ' Being an AutoResetEvent, each WaitOne below needs a new signal from its own run.
        Dim ended As New Threading.AutoResetEvent(False)
        tester.AddHandlers(Sub() ended.Set(), Sub() ended.Set())
        tester.System.ScriptNumber = 5
        Dim s As Script = tester.Script(5)
        s.SetDefault()
        ' Only output power and carrier drift are selected, which is why the modulation results
        ' below have nothing valid.
        For Each cfg As CommonCfg In New CommonCfg() {s.LEOPConfig, s.LECDConfig, s.LEMIConfig, s.LESSConfig, s.LEMPConfig, s.LEPRIConfig, s.LEPSConfig}
            cfg.Selected = cfg Is s.LEOPConfig Or cfg Is s.LECDConfig
        Next
        tester.System.Save()

        Assert.True(s.RunScript())
        Assert.True(ended.WaitOne(60000))
        ' After a good run the test expects CheckErrorList to give False.
        Assert.False(tester.ErrorList.CheckErrorList())
        ' Output power is checked in the medium slot and carrier drift in the low one, once
        ' LoadAllResults has read them.
        tester.LoadAllResults()
        Assert.True(tester.LEOPResults(FREQS.MEDFREQ).Passed)
        Assert.True(tester.LECDResults(FREQS.LOWFREQ).Valid)
        Assert.False(tester.LEMIResults.AnyValid)
        Dim report As String = tester.HTMLReport(s.GetLimits())
        Assert.Contains("Output Power", report)
        Assert.Contains("Carrier Frequency Offset and Drift", report)
        Assert.Contains(">Passed<", report)
        Assert.DoesNotContain(">Failed<", report)

        s.LEOPConfig.TestAverageHigh = -30
        s.LEOPConfig.Save()
        Assert.True(s.RunScript())
        Assert.True(ended.WaitOne(60000))
        tester.LoadAllResults()
        Assert.True(tester.LEOPResults(FREQS.MEDFREQ).Failed)
        ' The report prints the new limit with the HTML entity for "less or equal" and marks the
        ' result Failed.
        Assert.Contains("&le; -30 dBm", tester.HTMLReport(s.GetLimits()))
        Assert.Contains(">Failed<", tester.HTMLReport(s.GetLimits()))
    End Sub

    <Fact>
    Public Sub SingleOutputPowerMeasurementGivesTheSummaryResult()
        Dim session As MessageBasedSession = Nothing
        ' Connect hands back the VISA session through its ByRef argument, so a ULPMeas can drive
        ' the tester without a script run.
        Dim tester As Instrument = standIn.Connect(session)
        tester.System.ScriptNumber = 3
        tester.OperationComplete()
        Dim meas As New ULPMeas(session) With {.NumberOfPackets = 10, .ClearMeas = True, .SyncWord = "71764129", .payloadlength = 37}
        Assert.True(meas.RunOutputPower())
        ' RunOutputPower returns True, the summary slot of its results is valid with an average
        ' within plus or minus 10 dBm, and OutputRTB gives text naming the test.
        Dim summary As LEOPResult = meas.UOPResults.Result(FREQS.SUMMARY)
        Assert.True(summary.Valid)
        Assert.InRange(CDbl(summary.Avg_Power), -10.0, 10.0)
        Assert.Contains("Output Power", meas.OutputRTB())
    End Sub

    <Fact>
    Public Sub CteLimitsNeedOption37AndInitialDriftNeedsFirmware4_00_007()
        Dim version As String = standIn.Server.Version
        Dim options As String = standIn.Server.Options
        Try
            ' On 4.00.006 without option 37, neither limit written is kept: Load gives 3 and 23,
            ' not -2 and 30.
            standIn.Server.Version = "4.00.006"
            standIn.Server.Options = "27,34"
            SaveLimits(-2, 30)
            Assert.Equal(New Double() {3, 23}, LoadLimits())
            ' With both the firmware and the option met, the two limits written come back as set.
            standIn.Server.Version = "4.00.007"
            standIn.Server.Options = "27,34,37"
            SaveLimits(-2, 30)
            Assert.Equal(New Double() {-2, 30}, LoadLimits())
        Finally
            standIn.Server.Version = version
            standIn.Server.Options = options
        End Try
    End Sub

    ''' <summary>
    ''' Each helper connects anew to script 6, so LoadLimits reads what the tester holds rather than
    ''' what SaveLimits set on its object.
    ''' </summary>
    Private Sub SaveLimits(ByVal ctePeakToAvg As Double, ByVal initialDriftRate As Double)
        Dim s As Script = standIn.Connect().Script(6)
        s.LEOPConfig.CTETestPeakToAvg = ctePeakToAvg
        s.LECDConfig.TestInitialBLEDriftRate = initialDriftRate
        s.LEOPConfig.Save()
        s.LECDConfig.Save()
    End Sub

    Private Function LoadLimits() As Double()
        Dim s As Script = standIn.Connect().Script(6)
        s.LEOPConfig.Load()
        s.LECDConfig.Load()
        Return New Double() {s.LEOPConfig.CTETestPeakToAvg, s.LECDConfig.TestInitialBLEDriftRate}
    End Function

End Class
