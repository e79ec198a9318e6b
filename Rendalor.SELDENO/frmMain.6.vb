' Runs one transmitter test pass on the MT8852B from the main form. It reads which measurements
' the user enabled and sets up the instrument's packet-type capture for the selected radio mode
' and firmware flags. It then applies range, packet and offset settings, runs the chosen
' measurements, shows their report, and calls CaptureData unless a measurement error occurred. All
' instrument traffic goes through MT8852B_Tester's SendGPIB and QueryGPIB, and results collect in
' the shared ULP_Tx_Tester_Module.ULPMeasurements object, which is recreated at the start of every
' run. When measurements run, the input range is queried first and written back only if the
' capture reports an abort.
Imports NationalInstruments.VisaNS
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Devices

Imports BinaryUtils
Imports System.Math
Imports PWGraph
Imports ULPPacketStructure

Partial Public Class frmMain
    ''' <summary>
    ''' The steps must stay in this order. Flags are read from the form, the packet-type commands go
    ''' out while ScriptNumber still holds its earlier value, and ScriptNumber is then set to 3 for
    ''' the offset setup. Measurements run next, and CaptureData follows only if no DSPException
    ''' occurred.
    ''' </summary>
    Private Sub TxTests()

        ' Holds the range command replayed at the end to restore the instrument's input range.
        ' When measurements run it is overwritten with the instrument's reply to the range query,
        ' and it is sent back only if the capture reports an abort.
        Dim length As String = "SYSCFG CONFIG, RANGE, AUTO"

        ' Set by any enabled and checked measurement box or by the second trigger choice. It
        ' decides between the measurement setup and the plain Tx setup, whether the ULP tests run,
        ' and what CaptureData receives.
        Dim RunMeasurments As Boolean = False

        Dim RunOutPwr As Boolean = False
        Dim RunInitCarrier As Boolean = False
        Dim RunModIndex As Boolean = False
        Dim RunStability As Boolean = False
        ' Receives the result of CaptureData and stays False when CaptureData is skipped after a
        ' measurement error, so the range is then not restored.
        Dim CaptureAbortted As Boolean = False

        ' Cleared only by a DSPException during the measurements, which skips CaptureData.
        Dim ParamsValid As Boolean = True
        ' Set by whichever packet-type block matches a checked radio, so that later firmware
        ' blocks leave that configuration alone; the condition of the long range block lets one
        ' flag bypass this.
        Dim DelAll As Boolean = False

        ' Clear ULP meas object between tests
        ULP_Tx_Tester_Module.ULPMeasurements = New MT8852B.ULPMeas(ULP_Tx_Tester_Module.MT8852B_Instr.mbSession)

        ' Check to see if measurements are required.

        If chkOutputPower.Enabled Then
            ' A box that is checked but disabled does not count, so a test only runs when its box
            ' is both enabled and ticked.
            If chkOutputPower.Checked = True Then
                RunOutPwr = True
                RunMeasurments = True
            End If
        End If

        If chkInitCarrier.Enabled Then
            If chkInitCarrier.Checked = True Then
                RunInitCarrier = True
                RunMeasurments = True
            End If
        End If

        If chkModulation.Enabled Then
            If chkModulation.Checked = True Then
                RunModIndex = True
                RunMeasurments = True
            End If
        End If

        If chkPowerStability.Enabled Then
            If chkPowerStability.Checked = True Then
                RunStability = True
                RunMeasurments = True
            End If
        End If

        ' Index 1 forces the measurement path even when no test box is selected. The run then
        ' applies the measurement settings but calls no test routine, and the report comes from
        ' the freshly created measurement object.
        If cmbTrigger.SelectedIndex = 1 Then
            RunMeasurments = True
        End If

        ' Disables the form's buttons for the run; both the normal end and the invalid-setting
        ' exit call Buttons(True) again.
        Buttons(False)

        ' Both abort flags are reset before any test. MeasAbortted is rechecked before each
        ' measurement, so if it turns True during one test the later ones are skipped.
        MeasAbortted = False
        UserAbortted = False

        ' Set the capture type for FW bins

        If FW_CTE_VALID Then
            ' Each checked radio selects a capture type and enables exactly one of six LE packet
            ' types in the script addressed by the current ScriptNumber, disabling the other five.
            ' For example LE 2M turns on 2LE and turns off BLE, LR2, LR8, BLECTE and 2LECTE.
            If LE_1_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")

                DelAll = True
            End If

            If LE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")

                DelAll = True
            End If

            If CTE_Radio_TX.Checked = True Then
                ' CTE on the 1M radio uses the BLE capture type, while the packet-type list
                ' enables BLECTE instead of BLE.
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,FALSE")

                DelAll = True
            End If

            If CTE_2_Radio_TX.Checked = True Then
                ' Same pattern for CTE on 2M: capture type 2LE with only 2LECTE enabled.
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLECTE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LECTE,TRUE")

                DelAll = True
            End If
        End If

        ' And binds tighter than Or, so this reads FW_BLR_BETA_VALID Or (FW_BLR_VALID And Not
        ' DelAll). With the beta flag set the block runs even after the CTE block matched; with
        ' only FW_BLR_VALID it runs only when nothing matched before.
        If FW_BLR_BETA_VALID Or FW_BLR_VALID And Not DelAll Then
            ' Only BLE, 2LE, LR2 and LR8 are switched in this block; the two CTE packet types are
            ' not sent.
            If LE_1_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")

                DelAll = True
            End If

            If LE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")

                DelAll = True
            End If

            If BLR_2_Radio_TX.Checked Then
                ' Both long range radios share the BLR capture type and differ only in which of
                ' LR2 or LR8 is enabled.
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLR")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,TRUE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,FALSE")

                DelAll = True
            End If

            If BLR_8_Radio_TX.Checked Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLR")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR2,FALSE")
                MT8852B_Tester.SendGPIB("LESCPTCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,LR8,TRUE")

                DelAll = True
            End If
        End If

        ' Here the packet type is set with three separate commands, LEOPCFG, LEICDCFG and LEMICFG,
        ' each enabling one of BLE or 2LE and disabling the other. This block does not set DelAll,
        ' and radios other than LE 1M and LE 2M send nothing here.
        If FW_2LE_BETA_VALID And Not DelAll Then

            If LE_1_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP BLE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,TRUE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,FALSE")
            End If

            If LE_2_Radio_TX.Checked = True Then
                MT8852B_Tester.SendGPIB("SETBLECAPTYP 2LE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,2LE,TRUE")
                MT8852B_Tester.SendGPIB("LEOPCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEICDCFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
                MT8852B_Tester.SendGPIB("LEMICFG " & CStr(MT8852B_Tester.System.ScriptNumber) & ",LEPKTTYPE,BLE,FALSE")
            End If
        End If

        ' Set the system up for measurement
        If RunMeasurments Then

            ' Set range and get system settings before setting them up.

            length = MT8852B_Tester.QueryGPIB("SYSCFG? CONFIG,RANGE")
            ' Index 0 of the input power list becomes range 1, index 1 becomes range 2, and so on.
            MT8852B_Tester.SendGPIB("SYSCFG CONFIG,RANGE," & CStr(cmbInputPower.SelectedIndex + 1))

            ' Set the no of packets.

            If Max_TX_Length.Checked = False Then
                ' Unless Max_TX_Length is checked, the capture period box is compared with the
                ' measurement size for the selected radio. The text is multiplied by 1000 and, if
                ' the result differs, replaced by size/1000. For example, a size of 2500 with text
                ' "2" gives 2000, so the text becomes "2.5".
                If LE_1_Radio_TX.Checked = True Then
                    ' The text must parse as a number whose value times 1000 is whole, because
                    ' Integer.Parse receives the product as a string. Other text throws, and this
                    ' method does not catch it.
                    If Integer.Parse(CStr(Single.Parse(txtCapturePeriod.Text) * 1000)) <> ULP_Tx_Tester_Module.GetUlpMeasSize() Then
                        txtCapturePeriod.Text = (ULP_Tx_Tester_Module.GetUlpMeasSize() / 1000).ToString
                        ' Calls the box's Enter handler directly, with Nothing for sender and
                        ' arguments, after the text has been replaced.
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf CTE_Radio_TX.Checked = True Then
                    If Integer.Parse(CStr(Single.Parse(txtCapturePeriod.Text) * 1000)) <> ULP_Tx_Tester_Module.GetUlpMeasSize() Then
                        txtCapturePeriod.Text = (ULP_Tx_Tester_Module.GetUlpMeasSize() / 1000).ToString
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf CTE_2_Radio_TX.Checked Then
                    If Integer.Parse(CStr(Single.Parse(txtCapturePeriod.Text) * 1000)) <> ULP_Tx_Tester_Module.GetUlpMeasSize() Then
                        ' CTE on 2M shows half the size, so a size of 2000 gives "1", while the
                        ' comparison above uses the full size.
                        txtCapturePeriod.Text = (ULP_Tx_Tester_Module.GetUlpMeasSize() / 1000 / 2).ToString
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf BLR_2_Radio_TX.Checked Then
                    ' Long range modes use their own sizes, GetUlpMeasSizeLR2 and
                    ' GetUlpMeasSizeLR8, in place of GetUlpMeasSize.
                    If Integer.Parse(CStr(Single.Parse(txtCapturePeriod.Text) * 1000)) <> ULP_Tx_Tester_Module.GetUlpMeasSizeLR2() Then
                        txtCapturePeriod.Text = (ULP_Tx_Tester_Module.GetUlpMeasSizeLR2() / 1000).ToString
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                ElseIf BLR_8_Radio_TX.Checked Then
                    If Integer.Parse(CStr(Single.Parse(txtCapturePeriod.Text) * 1000)) <> ULP_Tx_Tester_Module.GetUlpMeasSizeLR8() Then
                        txtCapturePeriod.Text = (ULP_Tx_Tester_Module.GetUlpMeasSizeLR8() / 1000).ToString
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                Else
                    If Integer.Parse(CStr(Single.Parse(txtCapturePeriod.Text) * 1000)) <> ULP_Tx_Tester_Module.GetUlpMeasSize() Then
                        ' Any radio not matched above, such as LE 2M, also gets half of
                        ' GetUlpMeasSize.
                        txtCapturePeriod.Text = (ULP_Tx_Tester_Module.GetUlpMeasSize() / 1000 / 2).ToString
                        txtCapturePeriod_Enter(Nothing, Nothing)
                    End If
                End If
            End If

            ' Update meas settings
            ULP_Tx_Tester_Module.ULPMeasurements.SyncWord = txtDataPktSyncWord.Text
            ' CUInt throws on empty, negative or non-numeric text, or on values above
            ' UInt32.MaxValue. Such input is reported and the method ends with the buttons
            ' enabled again.
            Try
                ' Assignments run in order, so if a later conversion fails, the earlier
                ' properties, including NumberOfPackets and ClearMeas, keep their new values on
                ' the object.
                ULP_Tx_Tester_Module.ULPMeasurements.NumberOfPackets = CUInt(txtTotalPackets.Text)
                ULP_Tx_Tester_Module.ULPMeasurements.ClearMeas = True
                ULP_Tx_Tester_Module.ULPMeasurements.payloadlength = CUInt(txtPayloadLength.Text)
                ' CTEType is passed as the raw combo text with no conversion.
                ULP_Tx_Tester_Module.ULPMeasurements.CTEType = CTEType.Text
                ULP_Tx_Tester_Module.ULPMeasurements.CTELength = CUInt(txtCTELength.Text)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                MessageBox.Show(ex.Message, "Invalid Setting", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Buttons(True)
                Exit Sub
            End Try
            ' Both long range radios select BLR test data, and every other mode selects ULP.
            If BLR_2_Radio_TX.Checked Or BLR_8_Radio_TX.Checked Then
                MT8852B_Tester.SendGPIB("SERVTDATA BLR")
            Else
                MT8852B_Tester.SendGPIB("SERVTDATA ULP")
            End If


        Else

            ' Set the system for Tx tests.

            MT8852B_Tester.SendGPIB("SYSCFG CONFIG,RANGE," & CStr(cmbInputPower.SelectedIndex + 1))

            ' Without measurements only the range and a 3 MHz filter are set; no sync word, packet
            ' or capture period settings are applied.
            MT8852B_Tester.SendGPIB("FILTER 3MHZ")

        End If

        ' ScriptNumber becomes 3 only here, after the packet-type commands above have already used
        ' its earlier value; the offset settings that follow are written to script 3.
        MT8852B_Tester.System.ScriptNumber = 3
        Dim val As Double = 0
        ' TryParse and the Double.Parse below both use the current culture, so text accepted here
        ' also parses there. If it fails, the offset is turned off and the run continues after the
        ' warning.
        If Double.TryParse(fixedOffsetTextBox.Text, val) Then
            MT8852B_Tester.Script(3).Offsets.Mode = MT8852B.PathOffsetModes.OFFSET_FIXED
            MT8852B_Tester.Script(3).Offsets.FixedOffset = Double.Parse(fixedOffsetTextBox.Text)
        Else
            MT8852B_Tester.Script(3).Offsets.Mode = MT8852B.PathOffsetModes.OFFSET_OFF
            MessageBox.Show("Warning: Unable to set fixed offset value: " & fixedOffsetTextBox.Text & Environment.NewLine & "Offset has been turned off.", "Fixed Offset", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        ' Save runs in both cases, so an unparseable entry also stores the offset as off.
        ' OperationComplete is called before any measurement starts.
        MT8852B_Tester.Script(3).Offsets.Save()
        MT8852B_Tester.OperationComplete()

        ' Call measurement routine
        If (RunMeasurments) Then
            ' Tests run in a fixed order: output power, initial carrier and drift, power
            ' stability, then modulation index.
            Try
                If RunOutPwr And Not MeasAbortted Then
                    ' Radio buttons are checked first, in the order LE 2M, LR8, CTE, CTE 2M. If
                    ' none match, FW_DLE_VALID or instrument version "4.20.000" chooses the x
                    ' variant, and anything else the plain routine. BLR_2_Radio_TX has no branch
                    ' of its own and reaches those firmware checks.
                    If LE_2_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPowerx2LE()
                    ElseIf BLR_8_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPowerxLR8()
                    ElseIf CTE_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPowerxLECTE()
                    ElseIf CTE_2_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPowerx2LECTE()
                    ElseIf FW_DLE_VALID Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPowerx()
                    ElseIf ULP_Tx_Tester_Module.MT8852B_Instr.Version = "4.20.000" Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPowerx()
                    Else
                        ULP_Tx_Tester_Module.ULPMeasurements.RunOutputPower()
                    End If

                End If
                If RunInitCarrier And Not MeasAbortted Then
                    If LE_2_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDriftx2LE()
                    ElseIf BLR_8_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDriftxLR8()
                    ElseIf CTE_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDriftxCTE()
                    ElseIf CTE_2_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDriftx2LECTE()
                    ElseIf FW_DLE_VALID Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDriftx()
                    ElseIf ULP_Tx_Tester_Module.MT8852B_Instr.Version = "4.20.000" Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDriftx()
                    Else
                        ULP_Tx_Tester_Module.ULPMeasurements.RunInitCarrierAndDrift()
                    End If

                End If
                ' Power stability runs only for the two CTE radios; a checked box with any other
                ' radio runs nothing.
                If RunStability And Not MeasAbortted Then
                    If CTE_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunPowerStability()
                    ElseIf CTE_2_Radio_TX.Checked = True Then
                        ULP_Tx_Tester_Module.ULPMeasurements.RunPowerStability2LE()
                    End If
                End If
                If RunModIndex And Not MeasAbortted Then
                    ' Payload index 0 chooses the 10101010 variants and index 1 the 11110000
                    ' variants. Index 4 runs only with BLR_8_Radio_TX checked, and any other index
                    ' runs no modulation test.
                    If cmbPayload.SelectedIndex = 0 Then
                        If LE_2_Radio_TX.Checked = True Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex10101010x2LE()
                        ElseIf FW_DLE_VALID Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex10101010x()
                        ElseIf ULP_Tx_Tester_Module.MT8852B_Instr.Version = "4.20.000" Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex10101010x()
                        Else
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex10101010()
                        End If
                    ElseIf cmbPayload.SelectedIndex = 1 Then
                        If LE_2_Radio_TX.Checked = True Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex11110000x2LE()
                        ElseIf FW_DLE_VALID Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex11110000x()
                        ElseIf ULP_Tx_Tester_Module.MT8852B_Instr.Version = "4.20.000" Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex11110000x()
                        Else
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex11110000()
                        End If
                    ElseIf cmbPayload.SelectedIndex = 4 Then
                        If BLR_8_Radio_TX.Checked = True Then
                            ULP_Tx_Tester_Module.ULPMeasurements.RunModIndex11110000xLR8()
                        End If
                    End If
                End If
                ' The report is built once, after all selected tests, from the shared measurement
                ' object.
                rtb.Rtf = ULP_Tx_Tester_Module.ULPMeasurements.OutputRTB()

            Catch ex As MT8852B.Exceptions.DSPException

                ' If there is a measuremnt error abort test.
                MessageBox.Show(ex.Message, "Measurement Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' Ensure that measurements have finished
                ULP_Tx_Tester_Module.ULPMeasurements.AbortMeas()

                ' Reset the system
                ULP_Tx_Tester_Module.ConfigureSystem(True)

                ' Display an error message in the RTB
                Dim tmp As New RichTextCreator
                ' The red message replaces whatever report the box held before.
                tmp.AddTxt("Measurement Error." & vbCrLf & vbCrLf & ex.Message, New Font("Arial", 12, FontStyle.Regular), Color.Red)
                rtb.Rtf = tmp.RichText
                ' Clearing ParamsValid skips CaptureData, so CaptureAbortted stays False and the
                ' saved range is not replayed.
                ParamsValid = False

            End Try
        Else
            ' With no measurements the report comes from the object created at the start of this
            ' run, with no test run on it.
            rtb.Rtf = ULP_Tx_Tester_Module.ULPMeasurements.OutputRTB()
        End If

        ' If the parameters are ok run the test.

        If ParamsValid Then
            ' The second argument is True when no measurements ran. The Boolean result decides
            ' whether the saved range is restored below.
            CaptureAbortted = CaptureData(1, Not RunMeasurments, True)
        End If

        ' Restore the system and buttons
        lblStatus.Text = "MT8852B Connected"
        ' Buttons are re-enabled whether or not CaptureData ran.
        Buttons(True)

        ' Rest the input range.
        If CaptureAbortted And RunMeasurments Then
            ' Replays the range captured by the query before measuring. When no measurements ran,
            ' the range was never queried and nothing is sent.
            MT8852B_Tester.SendGPIB(length)
        End If

    End Sub

End Class
