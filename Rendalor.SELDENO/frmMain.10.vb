' Starts and stops transmit and receive tests on a device under test through MT8852B_Tester,
' building each command string from the form's channel, payload, PHY, CTE and antenna controls.
' Each start handler first sends the test-end query and waits for the "Test End" step. It starts
' the new test only when that wait returns True and HCIErrorTimeoutFlag is still False, then waits
' for the matching "Tx Test" or "Rx Test" step. The Rx end handler also reads a packet count into
' TestEndPacketCount and can mark RxTestEnded. The key handlers keep BothGraphZooming in step with
' the Ctrl key.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " TX,Rx tests GUI control "
    ''' <summary>
    ''' HCI_4 and HCI_3 are tested by two separate Ifs, so with both checked two Tx commands are
    ''' sent, each with its own wait, and with neither checked only the end step runs. Inside each
    ''' block the first checked option wins, in this order: LE 2M, LR2, LR8, CTE, CTE on 2LE, the
    ''' BT5 boxes, then the plain ULPDUTTXTEST.
    ''' </summary>
    Private Sub cmdTxTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTxTest.Click
        ' Cleared first so that a value left over from an earlier run cannot block this start.
        HCIErrorTimeoutFlag = False
        Me.Cursor = Cursors.WaitCursor
        ' Stops any test the device is already running before a new one is configured; the reply
        ' is not used here.
        MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
        ' The flag is read after the wait has returned, so a timeout raised during the end step
        ' also stops the start.
        If (WaitDUTHCIcmds("Test End") = True) And (HCIErrorTimeoutFlag = False) Then
            Dim channel As Integer
            ' The first space-separated token of the channel text is taken as a frequency and
            ' mapped to a channel index, so "2440" gives (2440 - 2402) / 2 = 19. Integer.Parse
            ' throws if that token is not a whole number. "/" gives a Double, and storing it in an
            ' Integer rounds half to even, so 2405 gives 1.5 and then 2.
            channel = (Integer.Parse(Split(cmbChannel.Text, " ")(0)) - 2402) / 2
            ' In this block every enhanced Tx command carries a leading "4,", and the plain
            ' ULPDUTTXTEST carries none.
            If HCI_4.Checked = True Then
                If LE_2_Radio_TX.Checked = True Then
                    ' Payload length and payload text go into the command exactly as typed;
                    ' nothing here checks them.
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE")
                ElseIf BLR_2_Radio_TX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", LR2")
                ElseIf BLR_8_Radio_TX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", LR8")
                ElseIf CTE_Radio_TX.Checked = True Then
                    Dim RFPort As String = ""
                    ' The Tx CTE port is "A" only when AntA is checked, and "B" otherwise.
                    If AntA.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim NOAnt As Integer = 0
                    ' A pattern of exactly "0" ends the command with ",0". Any other text is sent
                    ' as its entry count followed by the text itself, so "1,2,3" adds ",3,1,2,3".
                    If TX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(TX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & "," & NOAnt & "," & TX_Ant_Pattern.Text)
                    End If
                ElseIf CTE_2_Radio_TX.Checked = True Then
                    ' Same as the CTE branch above, except that the PHY field is 2LE instead of
                    ' BLE.
                    Dim RFPort As String = ""
                    If AntA.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim NOAnt As Integer = 0
                    If TX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(TX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & "," & NOAnt & "," & TX_Ant_Pattern.Text)
                    End If
                ElseIf (BT5NewCTRL.Checked = True Or BT5_1NewCTRL.Checked = True) Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE")
                Else
                    ' Used when no enhanced option is selected; this command has no PHY field.
                    MT8852B_Tester.SendGPIB("ULPDUTTXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text)
                End If
                ' Waits for the device to report the Tx start; the returned value is not checked.
                WaitDUTHCIcmds("Tx Test")
            End If
            ' Makes the same choice as the HCI_4 block, but the enhanced command has no leading
            ' "4,".
            If HCI_3.Checked = True Then
                If LE_2_Radio_TX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE")
                ElseIf BLR_2_Radio_TX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", LR2")
                ElseIf BLR_8_Radio_TX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", LR8")
                ElseIf CTE_Radio_TX.Checked = True Then
                    Dim RFPort As String = ""
                    If AntA.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim NOAnt As Integer = 0
                    If TX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(TX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & "," & NOAnt & "," & TX_Ant_Pattern.Text)
                    End If
                ElseIf CTE_2_Radio_TX.Checked = True Then
                    Dim RFPort As String = ""
                    If AntA.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim NOAnt As Integer = 0
                    If TX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(TX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & RFPort & "," & NOAnt & "," & TX_Ant_Pattern.Text)
                    End If
                ElseIf (BT5NewCTRL.Checked = True Or BT5_1NewCTRL.Checked = True) Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE")
                Else
                    MT8852B_Tester.SendGPIB("ULPDUTTXTEST " & channel.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text)
                End If
                WaitDUTHCIcmds("Tx Test")
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Picks one Rx command per checked HCI box, in this order: LE 2M, BLR, CTE, CTE on 2LE,
    ''' LE_Stable_RX, the BT5 boxes, then plain ULPDUTRXTEST.
    ''' </summary>
    Private Sub cmdRxTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRxTest.Click
        ' This follows the same end-then-start order as the Tx test. As there, the cursor is
        ' restored after the If, so it is also reset when the end step fails.
        HCIErrorTimeoutFlag = False
        Me.Cursor = Cursors.WaitCursor
        MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
        If (WaitDUTHCIcmds("Test End") = True) And (HCIErrorTimeoutFlag = False) Then
            Dim channel As Integer
            ' Uses the Rx channel box with the same frequency-to-index mapping as the Tx handler.
            channel = (Integer.Parse(Split(cmbChannelRxTests.Text, " ")(0)) - 2402) / 2
            ' In this block every enhanced Rx command carries a leading "3,".
            If HCI_4.Checked = True Then
                If LE_2_Radio_RX.Checked = True Then
                    ' For the 2LE and BLR choices, LE_Stable_RX only switches the last field
                    ' between STABLE and STANDARD.
                    If LE_Stable_RX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST 3," & channel.ToString() & ", 2LE,STABLE") 'Enh Rx Hci Test For 2LE Stable PHY
                    Else
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST 3," & channel.ToString() & ", 2LE,STANDARD") 'Enh Rx Hci Test For 2LE Standard PHY
                    End If

                ElseIf BLR_2_Radio_RX.Checked = True Or BLR_8_Radio_RX.Checked = True Then
                    ' BLR_2 and BLR_8 both produce the same "BLR" command, so the Rx side does not
                    ' tell LR2 from LR8.
                    If LE_Stable_RX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST 3," & channel.ToString() & ", BLR,STABLE") 'Enh Rx Hci Test For BLR Stable PHY
                    Else
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST 3," & channel.ToString() & ", BLR,STANDARD") 'Enh Rx Hci Test For BLR Standard PHY
                    End If
                ElseIf CTE_Radio_RX.Checked = True Then
                    Dim RFPort As String = ""
                    ' The Rx CTE port comes from AntARX, not from the Tx antenna control.
                    If AntARX.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim CTEts As String = ""
                    ' The CTE slot field is "1US" when the slot-1 box is checked, and "2US"
                    ' otherwise.
                    If CTE_Slot1_CheckBox.Checked = True Then
                        CTEts = "1US"
                    Else
                        CTEts = "2US"
                    End If
                    Dim NOAnt As Integer = 0
                    ' The pattern is encoded as on the Tx side: "0" becomes ",0", and "1,2"
                    ' becomes ",2,1,2". The modulation field is always STANDARD here, whatever
                    ' LE_Stable_RX shows.
                    If RX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", BLE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(RX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", BLE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & "," & NOAnt & "," & RX_Ant_Pattern.Text)
                    End If
                ElseIf CTE_2_Radio_RX.Checked = True Then
                    Dim RFPort As String = ""
                    If AntARX.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim CTEts As String = ""
                    If CTE_Slot1_CheckBox.Checked = True Then
                        CTEts = "1US"
                    Else
                        CTEts = "2US"
                    End If
                    Dim NOAnt As Integer = 0
                    If RX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", 2LE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(RX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", 2LE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & "," & NOAnt & "," & RX_Ant_Pattern.Text)
                    End If
                ElseIf LE_Stable_RX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST 3," & channel.ToString() & ", BLE,STABLE") 'Enh Rx Hci Test For BLE Stable PHY
                ElseIf BT5NewCTRL.Checked = True Or BT5_1NewCTRL.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST 3," & channel.ToString() & ", BLE,STANDARD") 'Enh Rx Hci Test For BLE Standard PHY
                Else
                    ' The plain Rx command carries only the channel index.
                    MT8852B_Tester.SendGPIB("ULPDUTRXTEST " & channel.ToString())
                End If
                ' Waits for the device to report the Rx start; the returned value is not checked.
                WaitDUTHCIcmds("Rx Test")
            End If
            ' Makes the same choice as the HCI_4 block, but the enhanced command has no leading
            ' "3,".
            If HCI_3.Checked = True Then
                If LE_2_Radio_RX.Checked = True Then
                    If LE_Stable_RX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST " & channel.ToString() & ", 2LE,STABLE") 'Enh Rx Hci Test For 2LE Stable PHY
                    Else
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST " & channel.ToString() & ", 2LE,STANDARD") 'Enh Rx Hci Test For 2LE Standard PHY
                    End If

                ElseIf BLR_2_Radio_RX.Checked = True Or BLR_8_Radio_RX.Checked = True Then
                    If LE_Stable_RX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST " & channel.ToString() & ", BLR,STABLE") 'Enh Rx Hci Test For BLR Stable PHY
                    Else
                        MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST " & channel.ToString() & ", BLR,STANDARD") 'Enh Rx Hci Test For BLR Standard PHY
                    End If
                ElseIf CTE_Radio_RX.Checked = True Then
                    Dim RFPort As String = ""
                    If AntARX.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim CTEts As String = ""
                    If CTE_Slot1_CheckBox.Checked = True Then
                        CTEts = "1US"
                    Else
                        CTEts = "2US"
                    End If
                    Dim NOAnt As Integer = 0
                    If RX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", BLE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(RX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", BLE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & "," & NOAnt & "," & RX_Ant_Pattern.Text)
                    End If
                ElseIf CTE_2_Radio_RX.Checked = True Then
                    Dim RFPort As String = ""
                    If AntARX.Checked = True Then
                        RFPort = "A"
                    Else
                        RFPort = "B"
                    End If
                    Dim CTEts As String = ""
                    If CTE_Slot1_CheckBox.Checked = True Then
                        CTEts = "1US"
                    Else
                        CTEts = "2US"
                    End If
                    Dim NOAnt As Integer = 0
                    If RX_Ant_Pattern.Text = "0" Then
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", 2LE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & ",0")
                    Else
                        NOAnt = Split(RX_Ant_Pattern.Text, ",").Length
                        MT8852B_Tester.SendGPIB("ULPDUTCTERXTEST " & channel.ToString() & ", 2LE, STANDARD, ON," & CTETypeRX.Text & "," & txtCTELengthRX.Text & "," & CTEts & "," & txtNoAntennaRX.Text & "," & RFPort & "," & NOAnt & "," & RX_Ant_Pattern.Text)
                    End If
                ElseIf LE_Stable_RX.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST " & channel.ToString() & ", BLE,STABLE") 'Enh Rx Hci Test For BLE Stable PHY
                ElseIf BT5NewCTRL.Checked = True Or BT5_1NewCTRL.Checked = True Then
                    MT8852B_Tester.SendGPIB("ULPDUTENHRXTEST " & channel.ToString() & ",BLE,STANDARD") 'Enh Rx Hci Test For BLE Standard PHY
                Else
                    MT8852B_Tester.SendGPIB("ULPDUTRXTEST " & channel.ToString())
                End If
                WaitDUTHCIcmds("Rx Test")
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ends whatever test is running without reading a packet count, so it serves Tx and Rx alike.
    ''' It does not clear HCIErrorTimeoutFlag and ignores what the wait returns.
    ''' </summary>
    Private Sub cmdTxTestEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTxTestEnd.Click
        Me.Cursor = Cursors.WaitCursor
        MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
        WaitDUTHCIcmds("Test End")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdRxTestEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRxTestEnd.Click
        Me.Cursor = Cursors.WaitCursor
        Dim PacketString As String = Nothing
        ' Unlike the other end calls, this one keeps the instrument reply so the count can be read
        ' from it.
        PacketString = MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
        ' The reply needs at least two comma-separated fields, or Str(1) throws.
        Dim Str() As String = PacketString.Split(","c)
        ' The second field is parsed as a Double using the current culture. A non-numeric field
        ' throws before the wait runs, which leaves the wait cursor showing.
        TestEndPacketCount = Double.Parse(Str(1))
        ' The count is read before the "Test End" step is awaited, so it is stored whatever the
        ' wait returns.
        WaitDUTHCIcmds("Test End")
        Me.Cursor = Cursors.Default
        ' RxTestEnded is set only when RxTestRun says an Rx test was started; neither flag is
        ' cleared here.
        If RxTestRun = True Then
            RxTestEnded = True
        End If
        ' Runs after every end request, whether or not an Rx run was marked.
        labelrxtestinfoifEUTcontrolAfterTest()
    End Sub
#End Region

    ''' <summary>
    ''' Any key pressed while Ctrl is held, including auto-repeat, turns BothGraphZooming on. Any
    ''' key pressed without Ctrl turns it off.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True Then
            BothGraphZooming = True
        Else
            BothGraphZooming = False
        End If
    End Sub

    ''' <summary>
    ''' Releasing any key turns BothGraphZooming off, even while Ctrl is still held, until the next
    ''' key-down with Ctrl.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        BothGraphZooming = False
    End Sub
End Class
