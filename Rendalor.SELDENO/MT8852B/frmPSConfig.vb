' Edits a LEPSConfig in a modal dialog. Display stores the object, copies its values into the
' controls, sets which controls are enabled and blocks in ShowDialog. OK_Button_Click converts the
' control text back into the same object and closes with OK, while Cancel closes without writing.
' The Validating handlers keep focus in a numeric box until its text parses and falls in range.
' The two CTE slot boxes behave as a pair where only one is ticked.
Imports System.ComponentModel
Imports PWGraph

Namespace MT8852B
Public Class frmPSConfig
    Implements CommonFrmCfg

    ''' <summary>
    ''' Assigned only in Display, so it is Nothing until Display has run, and the OK handler needs
    ''' it to be set.
    ''' </summary>
    Private cfg As LEPSConfig

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' If a conversion fails partway, the values assigned before it are already stored in cfg,
        ' and the dialog stays open.
        Try
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.LOWFREQ) = CheckBox1.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.MIDFREQ) = CheckBox2.Checked
            cfg.FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ) = CheckBox3.Checked

            ' CLng throws InvalidCastException on non-numeric text. The Catch filter below handles
            ' that, so the dialog stays open.
            cfg.Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ) = CLng(PSLow.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.MIDFREQ) = CLng(PSMed.Text)
            cfg.Frequencys(TestCaseFreqConfig.FREQS.HIGHFREQ) = CLng(PSHigh.Text)

            cfg.NumberOfPackets = CLng(PS_NoOfPackets.Text)
            cfg.CTESlot1us = CTE_Slot1_CheckBox.Checked
            cfg.CTESlot2us = CTE_Slot2_CheckBox.Checked
            cfg.NoOfAntenna = CInt(PS_NoOfAntenna.Text)
            cfg.AntMode = PS_AntMode.Text
            cfg.Ant_Pattern = Ant_Pattern.Text
            cfg.Ant_Switch = Ant_Switch.Text
            cfg.TestRef = CDbl(Ref_PWR_Lim.Text)
            cfg.TestSlot = CDbl(Slot_PWR_Lim.Text)

            ' Setting DialogResult is what makes the ShowDialog call in Display return OK.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception When TypeOf ex Is System.ArgumentException OrElse TypeOf ex Is System.InvalidCastException
            MessageBox.Show(ex.Message, "Maximum Input Power Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the box until the value is valid. Single is used, so a fraction
    ''' passes: "2.5" is accepted here, then CLng in the OK handler rounds it to even, giving 2.
    ''' </summary>
    Private Sub PS_NoOfPackets_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PS_NoOfPackets.Validating
        Dim ft As Single
        If Single.TryParse(PS_NoOfPackets.Text, ft) Then
            If ft < 1 Or ft > 10000 Then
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
    ''' Accepts 2402 to 2480 MHz inclusive, so 2401 is rejected and 2480 is accepted. The middle and
    ''' high boxes use the same check.
    ''' </summary>
    Private Sub PSLow_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PSLow.Validating
        Dim ft As Single
        If Single.TryParse(PSLow.Text, ft) Then
            If ft < 2402 Or ft > 2480 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid frequency range is from 2402 to 2480 MHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub PSMed_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PSMed.Validating
        Dim ft As Single
        If Single.TryParse(PSMed.Text, ft) Then
            If ft < 2402 Or ft > 2480 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid frequency range is from 2402 to 2480 MHz.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub PSHigh_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PSHigh.Validating
        Dim ft As Single
        If Single.TryParse(PSHigh.Text, ft) Then
            If ft < 2402 Or ft > 2480 Then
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
    ''' Accepts values from 0.01 to 1 inclusive, so 0.005 is rejected and 0.5 is accepted. The slot
    ''' limit below uses the same range.
    ''' </summary>
    Private Sub Ref_PWR_Lim_Validating(sender As Object, e As CancelEventArgs) Handles Ref_PWR_Lim.Validating
        Dim ft As Double
        If Double.TryParse(Ref_PWR_Lim.Text, ft) Then
            If ft < 0.01 Or ft > 1 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid Reference Power limit range is from 0.01 to 1.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub Slot_PWR_Lim_Validating(sender As Object, e As CancelEventArgs) Handles Slot_PWR_Lim.Validating
        Dim ft As Double
        If Double.TryParse(Slot_PWR_Lim.Text, ft) Then
            If ft < 0.01 Or ft > 1 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid Slot Power limit range is from 0.01 to 1.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' No values are written here, but values from an earlier failed OK attempt remain in cfg.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The caller passes the config as Object, and it is assigned to a LEPSConfig field. The call
    ''' returns only when OK or Cancel closes the dialog.
    ''' </summary>
    Function Display(ByVal s As Object, ByVal locked As Boolean) As DialogResult Implements CommonFrmCfg.Display

        cfg = s
        CheckBox1.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.LOWFREQ)
        CheckBox2.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.MIDFREQ)
        CheckBox3.Checked = cfg.FreqSelected(TestCaseFreqConfig.FREQS.HIGHFREQ)
        ' Numeric values are assigned straight to Text through implicit conversion to String.
        PSLow.Text = cfg.Frequencys(TestCaseFreqConfig.FREQS.LOWFREQ)
        PSMed.Text = cfg.Frequencys(TestCaseFreqConfig.FREQS.MIDFREQ)
        PSHigh.Text = cfg.Frequencys(TestCaseFreqConfig.FREQS.HIGHFREQ)
        PS_NoOfPackets.Text = cfg.NumberOfPackets
        CTE_Slot1_CheckBox.Checked = cfg.CTESlot1us
        CTE_Slot2_CheckBox.Checked = cfg.CTESlot2us
        PS_NoOfAntenna.Text = cfg.NoOfAntenna
        PS_AntMode.Text = cfg.AntMode
        Ant_Pattern.Text = cfg.Ant_Pattern
        Ant_Switch.Text = cfg.Ant_Switch
        Ref_PWR_Lim.Text = cfg.TestRef
        Slot_PWR_Lim.Text = cfg.TestSlot
        ' Controls are enabled when locked is True. The antenna fields and the CTE boxes are not
        ' changed here, so they stay editable either way.
        CheckBox1.Enabled = locked
        CheckBox2.Enabled = locked
        CheckBox3.Enabled = locked
        PS_NoOfPackets.Enabled = locked
        PSLow.Enabled = locked
        PSMed.Enabled = locked
        PSHigh.Enabled = locked
        Ref_PWR_Lim.Enabled = locked
        Slot_PWR_Lim.Enabled = locked
        Return Me.ShowDialog()
    End Function

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so it runs only on user clicks. Each click ticks
    ''' this box and clears the other, so clicking an already ticked box leaves it ticked.
    ''' </summary>
    Private Sub CTE_Slot1_CheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles CTE_Slot1_CheckBox.Click
        CTE_Slot1_CheckBox.Checked = True
        CTE_Slot2_CheckBox.Checked = False
    End Sub

    ''' <summary>
    ''' This mirrors the handler above, so after any click exactly one CTE slot box is ticked.
    ''' </summary>
    Private Sub CTE_Slot2_CheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles CTE_Slot2_CheckBox.Click
        CTE_Slot1_CheckBox.Checked = False
        CTE_Slot2_CheckBox.Checked = True

    End Sub
End Class
End Namespace
