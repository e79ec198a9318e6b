' Runs a continuous transmit test on an MT8852B tester from the main form until something stops
' it. It reads the measurement check boxes and radio-mode buttons, then sends GPIB commands that
' choose the capture type and script packet types. Which command blocks run depends on the
' firmware feature flags. It then sets the input power range and capture period, and turns on a
' fixed path offset in script 3. A loop runs the chosen ULPMeas measurements, shows their
' rich-text report, captures data and applies the stop-on-failure options. Afterwards the form's
' buttons come back, and the saved power range is sent back when the last capture succeeded.
Option Strict Off
Option Explicit On

#Region "Imports"
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Imports Rendalor.Utility.IOUtility
Imports Rendalor.Utility.BinaryUtility
Imports Rendalor.SELDENO.MT8852B
Imports Rendalor.Utility.VisaUtility
Imports RichTextCreator
Imports System.Windows.Forms
Imports System.Drawing.Printing

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Tester Routines"
    ''' <summary>
    ''' Blocks until the loop ends and reads and writes form controls directly throughout, so in
    ''' WinForms it has to run on the thread that owns those controls.
    ''' </summary>
    Private Sub TxTestsContinuous()

        ' This default is replaced by the queried setting whenever ModMeas is true. The restore at
        ' the end only happens when ModMeas is true, so on the paths shown the default string
        ' itself is never sent.
        Dim OldInputPowerSetting As String = "SYSCFG CONFIG, RANGE, AUTO"
        ' True when any enabled and ticked measurement box is set, or when trigger index 1 is
        ' chosen. It selects the measurement path rather than the capture-only path, both for
        ' setup and inside the loop.
        Dim ModMeas As Boolean = False

        Dim DoOutputPower As Boolean = False
        Dim DoCarrierDrift As Boolean = False
        Dim DoModIndex As Boolean = False
        Dim DoPowStab As Boolean = False
        ' Set by each packet-type block that programs the script. The later firmware-flag blocks
        ' test it so that they do not overwrite an earlier block.
        Dim UpdateDSP As Boolean = False
        ' Starts False. If a DSP error clears DoCapture on the first pass, CaptureData is never
        ' called, it stays False, and the loop exits.
        Dim CaptureSucess As Boolean = False
        Dim DoCapture As Boolean = True

        ' A new measurement object is built on the instrument session for every run, so the
        ' properties set further down apply only to this run's object.
        ULPMeasurements = New ULPMeas(MT8852B_Instr.mbSession)

        ' Enabled is tested as well as Checked, so a disabled box that still shows a tick does not
        ' select its measurement.
        If chkOutputPower.Enabled AndAlso chkOutputPower.Checked = True Then
            DoOutputPower = True
            ModMeas = True
        End If
        If chkInitCarrier.Enabled AndAlso chkInitCarrier.Checked = True Then
            DoCarrierDrift = True
            ModMeas = True
        End If
        If chkModulation.Enabled AndAlso chkModulation.Checked = True Then
            DoModIndex = True
            ModMeas = True
        End If

        If chkPowerStability.Enabled AndAlso chkPowerStability.Checked = True Then
            DoPowStab = True
            ModMeas = True
        End If


        ' Trigger index 1 forces the measurement path even with no measurement box ticked. Each
        ' pass then runs no measurement, shows the report and calls CaptureData with False as its
        ' second argument.
        If (cmbTrigger.SelectedIndex) = 1 Then
            ModMeas = True
        End If

        ' Everything is disabled before the long loop and restored by Buttons(True) after it. Only
        ' the abort button is switched back on here.
        Buttons(False)
        cmdAbortMeasurement.Enabled = True


        ' Both flags are reset at the start because the loop's exit test reads them; a value left
        ' over from a previous run would end the loop after its first pass.
        MeasAbortted = False
        UserAbortted = False


        ' With CTE firmware, each ticked radio mode sends a capture type and then sets all six
        ' LEPKTTYPE entries, so exactly one is TRUE. BLR_2 and BLR_8 both send SETBLECAPTYP BLR
        ' and differ only in whether LR2 or LR8 is TRUE. If more than one mode is ticked, the last
        ' block sent decides the final state.
        If FW_CTE_VALID Then

            If LE_1_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
                UpdateDSP = True
            End If
            If LE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
                UpdateDSP = True
            End If
            If BLR_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLR")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
                UpdateDSP = True
            End If
            If BLR_8_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLR")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
                UpdateDSP = True
            End If
            If CTE_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
                UpdateDSP = True
            End If
            If CTE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,TRUE")
                UpdateDSP = True
            End If
        End If

        'Set the packet type that the script will look for based on the radio modes selected
        If FW_BLR_BETA_VALID Or (FW_BLR_VALID And UpdateDSP = False) Then

            If LE_1_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                UpdateDSP = True
            End If
            If LE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                UpdateDSP = True
            End If
            If BLR_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLR")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
                UpdateDSP = True
            End If
            If BLR_8_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLR")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,TRUE")
                UpdateDSP = True
            End If
        End If

        'Set the packet type that the script will look for based on the radio modes selected
        If FW_2LE_BETA_VALID And UpdateDSP = False Then

            If LE_1_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEMICFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEMICFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
            End If
            If LE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEMICFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEMICFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")

            End If
        End If

        ' On this path the current range is read back before a new one is written, so it can be
        ' restored after the loop. The range comes from the combo index plus one: index 0 sends
        ' "SYSCFG CONFIG,RANGE,1".
        If ModMeas = True Then
            'Store the original power setting as read from the instrument
            OldInputPowerSetting = MT8852B_Tester.QueryGPIB("SYSCFG? CONFIG,RANGE")
            'Need to set the power range before the measurements start and make RunX function
            'Programming the instrument for power make sures it copies to the FPGA
            MT8852B_Tester.SendGPIB("SYSCFG CONFIG,RANGE," & cmbInputPower.SelectedIndex + 1)

            'Make sure the user has set the correct capture length
            If Max_TX_Length.Checked = False Then
                ' Unless the maximum length box is ticked, the period text times 1000 must equal
                ' the expected measurement size, or the text is rewritten. For example, a size of
                ' 2500 writes "2.5". Non-numeric text makes Single.Parse throw, and a product that
                ' is not whole (such as "2.5005" giving 2500.5) makes Integer.Parse throw; neither
                ' exception is caught here.
                If LE_1_Radio_TX.Checked = True Then
                    If Integer.Parse(Single.Parse(txtCapturePeriod.Text) * 1000) <> GetUlpMeasSize() Then
                        'Set the test time controls

                        txtCapturePeriod.Text = (GetUlpMeasSize() / 1000).ToString()
                        ' The Enter handler is called directly with Nothing for sender and event
                        ' args, so it must tolerate null arguments.
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf CTE_Radio_TX.Checked = True Then
                    If Integer.Parse(Single.Parse(txtCapturePeriod.Text) * 1000) <> GetUlpMeasSize() Then
                        'Set the test time controls

                        txtCapturePeriod.Text = (GetUlpMeasSize() / 1000).ToString()
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf CTE_2_Radio_TX.Checked = True Then
                    ' For 2LE CTE the text written is half of size/1000: a size of 4000 writes
                    ' "2". The comparison still uses the full size.
                    If Integer.Parse(Single.Parse(txtCapturePeriod.Text) * 1000) <> GetUlpMeasSize() Then
                        'Set the test time controls

                        txtCapturePeriod.Text = (GetUlpMeasSize() / 1000 / 2).ToString()
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf BLR_2_Radio_TX.Checked = True Then
                    ' The two long-range modes use their own size functions rather than
                    ' GetUlpMeasSize.
                    If Integer.Parse(Single.Parse(txtCapturePeriod.Text) * 1000) <> GetUlpMeasSizeLR2() Then
                        'Set the test time controls
                        txtCapturePeriod.Text = (GetUlpMeasSizeLR2() / 1000).ToString()
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf BLR_8_Radio_TX.Checked = True Then
                    If Integer.Parse(Single.Parse(txtCapturePeriod.Text) * 1000) <> GetUlpMeasSizeLR8() Then
                        'Set the test time controls
                        txtCapturePeriod.Text = (GetUlpMeasSizeLR8() / 1000).ToString()
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                Else
                    ' The fallback branch covers LE_2 and any other case that is not listed above.
                    ' It also writes half of size/1000.
                    If Integer.Parse(Single.Parse(txtCapturePeriod.Text) * 1000) <> GetUlpMeasSize() Then
                        'Set the test time controls

                        txtCapturePeriod.Text = (GetUlpMeasSize() / 1000 / 2).ToString()
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                End If

            End If

            ' Copied once before the loop from the text boxes. CUInt throws if the text is
            ' non-numeric or negative, which stops the method before any measurement runs.
            ULPMeasurements.SyncWord = txtDataPktSyncWord.Text
            ULPMeasurements.NumberOfPackets = CUInt(txtTotalPackets.Text)
            ULPMeasurements.ClearMeas = True
            ULPMeasurements.payloadlength = CUInt(txtPayloadLength.Text)
            ULPMeasurements.CTEType = CTEType.Text
            ULPMeasurements.CTELength = CUInt(txtCTELength.Text)

            'Set up the script, On the MT8852B select the correct packet format so that the script runs in continuous mode

            If BLR_2_Radio_TX.Checked = True Or BLR_8_Radio_TX.Checked = True Then
                ' Both long-range modes select the BLR test data format; every other mode selects
                ' ULP.
                MT8852B_Tester.SendGPIB("SERVTDATA BLR")
            Else
                MT8852B_Tester.SendGPIB("SERVTDATA ULP")
            End If

        Else
            ' On the capture-only path the range is set from the combo without saving the old one,
            ' and the 3 MHz filter is sent. Because ModMeas is false here, no range is restored at
            ' the end.
            MT8852B_Tester.SendGPIB("SYSCFG CONFIG,RANGE," & cmbInputPower.SelectedIndex + 1)
            MT8852B_Tester.SendGPIB("FILTER 3MHZ")
        End If


        ' Set only after the packet-type commands above. Those commands were built with the script
        ' number that was selected before this line, not necessarily script 3.
        MT8852B_Tester.System.ScriptNumber = 3

        'Enable Fixed Path Offset in script 3 (continuous test script)
        Dim offset As Double = 0
        ' TryParse and the later Double.Parse read the same text, so they agree. Blank or
        ' non-numeric text turns the offset off and shows a warning, but the run continues. Save
        ' is called in both cases, so the chosen mode is stored either way.
        If (Double.TryParse((CStr(fixedOffsetTextBox.Text)), offset) = True) Then
            MT8852B_Tester.Script(3).Offsets.Mode = PathOffsetModes.FixedOffset
            MT8852B_Tester.Script(3).Offsets.FixedOffset = Double.Parse(CStr(fixedOffsetTextBox.Text))
        Else
            MT8852B_Tester.Script(3).Offsets.Mode = PathOffsetModes.NoOffset
            MessageBox.Show("Warning: Unable to set fixed offset value: " & fixedOffsetTextBox.Text & Environment.NewLine & "Offset has been turned off.", "Fixed Offset", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        MT8852B_Tester.Script(3).Offsets.Save()


        'Need to make sure the script is complete before changing the equipment packet type    
        MT8852B_Tester.OperationComplete()
        ' OperationComplete runs once before the first pass. Each pass runs output power, carrier
        ' drift, power stability and mod index in that order, and skips every later measurement
        ' once MeasAbortted is set.
        Do
            If ModMeas = True Then
                Try

                    ' Radio modes are checked before the firmware tests, so LE_2 always uses the
                    ' 2LE variant. Otherwise FW_DLE_VALID, or a version string of exactly
                    ' "4.20.000", selects the x variant, and anything else uses the plain call.
                    If DoOutputPower = True And MeasAbortted = False Then
                        If LE_2_Radio_TX.Checked = True Then
                            ULPMeasurements.RunOutputPowerx2LE()
                        ElseIf BLR_8_Radio_TX.Checked = True Then
                            ULPMeasurements.RunOutputPowerxLR8()
                        ElseIf CTE_Radio_TX.Checked = True Then
                            ULPMeasurements.RunOutputPowerxLECTE()
                        ElseIf CTE_2_Radio_TX.Checked = True Then
                            ULPMeasurements.RunOutputPowerx2LECTE()
                        ElseIf FW_DLE_VALID Then
                            ULPMeasurements.RunOutputPowerx()
                        ElseIf MT8852B_Instr.Version = "4.20.000" Then
                            ULPMeasurements.RunOutputPowerx()
                        Else
                            ULPMeasurements.RunOutputPower()
                        End If

                    End If


                    ' The branch order here is the same as for output power; the CTE modes use
                    ' their own drift variants.
                    If DoCarrierDrift = True And MeasAbortted = False Then
                        If LE_2_Radio_TX.Checked = True Then
                            ULPMeasurements.RunInitCarrierAndDriftx2LE()
                        ElseIf BLR_8_Radio_TX.Checked = True Then
                            ULPMeasurements.RunInitCarrierAndDriftxLR8()
                        ElseIf CTE_Radio_TX.Checked = True Then
                            ULPMeasurements.RunInitCarrierAndDriftxCTE()
                        ElseIf CTE_2_Radio_TX.Checked = True Then
                            ULPMeasurements.RunInitCarrierAndDriftx2LECTE()
                        ElseIf FW_DLE_VALID Then
                            ULPMeasurements.RunInitCarrierAndDriftx()
                        ElseIf MT8852B_Instr.Version = "4.20.000" Then
                            ULPMeasurements.RunInitCarrierAndDriftx()
                        Else
                            ULPMeasurements.RunInitCarrierAndDrift()
                        End If
                    End If

                    ' Runs only for the two CTE modes. With any other mode a ticked box runs
                    ' nothing here, yet the stop check later still reads UPSResults.
                    If DoPowStab = True And MeasAbortted = False Then
                        If CTE_Radio_TX.Checked = True Then
                            ULPMeasurements.RunPowerStability()
                        ElseIf CTE_2_Radio_TX.Checked Then
                            ULPMeasurements.RunPowerStability2LE()
                        End If
                    End If


                    ' Payload index 0 and 1 choose the two patterns. Index 4 runs only for LR8,
                    ' and any other index runs no mod index measurement. LR8 with index 0 or 1
                    ' falls through to the firmware and version checks.
                    If DoModIndex = True And MeasAbortted = False Then
                        If (cmbPayload.SelectedIndex) = 0 Then
                            If LE_2_Radio_TX.Checked = True Then
                                ULPMeasurements.RunModIndex10101010x2LE()
                            ElseIf FW_DLE_VALID Then
                                ULPMeasurements.RunModIndex10101010x()
                            ElseIf MT8852B_Instr.Version = "4.20.000" Then
                                ULPMeasurements.RunModIndex10101010x()
                            Else
                                ULPMeasurements.RunModIndex10101010()
                            End If
                        ElseIf (cmbPayload.SelectedIndex) = 1 Then
                            If LE_2_Radio_TX.Checked = True Then
                                ULPMeasurements.RunModIndex11110000x2LE()
                            ElseIf FW_DLE_VALID Then
                                ULPMeasurements.RunModIndex11110000x()
                            ElseIf MT8852B_Instr.Version = "4.20.000" Then
                                ULPMeasurements.RunModIndex11110000x()
                            Else
                                ULPMeasurements.RunModIndex11110000()
                            End If
                        ElseIf (cmbPayload.SelectedIndex) = 4 Then
                            If BLR_8_Radio_TX.Checked = True Then
                                ULPMeasurements.RunModIndex11110000xLR8()
                            End If
                        End If
                    End If

                    ' Cleared and refreshed after every pass without an error, so the display
                    ' always shows the latest pass.
                    lblStatus.Text = ""

                    rtb.Rtf = ULPMeasurements.OutputRTB()

                Catch ex As Exceptions.DSPException
                    ' On a DSP error the measurement is aborted, the system is reconfigured, and a
                    ' red message replaces the report. Capture is turned off and MeasAbortted is
                    ' set, so the exit test ends the loop after this pass's stop checks.
                    ' Exceptions of other types are not caught here and leave the method without
                    ' Buttons(True) running.
                    MessageBox.Show(ex.Message, "Measurement Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ULPMeasurements.AbortMeas()

                    ConfigureSystem(True)

                    Dim txt As New RichTextCreator

                    txt.AddTxt("Measurement Error." & vbCrLf & vbCrLf & ex.Message, New System.Drawing.Font("Arial", 12, FontStyle.Regular), Color.Red)
                    rtb.Rtf = txt.RichText
                    DoCapture = False
                    MeasAbortted = True
                End Try
            Else
                ' On the capture-only path no measurement runs; only the report from this run's
                ' measurement object is shown.
                rtb.Rtf = ULPMeasurements.OutputRTB()
            End If

            If DoCapture = True Then
                ' The second argument is True only on the capture-only path. A False return ends
                ' the loop at the end of this pass.
                CaptureSucess = CaptureData(1, Not ModMeas, True)
            End If


            ' These checks read the measurement's SUMMARY result. They test Checked alone, not
            ' Enabled as the start of the method does.
            If chkStopOnOutputPower.Checked = True And chkOutputPower.Checked = True Then
                ' A failed SUMMARY result sets UserAbortted, which ends the loop at the end of
                ' this pass. Each of the four checks runs, so several failures can each show a
                ' message in the same pass.
                If ULPMeasurements.UOPResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).Failed Then
                    UserAbortted = True
                    MessageBox.Show("The system has stopped triggering because the output power test has failed.", "Output Power Failure", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            If chkStopOnCarrierDrift.Checked = True And chkInitCarrier.Checked = True Then
                If ULPMeasurements.UICDResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).Failed Then
                    UserAbortted = True
                    MessageBox.Show("The system has stopped triggering because the carrier drift test failed.", "Carrier Drift Failre", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            If chkStopOnModIndex.Checked = True And chkModulation.Checked = True Then
                If ULPMeasurements.UMIResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).Failed Then
                    UserAbortted = True
                    MessageBox.Show("The system has stopped triggering because the modulation index test failed.", "Modulation Index Failure", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            If chkStopOnPowerStab.Checked = True And chkPowerStability.Checked = True Then
                If ULPMeasurements.UPSResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).Failed Then
                    UserAbortted = True
                    MessageBox.Show("The system has stopped triggering because the Power Stability test test failed.", "Power Stability Failure", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Loop Until (MeasAbortted = True And UserAbortted = False) Or CaptureSucess = False Or UserAbortted = True

        ' The loop exits when measurements were aborted without a user stop, when the capture
        ' returned False, or when a stop check fired. For example, a DSP error on the first pass
        ' leaves MeasAbortted True and CaptureSucess False.
        lblStatus.Text = "MT8852B Connected"

        Buttons(True)

        'Put the equipment back to the original state
        If (CaptureSucess = True And ModMeas = True) Then
            ' CaptureSucess holds the last pass's result. After a DSP error on a later pass it is
            ' still True from the previous pass, so the range is restored; after an error on the
            ' first pass it is not.
            MT8852B_Tester.SendGPIB(OldInputPowerSetting)
        End If
        ' StopOnCRCFailed and CRCHasFailed are not set in this method, and the message appears
        ' only when MeasAbortted is also true.
        If StopOnCRCFailed = True And MeasAbortted = True And CRCHasFailed = True Then
            MessageBox.Show("The system has stopped triggering because of a failed CRC.", "CRC Failure", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
#End Region

End Class
