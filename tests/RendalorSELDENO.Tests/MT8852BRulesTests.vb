Imports Rendalor.SELDENO.MT8852B
Imports Xunit

''' <summary>
''' Each result type's SetResult is fed tester lines directly, with no tester connected.
''' </summary>
Public Class MT8852BRulesTests

    <Fact>
    Public Sub OutputPowerLineParsesPlainAndCellLayoutsAndRejectsOthers()
        ' The plain LEOP0 line returns True. Counting the name as field 0, the average power is
        ' field 2 and the peak-to-average is field 5.
        Dim r As New LEOPResult
        Assert.True(r.SetResult("LEOP0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS"))
        Assert.Equal(0.67, CDbl(r.Avg_Power))
        Assert.Equal(2.21, CDbl(r.PeakToAvg_Power))
        ' The cell layout returns False yet still stores the line. Valid is set, FAIL sets Failed,
        ' and the minimum is read one field later, after the cell name.
        Assert.False(r.SetResult("XLEOP,Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL"))
        Assert.True(r.Valid)
        Assert.True(r.Failed)
        Assert.Equal(-2.46, CDbl(r.Min_Power))
        ' A wrong name returns False and clears Valid. A line one field short also clears Failed.
        Assert.False(r.SetResult("LEOPX0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS"))
        Assert.False(r.Valid)
        r.SetResult("LEOP0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS")
        Assert.False(r.SetResult("LEOP0,TRUE,+0.67,+2.87,-2.34,2.21,1,PASS"))
        Assert.False(r.Valid)
        Assert.False(r.Failed)
    End Sub

    <Fact>
    Public Sub CarrierDriftLineReadsInitialDriftOnlyFromItsOwnLayout()
        ' Only the plain layout carries the initial drift, as field 11 after the verdict. The cell
        ' layout returns True too, reads Drift from field 8 and leaves InitialDrift at 0.
        Dim r As New LECDResult
        Assert.True(r.SetResult("LEICD1,TRUE,-1500,2000,-3000,12000,5000,18000,0,10,PASS,9000"))
        Assert.Equal(-1500.0, r.AvgFn)
        Assert.Equal(9000.0, r.InitialDrift)
        Assert.True(r.SetResult("XLEICD,Cell A,TRUE,100,200,-300,400,500,600,0,10,PASS"))
        Assert.Equal(600.0, r.Drift)
        Assert.Equal(0.0, r.InitialDrift)
        ' Of the names tried, only LEICD1 is accepted. LEICD0 returns False and clears Valid, and
        ' LEICD9 is refused as well.
        Assert.False(r.SetResult("LEICD0,TRUE,-1500,2000,-3000,12000,5000,18000,0,10,PASS,9000"))
        Assert.False(r.Valid)
        Assert.False(r.SetResult("LEICD9,TRUE,-1500,2000,-3000,12000,5000,18000,0,10,PASS"))
    End Sub

    <Fact>
    Public Sub ModulationLineTellsLongRangeShortLayoutByLength()
        Dim r As New LEMIResult
        Dim lr8 As New LEMIResult
        ' The long-range line is two fields shorter than the plain one and sets BLR_New_Results.
        ' Its F1MaxLower is the third value after the flag.
        Assert.True(r.SetResult("LEMI0,TRUE,260000,250000,220000,210000,0.88,0,10,0,10,PASS,0"))
        Assert.Equal(250000.0, r.F1Avg)
        Assert.Equal(0.88, r.F2F1Ratio)
        Assert.False(r.BLR_New_Results)
        Assert.True(lr8.SetResult("LEMILR80,TRUE,260000,250000,240000,1,10,0,10,PASS,0"))
        Assert.Equal(240000.0, lr8.F1MaxLower)
        Assert.True(lr8.BLR_New_Results)
        ' Another result's short form leaves this one's layout as it was.
        Assert.False(r.BLR_New_Results)
        ' Dropping the trailing field returns False and clears Valid. The name LEMI1 is refused.
        Assert.False(r.SetResult("LEMI0,TRUE,260000,250000,220000,210000,0.88,0,10,0,10,PASS"))
        Assert.False(r.Valid)
        Assert.False(r.SetResult("LEMI1,TRUE,260000,250000,220000,210000,0.88,0,10,0,10,PASS,0"))
    End Sub

    <Fact>
    Public Sub ModulationReportJudgesTheAverageAndPassRateByTheLimitsItPrints()
        Dim r As New LEMIResult
        Dim box As New RichTextBox
        Dim rt As New RichTextCreator
        rt.RTBox = box
        ' F1avg sits on the low limit; 6 of 100 F2max samples fail.
        r.SetResult("LEMI0,TRUE,260000,225000,220000,210000,0.88,6,100,0,10,PASS,0")
        r.RTReport(rt, 225, 275, 0.8, 0.9, 185)
        Assert.Contains("Pass Rate: 94 %", box.Text)
        Assert.Contains("avg Result: Passed", box.Text)
        Assert.Contains("max Result: Passed", box.Text)
    End Sub

    <Fact>
    Public Sub PowerStabilityLineParsesPlainAndCellLayouts()
        Dim r As New LEPSResult
        ' As with output power, the plain layout returns True, while the cell layout returns False
        ' yet still stores its values: here a Failed verdict and a maximum slot power of 0.3.
        Assert.True(r.SetResult("LEPSBLECTE1US0,TRUE,0.5,0.2,0.1,0,10,PASS"))
        Assert.Equal(0.5, CDbl(r.TxRefPWR))
        Assert.False(r.SetResult("XLEPS2LECTE2US,Cell A,TRUE,0.4,0.3,0.2,2,10,FAIL"))
        Assert.True(r.Failed)
        Assert.Equal(0.3, CDbl(r.MaxSlotPWR))
        ' An extra trailing field returns False and clears Valid. The name without BLE is refused
        ' too.
        Assert.False(r.SetResult("LEPSBLECTE1US0,TRUE,0.5,0.2,0.1,0,10,PASS,0"))
        Assert.False(r.Valid)
        Assert.False(r.SetResult("LEPSCTE1US0,TRUE,0.5,0.2,0.1,0,10,PASS"))
    End Sub

    <Fact>
    Public Sub SensitivityLineIsAcceptedOnlyInCellLayout()
        Dim r As New LESensResult
        ' Sensitivity is the reverse of the other results: only the XLESS cell line returns True,
        ' and FER is read from field 3.
        Assert.True(r.SetResult("XLESS,Cell A,TRUE,12.5,3,1500,PASS"))
        Assert.Equal(12.5, CDbl(r.FER))
        ' The plain line returns False and clears Valid. A missing verdict or another test's cell
        ' name is also refused.
        Assert.False(r.SetResult("LESS0,TRUE,12.5,3,1500,PASS"))
        Assert.False(r.Valid)
        Assert.False(r.SetResult("XLESS,Cell A,TRUE,12.5,3,1500"))
        Assert.False(r.SetResult("XLEOP,Cell A,TRUE,12.5,3,1500,PASS"))
    End Sub

    <Fact>
    Public Sub PacketErrorIntegrityLineNeedsFivePlusFourFieldsPerCycle()
        ' After the name, flag, mode and cycle count come four fields per cycle and one overall
        ' verdict: with 3 cycles that is 5 + 12 = 17 fields. Cycles index from 0, so r(1) is the
        ' second, with 600 received.
        Dim r As New LEPRIResults(Nothing)
        Assert.True(r.SetResult("LEPRI0,TRUE,RANDOM,3,52.1,700,1500,PASS,60.0,600,1500,PASS,55.0,675,1500,PASS,PASS"))
        Assert.True(r.AnyValid)
        Assert.Equal(600, r(1).Received)
        Assert.Equal(55.0, r(2).FER)
        ' Dropping the final verdict leaves 16 fields for 3 cycles, so the line is refused and
        ' AnyValid is cleared. A wrong name or a bare header is refused as well.
        Assert.False(r.SetResult("LEPRI0,TRUE,FIXED,3,52.1,700,1500,PASS,60.0,600,1500,PASS,55.0,675,1500,PASS"))
        Assert.False(r.AnyValid)
        Assert.False(r.SetResult("LEPRX0,TRUE,RANDOM,1,52.1,700,1500,PASS,PASS"))
        Assert.False(r.SetResult("LEPRI2M0,TRUE"))
    End Sub

    <Fact>
    Public Sub SystemConfigFileKeepsSettingsAndRefusesABadScriptNumber()
        ' The settings round-trip through SaveCfgToFile and LoadCfgFromFile, with USBAdaptor read
        ' back as EUTAddrSrcUSBADAPTOR.
        Dim saved As New SystemConfig With {.EUTAddress = EUTAddressSource.USBAdaptor, .BaudRate = BaudRates.baud115200,
            .Range = Ranges.Range4, .LoopCount = 7, .USBPort = USBPort.C, .ScriptNumber = 5, .handshaking = handshaking.NONE}
        saved.SaveCfgToFile()
        Dim loaded As New SystemConfig
        Assert.True(loaded.LoadCfgFromFile())
        Assert.Equal(EUTAddressSource.EUTAddrSrcUSBADAPTOR, loaded.EUTAddress)
        Assert.Equal(BaudRates.baud115200, loaded.BaudRate)
        Assert.Equal(Ranges.Range4, loaded.Range)
        Assert.Equal(7, loaded.LoopCount)
        Assert.Equal(USBPort.C, loaded.USBPort)
        Assert.Equal(5, loaded.ScriptNumber)
        Assert.Equal(handshaking.NONE, loaded.handshaking)
        ' The file sits in the common application data folder. Rewriting its stored script number
        ' to 11 makes LoadCfgFromFile return False.
        Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Rendalor\BLE\MT8852B_SystemConfig.xml"
        IO.File.WriteAllText(path, IO.File.ReadAllText(path).Replace("<ScriptNumber>5<", "<ScriptNumber>11<"))
        Assert.False(New SystemConfig().LoadCfgFromFile())
    End Sub

End Class
