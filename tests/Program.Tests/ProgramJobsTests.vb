Imports System.IO
Imports Rendalor.SELDENO
Imports Xunit

''' <summary>
''' The Connection and Rx Testing tabs, Log Capture and About on the tester stand-in, as the user
''' drives them: each test starts after Connect.
''' </summary>
<Collection("StandIn")>
Public Class ProgramJobsTests
    Inherits StandInTest

    ''' <summary>
    ''' Each test starts connected, with the Rx channel set to 2440 MHz before Connect.
    ''' </summary>
    Public Sub New()
        main.cmbChannelRxTests.Text = "2440 MHz"
        Click(main.cmdGPIBConnect)
    End Sub

    Private Sub OpenRxTab()
        ' Passing through the GPIB tab first makes the Rx tab a change of selection even when it
        ' is already the selected tab.
        main.tabcontrol.SelectedTab = main.tabGPIB
        main.tabcontrol.SelectedTab = main.tabRxTests
    End Sub

    <Fact>
    Public Sub ConnectShowsTheTesterItsOptionsAndTheScriptNamesItHolds()
        ' The name is written straight to the tester before the second Connect, so node 4 can show
        ' it only if Connect reads the names back.
        MT8852B_Tester.SendGPIB("SCPTNM 4,RXONLY")
        Click(main.cmdGPIBConnect)
        Assert.Equal("MT8852B Connected", main.lblStatus.Text)
        ' A newline is appended to both sides, so each expected text must end where a line of the
        ' info ends.
        For Each line As String In {"Model: MT8852B", "Serial: 6200000027", "Version: 5.00.019", "BLE Option Installed", "BLE 2LE Option Installed", "CTE Option Installed"}
            Assert.Contains(line & vbCrLf, main.txtGPIBInfo.Text & vbCrLf)
        Next
        Assert.Equal({"1: QUICKTEST", "2: FULLTEST", "3: SCRIPT3", "4: RXONLY", "5: SCRIPT5", "6: SCRIPT6", "7: SCRIPT7", "8: SCRIPT8", "9: SCRIPT9", "10: SCRIPT10"},
                     main.MT8852B_View.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub SendWritesACommandAndShowsTheReplyToAQuery()
        main.txtCmd.Text = "LEOPCFG 3,NUMPKTS,25"
        Click(main.cmdSend)
        ' lblresult is expected to show the stored setting that the query returns.
        main.txtCmd.Text = "LEOPCFG? 3,NUMPKTS"
        Click(main.cmdSend)
        Assert.Equal("LEOPCFG 3,NUMPKTS,25", main.lblresult.Text)
    End Sub

    <Fact>
    Public Sub EutControlSettingsGoToTheTesterAndComeBackOnConnect()
        main.RadioUSBADAPTOR_2_Wire.Checked = True
        main.cmbBaudRate.SelectedIndex = 3
        main.cmbUSBPort.SelectedIndex = 2
        main.cmbHandshaking.SelectedIndex = 1
        main.cmbRange.SelectedIndex = 4
        ' Each control's choice becomes one tester setting: baud index 3 becomes 9600, handshaking
        ' index 1 becomes NONE and range index 4 becomes RANGE,4; the queries read them back from
        ' the tester.
        Click(main.BT5NewCTRL)
        Assert.Equal({"SYSCFG EUTSRCE,USBBLE2WIRE", "SYSCFG EUTRS232,9600", "SYSCFG EUTHANDSHAKE,NONE", "SYSCFG CONFIG,RANGE,4", "LE1MCMDVER 1"},
                     {"SYSCFG? EUTSRCE", "SYSCFG? EUTRS232", "SYSCFG? EUTHANDSHAKE", "SYSCFG? CONFIG,RANGE", "LE1MCMDVER?"}.Select(AddressOf MT8852B_Tester.QueryGPIB))
        ' A second Connect loads the settings back into System and into the controls, which must
        ' show the same choices.
        Click(main.cmdGPIBConnect)
        With MT8852B_Tester.System
            Assert.Equal(New Object() {MT8852B.EUTAddressSource.EUTAddrSrcUSBADAPTOR_2_Wire, MT8852B.BaudRates.baud9600, MT8852B.USBPort.C, MT8852B.Ranges.Range4, False},
                         New Object() {.EUTAddress, .BaudRate, .USBPort, .Range, .LoopContinuously})
        End With
        Assert.True(main.RadioUSBADAPTOR_2_Wire.Checked)
        Assert.Equal({3, 2, 4}, {main.cmbBaudRate.SelectedIndex, main.cmbUSBPort.SelectedIndex, main.cmbRange.SelectedIndex})
    End Sub

    <Fact>
    Public Sub NoEutControlTurnsOffTheDeviceCommandsAndTheScriptAndSearchTabs()
        ' With no EUT control, Run Once stays enabled while the device commands and the Script and
        ' Search tabs turn off; choosing USB turns them back on.
        main.optNoHCIControl.Checked = True
        Assert.Equal({True, False, False, False, False}, {main.cmdRunRxOnce.Enabled, main.cmdRxTest.Enabled, main.cmbBaudRate.Enabled, main.tabScript.Enabled, main.TabSearch.Enabled})
        main.radioUSB.Checked = True
        Assert.Equal({True, True, True, True}, {main.cmdRunRxOnce.Enabled, main.cmdRxTest.Enabled, main.tabScript.Enabled, main.TabSearch.Enabled})
    End Sub

    <Fact>
    Public Sub RunOnceSendsThePacketsAndTheDutRxTestEndGivesThePer()
        OpenRxTab()
        ' 400 frames with 361 received leaves 39 lost, and 39 / 400 gives the 9.75% PER.
        main.PowerLevel.Text = "-89"
        main.Num_Frames.Text = "400"
        Click(main.cmdRxTest)
        Click(main.cmdRunRxOnce)
        Click(main.cmdRxTestEnd)
        ' At -89 dBm the stand-in's receiver loses 9.74 % of the packets on the channel it was set to.
        Assert.Contains("Packets Received: 361 ", main.lblRxTestInfo.Text)
        Assert.EndsWith("PER: 9.75%", main.lblRxTestInfo.Text)
    End Sub

    <Fact>
    Public Sub ContinuousRunTransmitsUntilStop()
        OpenRxTab()
        Dim sending As Boolean
        ' The callback runs 500 ms later, while the Click on the continuous run is still in
        ' progress; it records whether the generator is transmitting and then clicks Stop, after
        ' which that Click returns.
        After(500, Sub()
                       sending = server.Generator.Active
                       Click(main.cmdStopRxTest)
                   End Sub)
        Click(main.cmdRunRxCont)
        Assert.True(sending)
        Assert.False(server.Generator.Active)
        Assert.False(main.cmdStopRxTest.Enabled)
    End Sub

    <Fact>
    Public Sub LogCaptureGetsSavesAndClearsTheTesterLogs()
        Dim logs As frmLogCapture = Global.Rendalor.SELDENO.My.MyProject.Forms.frmLogCapture
        ' The Bluetooth 4.0 controller takes the plain LE receiver test.
        Click(main.BT5LegacyCTRL)
        Click(main.cmdRxTest)
        Click(logs.GetBBP)
        Click(logs.GetEUT)
        ' Channel 2440 MHz is LE channel (2440 - 2402) / 2 = 19, which is 0x13; the HCI command
        ' sends opcode 0x201D low byte first, a parameter length of 01, and then 13.
        Assert.Contains("ULPDUTRXTEST 19" & vbCrLf, logs.BBPLogDisplay.Text)
        Assert.Contains("HCI_LE_Receiver_Test: 01 1D 20 01 13" & vbCrLf, logs.EUTLogDisplay.Text)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        AcceptDialog(file)
        Click(logs.SaveEUT)
        ' The saved file must hold exactly the displayed text.
        Assert.Equal(logs.EUTLogDisplay.Text, IO.File.ReadAllText(file))
        IO.File.Delete(file)
        ' The tester's log and then the display are cleared, so the next Get can show only the
        ' tester's answer for an empty log.
        Click(logs.ClearBBP)
        Click(logs.ClearBBPLogDisplay)
        Click(logs.GetBBP)
        Assert.Equal("NO log entries", logs.BBPLogDisplay.Text)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsNameAndVersion()
        Dim about As frmAboutBox = Global.Rendalor.SELDENO.My.MyProject.Forms.frmAboutBox
        Dim shown As String = Nothing
        ' The callback runs once the About box is shown modally; it reads the labels and presses
        ' OK, which closes the box so the menu click can return.
        WhenShown(Sub(dialog)
                      shown = about.LabelProductName.Text & " " & about.LabelVersion.Text
                      about.OKButton.PerformClick()
                  End Sub)
        main.AboutToolStripMenuItem.PerformClick()
        ' The expected version is read from the main program's assembly.
        Assert.Equal("RendalorSELDENO Version " & GetType(frmMain).Assembly.GetName.Version.ToString, shown)
    End Sub

End Class
