' Sets up the main form and handles its file menu. On load it loads the Gauss and interpolation
' filters, prepares the three graphs and shows the form. It then reveals extra controls for known
' command-line switches, fills the channel lists and leaves only the connect button enabled.
' Captured frequency and magnitude samples live in the shared RawSamples. They are written to CSV
' with a fixed header and read back, then reprocessed and redrawn on FreqGraph and PwrGraph.
#Region "Imports directives"
Imports Rendalor.SELDENO.MT8852B
Imports Rendalor.SELDENO.BinaryUtils.Functions

#End Region

Partial Public Class frmMain

#Region "Private member variables"
    ''' <summary>
    ''' Friend, so other parts of the form can reach them; the capture loader refreshes both after
    ''' reading a file.
    ''' </summary>
    Friend PwrGraph As New PWGraph
    Friend FreqGraph As New PWGraph
    Private SensGraph As New PWGraph
    Private _gpib_sync_lock As New GPIB_SYNC_LOCK
    ''' <summary>
    ''' The firmware feature flags all start False.
    ''' </summary>
    Friend FW_DLE_VALID As Boolean = False
    Friend FW_2LE_BETA_VALID As Boolean = False
    Friend FW_BLR_BETA_VALID As Boolean = False
    Friend FW_BLR_VALID As Boolean = False
    Friend FW_CTE_VALID As Boolean = False
    Friend FW_BLR_SS_VALID As Boolean = False
    Private BT5CTRL As Boolean = False
#End Region

    Public Sub New()
        ' AppInit reads True only while InitializeComponent builds the controls, so any handler
        ' that checks it during control creation sees True.
        AppInit = True
        InitializeComponent()
        AppInit = False
    End Sub

#Region "Form event handlers"


    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        CloseApp()

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MG3700_IPAddress = My.Settings.MG3700IPAddress

        ' Each filter loader returns a Boolean success flag, and False leads to CloseApp.
        If LoadGaussFilter() = False Then
            CloseApp()
        End If

        '
        ' Load platform specific DLL implementing interpolation
        '
        If LoadInterpFilter() = False Then
            CloseApp()
        End If

        LoadPowerGraph()
        LoadFreqGraph()
        LoadSensGraph()
        Show()

        ' Each argument is checked in turn. "M2" reveals the packet-type, CRC, length and VSG
        ' controls, "PAD" reveals the pad-mode group, and other text is ignored.
        If My.Application.CommandLineArgs.Count > 0 Then
            Dim i As Integer = 0
            For i = 0 To My.Application.CommandLineArgs.Count - 1
                Select Case My.Application.CommandLineArgs.Item(i)
                    Case "M2"
                        ULPPacketToolStripMenuItem.Visible = True
                        Me.groupMeasType.Visible = True
                        groupPacketType.Visible = True
                        GroupCRCInit.Visible = True
                        Max_TX_Length.Visible = True
                        txtTotalPackets.Visible = True
                        MT8852B_26_VSG.Visible = True
                        Max_TX_Length.Visible = True
                        Exit Select
                    Case "PAD"

                        PadModeGroupBox.Visible = True
                End Select
            Next
        End If

        Dim I2 As Integer = 0

        ' Forty entries 2 MHz apart: I2 = 0 gives "2402 MHz" and I2 = 39 gives "2480 MHz", so list
        ' index equals channel number.
        While I2 <= 39
            cmbChannel.Items.Add((2402 + (I2 * 2)).ToString + " MHz")
            cmbChannelRxTests.Items.Add((2402 + (I2 * 2)).ToString + " MHz")
            cmbChannelSensTests.Items.Add((2402 + (I2 * 2)).ToString + " MHz")
            I2 += 1
        End While

        ' Index 0 selects 2402 MHz in each list; the CTE type lists also start at their first
        ' entry.
        cmbChannel.SelectedIndex = 0
        cmbChannelRxTests.SelectedIndex = 0
        cmbChannelSensTests.SelectedIndex = 0
        CTETypeRX.SelectedIndex = 0
        CTETypeSens.SelectedIndex = 0


        '
        ' Show Controls with MG3700 interface disconnected
        '
        Buttons(False)
        ' Buttons(False) disables the instrument controls, so only the connect button is
        ' re-enabled.
        cmdGPIBConnect.Enabled = True

        optNoHCIControl.Checked = True

        ToolTip.AutomaticDelay = 1000
    End Sub

#End Region

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        CloseApp()
    End Sub

    Private Sub cmbInputPower_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbInputPower.SelectedIndexChanged
        ' The range argument is one-based: selecting the first entry sends "SYSCFG CONFIG, RANGE,
        ' 1".
        MT8852B_Tester.SendGPIB("SYSCFG CONFIG, RANGE, " & (cmbInputPower.SelectedIndex + 1))
    End Sub

    Private Sub txtDataPktSyncWord_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataPktSyncWord.KeyPress
        ' Replaces the typed character with what HexOnly returns, so the sync word box takes only
        ' what that filter lets through.
        e.KeyChar = HexOnly(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Expects the layout menuSaveCapData writes. Line one must equal the header exactly, then
    ''' "Entries,N", then "SampleRate,R", then N lines of "index,freq,mag". Values saved under a
    ''' culture with a comma decimal separator split into extra fields, which the field-count cases
    ''' below rejoin with a point.
    ''' </summary>
    Private Sub menuLoadCapData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuLoadCapData.Click
        Dim VersionString As String
        Dim DataArray() As String
        Dim fr As IO.StreamReader
        Dim EntryCount As Long
        Dim LoopCount As Long

        OpenFileDialog.DefaultExt = "*.csv"
        OpenFileDialog.Filter = "Comma Delimited Values (.csv) | *.csv"

        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fr = New IO.StreamReader(OpenFileDialog.FileName)
            Try
            VersionString = fr.ReadLine()

            If VersionString = "Rendalor Bluetooth low energy Measurement Software" Then
                EntryCount = CLng(Split(fr.ReadLine(), ",")(1))
                DataArray = Split(fr.ReadLine(), ",")
                ' Two fields mean the rate had no fraction; otherwise fields 1 and 2 are rejoined,
                ' so "SampleRate,4,5" gives "4.5".
                If DataArray.Length = 2 Then
                    RawSamples.Sample_Rate = DataArray(1)
                Else
                    RawSamples.Sample_Rate = String.Format("{0}.{1}", DataArray(1), DataArray(2))
                End If

                ' ReDim without Preserve zeroes both arrays, so a line whose field count matches
                ' no case leaves that sample at 0.
                ReDim RawSamples.FreqSamples(EntryCount - 1)
                ReDim RawSamples.MagSamples(EntryCount - 1)

                For LoopCount = 0 To EntryCount - 1
                    DataArray = Split(fr.ReadLine(), ",")
                    Select Case DataArray.Length
                        ' No comma fractions; the strings convert implicitly under the current
                        ' culture.
                        Case 3
                            RawSamples.FreqSamples(LoopCount) = DataArray(1)
                            RawSamples.MagSamples(LoopCount) = DataArray(2)
                        ' Both values were split, so "7,250,5,-40,2" gives frequency 250.5 and
                        ' magnitude -40.2.
                        Case 5
                            RawSamples.FreqSamples(LoopCount) = Single.Parse(String.Format("{0}.{1}", DataArray(1), DataArray(2)), System.Globalization.CultureInfo.InvariantCulture)
                            RawSamples.MagSamples(LoopCount) = Single.Parse(String.Format("{0}.{1}", DataArray(3), DataArray(4)), System.Globalization.CultureInfo.InvariantCulture)
                        ' Only one value was split. A fraction is written with no sign and no
                        ' trailing zero, so a last field with either is the whole magnitude after
                        ' the frequency's fraction. Otherwise a third field above 10 is taken as
                        ' the frequency's fraction, and else the frequency is whole and the
                        ' magnitude carries the fraction.
                        Case 4
                            If DataArray(3).StartsWith("-") OrElse DataArray(3).EndsWith("0") OrElse DataArray(2) > 10 Then
                                ' For "3,150,25,-42" the last field starts with "-", so frequency
                                ' becomes 150.25 and magnitude -42.0.
                                RawSamples.FreqSamples(LoopCount) = Single.Parse(String.Format("{0}.{1}", DataArray(1), DataArray(2)), System.Globalization.CultureInfo.InvariantCulture)
                                RawSamples.MagSamples(LoopCount) = Single.Parse(String.Format("{0}.0", DataArray(3)), System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                ' For "3,150,2,5" the last field has no sign or trailing zero and
                                ' 2 is not above 10, so frequency becomes 150.0 and magnitude 2.5.
                                RawSamples.FreqSamples(LoopCount) = Single.Parse(String.Format("{0}.0", DataArray(1)), System.Globalization.CultureInfo.InvariantCulture)
                                RawSamples.MagSamples(LoopCount) = Single.Parse(String.Format("{0}.{1}", DataArray(2), DataArray(3)), System.Globalization.CultureInfo.InvariantCulture)
                            End If
                    End Select
                Next

                ' Entry count over sample rate, times 1000, to three decimals: 2000 entries at
                ' rate 4000 gives "500.000".
                txtCapturePeriod.Text = (EntryCount / RawSamples.Sample_Rate * 1000).ToString("F3")
                ' Calls the period box's Enter handler with a carriage return so the new period is
                ' applied as if typed.
                txtCapturePeriod_Enter(sender, New KeyPressEventArgs(ChrW(13)))
                ProcessCapture(1, EntryCount - 1)

                FreqGraph.Refresh()
                PwrGraph.Refresh()

                lblStatus.Text = "Stopped."
            Else
                MessageBox.Show("Invalid data file.", "Load Captured Data Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Finally
                ' Runs even when a parse throws, closing the file before the exception leaves the
                ' handler.
                fr.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the header the loader checks, then one "index,freq,mag" line per sample. The Entries
    ''' count and loop bound come from SampleLength, not the array length. Values are joined with
    ''' &amp; under the current culture, so a comma decimal separator yields the extra fields the
    ''' loader handles.
    ''' </summary>
    Private Sub menuSaveCapData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSaveCapData.Click
        Dim fw As IO.StreamWriter
        Dim i As Long

        ' Refuses to save when RawSamples, its magnitude array or that array's contents are
        ' absent.
        If (RawSamples IsNot Nothing AndAlso RawSamples.MagSamples IsNot Nothing AndAlso RawSamples.MagSamples.Length <> 0) = False Then
            MessageBox.Show("There is no captured data to save.", "Save Captured Data Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        SaveFileDialog.DefaultExt = "*.csv"
        SaveFileDialog.Filter = "Comma Delimited Values (.csv) | *.csv"
        SaveFileDialog.FileName = "Rendalor BLE Tx Data"

        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fw = New IO.StreamWriter(SaveFileDialog.FileName)
            fw.WriteLine("Rendalor Bluetooth low energy Measurement Software")
            fw.WriteLine("Entries," & SampleLength)
            fw.WriteLine("SampleRate," & RawSamples.Sample_Rate)

            For i = 0 To SampleLength - 1
                fw.WriteLine(i & "," & RawSamples.FreqSamples(i) & "," & RawSamples.MagSamples(i))
            Next

            fw.Close()
        End If
    End Sub

    Private Sub ViewPacketContentsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewULPPacketToolStripMenuItem.Click
        ' The sender is the clicked menu item; its check state flips and the packet contents panel
        ' is shown exactly while it is checked.
        With DirectCast(sender, ToolStripMenuItem)
            .Checked = Not .Checked
            ULP_Packet_Contents.Visible = .Checked
        End With
    End Sub
End Class
