Imports Rendalor.SELDENO.MT8852B

''' <summary>
''' Configuration dialog for the receiver sensitivity test. Display fills the controls from a
''' LESSConfig, shows the form modally and returns OK only when OK_Button_Click has written the
''' values back.
''' </summary>
Public Class frmSSConfig
    Implements CommonFrmCfg

    ''' <summary>
    ''' Set by Display and read by OK_Button_Click, so the dialog loads from and writes back into
    ''' the same LESSConfig.
    ''' </summary>
    Private cfg As LESSConfig

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only ArgumentException is caught: its message is shown, DialogResult stays unset and the
        ' dialog stays open. Assignments made before the throw stay in cfg, so a failure partway
        ' through leaves a mix of new and old values.
        Try
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.LOWFREQ) = CheckBox1.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.MEDFREQ) = CheckBox2.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ) = CheckBox3.Checked

            ' The validator accepts fractional MHz, and CLng rounds half to even, so 2440.5
            ' becomes 2440 and 2441.5 becomes 2442.
            cfg.Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ) = CLng(TextBox2.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.MEDFREQ) = CLng(TextBox3.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.HIGHFREQ) = CLng(TextBox4.Text)

            ' The packet count is validated as a Single, so 99.5 passes and is stored as 100.
            cfg.NumberOfPackets = CLng(TextBox1.Text)
            cfg.TxPower = CDbl(TxPower_Level.Text)
            ' The long range powers are written back even while their group box is disabled. In
            ' that case they carry the text that Display loaded.
            cfg.TxPowerLR2 = CDbl(TxPowerLR2_Level.Text)
            cfg.TxPowerLR8 = CDbl(TxPowerLR8_Level.Text)
            ' The Dirty setter writes DIRTYTX to the instrument for scripts above 2.
            cfg.Dirty = Dirty_CheckBox.Checked
            ' The FER limit is a percentage, held to 0 to 100 by FER_Limit_Validating.
            cfg.TestFER = CDbl(FER_Limit.Text)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message, "Sensitivity Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' e.Cancel keeps focus in the box until the text parses and lies in 1 to 10000 inclusive. 0,
    ''' 10001 and non-numeric text all fail.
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
        If e.Cancel Then
            MessageBox.Show("Valid number of packets is from 1 to 10000.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The three frequency boxes share this handler through sender. The bounds are inclusive, 2402
    ''' to 2480 MHz, so 2480 passes and 2480.1 fails.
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
    ''' The same 0.0 to -90.0 dBm range as the power levels on the main form.
    ''' </summary>
    Private Sub Power_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxPower_Level.Validating, TxPowerLR2_Level.Validating, TxPowerLR8_Level.Validating
        ' The upper bound is 0, so +0.5 fails while -90 and 0 pass. TxPower_Level and both long
        ' range boxes share this check.
        Dim res As Single
        If Single.TryParse(CType(sender, TextBox).Text, res) Then
            If res < -90 Or res > 0 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid power level range is from 0.0 dBm to -90.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The bounds are inclusive percentages: 0 and 100 pass, while -0.1, 100.1 and non-numeric text
    ''' fail.
    ''' </summary>
    Private Sub FER_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FER_Limit.Validating
        Dim res As Single
        If Single.TryParse(FER_Limit.Text, res) Then
            If res < 0 Or res > 100 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid FER limit range is from 0 to 100 %.", "Invalid Entry", MessageBoxButtons.OK)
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
    ''' s must be a LESSConfig. With enable = False every input is disabled, giving a read-only
    ''' view. LESSConfig only reads and writes the long range powers on the firmware that sets
    ''' frmMain.FW_BLR_SS_VALID, so their group box follows that flag.
    ''' </summary>
    Public Function Display(ByVal s As Object, ByVal enable As Boolean) As System.Windows.Forms.DialogResult Implements CommonFrmCfg.Display
        ' s is an Object, so the conversion to LESSConfig happens here at run time and throws
        ' InvalidCastException for any other type.
        cfg = s

        ' The controls are filled before ShowDialog, and CStr formats with the current culture,
        ' the same one the CLng and CDbl parses in OK_Button_Click use.
        CheckBox1.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.LOWFREQ)
        CheckBox2.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.MEDFREQ)
        CheckBox3.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ)
        TextBox2.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ))
        TextBox3.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.MEDFREQ))
        TextBox4.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.HIGHFREQ))
        TextBox1.Text = CStr(cfg.NumberOfPackets)
        TxPower_Level.Text = CStr(cfg.TxPower)
        TxPowerLR2_Level.Text = CStr(cfg.TxPowerLR2)
        TxPowerLR8_Level.Text = CStr(cfg.TxPowerLR8)
        Dirty_CheckBox.Checked = cfg.Dirty
        FER_Limit.Text = CStr(cfg.TestFER)

        ' With enable False, no box can take focus, so no validator runs, and OK writes back the
        ' loaded text, including the Dirty setting.
        CheckBox1.Enabled = enable
        CheckBox2.Enabled = enable
        CheckBox3.Enabled = enable
        TextBox1.Enabled = enable
        TextBox2.Enabled = enable
        TextBox3.Enabled = enable
        TextBox4.Enabled = enable
        TxPower_Level.Enabled = enable
        Dirty_CheckBox.Enabled = enable
        FER_Limit.Enabled = enable

        ' A disabled GroupBox disables every control it contains, whatever their own Enabled
        ' setting. For controls in GroupBox1, the enable argument therefore matters only while
        ' FW_BLR_SS_VALID is True.
        GroupBox1.Enabled = frmMain.FW_BLR_SS_VALID
        TxPowerLR2_Level.Enabled = enable
        TxPowerLR8_Level.Enabled = enable

        ' ShowDialog blocks until OK or Cancel sets DialogResult. Closing the window any other way
        ' also returns Cancel.
        Return Me.ShowDialog()
    End Function

End Class
