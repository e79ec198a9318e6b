Imports Rendalor.SELDENO.MT8852B

''' <summary>
''' Configuration dialog for the output power test. Display fills the controls from a LEOPConfig,
''' shows the form modally and returns OK only when OK_Button_Click has written the values back.
''' </summary>
Public Class frmOPConfig
    Implements CommonFrmCfg

    ''' <summary>
    ''' Set by Display and read by OK_Button_Click, so the dialog loads from and writes back into
    ''' the same LEOPConfig.
    ''' </summary>
    Private cfg As LEOPConfig

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only ArgumentException is caught. Its message is shown, DialogResult stays unset and the
        ' dialog stays open for correction. Assignments that ran before the throw are not undone,
        ' so cfg can be left holding some new values and some old.
        Try
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.LOWFREQ) = CheckBox1.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.MEDFREQ) = CheckBox2.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ) = CheckBox3.Checked

            ' The validators accept fractional MHz, and CLng rounds half to even, so 2402.5 is
            ' stored as 2402 and 2403.5 as 2404.
            cfg.Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ) = CLng(TextBox2.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.MEDFREQ) = CLng(TextBox3.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.HIGHFREQ) = CLng(TextBox4.Text)

            ' The packet count is validated as a Single, so 9.5 passes and is stored here as 10.
            cfg.NumberOfPackets = CLng(TextBox1.Text)
            ' CDbl parses with the current culture, the same culture CStr used to format these
            ' values in Display.
            cfg.TestAverageLow = CDbl(AvgLow_Limit.Text)
            cfg.TestAverageHigh = CDbl(AvgHigh_Limit.Text)
            cfg.TestPeakToAvg = CDbl(PeakToAvg_Limit.Text)
            cfg.CTETestAverageLow = CDbl(CTE_AvgLow_Limit.Text)
            cfg.CTETestAverageHigh = CDbl(CTE_AvgHigh_Limit.Text)
            cfg.CTETestPeakToAvg = CDbl(CTE_PeakToAvg_Limit.Text)

            ' This OK is what the ShowDialog call in Display returns to its caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message, "Output Power Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Validating runs as focus leaves the box, and e.Cancel keeps focus there until the text
    ''' passes. The bounds are inclusive: 1 and 10000 pass, while 0, 10001 and non-numeric text
    ''' fail.
    ''' </summary>
    Private Sub Textbox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        Dim res As Single
        If Single.TryParse(TextBox1.Text, res) Then
            If res < 1 Or res > 10000 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        ' Either failure shows the same message, and the text is left as typed for the user to
        ' edit.
        If e.Cancel Then
            MessageBox.Show("Valid number of packets is from 1 to 10000.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The three frequency boxes share this handler, and sender gives the box being left. The MHz
    ''' bounds are inclusive: 2402 and 2480 pass, 2401.9 and 2480.1 fail.
    ''' </summary>
    Private Sub Frequency_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating, TextBox3.Validating, TextBox4.Validating
        Dim res As Single
        If Single.TryParse(CType(sender, TextBox).Text, res) Then
            If res < 2402 Or res > 2480 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid frequency range is from 2402 to 2480 MHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The normal and CTE average limits share this handler. Each box is checked on its own against
    ''' -60 to +30 dBm, and nothing here compares a low limit with its high one.
    ''' </summary>
    Private Sub Average_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AvgLow_Limit.Validating, AvgHigh_Limit.Validating, CTE_AvgLow_Limit.Validating, CTE_AvgHigh_Limit.Validating
        Dim res As Single
        If Single.TryParse(CType(sender, TextBox).Text, res) Then
            If res < -60 Or res > 30 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid average power limit range is from -60 dBm to +30 dBm.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The normal and CTE peak to average limits share this handler, with inclusive bounds of 0 to
    ''' 150 dB.
    ''' </summary>
    Private Sub PeakToAvg_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PeakToAvg_Limit.Validating, CTE_PeakToAvg_Limit.Validating
        Dim res As Single
        If Single.TryParse(CType(sender, TextBox).Text, res) Then
            If res < 0 Or res > 150 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid peak to average limit range is from 0 to 150 dB.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' cfg is left unchanged, since only OK_Button_Click writes to it.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' s must be a LEOPConfig. With enable = False every input is disabled, giving a read-only
    ''' view. The CTE limits are only read and written by LEOPConfig when the CTE option is
    ''' installed, so their group box also follows frmMain.FW_CTE_VALID.
    ''' </summary>
    Public Function Display(ByVal s As Object, ByVal enable As Boolean) As System.Windows.Forms.DialogResult Implements CommonFrmCfg.Display
        ' s is an Object, so the conversion to LEOPConfig happens here at run time and throws
        ' InvalidCastException for any other type.
        cfg = s

        ' The controls are filled before ShowDialog, so the dialog opens showing the stored
        ' values.
        CheckBox1.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.LOWFREQ)
        CheckBox2.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.MEDFREQ)
        CheckBox3.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ)
        TextBox2.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ))
        TextBox3.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.MEDFREQ))
        TextBox4.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.HIGHFREQ))
        TextBox1.Text = CStr(cfg.NumberOfPackets)
        AvgLow_Limit.Text = CStr(cfg.TestAverageLow)
        AvgHigh_Limit.Text = CStr(cfg.TestAverageHigh)
        PeakToAvg_Limit.Text = CStr(cfg.TestPeakToAvg)
        CTE_AvgLow_Limit.Text = CStr(cfg.CTETestAverageLow)
        CTE_AvgHigh_Limit.Text = CStr(cfg.CTETestAverageHigh)
        CTE_PeakToAvg_Limit.Text = CStr(cfg.CTETestPeakToAvg)

        ' With enable False, these boxes cannot take focus, so their Validating handlers never
        ' run, and OK writes back the text loaded above.
        CheckBox1.Enabled = enable
        CheckBox2.Enabled = enable
        CheckBox3.Enabled = enable
        TextBox1.Enabled = enable
        TextBox2.Enabled = enable
        TextBox3.Enabled = enable
        TextBox4.Enabled = enable
        AvgLow_Limit.Enabled = enable
        AvgHigh_Limit.Enabled = enable
        PeakToAvg_Limit.Enabled = enable

        ' A disabled GroupBox disables every control it contains, whatever their own Enabled
        ' setting. For controls in GroupBox1, the enable argument therefore matters only while
        ' this flag is True.
        GroupBox1.Enabled = frmMain.FW_CTE_VALID
        CTE_AvgLow_Limit.Enabled = enable
        CTE_AvgHigh_Limit.Enabled = enable
        CTE_PeakToAvg_Limit.Enabled = enable

        ' ShowDialog blocks until OK or Cancel sets DialogResult. Closing the window any other way
        ' also returns Cancel.
        Return Me.ShowDialog()
    End Function

End Class
