' Edits a LEMIConfig through a modal dialog. Display takes the config object, copies its frequency
' selections, frequencies, packet count, toggle mode and limit values into the controls, then
' blocks in ShowDialog. Each text box has a Validating handler that parses the text as Single and,
' when it is outside a fixed inclusive range or not a number, shows a message and cancels the
' focus change. OK writes every control back into the same config object and closes with
' DialogResult.OK, while Cancel closes without writing. The config field is set only by Display,
' so the button handlers rely on Display having run first.
Imports System.ComponentModel

Namespace MT8852B
Public Class frmMIConfig
    Implements CommonFrmCfg
    ''' <summary>
    ''' Set by Display and read by OK_Button_Click; it is Nothing until Display runs.
    ''' </summary>
    Dim cfg As LEMIConfig


    ''' <summary>
    ''' Copies every control back into cfg and only then sets DialogResult.OK and closes. Text is
    ''' converted with CLng or CDbl, while validation accepted any Single, so a frequency entered as
    ''' 2402.7 is stored as 2403.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.F1) = CheckBox1.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.F2) = CheckBox2.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.F3) = CheckBox3.Checked
            cfg.Frequencys(TestCaseFreqConfig.FREQS.F1) = CLng(TextBox2.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.F2) = CLng(TextBox3.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.F3) = CLng(TextBox4.Text)
            cfg.NumberOfPackets = CLng(TextBox1.Text)
            ' Index 0 maps to ONCE and any other index to CONTINUOUS. Display sets the index
            ' straight from the enum value, so the combo item order has to match the enum.
            cfg.Toggle = CType(IIf(ComboBox1.SelectedIndex = 0, LEMIConfig.MITOGGLE.ONCE, LEMIConfig.MITOGGLE.CONTINUOUS), LEMIConfig.MITOGGLE)
            cfg.TestF1AvgLow = CDbl(f1avgmin_1M.Text)
            cfg.TestF1AvgHigh = CDbl(f1avgmax_1M.Text)
            cfg.TestF2Max = CDbl(f2max_1M.Text)
            cfg.TestF1AvgLow2 = CDbl(f1avgmin_2M.Text)
            cfg.TestF1AvgHigh2 = CDbl(f1avgmax_2M.Text)
            cfg.TestF2Max2 = CDbl(f2max_2M.Text)

            cfg.TestF2F1ratio = CDbl(TextBox8.Text)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message, "Modulation Characteristics Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts packet counts from 1 to 10000 inclusive, and text that does not parse is treated
    ''' like an out-of-range value. Setting e.Cancel keeps focus in the box until the entry is
    ''' corrected.
    ''' </summary>
    Private Sub Textbox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        Dim value As Single
        If Single.TryParse(TextBox1.Text, value) Then
            If value < 1 Or value > 10000 Then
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
    ''' Same pattern for the first test frequency, 2402 to 2480 MHz inclusive. For example, 2401 is
    ''' rejected and 2480 is accepted.
    ''' </summary>
    Private Sub Textbox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        Dim value As Single
        If Single.TryParse(TextBox2.Text, value) Then
            If value < 2402 Or value > 2480 Then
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
    ''' Second test frequency, checked against the same 2402 to 2480 MHz range.
    ''' </summary>
    Private Sub Textbox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating
        Dim value As Single
        If Single.TryParse(TextBox3.Text, value) Then
            If value < 2402 Or value > 2480 Then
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
    ''' Third test frequency, checked against the same 2402 to 2480 MHz range.
    ''' </summary>
    Private Sub Textbox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating
        Dim value As Single
        If Single.TryParse(TextBox4.Text, value) Then
            If value < 2402 Or value > 2480 Then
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
    ''' The three 1M limit boxes all use bounds of -350 to +350 kHz inclusive.
    ''' </summary>
    Private Sub f1avgmin_1M_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles f1avgmin_1M.Validating
        Dim value As Single
        If Single.TryParse(f1avgmin_1M.Text, value) Then
            If value < -350 Or value > 350 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f1 average maximum limit range is from -350 kHz to +350 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The three 2M limit boxes use the wider bounds of -600 to +600 kHz.
    ''' </summary>
    Private Sub f1avgmin_2M_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles f1avgmin_2M.Validating
        Dim value As Single
        If Single.TryParse(f1avgmin_2M.Text, value) Then
            If value < -600 Or value > 600 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f1 average maximum limit range is from -600 kHz to +600 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub


    ''' <summary>
    ''' Same -350 to +350 kHz bounds as the other 1M limits.
    ''' </summary>
    Private Sub f1avgmax_1M_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles f1avgmax_1M.Validating
        Dim value As Single
        If Single.TryParse(f1avgmax_1M.Text, value) Then
            If value < -350 Or value > 350 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f1 average minimum limit range is from -350 kHz to +350 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same -600 to +600 kHz bounds as the other 2M limits.
    ''' </summary>
    Private Sub f1avgmax_2M_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles f1avgmax_2M.Validating
        Dim value As Single
        If Single.TryParse(f1avgmax_2M.Text, value) Then
            If value < -600 Or value > 600 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f1 average minimum limit range is from -600 kHz to +600 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same -350 to +350 kHz bounds as the other 1M limits.
    ''' </summary>
    Private Sub f2max_1M_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles f2max_1M.Validating
        Dim value As Single
        If Single.TryParse(f2max_1M.Text, value) Then
            If value < -350 Or value > 350 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f2 maximum limit range is from -350 kHz to +350 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same -600 to +600 kHz bounds as the other 2M limits.
    ''' </summary>
    Private Sub f2max_2M_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles f2max_2M.Validating
        Dim value As Single
        If Single.TryParse(f2max_2M.Text, value) Then
            If value < -600 Or value > 600 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f2 maximum limit range is from -600 kHz to +600 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The ratio must lie from 0 to 1 inclusive. For example, 0.8 passes and 1.2 is rejected.
    ''' </summary>
    Private Sub Textbox8_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox8.Validating
        Dim value As Single
        If Single.TryParse(TextBox8.Text, value) Then
            If value < 0 Or value > 1 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid f1/f2 ratio range is from 0.0 to 1.0 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Closes without touching cfg, so the caller's values are left as they were.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores s as cfg and sets which controls are enabled. It then loads the values and blocks in
    ''' ShowDialog until OK or Cancel sets DialogResult, and returns that result.
    ''' </summary>
    Public Function Display(ByVal s As Object, ByVal enable As Boolean) As System.Windows.Forms.DialogResult Implements CommonFrmCfg.Display
        cfg = s

        ' The 2M limit boxes and their labels follow a flag on the main form, not the enable
        ' parameter. When the flag is set they stay editable even if enable is False, because the
        ' enable block below never touches them.
        If Global.Rendalor.SELDENO.My.MyProject.Forms.frmMain.FW_2LE_BETA_VALID Then
            f1avgmax_2M.Enabled = True
            f1avgmin_2M.Enabled = True
            f2max_2M.Enabled = True
            PictureBox2.Enabled = True
            Label13.Enabled = True
            Label20.Enabled = True
            Label15.Enabled = True
            Label19.Enabled = True
            Label14.Enabled = True
            Label16.Enabled = True
            Label17.Enabled = True
        Else
            f1avgmax_2M.Enabled = False
            f1avgmin_2M.Enabled = False
            f2max_2M.Enabled = False
            PictureBox2.Enabled = False
            Label13.Enabled = False
            Label20.Enabled = False
            Label15.Enabled = False
            Label19.Enabled = False
            Label14.Enabled = False
            Label16.Enabled = False
            Label17.Enabled = False
        End If


        ' The load order mirrors the order OK uses when saving, so every field shown here is
        ' written back on OK.
        CheckBox1.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.F1)
        CheckBox2.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.F2)
        CheckBox3.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.F3)


        ' Values are filled in by code before the dialog opens, so no Validating handler runs on
        ' them. An out-of-range stored value is only reported once the user moves focus out of
        ' that box.
        TextBox2.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.F1))
        TextBox3.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.F2))
        TextBox4.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.F3))
        TextBox1.Text = CStr(cfg.NumberOfPackets)
        ComboBox1.SelectedIndex = cfg.Toggle
        f1avgmin_1M.Text = CStr(cfg.TestF1AvgLow)
        f1avgmax_1M.Text = CStr(cfg.TestF1AvgHigh)
        f2max_1M.Text = CStr(cfg.TestF2Max)
        f1avgmin_2M.Text = CStr(cfg.TestF1AvgLow2)
        f1avgmax_2M.Text = CStr(cfg.TestF1AvgHigh2)
        f2max_2M.Text = CStr(cfg.TestF2Max2)

        TextBox8.Text = CStr(cfg.TestF2F1ratio)

        ' With enable False the remaining inputs are disabled, but OK and Cancel stay active. OK
        ' then writes back the unchanged values.
        CheckBox1.Enabled = enable
        CheckBox2.Enabled = enable
        CheckBox3.Enabled = enable
        TextBox2.Enabled = enable
        TextBox3.Enabled = enable
        TextBox4.Enabled = enable
        TextBox1.Enabled = enable
        ComboBox1.Enabled = enable
        f1avgmin_1M.Enabled = enable
        f1avgmax_1M.Enabled = enable
        f2max_1M.Enabled = enable
        TextBox8.Enabled = enable


        ' ShowDialog returns only after one of the button handlers sets DialogResult and closes
        ' the form.
        Return Me.ShowDialog()

    End Function

End Class
End Namespace
