Namespace MT8852B
''' <summary>
''' Configuration dialog for the PER integrity test. Display fills the controls from a
''' LEPRIConfig, shows the form modally and returns OK only when OK_Button_Click has written the
''' values back. LEPRIConfig uses the medium frequency alone and keeps no frequency selection.
''' </summary>
Public Class frmPRIConfig
    Implements CommonFrmCfg

    ''' <summary>
    ''' Display sets cfg, and OK_Button_Click writes into it, so Display must run first.
    ''' </summary>
    Private cfg As LEPRIConfig

    ''' <summary>
    ''' Assignments run top to bottom. If one throws ArgumentException, the earlier ones have
    ''' already changed cfg, and the dialog stays open without a result.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Only the medium channel is edited here; the Frequencys setter rejects odd or
            ' out-of-range values.
            cfg.Frequencys(TestCaseFreqConfig.FREQS.MEDFREQ) = CLng(TextBox2.Text)
            ' The NumberOfPackets setter also rejects odd counts, and its message is shown below.
            cfg.NumberOfPackets = CLng(TextBox1.Text)
            ' CLng rounds any fraction that NoOfCycles_Validating let through.
            cfg.NumberOfCycles = CLng(NoOfCycles.Text)
            ' The items are in the PacketNumberMode order: Random at 0, Fixed at 1.
            cfg.PacketNumberMode = CType(ComboBox1.SelectedIndex, PacketNumberMode)
            ' TestLowerFER and TestUpperFER below are filled from the PER limit boxes.
            cfg.TxPower = CDbl(TxPower_Level.Text)
            cfg.TestLowerFER = CDbl(LowerPER_Limit.Text)
            cfg.TestUpperFER = CDbl(UpperPER_Limit.Text)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As ArgumentException
            ' The dialog stays open with the same values, so the user can correct the field named
            ' in the message.
            MessageBox.Show(ex.Message, "PER Integrity Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The check covers only the range 1 to 10000. For example, 101 passes here, then fails at the
    ''' NumberOfPackets assignment in OK_Button_Click.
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
    ''' The check covers the range only; evenness is enforced later by the Frequencys setter.
    ''' </summary>
    Private Sub Textbox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        Dim res As Single
        If Single.TryParse(TextBox2.Text, res) Then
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
    ''' Values from 1 to 5 pass, including fractions such as 2.5, which CLng then rounds. Setting
    ''' e.Cancel keeps focus in NoOfCycles.
    ''' </summary>
    Private Sub NoOfCycles_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NoOfCycles.Validating
        Dim res As Single
        If Single.TryParse(NoOfCycles.Text, res) Then
            If res < 1 Or res > 5 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid number of cycles is from 1 to 5.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The same 0.0 to -90.0 dBm range as the power levels on the main form.
    ''' </summary>
    Private Sub TxPower_Level_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxPower_Level.Validating
        ' -90 and 0 pass; -90.5 or 0.1 cancel.
        Dim res As Single
        If Single.TryParse(TxPower_Level.Text, res) Then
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
    ''' LowerPER_Limit and UpperPER_Limit share this handler, and sender tells which box is being
    ''' checked. Each box is checked alone against 10 to 100.
    ''' </summary>
    Private Sub PER_Limit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LowerPER_Limit.Validating, UpperPER_Limit.Validating
        Dim res As Single
        If Single.TryParse(CType(sender, TextBox).Text, res) Then
            If res < 10 Or res > 100 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            MessageBox.Show("Valid PER limit range is from 10 to 100 %.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Cancel leaves cfg exactly as Display found it.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' s must be a LEPRIConfig. With enable = False every input is disabled, giving a read-only
    ''' view.
    ''' </summary>
    Public Function Display(ByVal s As Object, ByVal enable As Boolean) As System.Windows.Forms.DialogResult Implements CommonFrmCfg.Display
        ' The Object is converted at run time, so passing anything other than a LEPRIConfig throws
        ' InvalidCastException here.
        cfg = s

        TextBox2.Text = CStr(cfg.Frequencys(TestCaseFreqConfig.FREQS.MEDFREQ))
        TextBox1.Text = CStr(cfg.NumberOfPackets)
        NoOfCycles.Text = CStr(cfg.NumberOfCycles)
        ' The enum value is used directly as the list index, so the combo items must stay in
        ' PacketNumberMode order.
        ComboBox1.SelectedIndex = cfg.PacketNumberMode
        TxPower_Level.Text = CStr(cfg.TxPower)
        LowerPER_Limit.Text = CStr(cfg.TestLowerFER)
        UpperPER_Limit.Text = CStr(cfg.TestUpperFER)

        ' OK_Button stays enabled. In the read-only view, OK rewrites the same values into cfg.
        TextBox1.Enabled = enable
        TextBox2.Enabled = enable
        NoOfCycles.Enabled = enable
        ComboBox1.Enabled = enable
        TxPower_Level.Enabled = enable
        LowerPER_Limit.Enabled = enable
        UpperPER_Limit.Enabled = enable

        ' ShowDialog returns OK only after OK_Button_Click succeeds, and Cancel when the user
        ' cancels.
        Return Me.ShowDialog()
    End Function

End Class
End Namespace
