' Validates and reacts to user input on the MT8852B form: Validating handlers parse text boxes,
' enforce numeric ranges, and set e.Cancel so focus stays in the control until the value is
' accepted. CheckedChanged handlers for the EUT Control radios switch which serial and BT5
' controls are enabled, clear or fill the report browser and the sensitivity text, and store the
' chosen source on MT8852B_Tester. Receiver info text is rebuilt from the shared flags RxTestRun
' and RxTestEnded and the count TestEndPacketCount. Some validators also write derived values into
' other fields, such as Spacing and CTE_Location. With Option Strict Off, control text is
' converted to numbers implicitly in the arithmetic below.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.ComponentModel
Imports NationalInstruments.VisaNS
Imports System.Drawing.Printing
Imports Rendalor.SELDENO.MT8852B
Imports Rendalor.SELDENO.Utilities.VisaUtils
Imports Rendalor.SELDENO.Modulators
Imports Rendalor.SELDENO.ULPPacketStructure
Imports Rendalor.SELDENO.PWGraph
Imports Rendalor.SELDENO.Utilities.BinaryUtils
Imports System.Runtime.InteropServices
Imports Rendalor.SELDENO.RichTextCreator
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "MT8852B Form Code"

#Region "MT8852B Control Content"

#Region "Buttons"

    Private Sub cmdStopRxTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopRxTest.Click
        ' Only records the abort request in the shared MeasAbortted flag and disables this button
        ' so it cannot be pressed twice; the status label goes back to the connected text at once.
        MeasAbortted = True
        cmdStopRxTest.Enabled = False
        lblStatus.Text = "MT8852B Connected"
    End Sub

    ''' <summary>
    ''' Picks one of three Rx info texts: the manual PER instructions when no EUT control is
    ''' selected, otherwise the result view once RxTestRun is set, or the blank-step view before any
    ''' run.
    ''' </summary>
    Private Sub ResetRxInfoLabel()
        If optNoHCIControl.Checked = True Then
            labelrxtestinfoifNO_EUTcontrol()
        Else
            If RxTestRun = True Then
                labelrxtestinfoifEUTcontrolAfterTest()
            Else
                labelrxtestinfoifEUTcontrol()
            End If
        End If
    End Sub
#End Region
#Region "Sync Word Field"

    Private Sub Syncword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Syncword.Validating
        ' Only the length is checked, so any eight characters pass; an empty or longer entry keeps
        ' focus in the field until it is fixed.
        If Syncword.Text.Length <> 8 Then
            MessageBox.Show("Sync Word must be 8 characters in length.", "Sync Word Error", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "Report"

    Private Sub cmdRunRxCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunRxCont.Click
        ' RxTestRun is cleared before the continuous run starts, so a later ResetRxInfoLabel shows
        ' the dashed step text rather than a PER result from an earlier Run Once.
        RxTestRun = False
        PktGenRun(True)
    End Sub

    Private Sub cmdSaveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveReport.Click
        ' Saves the HTML currently held by the wb browser, not a newly built report; a
        ' StreamWriter on an existing path replaces its contents.
        SaveFileDialog.FileName = "BLE Test Report"
        SaveFileDialog.DefaultExt = "*.html"
        SaveFileDialog.Filter = "Hypertext document (.html) | *.html"

        If (SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Dim file As New System.IO.StreamWriter(SaveFileDialog.FileName)
            file.Write(wb.DocumentText)
            file.Close()
        End If
    End Sub
    Private Sub cmdPrintReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintReport.Click
        wb.ShowPrintDialog()
    End Sub
#End Region

#End Region

#Region "EUT Control Settings"
    Private Sub optNoHCIControl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNoHCIControl.CheckedChanged
        ' Unlike the EUT control radios, which always pass True, the buttons here are enabled only
        ' when a tester object exists.
        Buttons(MT8852B_Tester IsNot Nothing)
        wb.DocumentText = "<html><head><meta content='text/html; charset=ISO-8859-1' http-equiv='content-type'><title></title></head><body><span style='font-family: Tahoma;'>Scripting is only available when EUT Control setting is set to BLE 2-Wire, USB, RS232 or USBAdaptor</span></body></html>"
        pwrvsper_text_box.Text = "Sensitivity Search is only available when EUT Control setting is set to BLE 2-Wire, USB, RS232 or USBAdaptor"
        labelrxtestinfoifNO_EUTcontrol()
        baudrate_txt_title.Enabled = False
        USBPort_txt_title.Enabled = False
        handshaking_txt_title.Enabled = False
        cmbBaudRate.Enabled = False
        cmbUSBPort.Enabled = False
        cmbHandshaking.Enabled = False
        HCI_3.Enabled = False
        HCI_4.Enabled = False
        BT5LegacyCTRL.Enabled = False
        BT5NewCTRL.Enabled = False
        BT5_1NewCTRL.Enabled = False
        ' The source is set on the tester but SaveEUTSource is not called here, unlike in the
        ' other EUT control handlers.
        If MT8852B_Tester IsNot Nothing Then
            MT8852B_Tester.System.EUTAddress = EUTAddressSource.NoEUTControl
        End If

    End Sub

    ''' <summary>
    ''' BLE 2-Wire enables only the baud rate setting; the USB port and handshaking settings stay
    ''' disabled. The handler does not test Checked, so it also runs when this radio is cleared.
    ''' </summary>
    Private Sub radioBLE2Wire_CheckedChanged(sender As Object, e As EventArgs) Handles radioBLE2Wire.CheckedChanged
        Buttons(True)
        wb.DocumentText = "<HTML><BODY></BODY></HTML>"
        pwrvsper_text_box.Text = ""
        labelrxtestinfoifEUTcontrol()
        baudrate_txt_title.Enabled = True
        USBPort_txt_title.Enabled = False
        handshaking_txt_title.Enabled = False
        cmbBaudRate.Enabled = True
        cmbUSBPort.Enabled = False
        cmbHandshaking.Enabled = False
        HCI_3.Enabled = True
        HCI_4.Enabled = True
        ' The BT5 control options are enabled only when one of the firmware flags and BT5CTRL are
        ' both set; otherwise they keep whatever state they had, which optNoHCIControl sets to
        ' disabled.
        If FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Or FW_BLR_VALID Or FW_CTE_VALID Then
            If BT5CTRL Then
                BT5LegacyCTRL.Enabled = True
                BT5NewCTRL.Enabled = True
                BT5_1NewCTRL.Enabled = True
            End If
        End If
        ' The chosen source is applied to the tester and saved only when a tester object exists;
        ' with no tester, only the form controls change.
        If MT8852B_Tester IsNot Nothing Then
            MT8852B_Tester.System.EUTAddress = EUTAddressSource.BLE2Wire
            MT8852B_Tester.System.SaveEUTSource()
        End If

    End Sub

    ''' <summary>
    ''' Plain USB needs none of the serial settings, so baud rate, USB port and handshaking are all
    ''' disabled while the HCI options stay on.
    ''' </summary>
    Private Sub radioUSB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioUSB.CheckedChanged
        Buttons(True)
        wb.DocumentText = "<HTML><BODY></BODY></HTML>"
        pwrvsper_text_box.Text = ""
        labelrxtestinfoifEUTcontrol()
        baudrate_txt_title.Enabled = False
        USBPort_txt_title.Enabled = False
        handshaking_txt_title.Enabled = False
        cmbBaudRate.Enabled = False
        cmbUSBPort.Enabled = False
        cmbHandshaking.Enabled = False
        HCI_3.Enabled = True
        HCI_4.Enabled = True
        If FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Or FW_BLR_VALID Or FW_CTE_VALID Then
            If BT5CTRL Then
                BT5LegacyCTRL.Enabled = True
                BT5NewCTRL.Enabled = True
                BT5_1NewCTRL.Enabled = True
            End If
        End If
        If MT8852B_Tester IsNot Nothing Then
            MT8852B_Tester.System.EUTAddress = EUTAddressSource.USB
            MT8852B_Tester.System.SaveEUTSource()
        End If
    End Sub

    ''' <summary>
    ''' RS232 enables baud rate and handshaking but not the USB port selection.
    ''' </summary>
    Private Sub radioRS232_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioRS232.CheckedChanged
        Buttons(True)
        wb.DocumentText = "<HTML><BODY></BODY></HTML>"
        pwrvsper_text_box.Text = ""
        labelrxtestinfoifEUTcontrol()
        baudrate_txt_title.Enabled = True
        USBPort_txt_title.Enabled = False
        handshaking_txt_title.Enabled = True
        cmbBaudRate.Enabled = True
        cmbUSBPort.Enabled = False
        cmbHandshaking.Enabled = True
        HCI_3.Enabled = True
        HCI_4.Enabled = True
        If FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Or FW_BLR_VALID Or FW_CTE_VALID Then
            If BT5CTRL Then
                BT5LegacyCTRL.Enabled = True
                BT5NewCTRL.Enabled = True
                BT5_1NewCTRL.Enabled = True
            End If
        End If
        If MT8852B_Tester IsNot Nothing Then
            MT8852B_Tester.System.EUTAddress = EUTAddressSource.RS232
            MT8852B_Tester.System.SaveEUTSource()
        End If
    End Sub

    ''' <summary>
    ''' USB adaptor is the only source that enables all three serial settings: baud rate, USB port
    ''' and handshaking.
    ''' </summary>
    Private Sub RadioUSBadaptor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioUSBADAPTOR.CheckedChanged
        Buttons(True)
        wb.DocumentText = "<HTML><BODY></BODY></HTML>"
        pwrvsper_text_box.Text = ""
        labelrxtestinfoifEUTcontrol()
        baudrate_txt_title.Enabled = True
        USBPort_txt_title.Enabled = True
        handshaking_txt_title.Enabled = True
        cmbBaudRate.Enabled = True
        cmbUSBPort.Enabled = True
        cmbHandshaking.Enabled = True
        HCI_3.Enabled = True
        HCI_4.Enabled = True
        If FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Or FW_BLR_VALID Or FW_CTE_VALID Then
            If BT5CTRL Then
                BT5LegacyCTRL.Enabled = True
                BT5NewCTRL.Enabled = True
                BT5_1NewCTRL.Enabled = True
            End If
        End If
        If MT8852B_Tester IsNot Nothing Then
            MT8852B_Tester.System.EUTAddress = EUTAddressSource.USBAdaptor
            MT8852B_Tester.System.SaveEUTSource()
        End If
    End Sub
    ''' <summary>
    ''' The 2-wire adaptor uses baud rate and USB port but disables handshaking, matching BLE 2-Wire
    ''' in that respect.
    ''' </summary>
    Private Sub RadioUSBADAPTOR_2_Wire_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioUSBADAPTOR_2_Wire.CheckedChanged
        Buttons(True)
        wb.DocumentText = "<HTML><BODY></BODY></HTML>"
        pwrvsper_text_box.Text = ""
        labelrxtestinfoifEUTcontrol()
        baudrate_txt_title.Enabled = True
        USBPort_txt_title.Enabled = True
        handshaking_txt_title.Enabled = False
        cmbBaudRate.Enabled = True
        cmbUSBPort.Enabled = True
        cmbHandshaking.Enabled = False
        HCI_3.Enabled = True
        HCI_4.Enabled = True
        If FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Or FW_BLR_VALID Or FW_CTE_VALID Then
            If BT5CTRL Then
                BT5LegacyCTRL.Enabled = True
                BT5NewCTRL.Enabled = True
                BT5_1NewCTRL.Enabled = True
            End If
        End If
        If MT8852B_Tester IsNot Nothing Then
            MT8852B_Tester.System.EUTAddress = EUTAddressSource.USBAdaptor_2_wire
            MT8852B_Tester.System.SaveEUTSource()
        End If

    End Sub

    Private Sub labelrxtestinfoifNO_EUTcontrol()
        lblRxTestInfo.TextAlign = ContentAlignment.MiddleCenter
        ' The manual PER formula is shown because no counts can be read back without EUT control;
        ' with 1000 sent and 950 counted, PER is 100 * (1 - 0.95) = 5%.
        lblRxTestInfo.Text = "Receiver Measurements." & vbCrLf & vbCrLf & vbCrLf & _
        "Using the controls in the panel on the left, configure the MT8852B to output Bluetooth low energy reference packets." & vbCrLf & vbCrLf & _
        "Transmit a defined number of packets from the MT8852B to the EUT and use the silicon vendor's Test Control software to count the number of correctly received packets." & vbCrLf & vbCrLf & _
        "To calculate the Packet Error Rate (PER):" & vbCrLf & vbCrLf & "PER% = 100 * (1 - ( Packets Received / Packets Sent))" & vbCrLf & vbCrLf & vbCrLf & "Automated PER calculations are available when EUT Control setting is set to BLE 2-Wire, USB, RS232 or USBAdaptor"
    End Sub

    Private Sub labelrxtestinfoifEUTcontrol()
        ' Shown before any Run Once, so both counts and the PER stay as dashes.
        lblRxTestInfo.Text = "Receiver Measurements." & vbCrLf & vbCrLf & vbCrLf & "Using the controls in the panel on the left, configure the MT8852B to output Bluetooth low energy reference packets." & vbCrLf & vbCrLf & _
                             "Step 1: Press the Rx test BLE Test Command button. " & vbCrLf & vbCrLf & _
                             "  Step 2: Press the Run Once.                                    " & vbCrLf & vbCrLf & _
                             "  Step 3: Press the Test End BLE Test Command button." & vbCrLf & vbCrLf & _
                             "    Packets Sent: ----           " & vbCrLf & _
                             "Packets Received: ----             " & vbCrLf & vbCrLf & vbCrLf & "PER: ---.-- %"
    End Sub

    Private Sub labelrxtestinfoifEUTcontrolAfterTest()
        lblRxTestInfo.Text = "Receiver Measurements." & vbCrLf & vbCrLf & vbCrLf & "Using the controls in the panel on the left, configure the MT8852B to output Bluetooth low energy reference packets." & vbCrLf & vbCrLf & _
                             "Step 1: Press the Rx test BLE Test Command button. " & vbCrLf & vbCrLf & _
                             "  Step 2: Press the Run Once.                                    " & vbCrLf & vbCrLf & _
                             "  Step 3: Press the Test End BLE Test Command button." & vbCrLf & vbCrLf
        ' A PER needs both the run and the Test End reply; after a run without Test End only
        ' Packets Sent is filled in, and with no run both counts stay dashed.
        If (RxTestEnded And RxTestRun) Then
            ' Num_Frames text is converted to Double before dividing; for example, 1000 sent and
            ' TestEndPacketCount 950 gives 100 * (1 - 0.95) = 5, shown as "PER: 5%".
            ' Num_Frames_Validating keeps the field between 1 and 65535, so the divisor is not
            ' zero once it has passed validation.
            Dim PER As Double = Math.Round(100.0 * (1.0 - (TestEndPacketCount / CDbl(Num_Frames.Text))), 2)
            lblRxTestInfo.Text += "    Packets Sent: " & Num_Frames.Text & "           " & vbCrLf
            lblRxTestInfo.Text += "Packets Received: " & TestEndPacketCount & "            " & vbCrLf & vbCrLf & vbCrLf & "PER: " & PER & "%"
        ElseIf RxTestRun Then
            lblRxTestInfo.Text += "    Packets Sent: " & Num_Frames.Text & "           " & vbCrLf
            lblRxTestInfo.Text += "Packets Received: ----             " & vbCrLf & vbCrLf & vbCrLf & "PER: ---.-- %"
        Else
            lblRxTestInfo.Text += "    Packets Sent: ----           " & vbCrLf
            lblRxTestInfo.Text += "Packets Received: ----             " & vbCrLf & vbCrLf & vbCrLf & "PER: ---.-- %"
        End If
    End Sub
