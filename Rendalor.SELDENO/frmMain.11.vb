' Sets up three graph controls for power, frequency and packet-error-rate plots, and drives
' transmit and receive measurements on a Bluetooth low energy tester over GPIB. All three graph
' loaders attach the same ZoomGraphs handler, so zooming any graph reaches one routine, and each
' loader reads form controls at the moment it runs. The continuous-measurement click works in a
' fixed order: optional signal-generator setup through its own VISA session, then any pending
' capture-period change, then an HCI restart of the device's transmit test, and finally the option
' check that decides whether TxTestsContinuous starts. ConfigurePktGen prepares the instrument for
' receive testing and enables the single-run button that calls PktGenRun.
Imports VisaNS
Imports visa32cs
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the power-versus-time graph in Panel2 with marker A at 0.2 and marker B at 0.3, the
    ''' same positions and time axis as the frequency graph, so markers line up between the two
    ''' plots. Each call adds the ZoomGraphs handler again, so calling this twice makes one zoom run
    ''' that handler twice.
    ''' </summary>
    Private Sub LoadPowerGraph()
        PwrGraph.Name = "Power"
        PwrGraph.TradeMark.Text = "Rendalor"
        PwrGraph.TradeMark.Colour = System.Drawing.Color.DarkGray
        PwrGraph.BackColor = System.Drawing.Color.Ivory
        PwrGraph.Dock = System.Windows.Forms.DockStyle.Fill
        PwrGraph.LimitXScaleToZero = False

        With PwrGraph
            .Location = New System.Drawing.Point(0, 0)
            .MarkDarkAxis = True
            Dim markera As New PWGraph.Marker
            markera.Colour = Color.Red
            markera.Name = "A"
            markera.Position = 0.2F
            Dim markerb As New PWGraph.Marker
            markerb.Colour = Color.Blue
            markerb.Name = "B"
            markerb.Position = 0.3F
            ' Clearing first leaves exactly these two markers even if the control already held
            ' some.
            .Markers.Clear()
            .Markers.Add(markera)
            .Markers.Add(markerb)
            .Name = "graph"
            .Clear()
            .ShowPoints = False
            .Size = New System.Drawing.Size(778, 406)
            .TabIndex = 0
            Dim X_axis As New PWGraph.Axis("Time (milliseconds)", 0.0F, 0.5F, 0.05F)
            X_axis.Units = "ms"
            .X_Axis = X_axis
            Dim Y_axis As New PWGraph.Axis("Power (dBm)", 20.0F, -90.0F, -10.0F)
            Y_axis.Units = "dBm"
            .Y_Axis = Y_axis

            'Customize the menu
            Dim m As System.Windows.Forms.ContextMenuStrip = .ContextMenuStrip
            ' Items looks up by key and yields Nothing for an unknown key, so the graph's context
            ' menu must contain all three names or these lines throw NullReferenceException.
            m.Items("MenuItemSaveData").Visible = False
            m.Items("MenuItemSaveSeries").Visible = False
            m.Items("MenuItemFastRender").Visible = False
        End With
        'Add a handler for the ZoomEvent event
        AddHandler PwrGraph.ZoomEvent, AddressOf ZoomGraphs

        GraphsContainer.Panel2.Controls.Add(PwrGraph)
    End Sub

    ''' <summary>
    ''' Builds the frequency-deviation graph in Panel1 of the container, with the same markers and
    ''' time axis as the power graph so the two stay comparable.
    ''' </summary>
    Private Sub LoadFreqGraph()
        FreqGraph.Name = "Freq"
        FreqGraph.TradeMark.Text = "Rendalor"
        FreqGraph.TradeMark.Colour = System.Drawing.Color.DarkGray
        FreqGraph.BackColor = System.Drawing.Color.Ivory
        FreqGraph.Dock = System.Windows.Forms.DockStyle.Fill
        FreqGraph.LimitXScaleToZero = False

        With FreqGraph
            .Location = New System.Drawing.Point(0, 0)
            .MarkDarkAxis = True
            Dim markera As New PWGraph.Marker
            markera.Colour = Color.Red
            markera.Name = "A"
            markera.Position = 0.2F
            Dim markerb As New PWGraph.Marker
            markerb.Colour = Color.Blue
            markerb.Name = "B"
            markerb.Position = 0.3F
            .Markers.Clear()
            .Markers.Add(markera)
            .Markers.Add(markerb)
            .Clear()
            .ShowPoints = False
            .Size = New System.Drawing.Size(906, 410)
            .TabIndex = 0
            Dim X_axis As New PWGraph.Axis("Time (milliseconds)", 0.0F, 0.5F, 0.05F)
            X_axis.Units = "ms"
            .X_Axis = X_axis

            ' The bounds are picked from the radio buttons at call time: LE_1, BLR_2 or BLR_8
            ' checked gives the 350 kHz bounds, any other mode the wider 650 kHz bounds, so a
            ' later mode change needs this graph rebuilt to take effect.
            If LE_1_Radio_TX.Checked Or BLR_2_Radio_TX.Checked Or BLR_8_Radio_TX.Checked Then
                Dim Y_axis As New PWGraph.Axis("Frequency (kHz)", 350.0F, -350.0F, -50.0F)
                Y_axis.Units = "kHz"
                .Y_Axis = Y_axis
                .Refresh()
            Else

                Dim Y_axis As New PWGraph.Axis("Frequency (kHz)", 650.0F, -650.0F, -50.0F)
                Y_axis.Units = "kHz"
                .Y_Axis = Y_axis
                .Refresh()

            End If

            'Customize the menu
            Dim m As System.Windows.Forms.ContextMenuStrip = .ContextMenuStrip
            m.Items("MenuItemSaveData").Visible = False
            m.Items("MenuItemSaveSeries").Visible = False
            m.Items("MenuItemFastRender").Visible = False
        End With
        'Add a handler for the ZoomEvent event
        AddHandler FreqGraph.ZoomEvent, AddressOf ZoomGraphs

        GraphsContainer.Panel1.Controls.Add(FreqGraph)
    End Sub

    ''' <summary>
    ''' Builds the packet-error-rate graph against power in Panel1 of the form, with no markers and
    ''' no fixed size because it fills its parent.
    ''' </summary>
    Private Sub LoadSensGraph()
        SensGraph.Name = "Sensitivity"
        SensGraph.TradeMark.Text = "Rendalor"
        SensGraph.TradeMark.Colour = System.Drawing.Color.DarkGray
        SensGraph.BackColor = System.Drawing.Color.Ivory
        SensGraph.Dock = System.Windows.Forms.DockStyle.Fill
        SensGraph.LimitXScaleToZero = False

        With SensGraph
            .Location = New System.Drawing.Point(0, 0)
            .MarkDarkAxis = True
            .Markers.Clear()
            .Clear()
            .ShowPoints = False
            .TabIndex = 0
            ' CSng throws InvalidCastException when startpwr or stoppwr holds empty or non-numeric
            ' text, so both boxes must hold numbers before this runs; for example "-20" and "-95"
            ' give an axis from -20 to -95 with step -5.
            Dim X_axis As New PWGraph.Axis("Power (dBm)", CSng(startpwr.Text), CSng(stoppwr.Text), -5)
            X_axis.Units = "dBm"
            .X_Axis = X_axis
            Dim Y_axis As New PWGraph.Axis("PER (%)", 100.0F, -2, -10)
            Y_axis.Units = "PER %"
            .Y_Axis = Y_axis
            'Customize the menu
            Dim m As System.Windows.Forms.ContextMenuStrip = .ContextMenuStrip
            m.Items("MenuItemSaveData").Visible = False
            m.Items("MenuItemSaveSeries").Visible = False
            m.Items("MenuItemFastRender").Visible = False
        End With
        'Add a handler for the ZoomEvent event
        AddHandler SensGraph.ZoomEvent, AddressOf ZoomGraphs

        Panel1.Controls.Add(SensGraph)
    End Sub

    ''' <summary>
    ''' Starts continuous transmit measurement in stages so that the generator is streaming and the
    ''' device is transmitting before TxTestsContinuous is reached; only the final option check runs
    ''' every time.
    ''' </summary>
    Private Sub cmdContMeas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContMeas.Click
        Dim CenterFrequency As String
        Dim myVisa As visa32

        'new code for mt8852B LE SIG GEN

        If MT8852B_26_VSG.Checked = True Then
            ' This VISA session exists only for the generator setup and is disposed in Finally,
            ' including when a write or a parse throws.
            myVisa = New visa32
            myVisa.Open("GPIB0::26::INSTR")
            Try
            myVisa.Clear()
            myVisa.Write("OPMD LESIGGEN")
            Dim getAck As Boolean = False

            ' Polls *OPC? every 100 ms until the trimmed reply parses to 1; a non-numeric reply
            ' makes Integer.Parse throw, and the loop blocks the UI thread while it waits.
            While Not getAck
                Dim result As String = myVisa.Query("*OPC?").Trim

                If Integer.Parse(result) = 1 Then
                    getAck = True

                Else
                    getAck = False
                    System.Threading.Thread.Sleep(100)

                End If

            End While

            ' Takes the first space-separated token of the channel text, so "2440 MHz" gives 2440;
            ' Integer.Parse throws if that token is not a whole number, and the result goes back
            ' to text when stored in the String variable.
            CenterFrequency = Integer.Parse(Split(cmbChannel.Text, " ")(0))

            ' The six packet commands differ only in the mode token (BLE, 2LE, LR2 or LR8) and
            ' whether the CTE field is ON. Each check is separate, so every checked option sends
            ' its own command, and with none checked no packet command is sent while the wait
            ' below still runs.
            If LE_1_Radio_TX.Checked Then
                myVisa.Write("LEPKTGENX " & txtDataPktSyncWord.Text & "," & cmbPayload.Text & "," & "625" & "," & CenterFrequency & "," & "0" & "," & "0" & "," & "OFF" & "," & "OFF" & "," & txtPayloadLength.Text & "," & "BLE" & "," & "OFF" & "," & CTEType.Text & "," & txtCTELength.Text & "," & "START")
            End If

            If LE_2_Radio_TX.Checked Then
                myVisa.Write("LEPKTGENX " & txtDataPktSyncWord.Text & "," & cmbPayload.Text & "," & "625" & "," & CenterFrequency & "," & "0" & "," & "0" & "," & "OFF" & "," & "OFF" & "," & txtPayloadLength.Text & "," & "2LE" & "," & "OFF" & "," & CTEType.Text & "," & txtCTELength.Text & "," & "START")
            End If
            If BLR_2_Radio_TX.Checked Then
                myVisa.Write("LEPKTGENX " & txtDataPktSyncWord.Text & "," & cmbPayload.Text & "," & "625" & "," & CenterFrequency & "," & "0" & "," & "0" & "," & "OFF" & "," & "OFF" & "," & txtPayloadLength.Text & "," & "LR2" & "," & "OFF" & "," & CTEType.Text & "," & txtCTELength.Text & "," & "START")
            End If
            If BLR_8_Radio_TX.Checked Then
                myVisa.Write("LEPKTGENX " & txtDataPktSyncWord.Text & "," & cmbPayload.Text & "," & "625" & "," & CenterFrequency & "," & "0" & "," & "0" & "," & "OFF" & "," & "OFF" & "," & txtPayloadLength.Text & "," & "LR8" & "," & "OFF" & "," & CTEType.Text & "," & txtCTELength.Text & "," & "START")
            End If
            If CTE_Radio_TX.Checked Then
                myVisa.Write("LEPKTGENX " & txtDataPktSyncWord.Text & "," & cmbPayload.Text & "," & "625" & "," & CenterFrequency & "," & "0" & "," & "0" & "," & "OFF" & "," & "OFF" & "," & txtPayloadLength.Text & "," & "BLE" & "," & "ON" & "," & CTEType.Text & "," & txtCTELength.Text & "," & "START")
            End If
            If CTE_2_Radio_TX.Checked Then
                myVisa.Write("LEPKTGENX " & txtDataPktSyncWord.Text & "," & cmbPayload.Text & "," & "625" & "," & CenterFrequency & "," & "0" & "," & "0" & "," & "OFF" & "," & "OFF" & "," & txtPayloadLength.Text & "," & "2LE" & "," & "ON" & "," & CTEType.Text & "," & txtCTELength.Text & "," & "START")
            End If
            ' Clearing the flag makes the second loop wait for the packet command to finish
            ' instead of reusing the earlier acknowledgement.
            getAck = False

            While Not getAck
                Dim result1 As String = myVisa.Query("*OPC?").Trim

                If Integer.Parse(result1) = 1 Then
                    getAck = True

                Else
                    getAck = False
                    System.Threading.Thread.Sleep(100)

                End If

            End While
            Finally
                myVisa.Dispose()
            End Try
        End If

        ' Deal with a change in the time period
        If TimePeriodDirty Then
            ' Passing Nothing for sender and arguments reuses the Enter handler to apply a pending
            ' capture-period edit before measuring.
            txtCapturePeriod_Enter(Nothing, Nothing)
        End If

        If Not optNoHCIControl.Checked Then
            HCIErrorTimeoutFlag = False
            Me.Cursor = Cursors.WaitCursor

            'End the test to accomodate inactivity timeouts
            MT8852B_Tester.QueryGPIB("ULPDUTTSTEND")
            ' The HCI_4 and HCI_3 branches send the same commands except that the enhanced
            ' transmit command under HCI_4 carries an extra leading "4," argument.
            If HCI_4.Checked Then
                ' And does not short-circuit: WaitDUTHCIcmds runs first, then the timeout flag
                ' cleared above is read after that call could set it, and the transmit test starts
                ' only when both show success.
                If WaitDUTHCIcmds("Test End") = True And HCIErrorTimeoutFlag = False Then
                    ' Turns the channel frequency into an index: 2440 gives (2440 - 2402) / 2 =
                    ' 19. The division yields a Double, and storing it in an Integer rounds halves
                    ' to even, so 2441 gives 19.5 and becomes 20.
                    Dim RFCh As Integer = ((Integer.Parse(Split(cmbChannel.Text, " ")(0))) - 2402) / 2
                    If LE_2_Radio_TX.Checked Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " 2LE")
                    ElseIf BLR_2_Radio_TX.Checked Then

                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " LR2")
                    ElseIf BLR_8_Radio_TX.Checked Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST 4," & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " LR8")
                    ElseIf CTE_Radio_TX.Checked Then
                        Dim temp As String = ""
                        ' The antenna letter is A when AntA is checked and B in every other case.
                        If AntA.Checked Then
                            temp = "A"
                        Else
                            temp = "B"
                        End If

                        Dim counter = 0
                        ' A pattern of exactly "0" sends a count of 0 and no pattern; otherwise
                        ' the count is the number of comma-separated entries, so "1,2,3" gives 3,
                        ' and the raw pattern text follows it.
                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & "0")
                        Else
                            counter = (TX_Ant_Pattern.Text.Split(","c).Length)
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & counter & "," & TX_Ant_Pattern.Text)
                        End If
                    ElseIf CTE_2_Radio_TX.Checked Then
                        Dim temp As String = ""
                        If AntA.Checked Then
                            temp = "A"
                        Else
                            temp = "B"
                        End If
                        Dim counter = 0
                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & "0")
                        Else
                            counter = (TX_Ant_Pattern.Text.Split(","c).Length)
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & counter & "," & TX_Ant_Pattern.Text)
                        End If

                    Else
                        ' With no enhanced or CTE mode checked, the plain transmit test is sent,
                        ' with no mode token.
                        MT8852B_Tester.SendGPIB("ULPDUTTXTEST " & RFCh.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text)
                    End If
                    ' Waits for the device to acknowledge the transmit test before the cursor is
                    ' restored and the continuous measurement begins.
                    WaitDUTHCIcmds("Tx Test")

                End If
            End If

            If HCI_3.Checked Then
                If WaitDUTHCIcmds("Test End") = True And HCIErrorTimeoutFlag = False Then
                    Dim RFCh As Integer = ((Integer.Parse(Split(cmbChannel.Text, " ")(0))) - 2402) / 2
                    If LE_2_Radio_TX.Checked Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " 2LE")
                    ElseIf BLR_2_Radio_TX.Checked Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " LR2")
                    ElseIf BLR_8_Radio_TX.Checked Then
                        MT8852B_Tester.SendGPIB("ULPDUTENHTXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " LR8")
                    ElseIf CTE_Radio_TX.Checked Then
                        Dim temp As String = ""
                        If AntA.Checked Then
                            temp = "A"
                        Else
                            temp = "B"
                        End If

                        Dim counter = 0
                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & "0")
                        Else
                            counter = (TX_Ant_Pattern.Text.Split(","c).Length)
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " BLE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & counter & "," & TX_Ant_Pattern.Text)
                        End If
                    ElseIf CTE_2_Radio_TX.Checked Then
                        Dim temp As String = ""
                        If AntA.Checked Then
                            temp = "A"
                        Else
                            temp = "B"
                        End If
                        Dim counter = 0
                        If TX_Ant_Pattern.Text = "0" Then
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & "0")
                        Else
                            counter = (TX_Ant_Pattern.Text.Split(","c).Length)
                            MT8852B_Tester.SendGPIB("ULPDUTCTETXTEST " & RFCh.ToString & "," & txtPayloadLength.Text & "," & cmbPayload.Text & "," & " 2LE, ON," & CTEType.Text & "," & txtCTELength.Text & "," & txtNoAntenna.Text & "," & temp & "," & counter & "," & TX_Ant_Pattern.Text)
                        End If
                    Else
                        MT8852B_Tester.SendGPIB("ULPDUTTXTEST " & RFCh.ToString() & "," & txtPayloadLength.Text & "," & cmbPayload.Text)
                    End If

                End If
                ' Unlike the HCI_4 branch, this wait sits outside the inner If, so it runs even
                ' when the Test End wait failed or timed out.
                WaitDUTHCIcmds("Tx Test")
            End If
            Me.Cursor = Cursors.Default
        End If
        ' When Option27 returns False, a warning is shown, Buttons(False) disables the measurement
        ' buttons and only the connect button stays enabled, so the continuous test does not
        ' start.
        If Not Option27() Then
            MessageBox.Show("Bluetooth low energy Option installed in MT8852B.", "Bluetooth low energy Measurement Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Buttons(False)
            cmdGPIBConnect.Enabled = True
        Else
            TxTestsContinuous()
        End If

    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    '**************************** Sensitivity test section **************************

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAboutBox.ShowDialog()

    End Sub

    ''' <summary>
    ''' Prepares the instrument for receive testing. The run flags are cleared first so state from
    ''' an earlier run does not carry over, Reset follows the two setup commands and precedes the
    ''' Save calls and the switch to signal-generator mode, and the single-run button is enabled
    ''' only after OperationComplete returns.
    ''' </summary>
    Public Sub ConfigurePktGen()
        RxTestRun = False
        RxTestEnded = False
        ResetRxInfoLabel()

        ' HourGlass is paired with NormalPointer after the completion wait, so the busy indication
        ' covers the whole configuration sequence.
        HourGlass("Configuring MT8852B for Rx Testing")

        MT8852B_Tester.SendGPIB("SCPTSEL 9")
        MT8852B_Tester.SendGPIB("PATHOFF 9, OFF")
        MT8852B_Tester.Reset()

        'Reconfigure use of the External RF input and port
        MT8852B_Tester.System.SaveEUTSource()
        MT8852B_Tester.System.SaveBaudRate()
        MT8852B_Tester.System.SaveUSBPort()
        MT8852B_Tester.System.SaveHandshaking()
        MT8852B_Tester.SendGPIB("OPMD LESIGGEN")
        MT8852B_Tester.OperationComplete()
        NormalPointer()
        cmdRunRxOnce.Enabled = True
        cmdStopRxTest.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets both receive flags to a known running, not-ended state before handing control to
    ''' PktGenRun.
    ''' </summary>
    Private Sub cmdRunRxOnce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunRxOnce.Click
        ' call code to run and evaluate Rx once only sensitivty test
        RxTestEnded = False
        RxTestRun = True

        PktGenRun(False)
    End Sub

End Class
