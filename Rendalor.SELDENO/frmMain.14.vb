' Event handlers on the main form turn user choices into instrument commands, saved settings and
' shared measurement state. Typed commands, the sensitivity channel and the script packet-type
' choices go to MT8852B_Tester as GPIB strings, and query replies are shown in a label. The range,
' baud rate, USB port and handshaking combos write their selected index into MT8852B_Tester.System
' and then call the matching Save method, so the property must be set before the save. TX mode
' buttons reset the frequency axis, clear both graphs and set Preamble, the CTE locations and the
' sampling factor, while RX mode buttons recompute packet spacing from the payload length. Each
' mode group keeps its buttons mutually exclusive by hand inside Click handlers.
Imports ULP_Tx_Tester_Module.Modulator
Imports ULP_Tx_Tester_Module.MeasInst

Imports Rendalor.SELDENO.VisaUtils
Imports System.Math

Imports Rendalor.SELDENO.MT8852B
Imports Rendalor.SELDENO.ULPPacketStructure
Imports Rendalor.SELDENO.RichText
Imports vxipnp.Interop.VisaComp

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses between query and write by inspecting the typed text, and reports any GPIB exception
    ''' in a message box instead of letting it escape the handler.
    ''' </summary>
    Private Sub cmdSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSend.Click
        ' send command
        If txtCmd.Text.Contains("?") Or txtCmd.Text.Contains("RESULT") Then
            ' Text containing "?" or "RESULT" expects a reply, so it goes through QueryGPIB and
            ' the reply replaces the label text. For example, typing "RESULT" is read back, while
            ' a plain setting command goes through SendGPIB and leaves the label alone.
            lblresult.Text = "Waiting for response..."
            ' Refresh repaints the label right away so the waiting text shows before the blocking
            ' query runs on the UI thread.
            lblresult.Refresh()
            Try
                ' If the query throws, the label keeps the waiting text, because the assignment
                ' never completes.
                lblresult.Text = MT8852B_Tester.QueryGPIB(txtCmd.Text)
            Catch ex As Exception
                ' Errors are shown rather than rethrown, so the form stays usable after a
                ' communication failure.
                MessageBox.Show(ex.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            Try
                ' Anything that is not a query is written without reading a reply.
                MT8852B_Tester.SendGPIB(txtCmd.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' move back to entry box
        txtCmd.Focus()

    End Sub
    ''' <summary>
    ''' Shows or hides the packet contents window straight from the checkbox state. It does not
    ''' update ULPPacketDetailsShown, which only the details button reads.
    ''' </summary>
    Private Sub chkPacketContents_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPacketContents.CheckedChanged
        If chkPacketContents.Checked = True Then
            ULP_Packet_Contents.Show()
        Else
            ULP_Packet_Contents.Hide()
        End If

    End Sub

    Private Sub cmbRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbRange.SelectedIndexChanged
        ' Skips the update while MT8852B_Tester is Nothing, so changing the index before a tester
        ' object exists does nothing.
        If Not MT8852B_Tester Is Nothing Then
            ' The combo's SelectedIndex is stored as the range value, so the item order in the
            ' combo must match the values the System object expects.
            MT8852B_Tester.System.Range = cmbRange.SelectedIndex
            MT8852B_Tester.System.SaveRange()
        End If

    End Sub

    ''' <summary>
    ''' As with range, the selected index itself is the stored value, and saving follows the
    ''' assignment so the new value is the one persisted.
    ''' </summary>
    Private Sub cmbBaudRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBaudRate.SelectedIndexChanged
        MT8852B_Tester.System.BaudRate = cmbBaudRate.SelectedIndex
        MT8852B_Tester.System.SaveBaudRate()


    End Sub
    ''' <summary>
    ''' Stores the selected index as the USB port setting and persists it at once.
    ''' </summary>
    Private Sub cmbUSBPort_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbUSBPort.SelectedIndexChanged
        MT8852B_Tester.System.USBPort = cmbUSBPort.SelectedIndex
        MT8852B_Tester.System.SaveUSBPort()


    End Sub

    ''' <summary>
    ''' Stores the selected index as the handshaking setting and persists it at once.
    ''' </summary>
    Private Sub cmbHandshaking_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbHandshaking.SelectedIndexChanged
        MT8852B_Tester.System.handshaking = cmbHandshaking.SelectedIndex
        MT8852B_Tester.System.SaveHandshaking()

    End Sub

    Private Sub optStopOnCRCError_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkStopOnCRCError.CheckedChanged
        ' Copies the checkbox into the shared StopOnCRCFailed flag, which other code reads.
        StopOnCRCFailed = chkStopOnCRCError.Checked
    End Sub

    Private Sub chkOutputPower_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOutputPower.CheckedChanged
        ' Each stop-on option is enabled only while its measurement is selected, and the same
        ' pattern repeats for carrier drift, modulation and power stability below.
        chkStopOnOutputPower.Enabled = chkOutputPower.Checked
    End Sub

    Private Sub chkInitCarrier_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInitCarrier.CheckedChanged
        chkStopOnCarrierDrift.Enabled = chkInitCarrier.Checked
    End Sub

    Private Sub chkModulation_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkModulation.CheckedChanged
        chkStopOnModIndex.Enabled = chkModulation.Checked
    End Sub

    Private Sub chkPowerStability_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPowerStability.CheckedChanged
        chkStopOnPowerStab.Enabled = chkPowerStability.Checked
    End Sub

    Private Sub cmbChannelSensTests_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbChannelSensTests.SelectedIndexChanged
        ' Returns early when no tester object exists, so no command is built.
        If MT8852B_Tester Is Nothing Then Return
        Try
            ' Takes the first space-separated token of the combo text as the frequency. For
            ' example, text "2402 MHz" sends "LESSCFG 9, LRXFREQ, FREQ, 2402 MHZ".
            MT8852B_Tester.SendGPIB("LESSCFG 9, LRXFREQ, FREQ, " + cmbChannelSensTests.Text.Split(" "c)(0) + " MHZ")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub stopsens_search_Click(ByVal sender As Object, ByVal e As EventArgs) Handles stopsens_search.Click
        ' Only raises the shared _abort flag; the search stops once the running loop checks that
        ' flag.
        _abort = True
    End Sub

    ''' <summary>
    ''' Returns the next character of a rotating spinner each time it is called, keeping its
    ''' position in Static locals between calls.
    ''' </summary>
    Private Function Paddle() As String

        Static iCnt As Integer = 0
        ' Five entries with "-" appearing twice, so the cycle is five steps long.
        Static sCh() As String = New String() {"|", "/", "-", "\", "-"}

        ' The counter advances before the lookup, so the first call returns "/" (index 1). The
        ' sequence then runs index 2, 3, 4 and wraps to 0, giving "-", "\", "-", "|".
        iCnt = iCnt + 1
        If iCnt > 4 Then iCnt = 0

        Return sCh(iCnt)
    End Function
    ''' <summary>
    ''' Validates both offset text boxes. Setting e.Cancel keeps focus in the box until the value
    ''' parses and lies in the inclusive range -40.0 to 0.0.
    ''' </summary>
    Private Sub OffsetTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles fixedOffsetTextBox.Validating, RxTestOffsetTextBox.Validating
        Dim r As TextBox = CType(sender, TextBox)
        Dim offset As Double

        ' Text that does not parse as a Double (using the current culture) is rejected with the
        ' same message as an out-of-range value.
        If Not Double.TryParse(r.Text, offset) Then
            MessageBox.Show("Invalid fixed offset" & Environment.NewLine & "Valid range: -40.0 dB to 0.0 dB.", "Invalid Entry", MessageBoxButtons.OK)
            e.Cancel = True
        ElseIf (offset > 0.0 Or offset < -40.0) Then
            MessageBox.Show("Invalid fixed offset" & Environment.NewLine & "Valid range: -40.0 dB to 0.0 dB.", "Invalid Entry", MessageBoxButtons.OK)
            e.Cancel = True
        End If

    End Sub

    Private Sub BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem.Click

        Dim sPath As String

        ' Looks for the manual only in the application's own directory.
        sPath = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "MX885203A_opm_e_3_0.pdf")

        ' A missing file produces a message and an early return, so Process.Start is never handed
        ' a path that does not exist.
        If System.IO.File.Exists(sPath) = False Then
            MessageBox.Show("Unable to display the Bluetooth low energy Measurement Software Manual, file not found.", "Bluetooth low energy Measurement Software Manual", MessageBoxButtons.OK)
            Return
        End If

        ' Hands the PDF path to Process.Start, which opens it with whatever program the system
        ' associates with the file.
        System.Diagnostics.Process.Start(sPath)

    End Sub

    Private Sub menuSaveCapData_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles menuSaveCapData.MouseDown


    End Sub

    ''' <summary>
    ''' Toggles the packet contents window and uses ULPPacketDetailsShown to keep the button caption
    ''' matching the window's visibility.
    ''' </summary>
    Private Sub ULPPacketDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ULPPacketDetails.Click


        If ULPPacketDetailsShown = False Then
            ULP_Packet_Contents.Show()
            ULPPacketDetails.Text = "Hide Packet Details"
            ULPPacketDetailsShown = True
        Else

            ULP_Packet_Contents.Hide()
            ULPPacketDetails.Text = "Show Packet Details"
            ULPPacketDetailsShown = False
        End If

    End Sub

    Private Sub txtPayloadLength_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPayloadLength.TextChanged
        ' Copies the text into the module's PayloadLength on every change, including partial or
        ' empty text while the user types.
        ULP_Tx_Tester_Module.PayloadLength = txtPayloadLength.Text
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged and sets every TX mode button explicitly, so
    ''' exactly one of the six stays checked whatever the grouping of the controls.
    ''' </summary>
    Public Sub LE_1_Radio_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_1_Radio_TX.Click

        LE_1_Radio_TX.Checked = True
        LE_2_Radio_TX.Checked = False
        BLR_2_Radio_TX.Checked = False
        BLR_8_Radio_TX.Checked = False
        CTE_Radio_TX.Checked = False
        CTE_2_Radio_TX.Checked = False

        ' set LE 1M graph options
        Dim freqAxis As Rendalor.SELDENO.PWGraph.Axis = New Rendalor.SELDENO.PWGraph.Axis("Frequency (kHz)", 350, -350, -50)
        freqAxis.Units = "kHz"
        ' The 1M and CTE modes use the ±350 kHz axis, while the 2M modes use ±650.
        FreqGraph.Y_Axis = freqAxis

        ' Both graphs are cleared and repainted so traces from the previous mode are not left on
        ' the new axis.
        FreqGraph.Clear()
        FreqGraph.Refresh()
        PwrGraph.Clear()
        PwrGraph.Refresh()

        'Setup Preamble End from BER
        Preamble = ULP_PART_SIZES.LE_1M_PREAMBLE
        ' Non-CTE modes zero both CTE locations, so values left over from a CTE mode do not carry
        ' over.
        CTEInfo_Location = 0
        CTE_Location = 0
        ' Sampling factor 1 for the 1M-based modes; the 2M modes set 2.
        RawSamples.sampleratesampling = 1

        chkMeasTypesAllowed(True)

        Dim tempvalue As Single
        ' Only numeric text outside 2 to 255 is replaced. For example, "300" or "1" becomes "37",
        ' while "abc" fails TryParse and is left unchanged.
        If (Single.TryParse(txtPayloadLength.Text, tempvalue) AndAlso ((tempvalue < 2) Or (tempvalue > 255))) Then
            txtPayloadLength.Text = "37"
        End If

    End Sub

    ''' <summary>
    ''' Same reset as LE 1M, including the 1M preamble and sampling factor 1, but the payload limit
    ''' depends on the firmware flags.
    ''' </summary>
    Public Sub BLR_2_Radio_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLR_2_Radio_TX.Click
        ' set BLR 2M graph options

        LE_1_Radio_TX.Checked = False
        LE_2_Radio_TX.Checked = False
        BLR_2_Radio_TX.Checked = True
        BLR_8_Radio_TX.Checked = False
        CTE_Radio_TX.Checked = False
        CTE_2_Radio_TX.Checked = False

        Dim freqAxis As Rendalor.SELDENO.PWGraph.Axis = New Rendalor.SELDENO.PWGraph.Axis("Frequency (kHz)", 350, -350, -50)
        freqAxis.Units = "kHz"
        FreqGraph.Y_Axis = freqAxis

        FreqGraph.Clear()
        FreqGraph.Refresh()
        PwrGraph.Clear()
        PwrGraph.Refresh()

        'Setup Preamble End from BER
        Preamble = ULP_PART_SIZES.LE_1M_PREAMBLE
        CTEInfo_Location = 0
        CTE_Location = 0
        RawSamples.sampleratesampling = 1

        chkMeasTypesAllowed(True)

        Dim tempvalue As Single

        ' With FW_BLR_VALID, numeric text outside 2 to 255 becomes "255".
        If (FW_BLR_VALID AndAlso Single.TryParse(txtPayloadLength.Text, tempvalue) AndAlso ((tempvalue < 2) Or (tempvalue > 255))) Then
            txtPayloadLength.Text = "255"
        End If

        ' This check runs after the previous one, so with both flags set "300" first becomes "255"
        ' and then "64". "100" skips the first check and becomes "64" here.
        If (FW_BLR_BETA_VALID AndAlso Single.TryParse(txtPayloadLength.Text, tempvalue) AndAlso ((tempvalue < 2) Or (tempvalue > 64))) Then
            txtPayloadLength.Text = "64"
        End If
    End Sub

    ''' <summary>
    ''' Same setup as BLR 2M: 1M preamble, sampling factor 1, and the same two-step payload limit
    ''' based on the firmware flags.
    ''' </summary>
    Public Sub BLR_8_Radio_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLR_8_Radio_TX.Click

        LE_1_Radio_TX.Checked = False
        LE_2_Radio_TX.Checked = False
        BLR_2_Radio_TX.Checked = False
        BLR_8_Radio_TX.Checked = True
        CTE_Radio_TX.Checked = False
        CTE_2_Radio_TX.Checked = False

        ' set BLR 8M graph options
        Dim freqAxis As Rendalor.SELDENO.PWGraph.Axis = New Rendalor.SELDENO.PWGraph.Axis("Frequency (kHz)", 350, -350, -50)
        freqAxis.Units = "kHz"
        FreqGraph.Y_Axis = freqAxis

        FreqGraph.Clear()
        FreqGraph.Refresh()
        PwrGraph.Clear()
        PwrGraph.Refresh()

        'Setup Preamble End from BER
        Preamble = ULP_PART_SIZES.LE_1M_PREAMBLE
        CTEInfo_Location = 0
        CTE_Location = 0
        RawSamples.sampleratesampling = 1

        chkMeasTypesAllowed(True)

        Dim tempvalue As Single
        If (FW_BLR_VALID AndAlso Single.TryParse(txtPayloadLength.Text, tempvalue) AndAlso ((tempvalue < 2) Or (tempvalue > 255))) Then
            txtPayloadLength.Text = "255"
        End If

        If (FW_BLR_BETA_VALID AndAlso Single.TryParse(txtPayloadLength.Text, tempvalue) AndAlso ((tempvalue < 2) Or (tempvalue > 64))) Then
            txtPayloadLength.Text = "64"
        End If
    End Sub

    ''' <summary>
    ''' The 2M variant widens the axis to ±650 kHz, uses the 2M preamble and sets sampling factor 2.
    ''' </summary>
    Public Sub LE_2_Radio_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_2_Radio_TX.Click

        LE_1_Radio_TX.Checked = False
        LE_2_Radio_TX.Checked = True
        BLR_2_Radio_TX.Checked = False
        BLR_8_Radio_TX.Checked = False
        CTE_Radio_TX.Checked = False
        CTE_2_Radio_TX.Checked = False

        ' set LE 2M graph options
        Dim freqAxis As Rendalor.SELDENO.PWGraph.Axis = New Rendalor.SELDENO.PWGraph.Axis("Frequency (kHz)", 650, -650, -50)
        freqAxis.Units = "kHz"
        FreqGraph.Y_Axis = freqAxis
        FreqGraph.Clear()
        FreqGraph.Refresh()
        PwrGraph.Clear()
        PwrGraph.Refresh()

        'Setup Preamble End from BER
        Preamble = ULP_PART_SIZES.LE_2M_PREAMBLE
        CTEInfo_Location = 0
        CTE_Location = 0
        RawSamples.sampleratesampling = 2

        chkMeasTypesAllowed(True)

        Dim tempvalue As Single
        ' Same payload rule as LE 1M: numeric text outside 2 to 255 becomes "37".
        If (Single.TryParse(txtPayloadLength.Text, tempvalue) AndAlso ((tempvalue < 2) Or (tempvalue > 255))) Then
            txtPayloadLength.Text = "37"
        End If

    End Sub

    ''' <summary>
    ''' The CTE mode keeps the 1M axis, preamble and sampling factor, but sets non-zero CTE
    ''' locations. It does not adjust the payload length.
    ''' </summary>
    Public Sub CTE_Radio_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTE_Radio_TX.Click

        LE_1_Radio_TX.Checked = False
        LE_2_Radio_TX.Checked = False
        BLR_2_Radio_TX.Checked = False
        BLR_8_Radio_TX.Checked = False
        CTE_Radio_TX.Checked = True
        CTE_2_Radio_TX.Checked = False

        ' set CTE graph options
        Dim freqAxis As Rendalor.SELDENO.PWGraph.Axis = New Rendalor.SELDENO.PWGraph.Axis("Frequency (kHz)", 350, -350, -50)
        freqAxis.Units = "kHz"
        FreqGraph.Y_Axis = freqAxis
        FreqGraph.Clear()
        FreqGraph.Refresh()
        PwrGraph.Clear()
        PwrGraph.Refresh()

        'Setup Preamble End from BER
        Preamble = ULP_PART_SIZES.LE_1M_PREAMBLE
        CTEInfo_Location = ULP_PART_SIZES.LE_CTEINFO
        ' The text is converted implicitly and multiplied by 8. For example, "20" gives 160, while
        ' text that is not numeric throws an InvalidCastException out of the handler.
        CTE_Location = txtCTELength.Text * 8
        RawSamples.sampleratesampling = 1

        chkMeasTypesAllowed(True)

    End Sub

    ''' <summary>
    ''' The 2M CTE variant combines the 2M axis, preamble and sampling factor 2 with the same CTE
    ''' location setup.
    ''' </summary>
    Public Sub CTE_2_Radio_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTE_2_Radio_TX.Click

        LE_1_Radio_TX.Checked = False
        LE_2_Radio_TX.Checked = False
        BLR_2_Radio_TX.Checked = False
        BLR_8_Radio_TX.Checked = False
        CTE_Radio_TX.Checked = False
        CTE_2_Radio_TX.Checked = True

        ' set CTE graph options
        Dim freqAxis As Rendalor.SELDENO.PWGraph.Axis = New Rendalor.SELDENO.PWGraph.Axis("Frequency (kHz)", 650, -650, -50)
        freqAxis.Units = "kHz"
        FreqGraph.Y_Axis = freqAxis
        FreqGraph.Clear()
        FreqGraph.Refresh()
        PwrGraph.Clear()
        PwrGraph.Refresh()

        'Setup Preamble End from BER
        Preamble = ULP_PART_SIZES.LE_2M_PREAMBLE
        CTEInfo_Location = ULP_PART_SIZES.LE_CTEINFO
        ' Same implicit conversion as the 1M CTE mode: "20" gives 160.
        CTE_Location = txtCTELength.Text * 8
        RawSamples.sampleratesampling = 2

        chkMeasTypesAllowed(True)

    End Sub

    ''' <summary>
    ''' The Stable and Standard buttons form their own two-way exclusive pair, separate from the PHY
    ''' buttons.
    ''' </summary>
    Public Sub LE_Stable_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Stable_TX.Click

        LE_Stable_TX.Checked = True
        LE_Standard_TX.Checked = False

    End Sub

    Public Sub LE_Standard_TX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Standard_TX.Click

        LE_Stable_TX.Checked = False
        LE_Standard_TX.Checked = True

    End Sub


    ''' <summary>
    ''' Sets the RX mode exclusively and recomputes Spacing: payload bytes times 8 plus 329, rounded
    ''' up to a multiple of 625. For payload 37 that is 296+329=625, giving 625; payload 38 gives
    ''' 633, rounded up to 1250.
    ''' </summary>
    Public Sub LE_1_Radio_RX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_1_Radio_RX.Click

        LE_1_Radio_RX.Checked = True
        LE_2_Radio_RX.Checked = False
        BLR_2_Radio_RX.Checked = False
        BLR_8_Radio_RX.Checked = False
        ' rx_payload_length.Text is converted implicitly, so text that is not numeric throws here
        ' before Spacing changes.
        Spacing.Text = Math.Ceiling((((rx_payload_length.Text * 8) + 329) / 625)) * 625
    End Sub

    Public Sub LE_2_Radio_RX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_2_Radio_RX.Click

        LE_1_Radio_RX.Checked = False
        LE_2_Radio_RX.Checked = True
        BLR_2_Radio_RX.Checked = False
        BLR_8_Radio_RX.Checked = False
        ' For payload 37: 37*4+293=441, rounded up to 625.
        Spacing.Text = Math.Ceiling((((rx_payload_length.Text * 4) + 293) / 625)) * 625
    End Sub

    Public Sub BLR_2_Radio_RX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLR_2_Radio_RX.Click

        LE_1_Radio_RX.Checked = False
        LE_2_Radio_RX.Checked = False
        BLR_2_Radio_RX.Checked = True
        BLR_8_Radio_RX.Checked = False
        ' For payload 37: 37*16+721=1313, which is rounded up to 1875.
        Spacing.Text = Math.Ceiling((((rx_payload_length.Text * 16) + 721) / 625)) * 625
    End Sub

    Public Sub BLR_8_Radio_RX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLR_8_Radio_RX.Click

        LE_1_Radio_RX.Checked = False
        LE_2_Radio_RX.Checked = False
        BLR_2_Radio_RX.Checked = False
        BLR_8_Radio_RX.Checked = True
        ' For payload 37: 37*64+969=3337, which is rounded up to 3750.
        Spacing.Text = Math.Ceiling((((rx_payload_length.Text * 64) + 969) / 625)) * 625

    End Sub

    Public Sub LE_Stable_RX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Stable_RX.Click

        LE_Stable_RX.Checked = True
        LE_Standard_RX.Checked = False

    End Sub

    Public Sub LE_Standard_RX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Standard_RX.Click

        LE_Stable_RX.Checked = False
        LE_Standard_RX.Checked = True

    End Sub


    ''' <summary>
    ''' Clears all six sensitivity mode buttons except LE 1M.
    ''' </summary>
    Public Sub LE_1_Radio_Sens_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_1_Radio_Sens.Click

        LE_1_Radio_Sens.Checked = True
        LE_2_Radio_Sens.Checked = False
        BLR_2_Radio_Sens.Checked = False
        BLR_8_Radio_Sens.Checked = False
        CTE_Radio_Sens.Checked = False
        CTE2_Radio_Sens.Checked = False

    End Sub

    ''' <summary>
    ''' Changes only the LE 1M and LE 2M buttons; the BLR and CTE sensitivity buttons keep their
    ''' current state.
    ''' </summary>
    Public Sub LE_2_Radio_Sens_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_2_Radio_Sens.Click

        LE_1_Radio_Sens.Checked = False
        LE_2_Radio_Sens.Checked = True

    End Sub

    Public Sub LE_Stable_Sens_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Stable_Sens.Click

        LE_Stable_Sens.Checked = True
        LE_Standard_Sens.Checked = False

    End Sub

    Public Sub LE_Standard_Sens_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Standard_Sens.Click

        LE_Stable_Sens.Checked = False
        LE_Standard_Sens.Checked = True

    End Sub

    ''' <summary>
    ''' Sets the script mode exclusively, then sends LESCPTCFG commands for the current script
    ''' number. For example, with ScriptNumber 3 the first command is "LESCPTCFG
    ''' 3,LEPKTTYPE,BLE,TRUE".
    ''' </summary>
    Public Sub LE_1_Radio_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_1_Radio_Script.Click

        LE_1_Radio_Script.Checked = True
        LE_2_Radio_Script.Checked = False
        BLR_2_Radio_Script.Checked = False
        BLR_8_Radio_Script.Checked = False
        CTE_1_Radio_Script.Checked = False
        CTE_2_Radio_Script.Checked = False

        ' None of the script sends are wrapped in Try, so a GPIB exception leaves the handler and
        ' the remaining commands in the sequence are not sent.
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")

        ' The 2LE, LR2 and LR8 types are turned off only when one of the firmware flags is set;
        ' otherwise only BLE is sent.
        If (FW_2LE_BETA_VALID = True) Or (FW_BLR_VALID = True) Or (FW_2LE_BETA_VALID = True) Or (FW_BLR_BETA_VALID = True) Then
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
        End If

        ' The CTE packet types are turned off only when FW_CTE_VALID is set, and every script
        ' handler below follows this pattern.
        If (FW_CTE_VALID) Then
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
        End If

    End Sub

    Public Sub LE_2_Radio_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_2_Radio_Script.Click

        LE_1_Radio_Script.Checked = False
        LE_2_Radio_Script.Checked = True
        BLR_2_Radio_Script.Checked = False
        BLR_8_Radio_Script.Checked = False
        CTE_1_Radio_Script.Checked = False
        CTE_2_Radio_Script.Checked = False

        ' Unlike LE 1M, the three other base types are always sent here, and only 2LE is set to
        ' TRUE.
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,TRUE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")

        If (FW_CTE_VALID) Then
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
        End If
    End Sub

    Public Sub BLR_2_Radio_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLR_2_Radio_Script.Click

        LE_1_Radio_Script.Checked = False
        LE_2_Radio_Script.Checked = False
        BLR_2_Radio_Script.Checked = True
        BLR_8_Radio_Script.Checked = False
        CTE_1_Radio_Script.Checked = False
        CTE_2_Radio_Script.Checked = False

        ' Enables only LR2 among the four base packet types.
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,TRUE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")

        If (FW_CTE_VALID) Then
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
        End If
    End Sub

    Public Sub BLR_8_Radio_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLR_8_Radio_Script.Click

        LE_1_Radio_Script.Checked = False
        LE_2_Radio_Script.Checked = False
        BLR_2_Radio_Script.Checked = False
        BLR_8_Radio_Script.Checked = True
        CTE_1_Radio_Script.Checked = False
        CTE_2_Radio_Script.Checked = False

        ' Enables only LR8 among the four base packet types.
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,TRUE")

        If (FW_CTE_VALID) Then
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
        End If
    End Sub

End Class
