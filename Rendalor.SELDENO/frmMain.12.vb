' Builds a packet-generator command for the tester from the Rx test controls, sends it over GPIB,
' and then keeps the UI responsive while the tester transmits. PktGenRun first derives every
' field: the channel, the pattern token, a packet spacing rounded up to a multiple of 625, and a
' power level clamped to 0. It then picks a command form from FW_DLE_VALID and the checked PHY
' radio button. A Stopwatch polling loop with DoEvents runs until the frame time is used up or the
' shared MeasAbortted flag becomes true, and an abort sends a STOP command. RxTestRun is set only
' after a finite run.
Option Explicit On
Imports System.Math

Partial Public Class frmMain
    Inherits Form

#Region "Packet Generator Module"
    ''' <summary>
    ''' When Continuous is True, the frame count is sent as 0 and the wait loop ends only when
    ''' MeasAbortted is set. When it is False, the frame count is finite and the wait is timed from
    ''' count times spacing.
    ''' </summary>
    Private Sub PktGenRun(ByVal Continuous As Boolean)

        ' Only the first space-separated token of the channel text is used, and it must be an
        ' integer or Integer.Parse throws. Converting it back to a string drops leading zeros, so
        ' "05 ..." is sent as "5".
        Dim ChBurst As String = Integer.Parse(Split(cmbChannelRxTests.Text, " ")(0))
        Dim Spacing_uSec As String
        Dim NFrames As String
        Dim RxPldLen As String
        Dim PKTPattern As String

        ' Case Else also covers SelectedIndex -1, when no pattern is selected, so the pattern
        ' falls back to PRBS9.
        Select Case Pattern.SelectedIndex
            Case 0
                PKTPattern = "PRBS9"
            Case 1
                PKTPattern = "10101010"
            Case 2
                PKTPattern = "11110000"
            Case 3
                PKTPattern = "ZEROS"
            Case 4
                PKTPattern = "ONES"
            Case Else
                PKTPattern = "PRBS9"
        End Select

        'Calculate the spacing 
        If LE_1_Radio_RX.Checked() Then
            ' Each PHY has its own formula, rounded up to a whole multiple of 625. For example,
            ' payload 37 gives 37*8+329 = 625, which stays 625, while payload 38 gives 633, which
            ' rounds up to 1250. The result is written back into Spacing so it is shown and then
            ' read below. If no PHY button is checked, the user's Spacing text is used as is.
            Spacing.Text = Ceiling(((CDbl(rx_payload_length.Text) * 8) + 329) / 625) * 625
        End If
        If LE_2_Radio_RX.Checked() Then
            ' For example, payload 37 gives 37*4+293 = 441, which rounds up to 625.
            Spacing.Text = Ceiling(((CDbl(rx_payload_length.Text) * 4) + 293) / 625) * 625
        End If
        If BLR_2_Radio_RX.Checked() Then
            ' For example, payload 37 gives 37*16+721 = 1313, which rounds up to 3*625 = 1875.
            Spacing.Text = Ceiling(((CDbl(rx_payload_length.Text) * 16) + 721) / 625) * 625
        End If
        If BLR_8_Radio_RX.Checked() Then
            ' For example, payload 37 gives 37*64+969 = 3337, which rounds up to 6*625 = 3750.
            Spacing.Text = Ceiling(((CDbl(rx_payload_length.Text) * 64) + 969) / 625) * 625
        End If
        If CTE_Radio_RX.Checked() Then
            ' The CTE length adds 8 per unit on top of the payload term. For example, payload 37
            ' with CTE length 20 gives 296+160+337 = 793, which rounds up to 1250.
            Spacing.Text = Ceiling(((CDbl(rx_payload_length.Text) * 8) + (CDbl(txtCTELengthRX.Text) * 8) + 337) / 625) * 625
        End If
        If CTE_2_Radio_RX.Checked() Then
            ' For example, payload 37 with CTE length 20 gives 148+160+297 = 605, which rounds up
            ' to 625.
            Spacing.Text = Ceiling(((CDbl(rx_payload_length.Text) * 4) + (CDbl(txtCTELengthRX.Text) * 8) + 297) / 625) * 625
        End If

        ' The spacing is treated as microseconds: the timeouts below divide it by 1000 to get
        ' milliseconds, which match the Stopwatch units.
        Spacing_uSec = Spacing.Text
        ' This holds the typed count only for a finite run; a continuous run replaces it with "0"
        ' before anything is sent.
        NFrames = Num_Frames.Text
        RxPldLen = rx_payload_length.Text
        ' RFLevel holds the power level minus the offset, and it is the value sent to the
        ' instrument.
        Dim RFLevel As Double = Double.Parse(PowerLevel.Text) - Double.Parse(RxTestOffsetTextBox.Text)

        ' Any level above 0 dBm after the offset is subtracted is lowered to exactly 0. The user
        ' is warned, and the run still goes ahead.
        If RFLevel > 0 Then
            MessageBox.Show("Tx power level is greater than 0 dBm with the offset." & Environment.NewLine & _
            "The Tx power level will be set to 0 dBm.", "Tx Power Level Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            RFLevel = 0.0
        End If

        If Continuous Then
            NFrames = "0"
        Else
            ' The expected run time in milliseconds is frames × spacing / 1000. For example,
            ' 100000 frames at 1250 gives 125000 ms.
            Dim timeout As Long = CLng(Long.Parse(NFrames) * Long.Parse(Spacing_uSec) / 1000.0)
            Dim TestTime As TimeSpan = New TimeSpan(0, 0, 0, 0, timeout)
            ' Runs longer than 90000 ms (90 s) ask for confirmation. For the 125000 ms example,
            ' the message reads "100000 packets at 1.25ms spacing will take 2 minutes and 5
            ' seconds."
            If timeout > 90000 Then
                Dim question As String = "The time to transmit " & NFrames
                question += " packets at "
                question &= Math.Round(Long.Parse(Spacing_uSec) / 1000.0, 3)
                question += "ms spacing"
                question += vbNewLine
                question += "will take "
                question += IIf(TestTime.Hours > 0, TestTime.Hours.ToString + " hour, ", "")
                question += IIf(TestTime.Minutes > 1, TestTime.Minutes.ToString & " minutes", _
                                IIf(TestTime.Minutes = 1, TestTime.Minutes.ToString + " minute", ""))
                question += IIf(TestTime.Seconds > 1, " and " + TestTime.Seconds.ToString + " seconds", _
                                IIf(TestTime.Seconds = 1, " and " + TestTime.Seconds.ToString + " second", ""))
                question += "."
                question += vbNewLine
                question += vbNewLine
                question += "Are you sure you wish to continue?"

                ' Answering No returns before the wait form is shown, so no command reaches the
                ' instrument.
                If (MessageBox.Show(question, "Transmit time", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
                    Return
                End If
            End If
        End If

        ' The wait form stays up while the start command is sent, and CloseWaitForm removes it
        ' after OperationComplete.
        HourGlass("Configuring Packet Generator")

        'instrument setup
        If FW_DLE_VALID Then
            ' With FW_DLE_VALID, every PHY uses LEPKTGEN with these fields: syncword, pattern,
            ' spacing, channel, frames, level, dirty ON/OFF, alternate CRC ON/OFF, the entered
            ' payload length, a PHY token, and START.
            If (LE_1_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "BLE" & _
                                       ",START")
            End If
            ' This is the same LEPKTGEN command as above, except the PHY token is 2LE.
            If (LE_2_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "2LE" & _
                                       ",START")
            End If

            ' The PHY token LR2 is sent here, with the spacing computed by the ×16 formula.
            If (BLR_2_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "LR2" & _
                                       ",START")
            End If
            ' The PHY token LR8 is sent here, with the spacing computed by the ×64 formula.
            If (BLR_8_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "LR8" & _
                                       ",START")
            End If

            ' The CTE modes use LEPKTGENX, which appends "ON", the CTE type and the CTE length
            ' after the PHY token.
            If (CTE_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGENX " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "BLE" & "," & _
                                       "ON" & "," & _
                                       CTETypeRX.Text & "," & _
                                       txtCTELengthRX.Text & _
                                       ",START")
            End If

            ' This matches the CTE command above but sends the PHY token 2LE.
            If (CTE_2_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGENX " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "2LE" & "," & _
                                       "ON" & "," & _
                                       CTETypeRX.Text & "," & _
                                       txtCTELengthRX.Text & _
                                       ",START")
            End If
        Else
            ' Without FW_DLE_VALID, 1M packets go through LESIGGEN, which has no payload length or
            ' PHY fields.
            If (LE_1_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LESIGGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & _
                                       ",START")
            End If
            ' In this branch, the non-CTE LEPKTGEN commands send a fixed payload of "37" rather
            ' than RxPldLen. The spacing is still computed from the entered payload length.
            If (LE_2_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       "37" & "," & _
                                       "2LE" & _
                                       ",START")
            End If

            ' Only the PHY token differs from the 2LE command just above.
            If (BLR_2_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       "37" & "," & _
                                       "LR2" & _
                                       ",START")
            End If
            ' Only the PHY token differs, and the fixed payload "37" is kept.
            If (BLR_8_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGEN " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       "37" & "," & _
                                       "LR8" & _
                                       ",START")
            End If

            ' The CTE commands in this branch have the same text as in the FW_DLE_VALID branch,
            ' including the entered payload length.
            If (CTE_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGENX " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "BLE" & "," & _
                                       "ON" & "," & _
                                       CTETypeRX.Text & "," & _
                                       txtCTELengthRX.Text & _
                                       ",START")
            End If

            ' This is identical to the 2LE CTE command sent when FW_DLE_VALID is set.
            If (CTE_2_Radio_RX.Checked()) Then
                MT8852B_Tester.SendGPIB("LEPKTGENX " & _
                                       Syncword.Text & "," & _
                                       PKTPattern & "," & _
                                       Spacing_uSec & "," & _
                                       ChBurst & "," & _
                                       NFrames & "," & _
                                       CStr(RFLevel) & "," & _
                                       IIf(dirtyCheckBox.Checked, "ON", "OFF") & "," & _
                                       IIf(AlternateCRCCheckBox.Checked, "ON", "OFF") & "," & _
                                       RxPldLen & "," & _
                                       "2LE" & "," & _
                                       "ON" & "," & _
                                       CTETypeRX.Text & "," & _
                                       txtCTELengthRX.Text & _
                                       ",START")
            End If
        End If

        ' This is called once after whichever start command was sent, and before the wait form
        ' closes.
        MT8852B_Tester.OperationComplete()
        CloseWaitForm()

        ' The stop button is enabled only while the wait loops run, and it is disabled again at
        ' the end of the method.
        cmdStopRxTest.Enabled = True

        If Continuous Then
            lblStatus.Text = "MT8852B Transmitting Bluetooth low energy packets continuously...."
            ' The flag is cleared before looping so that an abort left over from an earlier run
            ' cannot end this run at once. Only code that runs during DoEvents can set it and
            ' leave the loop.
            MeasAbortted = False
            Dim tmr As Stopwatch = New Stopwatch()
            tmr.Start()
            Dim packets As Long
            Do
                ' The packet count is estimated from elapsed time rather than read from the
                ' instrument. For example, 5000 ms at 625 µs spacing gives 5000*1000/625 = 8000
                ' packets.
                packets = CLng(tmr.ElapsedMilliseconds * 1000 / CDbl(Long.Parse(Spacing_uSec)))
                lblRxTestInfo.Text = "Transmitting Bluetooth low energy packets continuously" & vbCrLf & _
                                    "at " & RFLevel.ToString & " dBm" & vbCrLf + vbCrLf + _
                                    packets.ToString & " packets transmitted in " & Format(Fix(tmr.Elapsed.TotalMinutes), "##0") & " minute(s), " & Format(tmr.Elapsed.Seconds, "#0").PadLeft(2, CChar(" ")) & " seconds."
                ' DoEvents lets pending UI events, such as a stop click, run on this thread. The
                ' 100 ms sleep limits label updates to about ten per second.
                Application.DoEvents()
                System.Threading.Thread.Sleep(100)
            Loop While Not MeasAbortted
        Else
            lblStatus.Text = "MT8852B Transmitting " & NFrames & " Bluetooth low energy packets...."
            ' The flag is cleared here for the same reason as in the continuous branch, before the
            ' timed loop starts.
            MeasAbortted = False
            Dim tmr As Stopwatch = New Stopwatch()
            tmr.Start()
            Dim TestTime As TimeSpan
            ' This repeats the timeout calculation used for the confirmation prompt, so the
            ' countdown ends at the same frames × spacing time.
            Dim timeout As Long = CLng(Long.Parse(NFrames) * Long.Parse(Spacing_uSec) / 1000.0)
            Do
                ' The remaining time is the expected duration minus the elapsed Stopwatch time. It
                ' counts down to 0 as the loop approaches its exit.
                TestTime = New TimeSpan(0, 0, 0, 0, timeout - tmr.ElapsedMilliseconds)
                ' The seconds are padded to three characters and followed by tenths taken from
                ' Fix(Milliseconds/100). For example, 125000 ms remaining shows "2 minutes and
                ' 5.0 seconds."
                lblRxTestInfo.Text = "Transmitting " & FormatNumber(NFrames, 0) & " packets from MT8852B" & vbCrLf & _
                                    "at " & RFLevel.ToString & " dBm" & vbCrLf + vbCrLf + _
                                    "Completing in" & _
                                    IIf(TestTime.Hours > 0, " " & TestTime.Hours & " hour,", "") & _
                                    IIf(TestTime.Minutes > 1, " " & TestTime.Minutes & " minutes and", _
                                        IIf(TestTime.Minutes > 0, " " & TestTime.Minutes & " minute and", "")) & _
                                    Format(TestTime.Seconds, "##0").PadLeft(3, CChar(" ")) & "." & Format(Fix(TestTime.Milliseconds / 100), "0") & " seconds. " & vbCrLf + vbCrLf + "Please wait..."
                Application.DoEvents()
                ' As in the continuous loop, the pause and DoEvents keep the form responsive.
                ' Abort is checked at the end of each pass.
                System.Threading.Thread.Sleep(100)
            Loop While tmr.ElapsedMilliseconds < timeout And Not MeasAbortted

            lblStatus.Text = "MT8852B Connected"
            ' This is set after every finite run, including one that was aborted part way. The
            ' continuous path never sets it.
            RxTestRun = True
        End If

        ' A continuous run can leave its loop only by abort, so this STOP is always sent for
        ' Continuous. It always uses LESIGGEN, whichever command started the run, and forces the
        ' dirty and CRC fields to OFF.
        If MeasAbortted Then
            MT8852B_Tester.SendGPIB("LESIGGEN " & _
                                      Syncword.Text & "," & _
                                      PKTPattern & "," & _
                                      Spacing_uSec & "," & _
                                      ChBurst & "," & _
                                      NFrames & "," & _
                                      RFLevel.ToString & "," & _
                                      "OFF" & "," & _
                                      "OFF" & _
                                      ",STOP")
            ' This is called again so the stop command is handled in the same way as the start.
            MT8852B_Tester.OperationComplete()

        End If

        ' The Rx tests tab is brought back into view after the run if another tab was selected.
        If Not tabcontrol.SelectedTab Is tabRxTests Then
            tabcontrol.SelectedTab = tabRxTests
        End If

        ' The pointer is restored here, for both finite and continuous runs and after any abort.
        NormalPointer()

        ' The info label, which the wait loops kept overwriting, is reset before the stop button
        ' is disabled.
        ResetRxInfoLabel()
        cmdStopRxTest.Enabled = False
    End Sub

#End Region
End Class
