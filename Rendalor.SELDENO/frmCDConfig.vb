' Builds a modal dialog that edits an LECDConfig holding carrier offset and drift test settings:
' three channel selections with their frequencies, a packet count, and five limits for each of the
' BLE, BLR, CTE and CTE2 groups. Display stores the object in cfg, copies every value into a
' control, enables or locks the controls, and blocks in ShowDialog. While the dialog is open, each
' text box's Validating handler parses its text as a Single and checks an inclusive range. Only
' OK_Button_Click writes the edited values back into cfg. The result of ShowDialog tells the
' caller whether to keep or discard them.
Imports Rendalor.SELDENO.MT8852B

''' <summary>
''' Implements CommonFrmCfg so callers can open it through Display without knowing the concrete
''' form. The dialog edits only the object passed to Display.
''' </summary>
Public Class frmCDConfig
    Implements CommonFrmCfg

    ''' <summary>
    ''' Set by Display before ShowDialog runs. The OK handler depends on it, so the form must be
    ''' opened through Display and not through Show or ShowDialog directly.
    ''' </summary>
    Private cfg As LECDConfig

    ''' <summary>
    ''' Copies every control back into cfg in the same order Display filled them, then closes with
    ''' OK. If a setter throws ArgumentException partway through, the assignments already made stay
    ''' in cfg and the dialog stays open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Each checkbox maps to one FREQS slot: CheckBox1 to LOW, CheckBox2 to MID and
            ' CheckBox3 to HI. Display uses the same mapping in reverse.
            cfg.FreqSelected(LECDConfig.FREQS.LOW) = (CheckBox1.Checked)
            cfg.FreqSelected(LECDConfig.FREQS.MID) = (CheckBox2.Checked)
            cfg.FreqSelected(LECDConfig.FREQS.HI) = (CheckBox3.Checked)

            ' CLng rounds text that Validating accepted as a fraction. For example, "2402.5"
            ' passes the 2402 to 2480 check and is then stored as 2402 by banker's rounding. Text
            ' that is not numeric raises InvalidCastException, which the Catch below does not
            ' handle.
            cfg.Frequencys(LECDConfig.FREQS.LOW) = (CLng(TextBox2.Text))
            cfg.Frequencys(LECDConfig.FREQS.MID) = (CLng(TextBox3.Text))
            cfg.Frequencys(LECDConfig.FREQS.HI) = (CLng(TextBox4.Text))

            ' TextBox1 holds the packet count and is not a frequency. Its Validating range is 1 to
            ' 10000.
            cfg.NumberOfPackets = (CLng(TextBox1.Text))
            ' The limit strings go straight to the properties and are converted implicitly to each
            ' property's type. Any range or format rule beyond the Validating handlers is up to
            ' the LECDConfig setters.
            cfg.TestMaxPosOffset = BLE_Positive_Limit.Text
            cfg.TestMaxNegOffset = BLE_Negative_Limit.Text
            cfg.TestDriftRate = BLE_DriftRate_Limit.Text
            cfg.TestDrift = BLE_Drift_Limit.Text
            cfg.TestInitialBLEDriftRate = BLE_Initial_Limit.Text

            cfg.TestBLRMaxPosOffset = BLR_Positive_Limit.Text
            cfg.TestBLRMaxNegOffset = BLR_Negative_Limit.Text
            cfg.TestBLRDriftRate = BLR_DriftRate_Limit.Text
            cfg.TestBLRDrift = BLR_Drift_Limit.Text
            cfg.TestInitialBLRDriftRate = BLR_Initial_Limit.Text

            cfg.TestCTEMaxPosOffset = CTE_Positive_Limit.Text
            cfg.TestCTEMaxNegOffset = CTE_Negative_Limit.Text
            cfg.TestCTEDriftRate = CTE_DriftRate_Limit.Text
            cfg.TestCTEDrift = CTE_Drift_Limit.Text
            cfg.TestCTEInitialDriftRate = CTE_Initial_Limit.Text

            cfg.TestCTE2MaxPosOffset = CTE2_Positive_Limit.Text
            cfg.TestCTE2MaxNegOffset = CTE2_Negative_Limit.Text
            cfg.TestCTE2DriftRate = CTE2_DriftRate_Limit.Text
            cfg.TestCTE2Drift = CTE2_Drift_Limit.Text
            cfg.TestCTE2InitialDriftRate = CTE2_Initial_Limit.Text

            ' DialogResult is set before Close so ShowDialog in Display returns OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message, _
            "Carrier Offset & Drift Configuration", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Each Validating handler below follows one pattern: parse as Single, set e.Cancel when
    ''' parsing fails or the value is out of range, then show one message for both cases. Cancelling
    ''' keeps focus in the box until the entry is valid.
    ''' </summary>
    Private Sub Textbox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        Dim res As Single
        ' Single.TryParse uses the current culture. An empty box fails to parse and is rejected,
        ' just like non-numeric text.
        If Single.TryParse(TextBox1.Text, res) Then
            ' The bounds are inclusive, so 1 and 10000 pass while 0 or 10001 set Cancel. Both
            ' comparisons are always evaluated because Or does not short-circuit, which is
            ' harmless here.
            If res < 1 Or res > 10000 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        ' One check covers both the parse failure and the out-of-range case, so the user sees the
        ' same message for either.
        If e.Cancel = True Then
            MessageBox.Show("Valid number of packets is from 1 to 10000.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The low, mid and high frequency boxes share the 2402 to 2480 MHz check. For example, 2401 is
    ''' rejected and 2480 is accepted.
    ''' </summary>
    Private Sub Textbox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        Dim res As Single
        If Single.TryParse(TextBox2.Text, res) Then
            ' The frequency boxes do not check that low is below mid or mid below high. Any three
            ' values inside the range are accepted in any order.
            If res < 2402 Or res > 2480 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid frequency range is from 2402 to 2480 MHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same range and message as the low frequency box; this one covers the MID frequency slot.
    ''' </summary>
    Private Sub Textbox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating
        Dim res As Single
        If Single.TryParse(TextBox3.Text, res) Then
            If res < 2402 Or res > 2480 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid frequency range is from 2402 to 2480 MHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same range and message as the low frequency box; this one covers the HI frequency slot.
    ''' </summary>
    Private Sub Textbox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating
        Dim res As Single
        If Single.TryParse(TextBox4.Text, res) Then
            If res < 2402 Or res > 2480 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid frequency range is from 2402 to 2480 MHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The positive offset limits of all four groups accept -250 to +250 kHz. The text is parsed as
    ''' a Single, so "-250" and "250.0" both pass.
    ''' </summary>
    Private Sub BLE_Positive_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLE_Positive_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLE_Positive_Limit.Text, res) Then
            ' The positive limit is checked on its own. Nothing here compares it with the matching
            ' negative limit, so a positive limit below the negative one is accepted.
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum positive limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BLR_Positive_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLR_Positive_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLR_Positive_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum positive limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE_Positive_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE_Positive_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE_Positive_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum positive limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE2_Positive_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE2_Positive_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE2_Positive_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum positive limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The negative offset limits use the same -250 to +250 kHz range as the positive ones. Only
    ''' the message text differs.
    ''' </summary>
    Private Sub BLE_Negative_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLE_Negative_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLE_Negative_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum negative limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BLR_Negative_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLR_Negative_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLR_Negative_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum negative limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE_Negative_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE_Negative_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE_Negative_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum negative limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE2_Negative_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE2_Negative_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE2_Negative_Limit.Text, res) Then
            If res < -250 Or res > 250 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid maximum negative limit range is from -250 kHz to +250 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The initial drift limits of all four groups accept 1 to 90 kHz. Unlike the drift limits
    ''' further down, 0 is rejected here.
    ''' </summary>
    Private Sub BLE_Initial_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLE_Initial_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLE_Initial_Limit.Text, res) Then
            ' For example, 0.5 parses but is below 1, so the entry is cancelled. A value of 90
            ' passes.
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid initial drift limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BLR_Initial_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLR_Initial_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLR_Initial_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid initial drift limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE_Initial_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE_Initial_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE_Initial_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid initial drift limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE2_Initial_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE2_Initial_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE2_Initial_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid initial drift limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub


    ''' <summary>
    ''' The drift rate limits share the 1 to 90 kHz range and rule with the initial drift limits.
    ''' </summary>
    Private Sub BLE_DriftRate_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLE_DriftRate_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLE_DriftRate_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift rate limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub


    Private Sub BLR_DriftRate_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLR_DriftRate_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLR_DriftRate_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift rate limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE_DriftRate_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE_DriftRate_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE_DriftRate_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift rate limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE2_DriftRate_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE2_DriftRate_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE2_DriftRate_Limit.Text, res) Then
            If res < 1 Or res > 90 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift rate limit range is from 1 to 90 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub


    ''' <summary>
    ''' The drift limits of all four groups allow 0 to 200 kHz. This is the only limit range in the
    ''' form that includes zero.
    ''' </summary>
    Private Sub BLE_Drift_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLE_Drift_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLE_Drift_Limit.Text, res) Then
            ' For example, 0 passes and 200.1 is rejected. Negative values are always rejected.
            If res < 0 Or res > 200 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift limit range is from 0 to 200 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BLR_Drift_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BLR_Drift_Limit.Validating
        Dim res As Single
        If Single.TryParse(BLR_Drift_Limit.Text, res) Then
            If res < 0 Or res > 200 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift limit range is from 0 to 200 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub CTE_Drift_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE_Drift_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE_Drift_Limit.Text, res) Then
            If res < 0 Or res > 200 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift limit range is from 0 to 200 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub CTE2_Drift_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CTE2_Drift_Limit.Validating
        Dim res As Single
        If Single.TryParse(CTE2_Drift_Limit.Text, res) Then
            If res < 0 Or res > 200 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel = True Then
            MessageBox.Show("Valid drift limit range is from 0 to 200 kHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub
    ''' <summary>
    ''' Closes with DialogResult.Cancel without touching cfg, so any edits in the controls are
    ''' dropped.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Binds the passed object to cfg, loads every control from it, and enables or locks all inputs
    ''' according to enable. It then blocks until OK or Cancel closes the form and returns that
    ''' DialogResult.
    ''' </summary>
    Public Function Display(ByVal s As Object, ByVal enable As Boolean) As System.Windows.Forms.DialogResult Implements CommonFrmCfg.Display
        ' The implicit conversion from Object requires s to be an LECDConfig. Any other type
        ' throws InvalidCastException before the form is shown.
        Dim p As LECDConfig = s
        cfg = p

        'display cfg here
        CheckBox1.Checked = cfg.FreqSelected(LECDConfig.FREQS.LOW)
        ' The checkboxes follow the same FREQS mapping that OK_Button_Click uses when writing
        ' back, so values round-trip to the same slots.
        CheckBox2.Checked = cfg.FreqSelected(LECDConfig.FREQS.MID)
        CheckBox3.Checked = cfg.FreqSelected(LECDConfig.FREQS.HI)

        ' The numeric frequencies are converted implicitly to text for display. On OK, CLng parses
        ' that text back.
        TextBox2.Text = cfg.Frequencys(LECDConfig.FREQS.LOW)
        TextBox3.Text = cfg.Frequencys(LECDConfig.FREQS.MID)
        TextBox4.Text = cfg.Frequencys(LECDConfig.FREQS.HI)

        ' The packet count and limits are loaded as text without being validated. A stored value
        ' outside a handler's range is only flagged once that box gains and then loses focus.
        TextBox1.Text = cfg.NumberOfPackets
        BLE_Positive_Limit.Text = cfg.TestMaxPosOffset
        BLE_Negative_Limit.Text = cfg.TestMaxNegOffset
        BLE_DriftRate_Limit.Text = cfg.TestDriftRate
        BLE_Drift_Limit.Text = cfg.TestDrift
        BLE_Initial_Limit.Text = cfg.TestInitialBLEDriftRate

        BLR_Positive_Limit.Text = cfg.TestBLRMaxPosOffset
        BLR_Negative_Limit.Text = cfg.TestBLRMaxNegOffset
        BLR_DriftRate_Limit.Text = cfg.TestBLRDriftRate
        BLR_Drift_Limit.Text = cfg.TestBLRDrift
        BLR_Initial_Limit.Text = cfg.TestInitialBLRDriftRate

        CTE_Positive_Limit.Text = cfg.TestCTEMaxPosOffset
        CTE_Negative_Limit.Text = cfg.TestCTEMaxNegOffset
        CTE_DriftRate_Limit.Text = cfg.TestCTEDriftRate
        CTE_Drift_Limit.Text = cfg.TestCTEDrift
        CTE_Initial_Limit.Text = cfg.TestCTEInitialDriftRate

        CTE2_Positive_Limit.Text = cfg.TestCTE2MaxPosOffset
        CTE2_Negative_Limit.Text = cfg.TestCTE2MaxNegOffset
        CTE2_DriftRate_Limit.Text = cfg.TestCTE2DriftRate
        CTE2_Drift_Limit.Text = cfg.TestCTE2Drift
        CTE2_Initial_Limit.Text = cfg.TestCTE2InitialDriftRate


        ' When enable is False, every input is disabled and cannot take focus, so the Validating
        ' handlers never run. OK still writes the displayed values back to cfg unchanged.
        CheckBox1.Enabled = enable
        CheckBox2.Enabled = enable
        CheckBox3.Enabled = enable

        TextBox1.Enabled = enable
        TextBox2.Enabled = enable
        TextBox3.Enabled = enable
        TextBox4.Enabled = enable

        BLE_Positive_Limit.Enabled = enable
        BLE_Negative_Limit.Enabled = enable
        BLE_DriftRate_Limit.Enabled = enable
        BLE_Drift_Limit.Enabled = enable
        BLE_Initial_Limit.Enabled = enable

        BLR_Positive_Limit.Enabled = enable
        BLR_Negative_Limit.Enabled = enable
        BLR_DriftRate_Limit.Enabled = enable
        BLR_Drift_Limit.Enabled = enable
        BLR_Initial_Limit.Enabled = enable

        CTE_Positive_Limit.Enabled = enable
        CTE_Negative_Limit.Enabled = enable
        CTE_DriftRate_Limit.Enabled = enable
        CTE_Drift_Limit.Enabled = enable
        CTE_Initial_Limit.Enabled = enable

        CTE2_Positive_Limit.Enabled = enable
        CTE2_Negative_Limit.Enabled = enable
        CTE2_DriftRate_Limit.Enabled = enable
        CTE2_Drift_Limit.Enabled = enable
        CTE2_Initial_Limit.Enabled = enable


        ' ShowDialog keeps the call blocked until a button handler sets DialogResult and closes
        ' the form. The OK or Cancel result is passed straight back to the caller.
        Return Me.ShowDialog()
    End Function


End Class