#End Region

#Region "Generic Packet Upload"
    'Step Information
#Region "Step Control Initialization"
    '-----------------------------------------------------------------------------------
    Private Sub Spacing_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Spacing.Validating
        Dim tempspacing As Single

        ' Entries that fail to parse as Single and values outside 625 to 65535 both set e.Cancel,
        ' and one shared check after them shows the message.
        If Single.TryParse(Spacing.Text, tempspacing) Then
            If tempspacing < 625 Or tempspacing > 65535 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid values for spacing are from 625 us to 65.535 ms.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub Num_Frames_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Num_Frames.Validating
        Dim tempnum As Single
        ' Parsed as Single, so a fractional entry such as 100.5 lies in range and is accepted.
        If Single.TryParse(Num_Frames.Text, tempnum) Then
            If tempnum < 1 Or tempnum > 65535 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid number of packet to transmit is from 1 to 65535.", "Invalid Entry", MessageBoxButtons.OK)
        End If

    End Sub
    Private Sub Startpwr_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles startpwr.Validating
        Dim tmpstart As Single
        If Single.TryParse(startpwr.Text, tmpstart) Then
            ' With PAD mode ON the whole range moves by the offset: an offset of -10 gives a
            ' window from -100 to -10. The offset text is converted to a number by the + operator
            ' under Option Strict Off.
            If PAD_Mode_ComboBox.Text = "ON" Then
                If (tmpstart < (-90 + PAD_Mode_Offset.Text)) Or (tmpstart > (0 + PAD_Mode_Offset.Text)) Then
                    e.Cancel = True
                End If
            Else
                If (tmpstart < -90) Or (tmpstart > 0) Then
                    e.Cancel = True
                End If
            End If
        Else
            e.Cancel = True
        End If
        If e.Cancel Then
            ' The message branch tests for "OFF" while the range check tests for "ON", so the two
            ' branches depend on the exact combo text.
            If PAD_Mode_ComboBox.Text = "OFF" Then
                MessageBox.Show("Start power level range is 0.0 dBm to -90.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
            Else
                Dim PAD_Offset_low = (0 + PAD_Mode_Offset.Text)
                Dim PAD_Offset_high = (-90 + PAD_Mode_Offset.Text)
                MessageBox.Show("Start power level range is " & PAD_Offset_low & " to " & PAD_Offset_high & "dBm.", "Invalid Entry", MessageBoxButtons.OK)
            End If
        End If
    End Sub

    Private Sub Stoppwr_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles stoppwr.Validating
        Dim tmpstop As Single
        If Single.TryParse(stoppwr.Text, tmpstop) Then
            ' Same shifted window as the start power check: with PAD mode ON, an offset of -20
            ' allows -110 to -20.
            If PAD_Mode_ComboBox.Text = "ON" Then
                If (tmpstop < (-90 + PAD_Mode_Offset.Text)) Or (tmpstop > (0 + PAD_Mode_Offset.Text)) Then
                    e.Cancel = True
                End If
            Else
                If (tmpstop < -90) Or (tmpstop > 0) Then
                    e.Cancel = True
                End If
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            If PAD_Mode_ComboBox.Text = "OFF" Then
                MessageBox.Show("Stop power level range is 0.0 dBm to -90.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
            Else
                Dim PAD_Offset_low = (0 + PAD_Mode_Offset.Text)
                Dim PAD_Offset_high = (-90 + PAD_Mode_Offset.Text)
                MessageBox.Show("Stop power level range is " & PAD_Offset_low & " to " & PAD_Offset_high & "dBm.", "Invalid Entry", MessageBoxButtons.OK)
            End If
        End If

    End Sub
#End Region

#Region "Exit Conditions Group"

    '-----------------------------------------------------------------------------------
    Private Sub SensSearchOffsetTextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SensSearchOffsetTextBox.Validating
        Dim tempolimit As Single

        ' The path offset may only be zero or negative, from -40 up to 0.
        If Single.TryParse(SensSearchOffsetTextBox.Text, tempolimit) Then
            If tempolimit < -40 Or tempolimit > 0 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid range for path offset: 0.0 dBm to -40.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub PAD_Mode_Offset_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PAD_Mode_Offset.Validating
        Dim tempolimit As Single

        ' This offset is added to the power limits in Startpwr_Validating and Stoppwr_Validating,
        ' so keeping it between -40 and 0 bounds the shifted window to at most -130 to 0.
        If Single.TryParse(PAD_Mode_Offset.Text, tempolimit) Then
            If tempolimit < -40 Or tempolimit > 0 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid range for PAD Mode offset: 0.0 dBm to -40.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub perlimit_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles perlimit.Validating
        Dim tempolimit As Single

        If Single.TryParse(perlimit.Text, tempolimit) Then
            ' Values below 0 or above 100 cancel here.
            If tempolimit < 0 Or tempolimit > 100 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("PER limit must be between 0.0 % and 100.0 %.", "Invalid Entry", MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub senspkts_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles senspkts.Validating
        Dim tempspkts As Single
        ' Same 1 to 65535 bounds as Num_Frames; fractional entries within range pass.
        If Single.TryParse(senspkts.Text, tempspkts) Then
            If tempspkts < 1 Or tempspkts > 65535 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Number of packets must be between 1 and 65535.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "Advertise Data Group"

    Private Sub payload_length_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles payload_length.Validating
        Dim tempplength As Single
        If Single.TryParse(payload_length.Text, tempplength) Then
            ' Allowed payload lengths run from 2 to 255; a rejected entry stays in the box with
            ' focus held.
            If tempplength < 2 Or tempplength > 255 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Payload Length must be between 2 and 255.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub


#End Region

#End Region

#Region "Step Control"
#Region "Step Control Initialization"

    '-----------------------------------------------------------------------------------
    'Validating Events for Step Control
    Private Sub rx_payload_length_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rx_payload_length.Validating
        Dim tempplength As Single
        ' The length check runs first; the early Exit Sub makes sure an invalid length never feeds
        ' the Spacing calculation below.
        If Single.TryParse(rx_payload_length.Text, tempplength) Then
            If tempplength < 2 Or tempplength > 255 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Payload Length must be between 2 and 255.", "Invalid Entry", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' This step runs only when the check above did not cancel. Each radio
        ' overwrites Spacing, so if more than one were checked the last match would win.
        If LE_1_Radio_RX.Checked Then
            ' Spacing is rounded up to a whole multiple of 625. For LE 1M, 37 octets gives
            ' 37*8+329 = 625, exactly 1 x 625 = 625; 255 octets gives 2369/625 = 3.79, rounded up
            ' to 4, so 2500.
            Spacing.Text = Math.Ceiling(((rx_payload_length.Text * 8 + 329) / 625)) * 625
        End If

        If LE_2_Radio_RX.Checked Then
            ' For LE 2M, 37 octets gives 37*4+293 = 441, rounded up to 1 x 625 = 625; 255 octets
            ' gives 1313/625 = 2.1, rounded up to 3, so 1875.
            Spacing.Text = Math.Ceiling(((rx_payload_length.Text * 4 + 293) / 625)) * 625
        End If

        If BLR_2_Radio_RX.Checked Then
            ' For BLR_2, 37 octets gives 37*16+721 = 1313, rounded up to 3, so 1875.
            Spacing.Text = Math.Ceiling(((rx_payload_length.Text * 16 + 721) / 625)) * 625
        End If

        If BLR_8_Radio_RX.Checked Then
            ' For BLR_8, 255 octets gives 255*64+969 = 17289/625 = 27.66, rounded up to 28, so
            ' 17500, still inside the 625 to 65535 range that Spacing_Validating allows.
            Spacing.Text = Math.Ceiling(((rx_payload_length.Text * 64 + 969) / 625)) * 625
        End If
    End Sub

    Private Sub stepsize_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles stepsize.Validating
        Dim tempstep As Single

        If Single.TryParse(stepsize.Text, tempstep) Then
            ' Zero or negative values cancel here.
            If tempstep <= 0 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Minimum step size must be greater than 0.0 dB.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

#End Region
#End Region

#Region "ADVANCED Settings"

#Region "CW Parameters"
    Private Sub PowerLevel_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PowerLevel.Validating
        Dim templevel As Single

        ' Same -90 to 0 dBm window as the start and stop power fields, but no PAD offset is
        ' applied here.
        If Single.TryParse(PowerLevel.Text, templevel) Then
            If templevel < -90 Or templevel > 0 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid power level range is from 0.0 dBm to -90.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
        End If


    End Sub
#End Region

#End Region

#Region "Non Connectable Tx"

    Private Sub txtNoAntenna_Validating(sender As Object, e As CancelEventArgs) Handles txtNoAntenna.Validating
        Dim NoantennaTX As Single

        ' Both antenna count fields accept 2 to 75 inclusive; anything else, or unparsable text,
        ' keeps focus in the box.
        If Single.TryParse(txtNoAntenna.Text, NoantennaTX) Then
            If NoantennaTX > 75 Or NoantennaTX < 2 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid Number of Antenna is from 2 to 75.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "Non Connectable Rx"

    Private Sub txtNoAntennaRX_Validating(sender As Object, e As CancelEventArgs) Handles txtNoAntennaRX.Validating
        Dim NoantennaTX As Single
        ' Same 2 to 75 bounds as txtNoAntenna.
        If Single.TryParse(txtNoAntennaRX.Text, NoantennaTX) Then
            If NoantennaTX > 75 Or NoantennaTX < 2 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If

        If e.Cancel Then
            MessageBox.Show("Valid Number of Antenna is from 2 to 75.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "Direction Finding Tx"
    Private Sub txtCTELength_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCTELength.Validating
        Dim tempCTELength As Single
        ' Valid lengths run from 2 to 20; CTE_Location is updated only for an accepted length and
        ' only when a CTE transmit radio is checked.
        If Single.TryParse(txtCTELength.Text, tempCTELength) Then
            If tempCTELength > 20 Or tempCTELength < 2 Then
                e.Cancel = True
            Else
                If CTE_Radio_TX.Checked Or CTE_2_Radio_TX.Checked Then
                    ' The length text is multiplied by 8; for example, 20 gives a CTE_Location of
                    ' 160 and 2 gives 16.
                    CTE_Location = CInt(txtCTELength.Text * 8)
                End If

            End If
        Else
            e.Cancel = True
        End If


        If e.Cancel Then
            MessageBox.Show("Valid CTE Length is from 2 to 20 Octets.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "Direction Finding Rx"
    Private Sub txtCTELengthRX_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCTELengthRX.Validating
        Dim tempCTELength As Single
        ' The range check uses this field's text, but the CTE_Location update below reads
        ' txtCTELength and the transmit radios.
        If Single.TryParse(txtCTELengthRX.Text, tempCTELength) Then
            If tempCTELength > 20 Or tempCTELength < 2 Then
                e.Cancel = True
            Else
                If CTE_Radio_TX.Checked Or CTE_2_Radio_TX.Checked Then
                    CTE_Location = CInt(txtCTELength.Text * 8)
                End If

            End If
        Else
            e.Cancel = True
        End If


        If e.Cancel Then
            MessageBox.Show("Valid CTE Length is from 2 to 20 Octets.", "Invalid Entry", MessageBoxButtons.OK)
        End If
    End Sub
#End Region

#Region "PayloadLength Validating"

    Private Sub txtPayloadLength_Validating(sender As Object, e As CancelEventArgs) Handles txtPayloadLength.Validating
        Dim temppl As Single
        ' The allowed range depends on the selected transmit radio; when none of the listed radios
        ' is checked the entry is not checked at all.
        If LE_1_Radio_TX.Checked = True Or LE_2_Radio_TX.Checked = True Then
            If Single.TryParse(txtPayloadLength.Text, temppl) Then
                If temppl < 2 Or temppl > 255 Then
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If

            If e.Cancel Then
                MessageBox.Show("Valid payload length range is from 2 to 255 Octets.", "Invalid Entry", MessageBoxButtons.OK)
                ' After the message the text is reset to 37, but e.Cancel stays set, so focus
                ' remains in the box until validation runs again on the reset value.
                txtPayloadLength.Text = "37"
            End If
        ElseIf CTE_Radio_TX.Checked = True Or CTE_2_Radio_TX.Checked = True Then
            If Single.TryParse(txtPayloadLength.Text, temppl) Then
                ' CTE packets allow a zero-length payload, so the lower bound is 0 here instead of
                ' 2.
                If temppl < 0 Or temppl > 255 Then
                    e.Cancel = True
                End If
                ' Power stability is offered only for AoD1 or AoD2 with a payload text of exactly
                ' "0"; any other text, even an equal value such as "0.0", disables it.
                If (CTEType.Text = "AoD1" Or CTEType.Text = "AoD2") And txtPayloadLength.Text = "0" Then
                    chkPowerStability.Enabled = True
                Else
                    chkPowerStability.Enabled = False
                End If
            Else
                e.Cancel = True
            End If


            If e.Cancel Then
                MessageBox.Show("Valid payload length range is from 0 to 255 Octets.", "Invalid Entry", MessageBoxButtons.OK)
                txtPayloadLength.Text = "37"
            End If
        ElseIf BLR_2_Radio_TX.Checked = True Or BLR_8_Radio_TX.Checked = True Then
            ' FW_BLR_VALID widens the BLR payload limit from 64 to 255 octets; without it, a
            ' rejected entry resets to 64 instead of 37.
            If FW_BLR_VALID Then
                If Single.TryParse(txtPayloadLength.Text, temppl) Then
                    If temppl < 2 Or temppl > 255 Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If

                If e.Cancel Then
                    MessageBox.Show("Valid payload length range is from 2 to 255 Octets.", "Invalid Entry", MessageBoxButtons.OK)
                    txtPayloadLength.Text = "37"
                End If
            Else
                If Single.TryParse(txtPayloadLength.Text, temppl) Then
                    If temppl < 2 Or temppl > 64 Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If

                If e.Cancel Then
                    MessageBox.Show("Valid payload length range is from 2 to 64 Octets.", "Invalid Entry", MessageBoxButtons.OK)
                    txtPayloadLength.Text = "64"
                End If
            End If
        End If
    End Sub
#End Region

#Region "Capture Period Validating"

    Private Sub txtCapturePeriod_Validating(sender As Object, e As CancelEventArgs) Handles txtCapturePeriod.Validating
        Dim tempCapturePeriod As Single
        ' The upper bound depends on the transmit radio: 3.0 ms for LE_1 or CTE, 17.4 ms or 5.0 ms
        ' for BLR depending on FW_BLR_VALID, and 1.5 ms for any other choice.
        If LE_1_Radio_TX.Checked Or CTE_Radio_TX.Checked Then
            If Single.TryParse(txtCapturePeriod.Text, tempCapturePeriod) Then
                If tempCapturePeriod < 0.1 Or tempCapturePeriod > 3 Then
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If

            If e.Cancel Then
                MessageBox.Show("Valid capture period is from 0.1 ms to 3.0 ms.", "Invalid Entry", MessageBoxButtons.OK)
                ' On rejection the box is filled with the largest allowed period for that mode, so
                ' the next validation pass will accept it.
                txtCapturePeriod.Text = "3.0"
            End If
        ElseIf BLR_2_Radio_TX.Checked Or BLR_8_Radio_TX.Checked Then
            If FW_BLR_VALID Then
                If Single.TryParse(txtCapturePeriod.Text, tempCapturePeriod) Then
                    If tempCapturePeriod < 0.1 Or tempCapturePeriod > 17.4 Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If

                If e.Cancel Then
                    MessageBox.Show("Valid capture period is from 0.1 ms to 17.4 ms.", "Invalid Entry", MessageBoxButtons.OK)
                    txtCapturePeriod.Text = "17.4"
                End If
            Else
                If Single.TryParse(txtCapturePeriod.Text, tempCapturePeriod) Then
                    ' Without FW_BLR_VALID the BLR capture period is capped at 5.0 ms instead of
                    ' 17.4 ms.
                    If tempCapturePeriod < 0.1 Or tempCapturePeriod > 5 Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If

                If e.Cancel Then
                    MessageBox.Show("Valid capture period is from 0.1 ms to 5.0 ms.", "Invalid Entry", MessageBoxButtons.OK)
                    txtCapturePeriod.Text = "5.0"
                End If
            End If

        Else
            If Single.TryParse(txtCapturePeriod.Text, tempCapturePeriod) Then
                ' This branch covers every transmit choice not named above, with the tightest cap
                ' of 1.5 ms.
                If tempCapturePeriod < 0.1 Or tempCapturePeriod > 1.5 Then
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If

            If e.Cancel Then
                MessageBox.Show("Valid capture period is from 0.1 ms to 1.5 ms.", "Invalid Entry", MessageBoxButtons.OK)
                txtCapturePeriod.Text = "1.5"
            End If
        End If


    End Sub

#End Region
#End Region
End Class 'frmMain
