Imports Rendalor.SELDENO
Imports Rendalor.SELDENO.MT8852B
Imports Xunit

''' <summary>
''' The Script Testing tab on the tester stand-in, as the user drives it: Connect builds the script
''' tree, its context-menu handlers act on the selected node, Run and Single Run end in
''' ScriptFinished, which loads the results; the report is the HTML that Instrument.HTMLReport makes.
''' </summary>
<Collection("StandIn")>
Public Class ScriptTabTests
    Inherits StandInTest

    ''' <summary>Connect on the GPIB tab, whose window a run's end is handed back to.</summary>
    Private Sub Connect()
        Dim window As IntPtr = Main.tabGPIB.Handle
        Main.tabcontrol.SelectedTab = Main.tabGPIB
        Click(Main.cmdGPIBConnect)
    End Sub

    ''' <summary>Selects the node of script n, or of its test case, as a click on it does.</summary>
    Private Sub Choose(ByVal script As Integer, Optional ByVal testCase As String = Nothing)
        Dim node As TreeNode = Main.MT8852B_View.Nodes(0).Nodes(script - 1)
        If testCase IsNot Nothing Then node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = testCase)
        Main.MT8852B_View.SelectedNode = node
    End Sub

    ''' <summary>Fills in the dialog once it is shown modally, as the user does.</summary>
    Private Shared Overloads Sub WhenShown(ByVal dialog As Form, ByVal fill As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   If Not dialog.Visible Then Return
                                   timer.Stop()
                                   fill()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Waits, with the window's messages handled, until ScriptFinished has run.</summary>
    Private Shared Function Report() As String
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do While ScriptRunning IsNot Nothing And watch.Elapsed.TotalSeconds < 30
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.Null(ScriptRunning)
        Return MT8852B_Tester.HTMLReport(SavedLimits)
    End Function

    <Fact>
    Public Sub SetupNamesTheChosenScriptAndSetsItsPacketLength()
        Connect()
        Choose(4)
        Dim dialog As frmScriptConfigure = Global.Rendalor.SELDENO.My.MyProject.Forms.frmScriptConfigure
        WhenShown(dialog, Sub()
                              dialog.txtName.Text = "BENCH"
                              dialog.scriptpayloadlength.Text = "100"
                              dialog.cmdOk.PerformClick()
                          End Sub)
        Main.menuitemConfigureScript.PerformClick()
        Assert.Equal("4: BENCH", Main.MT8852B_View.SelectedNode.Text)
        Assert.Equal("SCPTNM 4,BENCH", MT8852B_Tester.QueryGPIB("SCPTNM? 4"))
        Assert.Equal("LEPKTLEN 4,100", MT8852B_Tester.QueryGPIB("LEPKTLEN? 4"))
    End Sub

    <Fact>
    Public Sub LimitSetInTheDialogStaysThroughTheTabSwitchAndFailsTheScriptRun()
        Connect()
        Choose(5)
        Main.menuSelectScript.PerformClick()
        Choose(5, "Output Power")
        Dim dialog As frmOPConfig = Global.Rendalor.SELDENO.My.MyProject.Forms.frmOPConfig
        WhenShown(dialog, Sub()
                              dialog.AvgHigh_Limit.Text = "-30"
                              dialog.OK_Button.PerformClick()
                          End Sub)
        Main.menuitemConfigTestCase.PerformClick()
        ' The Script tab resets the tester, which keeps its scripts.
        Main.tabcontrol.SelectedTab = Main.tabScript

        Click(Main.cmdRun)
        Dim html As String = Report()
        Assert.Equal(5, MT8852B_Tester.System.ScriptNumber)
        Assert.True(MT8852B_Tester.LEOPResults(TestCaseFreqConfig.FREQS.MEDFREQ).Failed)
        Assert.Contains("&le; -30 dBm", html)
        Assert.Contains(">Failed<", html)
        Assert.Contains("Carrier Frequency Offset and Drift", html)
    End Sub

    <Fact>
    Public Sub SingleRunOfATestCaseReportsThatTestAlone()
        Connect()
        Main.tabcontrol.SelectedTab = Main.tabScript
        Choose(3, "Carrier & Drift")
        Main.SingleRunToolStripMenuItem.PerformClick()
        Dim html As String = Report()
        Assert.Equal(3, MT8852B_Tester.System.ScriptNumber)
        Assert.Contains("Carrier Frequency Offset and Drift", html)
        Assert.Contains(">Passed<", html)
        Assert.DoesNotContain("Output Power", html)
    End Sub

    <Fact>
    Public Sub AbortEndsTheRunAsAborted()
        Connect()
        Main.tabcontrol.SelectedTab = Main.tabScript
        Dim aborted As Boolean
        AddHandler MT8852B_Tester.Script(MT8852B_Tester.System.ScriptNumber).ScriptAbortted, Sub() aborted = True
        Click(Main.cmdRun)
        Threading.Thread.Sleep(300)
        Click(Main.cmdAbortScriptTestRun)
        Report()
        Assert.True(aborted)
        Assert.False(Main.cmdAbortScriptTestRun.Enabled)
    End Sub

    <Fact>
    Public Sub ReadSettingsLoadsAScriptAndDefaultRestoresItsTestCase()
        Connect()
        MT8852B_Tester.SendGPIB("LEMICFG 4,NUMPKTS,40")
        Choose(4)
        Main.menuitemLoadScript.PerformClick()
        Assert.Equal(40L, MT8852B_Tester.Script(4).LEMIConfig.NumberOfPackets)
        Choose(4, "Modulation Index")
        Main.menuitemDefaultTestCase.PerformClick()
        Assert.Equal(10L, MT8852B_Tester.Script(4).LEMIConfig.NumberOfPackets)
        Assert.EndsWith(",10", MT8852B_Tester.QueryGPIB("LEMICFG? 4,NUMPKTS"))
    End Sub

End Class
