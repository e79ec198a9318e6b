Imports Rendalor.SELDENO.MT8852B

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Sensitivity Search"

    ''' <summary>
    ''' Script 9 as the search runs it. It is a Script of its own rather than
    ''' MT8852B_Tester.Script(9), so the end of each single test reaches SensTestEnded and not
    ''' ScriptFinished, which would switch to the script tab and load the report.
    ''' </summary>
    Private WithEvents SensScript As MT8852B.Script
    Private SensTestDone As Boolean

    ''' <summary>
    ''' Raised on the script's worker thread once the test has ended or been aborted.
    ''' </summary>
    Private Sub SensTestEnded() Handles SensScript.ScriptFinished, SensScript.ScriptAbortted
        SensTestDone = True
    End Sub

    ''' <summary>
    ''' Steps the transmit power of the LESS test in script 9 from the start power towards the stop
    ''' power, runs the single test at each level and plots its PER. The search ends after the stop
    ''' power, at the first PER above the limit, or when Stop is pressed.
    ''' </summary>
    Private Sub runsens_search_Click(ByVal sender As Object, ByVal e As EventArgs) Handles runsens_search.Click
        ' The tab's own Validating handlers check the entries, and each shows its message.
        Dim ce As New System.ComponentModel.CancelEventArgs
        Startpwr_Validating(startpwr, ce)
        If Not ce.Cancel Then Stoppwr_Validating(stoppwr, ce)
        If Not ce.Cancel Then stepsize_Validating(stepsize, ce)
        If Not ce.Cancel Then perlimit_Validating(perlimit, ce)
        If Not ce.Cancel Then senspkts_Validating(senspkts, ce)
        If Not ce.Cancel Then SensSearchOffsetTextBox_Validating(SensSearchOffsetTextBox, ce)
        If ce.Cancel Or MT8852B_Tester Is Nothing Then Exit Sub

        Dim StartPower As Double = Double.Parse(startpwr.Text)
        Dim StopPower As Double = Double.Parse(stoppwr.Text)
        ' The step size is taken as a size: the search always moves from the start to the stop.
        Dim StepPower As Double = Math.Abs(Double.Parse(stepsize.Text)) * Math.Sign(StopPower - StartPower)
        Dim Steps As Integer = IIf(StepPower = 0, 0, Math.Floor((StopPower - StartPower) / StepPower + 0.000001))
        Dim LimitPER As Double = Double.Parse(perlimit.Text)
        Dim PktTypes() As String = {"BLE", "2LE", "LR2", "LR8", "BLECTE", "2LECTE"}
        Dim PktRadios() As RadioButton = {LE_1_Radio_Sens, LE_2_Radio_Sens, BLR_2_Radio_Sens, BLR_8_Radio_Sens, CTE_Radio_Sens, CTE2_Radio_Sens}
        Dim Points As New List(Of PointF)
        Dim Aborting As Boolean = False

        _abort = False
        Buttons(False)
        stopsens_search.Enabled = True
        Dim X_axis As New PWGraph.Axis("Power (dBm)", StartPower, StopPower, IIf(StopPower < StartPower, -5, 5))
        X_axis.Units = "dBm"
        SensGraph.X_Axis = X_axis
        SensGraph.Clear()
        SensGraph.Refresh()
        pwrvsper_text_box.Text = "        Sensitivity Search Data" & vbCrLf & cmbChannelSensTests.Text & vbCrLf & "dBm" & vbTab & "PER (%)" & vbCrLf

        Try
            ' The single test runs under the selected script.
            MT8852B_Tester.System.ScriptNumber = 9
            SensScript = New MT8852B.Script(MT8852B_Instr.mbSession, Nothing, 9)
            ScriptRunning = SensScript
            Dim SensResults As LESensResults = MT8852B_Tester.LESSResults

            ' One packet type TRUE and the rest FALSE, as the script tab sends them.
            For i As Integer = 0 To IIf(FW_CTE_VALID, 5, 3)
                MT8852B_Tester.SendGPIB("LESCPTCFG 9,LEPKTTYPE," & PktTypes(i) & "," & IIf(PktRadios(i).Checked, "TRUE", "FALSE"))
            Next
            MT8852B_Tester.SendGPIB("LESCPTCFG 9,LETSTMODE,STABLE," & IIf(LE_Stable_Sens.Checked, "TRUE", "FALSE"))
            MT8852B_Tester.SendGPIB("LESCPTCFG 9,LETSTMODE,STANDARD," & IIf(LE_Stable_Sens.Checked, "FALSE", "TRUE"))

            ' Only the low channel is tested, at the frequency the channel list shows.
            With SensScript.LESSConfig
                .Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ) = Integer.Parse(cmbChannelSensTests.Text.Split(" "c)(0))
                .FreqSelected(TestCaseFreqConfig.FREQS.MEDFREQ) = False
                .FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ) = False
                .NumberOfPackets = Long.Parse(senspkts.Text)
                .TestFER = LimitPER
                .Selected = True
                .Dirty = (DirtyTX.Text = "ON")
            End With
            SensScript.Offsets.FixedOffset = Double.Parse(SensSearchOffsetTextBox.Text)
            SensScript.Offsets.Mode = PathOffsetModes.FIXED
            SensScript.Offsets.Save()

            For i As Integer = 0 To Steps
                Dim Level As Double = StartPower + i * StepPower
                ' The long-range PHYs have transmit powers of their own.
                If BLR_2_Radio_Sens.Checked Then
                    SensScript.LESSConfig.TxPowerLR2 = Level
                ElseIf BLR_8_Radio_Sens.Checked Then
                    SensScript.LESSConfig.TxPowerLR8 = Level
                Else
                    SensScript.LESSConfig.TxPower = Level
                End If
                SensScript.LESSConfig.Save()

                SensTestDone = False
                If Not SensScript.RunTest(SensScript.LESSConfig.TestName) Then Exit For
                ' Sleep lets the form handle its messages, so a Stop click is seen during the test.
                Do Until SensTestDone
                    If _abort And Not Aborting Then
                        Aborting = True
                        SensScript.AbortScript()
                    End If
                    lblStatus.Text = "Sensitivity search at " & Level & " dBm " & Paddle()
                    Sleep(250)
                Loop
                If _abort Then Exit For

                SensResults.GetResults(TestCaseFreqConfig.FREQS.LOWFREQ)
                If Not SensResults(TestCaseFreqConfig.FREQS.LOWFREQ).Valid Then
                    pwrvsper_text_box.AppendText(Format(Level, "0.0") & vbTab & "---.--" & vbCrLf)
                    Exit For
                End If
                Dim PER As Double = SensResults(TestCaseFreqConfig.FREQS.LOWFREQ).FER
                Points.Add(New PointF(Level, PER))
                Dim Series As New PWGraph.Series(Color.Blue, Points.Count - 1, "PER")
                Points.CopyTo(Series.Points)
                SensGraph.Clear()
                SensGraph.Add(Series)
                SensGraph.Refresh()
                pwrvsper_text_box.AppendText(Format(Level, "0.0") & vbTab & Format(PER, "##0.00") & vbCrLf)
                If PER > LimitPER Then Exit For
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If _abort Then pwrvsper_text_box.AppendText("Stopped" & vbCrLf)

        ' The buttons are left as ScriptFinished leaves them.
        SensScript = Nothing
        ScriptRunning = Nothing
        NormalPointer()
        cmdAbortScriptTestRun.Enabled = False
        stopsens_search.Enabled = False
        lblStatus.Text = "MT8852B Connected"

    End Sub

#End Region

End Class
