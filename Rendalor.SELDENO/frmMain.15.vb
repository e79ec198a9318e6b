' Handles clicks on the main form's option controls and builds MG3700 waveform files from captured
' samples. Each option group acts as a mutually exclusive set: its handler sets every member's
' Checked state directly, and several groups then send a matching configuration command to the
' MT8852B tester over GPIB. For waveforms, the click handler turns the two graph markers into a
' sample range, and Create3700WaveformFile prompts for its settings, FM-modulates that slice into
' IQ pairs and writes the files. The remaining handlers save text box contents to a file or clamp
' the start power when PAD mode changes.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Delegate Sub ScriptAborttedEventHandler()
    Public Delegate Sub ScriptFinishedDelegate()

    ''' <summary>
    ''' Bound to Click rather than CheckedChanged, so setting Checked on sibling controls in code
    ''' does not raise these handlers again.
    ''' </summary>
    Public Sub CTE_1_Radio_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTE_1_Radio_Script.Click
        LE_1_Radio_Script.Checked = False
        LE_2_Radio_Script.Checked = False
        BLR_2_Radio_Script.Checked = False
        BLR_8_Radio_Script.Checked = False
        CTE_1_Radio_Script.Checked = True
        CTE_2_Radio_Script.Checked = False
        ' All six LE packet types are written for the current script number, five FALSE and only
        ' BLECTE TRUE, so the script ends with exactly one packet type whatever it held before.
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,TRUE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")
    End Sub

    ''' <summary>
    ''' Same sequence as the CTE_1 handler, except that 2LECTE is the only packet type set TRUE.
    ''' </summary>
    Public Sub CTE_2_Radio_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTE_2_Radio_Script.Click
        LE_1_Radio_Script.Checked = False
        LE_2_Radio_Script.Checked = False
        BLR_2_Radio_Script.Checked = False
        BLR_8_Radio_Script.Checked = False
        CTE_1_Radio_Script.Checked = False
        CTE_2_Radio_Script.Checked = True
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")
        MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,TRUE")
    End Sub

    ''' <summary>
    ''' Only the two check states change here; nothing is sent to the tester.
    ''' </summary>
    Public Sub LE_Stable_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Stable_Script.Click
        LE_Stable_Script.Checked = True
        LE_Standard_Script.Checked = False
    End Sub

    Public Sub LE_Standard_Script_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LE_Standard_Script.Click
        LE_Stable_Script.Checked = False
        LE_Standard_Script.Checked = True
    End Sub

    ''' <summary>
    ''' HCI_4 maps to LEHCICMDVER 1 and HCI_3 to LEHCICMDVER 0.
    ''' </summary>
    Private Sub HCI_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HCI_4.Click
        HCI_4.Checked = True
        HCI_3.Checked = False
        MT8852B_Tester.SendGPIB("LEHCICMDVER 1")
    End Sub

    Private Sub HCI_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HCI_3.Click
        HCI_4.Checked = False
        HCI_3.Checked = True
        MT8852B_Tester.SendGPIB("LEHCICMDVER 0")
    End Sub

    ''' <summary>
    ''' Three-way group sending LE1MCMDVER 0, 1 or 2 for legacy, new and 5.1 control respectively.
    ''' </summary>
    Private Sub BT5LegacyCTRL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT5LegacyCTRL.Click
        BT5LegacyCTRL.Checked = True
        BT5NewCTRL.Checked = False
        BT5_1NewCTRL.Checked = False
        MT8852B_Tester.SendGPIB("LE1MCMDVER 0")
    End Sub

    Private Sub BT5NewCTRL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT5NewCTRL.Click
        BT5LegacyCTRL.Checked = False
        BT5NewCTRL.Checked = True
        BT5_1NewCTRL.Checked = False
        MT8852B_Tester.SendGPIB("LE1MCMDVER 1")
    End Sub

    Private Sub BT5_1NewCTRL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT5_1NewCTRL.Click
        BT5LegacyCTRL.Checked = False
        BT5NewCTRL.Checked = False
        BT5_1NewCTRL.Checked = True
        MT8852B_Tester.SendGPIB("LE1MCMDVER 2")
    End Sub

    ''' <summary>
    ''' Converts length samples starting at startSampleIdx of RawSamples into IQ pairs and writes
    ''' them as an MG3700 package. Returns True only when WriteFile reports 0; every invalid entry
    ''' or failure shows a warning and returns False without writing.
    ''' </summary>
    Public Function Create3700WaveformFile(ByVal sample_rate As Double, ByVal startSampleIdx As Long, ByVal length As Long) As Boolean
        Dim retval As Integer
        ' An upper bound of length - 1 gives exactly length elements, one per converted sample.
        Dim FM_Mod(length - 1) As Modulators.IQComplex
        Dim Modulator As New Modulators.FMModulator
        Dim pkt As MG3700


        Dim median As Single = 0
        Try
            ' The InputBox string is converted implicitly to Single. Text that is not a number,
            ' including the empty string Cancel returns, throws and is reported below.
            median = InputBox("Enter Modulation Index", "Modulation Index", "0.5")
        Catch e As Exception
            MessageBox.Show("Modulation Index value invalid. Enter a value which can be converted to a single precision floating point number", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
        ' The modulator is set up from the sample rate, ULP_SymbolRate and the entered modulation
        ' index before any sample is fed to it.
        Modulator.Configure(sample_rate, ULP_SymbolRate, median)

        Dim Deviation As Double = 0
        Try
            ' The reciprocal of the entered maximum deviation is kept, so each frequency sample is
            ' normalised to it. Entering 200 gives 0.005, which turns a 200 sample into an input
            ' of 1.0.
            Deviation = 1 / (Double.Parse(InputBox("Enter the maximum frequency deviation for a 11110000 sequence", "Freq deviation", 200)))
        Catch e As Exception
            MessageBox.Show("Maximum Frequency Deviation value invalid.  Enter a value which can be converted to a double precision floating point number", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        Try

            For i As Long = 0 To length - 1
                Modulator.CalcNextValue(RawSamples.FreqSamples(startSampleIdx + i) * Deviation)
                ' Magnitude samples in dB become linear amplitude via 10^(dB/20): 0 dB gives 1.0
                ' and -6 dB about 0.501.
                Dim mag As Double = 10 ^ (RawSamples.MagSamples(startSampleIdx + i) / 20)
                Dim IQValue As New Modulators.IQComplex()

                IQValue.I = Modulator.I * mag
                IQValue.Q = Modulator.Q * mag

                FM_Mod(i) = IQValue
            Next
        Catch e As IndexOutOfRangeException
            MessageBox.Show("Data selected for conversion is out of range.  Check that the correct packet type has been selected before loading or capturing the data", "Selected data out of range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Catch e As Exception
            MessageBox.Show(String.Format("Exception thrown while converting raw samples to IQ pairs.  {0}", e.Message), "Conversion error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        ' The packet object is created only after every sample has converted, so conversion
        ' failures never reach it.
        pkt = New MG3700(sample_rate, FM_Mod)
        Try
            ' Double.Parse reads a decimal point, as Val did, and throws on text that is not a
            ' number, including the empty string from Cancel, which is reported below.
            pkt.InterPacketInterval = Double.Parse(InputBox("Enter total packet and inter-packet interval time in ms", "Total Time", "1.25"), System.Globalization.CultureInfo.InvariantCulture)
        Catch e As Exception
            MessageBox.Show("Inter-Packet Interval value invalid.  Enter a value which can be converted to a double precision floating point number", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

        Dim packageName As String = InputBox("Enter Package Name", "Package Name", "ULPPackets")
        ' InputBox returns an empty string on Cancel, so this check also covers a cancelled
        ' prompt.
        If String.IsNullOrEmpty(packageName) Then
            MessageBox.Show("Package Name invalid.  Package Name cannot be an empty string", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Dim PatternName As String = InputBox("Enter Pattern Name", "Pattern Name", "ULPPattern")
        If String.IsNullOrEmpty(PatternName) Then
            MessageBox.Show("Pattern Name invalid.  Pattern Name cannot be an empty string", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        ' WriteFile signals success with 0; any other value is shown to the user as an error code.
        retval = pkt.WriteFile(packageName, PatternName)
        If retval = 0 Then
            MessageBox.Show(String.Format("Successfully created waveform files {0}.wvd and {0}.wvi in {1}", PatternName, My.Application.Info.DirectoryPath), "Generate MG3700 Waveform File", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Else
            MessageBox.Show(String.Format("Failed to create waveform file.  MG3700.WriteFile returned error code {0}", retval), "Generate MG3700 Waveform File", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return False
    End Function

    Private Sub Generate3700WaveformFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Generate3700WaveformFile.Click
        Dim start As Long
        Dim stop_ As Long
        ' Marker positions are in milliseconds. Dividing by 1000 and multiplying by the sample
        ' rate gives a sample index, offset by SyncOffset. At 8 MHz, a marker at 2.5 ms gives
        ' 20000 + SyncOffset. The Double result is rounded when stored in the Long.
        start = ((FreqGraph.Markers(0).Position / 1000.0) * RawSamples.Sample_Rate) + SyncOffset
        stop_ = ((FreqGraph.Markers(1).Position / 1000.0) * RawSamples.Sample_Rate) + SyncOffset
        ' The Boolean result is not needed here, because Create3700WaveformFile shows its own
        ' success or failure message.
        Create3700WaveformFile(RawSamples.Sample_Rate, start, stop_ - start)
    End Sub

    Private Sub SaveSensData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSensData.Click
        SaveFileDialog.FileName = "BLE Sensitivity Search Data"
        SaveFileDialog.DefaultExt = "*.txt"
        SaveFileDialog.Filter = "Text document (.txt) | *.txt"
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' A StreamWriter opened on a path creates the file or overwrites an existing one.
            Dim writer As StreamWriter = New StreamWriter(SaveFileDialog.FileName)
            writer.Write(pwrvsper_text_box.Text)
            writer.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same save sequence as SaveSensData_Click, writing the TX results box instead.
    ''' </summary>
    Private Sub saveTXresults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveTXresults.Click
        SaveFileDialog.FileName = "BLE TX Test Data"
        SaveFileDialog.DefaultExt = "*.txt"
        SaveFileDialog.Filter = "Text document (.txt) | *.txt"
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            Dim writer As StreamWriter = New StreamWriter(SaveFileDialog.FileName)
            writer.Write(rtb.Text)
            writer.Close()
        End If
    End Sub

    Private Sub LogCaptureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LogCaptureToolStripMenuItem.Click
        ' Shown modally, so the main form waits until the log capture dialog closes.
        frmLogCapture.ShowDialog()
    End Sub

    ''' <summary>
    ''' This handler and Antb_CheckedChanged have no Handles clause, so they run only if attached
    ''' elsewhere; the Click-bound pair below keeps AntA and AntB exclusive.
    ''' </summary>
    Public Sub AntA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AntB.Checked = False
    End Sub

    Public Sub Antb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AntA.Checked = False
    End Sub

    Public Sub AntA_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntA.Click
        AntB.Checked = False
    End Sub

    Public Sub Antb_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AntB.Click
        AntA.Checked = False
    End Sub

    ''' <summary>
    ''' CTE slot 1 and slot 2 form a two-way exclusive group, changed only in the UI.
    ''' </summary>
    Private Sub CTE_Slot1_CheckBox_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTE_Slot1_CheckBox.Click
        CTE_Slot1_CheckBox.Checked = True
        CTE_Slot2_CheckBox.Checked = False
    End Sub


    Private Sub CTE_Slot2_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTE_Slot2_CheckBox.Click
        CTE_Slot1_CheckBox.Checked = False
        CTE_Slot2_CheckBox.Checked = True
    End Sub

    ''' <summary>
    ''' With PAD mode OFF, the start power is raised to at least -90. With PAD mode ON, it is capped
    ''' at the PAD offset. For example, an offset of 10 and a start of 15 give 15 - 10 &gt; 0, so
    ''' the start becomes 10.
    ''' </summary>
    Private Sub PAD_Mode_ComboBox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAD_Mode_ComboBox.SelectionChangeCommitted
        If PAD_Mode_ComboBox.Text = "OFF" Then
            If Double.Parse(startpwr.Text) < -90 Then
                ' The numeric -90 is converted implicitly to the text "-90".
                startpwr.Text = -90
            End If
        End If
        If PAD_Mode_ComboBox.Text = "ON" Then
            If Double.Parse(startpwr.Text) - Double.Parse(PAD_Mode_Offset.Text) > 0 Then
                startpwr.Text = PAD_Mode_Offset.Text
            End If
        End If
    End Sub
End Class
