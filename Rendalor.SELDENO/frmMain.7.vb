' Event handlers of the main form that start a single capture and manage the capture period,
' packet type and script tree. The capture handler may first drive a VISA instrument at GPIB
' address 26 as a packet generator, then may reset and restart the DUT's transmit test through
' MT8852B_Tester, and then runs TxTests. TimePeriodDirty links the period box to the capture
' button: a typed value that was never confirmed with Enter is applied before the measurement
' starts. The script-tree menu handlers act on MT8852B_View.SelectedNode, which the MouseDown
' handler sets to the node under the pointer.
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three stages run in a fixed order: generator setup, then the DUT test start, then the
    ''' period refresh and measurement. The TxTests call comes only after Option27 succeeds.
    ''' </summary>
    Private Sub cmdCaptureOnce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptureOnce.Click

        ' Handle the CTE Constant signal TX Control
        If MT8852B_26_VSG.Checked Then
            ' A separate VISA session is opened for each click and is disposed once the generator
            ' has been started.
            Dim MT8852BVisaObject As New visa32cs.visa32

            ' Setup and run the VSG
            MT8852BVisaObject.Open("GPIB0::26::INSTR")
            MT8852BVisaObject.Clear()

            ' Set the MT8852B's VSG to BLE mode
            MT8852BVisaObject.Write("OPMD LESIGGEN")
            'Wait for the GPIB commands to complete
            Dim timeoutflag As Boolean
            ' Polls *OPC? every 100 ms until the trimmed reply parses to 1, so the mode change
            ' finishes before any packet command is sent.
            timeoutflag = False
            While Not timeoutflag
                Dim ReturnValue As String
                ReturnValue = MT8852BVisaObject.Query("*OPC?").Trim
                If Integer.Parse(ReturnValue) = "1" Then
                    timeoutflag = True
                Else
                    timeoutflag = False
                    System.Threading.Thread.Sleep(100)
                End If
            End While

            Dim freq As String
            ' Takes the first space-separated token of the channel text as the carrier value; for
            ' example, "2426 ..." gives 2426. The DUT path below turns the same token into a
            ' channel index.
            freq = Int32.Parse(Split(cmbChannel.Text, " ")(0))

            ' These six If blocks are independent, so each checked option sends its own LEPKTGENX.
            ' The commands differ only in the PHY token (BLE, 2LE, LR2, LR8) and the CTE flag (OFF
            ' or ON); every other field comes from the same text boxes.
            If LE_1_Radio_TX.Checked = True Then
                MT8852BVisaObject.Write("LEPKTGENX " & txtDataPktSyncWord.Text &
                                    "," & cmbPayload.Text & ",625," & freq &
                                    ",0,0,OFF,OFF," & txtPayloadLength.Text & ",BLE,OFF," & CTEType.Text & "," &
                                    txtCTELength.Text & ",START")
            End If

            If LE_2_Radio_TX.Checked = True Then
                MT8852BVisaObject.Write("LEPKTGENX " & txtDataPktSyncWord.Text &
                                    "," & cmbPayload.Text & ",625," & freq &
                                    ",0,0,OFF,OFF," & txtPayloadLength.Text & ",2LE,OFF," & CTEType.Text & "," &
                                    txtCTELength.Text & ",START")
            End If

            If BLR_2_Radio_TX.Checked = True Then
                MT8852BVisaObject.Write("LEPKTGENX " & txtDataPktSyncWord.Text &
                                    "," & cmbPayload.Text & ",625," & freq &
                                    ",0,0,OFF,OFF," & txtPayloadLength.Text & ",LR2,OFF," & CTEType.Text & "," &
                                    txtCTELength.Text & ",START")
            End If

            If BLR_8_Radio_TX.Checked = True Then
                MT8852BVisaObject.Write("LEPKTGENX " & txtDataPktSyncWord.Text &
                                    "," & cmbPayload.Text & ",625," & freq &
                                    ",0,0,OFF,OFF," & txtPayloadLength.Text & ",LR8,OFF," & CTEType.Text & "," &
                                    txtCTELength.Text & ",START")
            End If

            If CTE_Radio_TX.Checked = True Then
                MT8852BVisaObject.Write("LEPKTGENX " & txtDataPktSyncWord.Text &
                                    "," & cmbPayload.Text & ",625," & freq &
                                    ",0,0,OFF,OFF," & txtPayloadLength.Text & ",BLE,ON," & CTEType.Text & "," &
                                    txtCTELength.Text & ",START")
            End If

            If CTE_2_Radio_TX.Checked = True Then
                MT8852BVisaObject.Write("LEPKTGENX " & txtDataPktSyncWord.Text &
                                    "," & cmbPayload.Text & ",625," & freq &
                                    ",0,0,OFF,OFF," & txtPayloadLength.Text & ",2LE,ON," & CTEType.Text & "," &
                                    txtCTELength.Text & ",START")
            End If


            'Wait for the SG to start
            timeoutflag = False
            ' Same completion poll as above, so the session is not disposed until the generator
            ' reports that the start command has completed.
            While Not timeoutflag
                Dim ReturnValue As String
                ReturnValue = MT8852BVisaObject.Query("*OPC?").Trim
                If Integer.Parse(ReturnValue) = "1" Then
                    timeoutflag = True
                Else
                    timeoutflag = False
                    System.Threading.Thread.Sleep(100)
                End If
            End While
            MT8852BVisaObject.Dispose()
        End If

        ' Handle the DUT HCI control
        If optNoHCIControl.Checked = False Then
            Dim freq As Integer
            Dim phystr As String
            Dim AntNum As Integer

            ' The flag is cleared before any DUT command so that a timeout left over from an
            ' earlier call cannot block this run; WaitDUTHCIcmds is checked together with it.
            HCIErrorTimeoutFlag = False
            Me.Cursor = Cursors.WaitCursor
            ' Ends any test still running on the DUT before a new transmit test is requested; the
            ' reply text is not used.
            MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
            If WaitDUTHCIcmds("Test End") And HCIErrorTimeoutFlag = False Then
                ' Converts the carrier value to a channel index: (2426 - 2402) / 2 = 12, and 2480
                ' gives 39. CInt uses banker's rounding, so an odd value such as 2403 gives 0.5
                ' and rounds to 0.
                freq = CInt((Int32.Parse(Split(cmbChannel.Text, " ")(0)) - 2402) / 2)
                ' In the HCI_4 branch the enhanced transmit command carries a leading "4,"
                ' argument. The HCI_3 branch below sends the same commands without it.
                If HCI_4.Checked = True Then
                    ' Start TX test
                    If LE_2_Radio_TX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & freq.ToString & "," &
                                         txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE")
                    ElseIf BLR_2_Radio_TX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & freq.ToString & "," &
                                      txtPayloadLength.Text & "," & cmbPayload.Text & ", LR2")
                    ElseIf BLR_8_Radio_TX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & freq.ToString & "," &
                                      txtPayloadLength.Text & "," & cmbPayload.Text & ", LR8")

                    ElseIf CTE_Radio_TX.Checked Then

                        ' phystr holds the antenna letter, A or B, and not a PHY name.
                        phystr = ""
                        If AntA.Checked Then
                            phystr = "A"
                        Else
                            phystr = "B"
                        End If
                        AntNum = 0

                        ' A pattern of "0" sends an antenna count of 0 and no pattern. Otherwise
                        ' the count is the number of comma-separated entries followed by the
                        ' pattern itself; for example, "0,1,2" gives 3,0,1,2.
                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                       txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," _
                                        & CTEType.Text & "," & txtCTELength.Text & "," &
                                        txtNoAntenna.Text & "," & phystr & ",0")
                        Else
                            AntNum = TX_Ant_Pattern.Text.Split(",").Length
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                       txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," _
                                        & CTEType.Text & "," & txtCTELength.Text & "," &
                                        txtNoAntenna.Text & "," & phystr & "," & AntNum & "," & TX_Ant_Pattern.Text)
                        End If


                    ElseIf CTE_2_Radio_TX.Checked Then

                        phystr = ""
                        If AntA.Checked Then
                            phystr = "A"
                        Else
                            phystr = "B"
                        End If
                        AntNum = 0

                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                   txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," _
                                    & CTEType.Text & "," & txtCTELength.Text & "," &
                                    txtNoAntenna.Text & "," & phystr & ",0")
                        Else
                            AntNum = TX_Ant_Pattern.Text.Split(",").Length
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                      txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," _
                                       & CTEType.Text & "," & txtCTELength.Text & "," &
                                       txtNoAntenna.Text & "," & phystr & "," & AntNum & "," & TX_Ant_Pattern.Text)
                        End If

                    Else
                        ' Plain transmit test, used when none of the PHY or CTE options above is
                        ' checked, for example with LE_1_Radio_TX selected.
                        MT8852B_Tester.SendGPIB("ULPDUTTXTEST " & freq.ToString & "," &
                                       txtPayloadLength.Text & "," & cmbPayload.Text)
                    End If

                    ' wait for start to ack
                    WaitDUTHCIcmds("Tx Test")
                End If


                ' This is an independent If, not an ElseIf of the HCI_4 block, so if both boxes
                ' were checked both command sets would be sent.
                If HCI_3.Checked = True Then
                    ' Start TX test
                    If LE_2_Radio_TX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & freq.ToString & "," &
                                         txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE")
                    ElseIf BLR_2_Radio_TX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & freq.ToString & "," &
                                         txtPayloadLength.Text & "," & cmbPayload.Text & ", LR2")
                    ElseIf BLR_8_Radio_TX.Checked = True Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & freq.ToString & "," &
                                         txtPayloadLength.Text & "," & cmbPayload.Text & ", LR8")

                    ElseIf CTE_Radio_TX.Checked Then

                        phystr = ""
                        If AntA.Checked Then
                            phystr = "A"
                        Else
                            phystr = "B"
                        End If
                        AntNum = 0

                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                   txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," _
                                    & CTEType.Text & "," & txtCTELength.Text & "," &
                                    txtNoAntenna.Text & "," & phystr & ",0")
                        Else
                            AntNum = TX_Ant_Pattern.Text.Split(",").Length
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                   txtPayloadLength.Text & "," & cmbPayload.Text & ", BLE, ON," _
                                    & CTEType.Text & "," & txtCTELength.Text & "," &
                                    txtNoAntenna.Text & "," & phystr & "," & AntNum & "," & TX_Ant_Pattern.Text)
                        End If

                    ElseIf CTE_2_Radio_TX.Checked Then

                        phystr = ""
                        If AntA.Checked Then
                            phystr = "A"
                        Else
                            phystr = "B"
                        End If
                        AntNum = 0

                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                   txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," _
                                    & CTEType.Text & "," & txtCTELength.Text & "," &
                                    txtNoAntenna.Text & "," & phystr & ",0")
                        Else
                            AntNum = TX_Ant_Pattern.Text.Split(",").Length
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & freq.ToString & "," &
                                   txtPayloadLength.Text & "," & cmbPayload.Text & ", 2LE, ON," _
                                    & CTEType.Text & "," & txtCTELength.Text & "," &
                                    txtNoAntenna.Text & "," & phystr & "," & AntNum & "," & TX_Ant_Pattern.Text)
                        End If

                    Else
                        MT8852B_Tester.SendGPIB("ULPDUTTXTEST " & freq.ToString & "," &
                                         txtPayloadLength.Text & "," & cmbPayload.Text)
                    End If

                    ' wait for start to ack
                    WaitDUTHCIcmds("Tx Test")

                End If

            End If
            ' Restored whether or not the Test End wait succeeded, because the wait result only
            ' gates the commands.
            Me.Cursor = Cursors.Default
        End If

        ' Passing Nothing for the key arguments makes the period handler apply the typed value as
        ' if Enter had been pressed.
        If TimePeriodDirty Then
            txtCapturePeriod_Enter(Nothing, Nothing)
        End If

        ' Measurement needs the low energy option on the tester. If it is missing, the measurement
        ' buttons are disabled and only the connect button stays usable.
        If Option27() Then
            TxTests()
        Else
            MessageBox.Show("Bluetooth low energy Option not installed in MT8852B", "Bluetooth low energy Measurement Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Buttons(False)
            cmdGPIBConnect.Enabled = True
        End If
    End Sub

    Private Sub optAdvertising_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAdvertising.CheckedChanged
        ' The sync word box is editable only for non-advertising packets. Choosing advertising
        ' also checks optMeasTypeAdvert, whose own handler then sets Packet2Test.
        If optAdvertising.Checked Then
            txtDataPktSyncWord.Enabled = False
            optMeasTypeAdvert.Checked = True
        Else
            txtDataPktSyncWord.Enabled = True
        End If
    End Sub

    Private Sub optMeasTypeAdvert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMeasTypeAdvert.CheckedChanged
        ' Packet2Test records which packet structure the measurement decodes; each of the three
        ' measurement-type options sets one value.
        Packet2Test = ULPPacketStructure.ULPPacketTypes.BleAdvert
    End Sub

    Private Sub optMeasTypeData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMeasTypeData.CheckedChanged
        Packet2Test = ULPPacketStructure.ULPPacketTypes.BleData
    End Sub

    Private Sub optMeasTypePacket_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMeasTypePacket.CheckedChanged
        Packet2Test = ULPPacketStructure.ULPPacketTypes.BlePacket
    End Sub

    Private Sub optDataPacket_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDataPacket.CheckedChanged
        ' Only a check forces the data measurement type; unchecking leaves the measurement type
        ' unchanged.
        If optDataPacket.Checked Then
            optMeasTypeData.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A call with e = Nothing (from the capture button) or an Enter key press applies the period.
    ''' Any other key only marks the period as dirty, so the next capture applies it.
    ''' </summary>
    Public Sub txtCapturePeriod_Enter(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCapturePeriod.KeyPress
        If e Is Nothing OrElse e.KeyChar = vbCr Then
            Dim cn As New CancelEventArgs

            txtCapturePeriod_Validating(sender, cn)

            ' If validation cancels, or the box already shows the applied period, Time_Period keeps
            ' its previous value and the text box is rewritten from it below.
            If Not cn.Cancel AndAlso txtCapturePeriod.Text <> CStr(System.Math.Round(Time_Period * 1000, 3)) Then
                ' TryParse writes straight into Time_Period. The text is in milliseconds: "2"
                ' becomes 2.1 ms and then 0.0021 s.
                If Double.TryParse(txtCapturePeriod.Text, Time_Period) Then
                    Time_Period += 0.1

                    'to convert milliseconds to seconds - divide by 1000!
                    Time_Period /= 1000
                    Time_Period = System.Math.Round(Time_Period, 7)
                Else
                    MessageBox.Show(String.Format("Unable to convert {0} to Double", txtCapturePeriod.Text) _
                                        , "Convert String to Double" _
                                        , MessageBoxButtons.OK _
                                        , MessageBoxIcon.Exclamation)
                    Time_Period = 500 / 1000000.0
                End If

                ' A zero or negative result, for example "-5" giving -4.9 ms, is replaced with 0.5
                ' ms.
                If Time_Period = 0 Or Time_Period < 0 Then
                    MessageBox.Show("Invalid time period setting, changing to 0.5ms.", _
                                    "Invalid Time Period", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Time_Period = 500 / 1000000.0 'convert microseconds to seconds
                End If

            End If


            ' The box is rewritten from the applied period in milliseconds rounded to three
            ' decimals, for example 0.0021 s shows "2.1".
            txtCapturePeriod.Text = CStr(System.Math.Round(Time_Period * 1000, 3))

            ' Time_Period is re-read from the displayed text so that the stored value matches what
            ' the box shows, and the comparison above then treats it as unchanged.
            Time_Period = Single.Parse(txtCapturePeriod.Text) / 1000.0


            ' The sample count is the period in seconds times the tester sample rate, rounded by
            ' CLng.
            Num_samples = CLng(Time_Period * MT8852B_SampleRate) ' Need to sample that fast.


            Dim x_axis As PWGraph.Axis

            With PwrGraph
                ' The x axis runs from 0 to the period in milliseconds, and the last argument is
                ' one tenth of that span; a 2.1 ms period gives 0.21.
                x_axis = New PWGraph.Axis("Time (milliseconds)", 0.0F, CSng(Time_Period * 1000.0), CSng(Time_Period * 100.0))

                x_axis.Units = "ms"
                .X_Axis = x_axis

                .Refresh()
            End With

            With FreqGraph
                x_axis = New PWGraph.Axis("Time (milliseconds)", 0.0F, CSng(Time_Period * 1000.0), CSng(Time_Period * 100.0))
                x_axis.Units = "ms"
                .X_Axis = x_axis
                .Refresh()
            End With

            ' Cleared only after the new period has been applied, so that the capture button will
            ' not apply it again.
            TimePeriodDirty = False
        Else
            TimePeriodDirty = True
        End If
    End Sub

    Private Sub cmdAbortMeasurement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbortMeasurement.Click
        ' Only sets the abort flags, disables the button and shows a status message; nothing in
        ' this handler talks to the instrument.
        UserAbortted = True
        MeasAbortted = True
        cmdAbortMeasurement.Enabled = False
        lblStatus.Text = "Aborting..."
    End Sub

    Private Sub MT8852B_View_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MT8852B_View.MouseDown
        Dim node As TreeNode
        ' The node under the pointer is selected on any mouse button, so a context-menu handler
        ' that reads SelectedNode acts on the clicked node.
        node = DirectCast(MT8852B_View.GetNodeAt(e.X, e.Y), TreeNode)
        MT8852B_View.SelectedNode = node

        If node Is Nothing Then
            Return
        End If

        'Handles Popup menu on Script Objects

        'Handles Popup menu on Test Objects
        If TypeOf node.Tag Is MT8852B.Script Then
            ' A bold font marks a script or test case as selected; the menu check mirrors that
            ' state before the menu opens.
            If node.NodeFont.Bold Then
                menuSelectScript.Checked = True
            Else
                menuSelectScript.Checked = False
            End If
        ElseIf node.NodeFont IsNot Nothing Then
            If node.NodeFont.Bold Then
                menuSelectTestCase.Checked = True
            Else
                menuSelectTestCase.Checked = False
            End If
        Else
            menuSelectTestCase.Checked = False
        End If
    End Sub

    Private Sub menuSelectTestCase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuSelectTestCase.Click
        ' The item's Checked state is taken as the new selection, and the node font and the config
        ' object are both set from it.
        Dim menuitem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim treenode As TreeNode = MT8852B_View.SelectedNode

        If menuitem.Checked Then
            treenode.NodeFont = New Font(treenode.NodeFont.FontFamily, treenode.NodeFont.Size, FontStyle.Bold)
        Else
            treenode.NodeFont = New Font(treenode.NodeFont.FontFamily, treenode.NodeFont.Size, FontStyle.Regular)
        End If

        ' The tag of a test node carries the configuration object whose Selected flag the test run
        ' reads.
        Dim otvto As MT8852BTreeViewTagObject = CType(treenode.Tag, MT8852BTreeViewTagObject)
        otvto.ConfigObject.Selected = menuitem.Checked

    End Sub

    Private Sub menuitemConfigureScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuitemConfigureScript.Click
        Dim configurescript As MT8852B.Script = CType(MT8852B_View.SelectedNode.Tag, MT8852B.Script)
        ' Changes are written back to the MT8852B only when the dialog returns OK.
        If frmScriptConfigure.Display(configurescript) = Windows.Forms.DialogResult.OK Then
            HourGlass("Saving script configuration to MT8852B")
            configurescript.Save()
            ' Keeps the node text before its first colon and replaces the rest with the new script
            ' name; for example, "Script 3: Old" becomes "Script 3: NewName".
            MT8852B_View.SelectedNode.Text = MT8852B_View.SelectedNode.Text.Split(Chr(58))(0) & ": " & configurescript.ScriptName
            NormalPointer()
        End If
    End Sub

    Private Sub menuitemDefaultScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuitemDefaultScript.Click
        Dim defaultscript As MT8852B.Script = CType(MT8852B_View.SelectedNode.Tag, MT8852B.Script)
        ' HourGlass and NormalPointer bracket the instrument call, so the wait cursor and message
        ' stay shown while it runs.
        HourGlass("Defaulting script configuration")
        defaultscript.SetDefault()
        NormalPointer()
    End Sub

    Private Sub menuitemLoadScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuitemLoadScript.Click
        ' The script object is taken from the selected node's tag, and Load refreshes its details
        ' from the MT8852B.
        Dim loadscript As MT8852B.Script = CType(MT8852B_View.SelectedNode.Tag, MT8852B.Script)
        HourGlass("Load script details from MT8852B")
        loadscript.Load()
        NormalPointer()
    End Sub

End Class
