Imports System.IO
Imports Rendalor.SELDENO
Imports Xunit

''' <summary>
''' The Tx Testing tab on the tester stand-in, as the user drives it: each test starts after Connect
''' on the tab, whose setup leaves the trigger on Free Run; measurements need Internal RF.
''' </summary>
<Collection("StandIn")>
Public Class TxTabTests
    Inherits StandInTest

    Public Sub New()
        ' CaptureData reads the interpolation filter loaded at the start, from the program's folder.
        InterpFilter = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(GetType(TxTabTests).Assembly.Location), "InterpFilt.dat")).Skip(1).Select(Function(line) Val(line)).ToArray
        ' frmMain_Load fills the channels; it is not run here, as it loads the filters from the
        ' program's folder, which under the test host is not this one.
        If main.cmbChannel.Items.Count = 0 Then main.cmbChannel.Items.AddRange({"2402 MHz", "2440 MHz"})
        ' The tab control raises its tab change once it has its window.
        Dim window As IntPtr = main.tabcontrol.Handle
        main.tabcontrol.SelectedTab = main.tabGPIB
        Click(main.cmdGPIBConnect)
        main.tabcontrol.SelectedTab = main.tabTxTests
    End Sub

    Public Overrides Sub Dispose()
        Click(main.LE_1_Radio_TX)
        main.cmbChannel.SelectedIndex = 0
        main.txtPayloadLength.Text = "37"
        For Each box As CheckBox In {main.chkOutputPower, main.chkInitCarrier, main.chkModulation, main.chkPowerStability, main.chkStopOnOutputPower}
            box.Checked = False
        Next
        main.tabcontrol.SelectedTab = main.tabGPIB
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Answers every modal window until stopped: a prompt's box gets the answer given for its text,
    ''' else its default, and OK is pressed. Gives the captions and messages shown.
    ''' </summary>
    Private Shared Function Answer(ByVal answers As Dictionary(Of String, String), ByRef timer As Timer) As List(Of String)
        Dim shown As New List(Of String)
        Dim handled As New HashSet(Of Form)
        timer = New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal And Not handled.Contains(f))
                                   If dialog Is Nothing Then Return
                                   handled.Add(dialog)
                                   ' Mono's message box keeps its text in msgbox_text.
                                   Dim message As Reflection.FieldInfo = dialog.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   shown.Add(dialog.Text & ": " & If(message Is Nothing, "", CStr(message.GetValue(dialog))))
                                   For Each prompt As Control In dialog.Controls
                                       If answers.ContainsKey(prompt.Text) Then dialog.Controls.OfType(Of TextBox).First.Text = answers(prompt.Text)
                                   Next
                                   dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                               End Sub
        timer.Start()
        Return shown
    End Function

    Private Sub ChooseMeasurements(ByVal ParamArray boxes As CheckBox())
        main.cmbTrigger.SelectedIndex = 1
        For Each box As CheckBox In boxes
            box.Checked = True
        Next
    End Sub

    <Fact>
    Public Sub CaptureOnceRunsTheChosenMeasurementsAndDecodesTheBurst()
        ChooseMeasurements(main.chkOutputPower, main.chkInitCarrier, main.chkModulation)
        Click(main.cmdCaptureOnce)
        Dim results As String = main.rtb.Text.Replace(vbCr, "")
        ' The device sends on 2402 MHz, the tester measures one packet.
        For Each line As String In {"Pavg: 0.33 dBm.", "Average Offset: 3.8 kHz", "Pass Rate: 100 %."}
            Assert.Contains(line, results)
        Next
        Assert.DoesNotContain("Result: Failed", results)
        Assert.True(SyncOffset > 0)
        Assert.False(CRCHasFailed)
        Assert.Equal("MT8852B Connected", main.lblStatus.Text)
        ' Enter applies a typed period with 0.1 ms added, once however often it is pressed.
        main.txtCapturePeriod.Text = "2"
        For press As Integer = 1 To 2
            main.txtCapturePeriod_Enter(main.txtCapturePeriod, New KeyPressEventArgs(ControlChars.Cr))
        Next
        Assert.Equal("2.1", main.txtCapturePeriod.Text)
    End Sub

    <Fact>
    Public Sub ContinuousRunStopsWhenTheChosenStopOnMeasurementFails()
        MT8852B_Tester.SendGPIB("LEOPCFG 3,AVGMXLIM,-5")
        ChooseMeasurements(main.chkOutputPower)
        main.chkStopOnOutputPower.Checked = True
        Dim timer As Timer = Nothing
        Dim shown As List(Of String) = Answer(New Dictionary(Of String, String), timer)
        Click(main.cmdContMeas)
        timer.Stop()
        Assert.Equal({"Output Power Failure: The system has stopped triggering because the output power test has failed."}, shown)
        Assert.Contains("Result: Failed", main.rtb.Text)
        Assert.True(main.cmdContMeas.Enabled)
    End Sub

    <Fact>
    Public Sub AbortEndsTheContinuousRun()
        After(1500, Sub() Click(main.cmdAbortMeasurement))
        Click(main.cmdContMeas)
        Assert.True(UserAbortted)
        Assert.Equal({"MT8852B Connected", "True", "False"}, {main.lblStatus.Text, CStr(main.cmdCaptureOnce.Enabled), CStr(main.cmdAbortMeasurement.Enabled)})
    End Sub

    <Fact>
    Public Sub TxTestStartsTheDeviceTransmittingAndTestEndStopsIt()
        main.cmbChannel.SelectedIndex = 1
        Click(main.cmdTxTest)
        Assert.True(server.DUT.Active)
        Assert.Equal({"2440", "10101010", "37"}, {CStr(server.DUT.ChannelMHz), server.DUT.Pattern, CStr(server.DUT.PayloadLength)})
        Click(main.cmdTxTestEnd)
        Assert.False(server.DUT.Active)
    End Sub

    <Fact>
    Public Sub SaveTxResultsWritesTheResultsText()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        AcceptDialog(file)
        Click(main.saveTXresults)
        Assert.StartsWith("Rendalor Bluetooth low energy measurements", IO.File.ReadAllText(file))
        Assert.Equal(main.rtb.Text, IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub GenerateMG3700WaveformFileWritesTheSamplesBetweenTheMarkers()
        Assert.True(main.Generate3700WaveformFile.Enabled)
        main.cmbTrigger.SelectedIndex = 1
        Click(main.cmdCaptureOnce)
        ' Markers A and B, as dragged on the frequency graph.
        main.FreqGraph.Markers.Clear()
        main.FreqGraph.Markers.AddRange({New PWGraph.Marker With {.Position = 0.05F}, New PWGraph.Marker With {.Position = 0.15F}})
        Dim pattern As String = "TxTab" & Guid.NewGuid().ToString("N")
        Dim timer As Timer = Nothing
        Dim shown As List(Of String) = Answer(New Dictionary(Of String, String) From {{"Enter Pattern Name", pattern}}, timer)
        main.Generate3700WaveformFile.PerformClick()
        timer.Stop()
        Dim folder As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        Dim info As String() = File.ReadAllLines(Path.Combine(folder, pattern & ".wvi"))
        For Each written As String In Directory.GetFiles(folder, pattern & ".*")
            File.Delete(written)
        Next
        ' 0.1 ms between the markers at 32 samples a microsecond.
        Assert.Contains("packetsamples=3200", info)
        Assert.Contains("interval=1.25", info)
        Assert.Equal(String.Format("Generate MG3700 Waveform File: Successfully created waveform files {0}.wvd and {0}.wvi in {1}", pattern, folder), shown.Last)
        Assert.Equal(6, shown.Count)
    End Sub

    <Fact>
    Public Sub MeasurementChoicesFollowTheTriggerThePayloadAndTheCteSettings()
        Dim choices = Function() String.Join(",", {main.chkOutputPower, main.chkInitCarrier, main.chkModulation, main.chkPowerStability}.Select(Function(c) If(c.Enabled, "1", "0")))
        ' Free Run, as the tab's setup leaves it.
        Assert.Equal("0,0,0,0", choices())
        main.cmbTrigger.SelectedIndex = 1
        Assert.Equal("1,1,1,0", choices())
        main.cmbPayload.SelectedIndex = 1
        Assert.Equal("1,0,1,0", choices())
        main.cmbPayload.SelectedIndex = 0
        Click(main.CTE_Radio_TX)
        Assert.Equal("1,0,0,0", choices())
        ' Power stability needs an AoD CTE and no payload.
        main.txtPayloadLength.Text = "0"
        main.CTEType.SelectedIndex = 1
        Assert.Equal("1,0,0,1", choices())
        Click(main.BLR_8_Radio_TX)
        Assert.Equal("0,0,0,0", choices())
        main.cmbTrigger.SelectedIndex = 2
        Assert.False(main.chkStopOnCRCError.Enabled)
    End Sub

    <Fact>
    Public Sub CteCaptureShowsTheCteInfoAndChecksTheCrcOverIt()
        Click(main.CTE_Radio_TX)
        main.txtPayloadLength.Text = "0"
        main.CTEType.SelectedIndex = 2
        main.cmbTrigger.SelectedIndex = 1
        main.ULPPacketDetailsShown = True
        Try
            Click(main.cmdCaptureOnce)
        Finally
            main.ULPPacketDetailsShown = False
        End Try
        Dim contents As ULP_Packet_Contents = Global.Rendalor.SELDENO.My.MyProject.Forms.ULP_Packet_Contents
        ' The header's CP bit is set; CTEInfo 0x94 is AoD with 2 us slots, 20 x 8 us long.
        Assert.Equal({"22", "0x0 (0 )", "94 (10010100)", "AoD 2us", "20"},
                     {contents.lblHeader.Text, contents.lblLength.Text, contents.lblCTEInfo.Text, contents.lblCTETypeInfo.Text, contents.lblCTELengthInfo.Text})
        Assert.False(CRCHasFailed)
    End Sub

    <Fact>
    Public Sub TextAfterASymbolKeepsTheCallersFont()
        Dim box As New RichTextBox
        Dim rt As New RichTextCreator With {.RTBox = box}
        Dim regular As New Font("Tahoma", 8)
        rt.AddTxt("Payload", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
        rt.SLTxt("", regular, Color.Black)
        rt.AddSymbol(RichTextCreator.Symbols.Delta)
        rt.SLTxt("f1 <=")
        rt.AddSymbol(RichTextCreator.Symbols.Delta)
        rt.SLTxt(" f1")
        Assert.Equal("Payload" & vbLf & "Df1 <=D f1" & vbLf, box.Text.Replace(vbCr, ""))
        Dim fonts As New List(Of String)
        For i As Integer = 8 To 17
            box.Select(i, 1)
            fonts.Add(If(box.SelectionFont.Name = regular.Name, "-", "S"))
        Next
        Assert.Equal("S-----S---", String.Concat(fonts))
    End Sub

End Class
