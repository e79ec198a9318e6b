' Drives an MT8852B tester through a VISA session to capture transmitted LE bursts, rebuilds them
' into oversampled frequency and magnitude traces, then finds, decodes and CRC-checks packets and
' plots each packet part in colour on the main form's two graphs. CaptureData reads the raw
' blocks, zero-stuffs and interpolation-filters them, then either plots the whole trace (no
' trigger) or hands it to ProcessCapture, which correlates against the access address and calls
' ProcessPacket to draw each packet's parts. The public fields are shared state: CaptureData
' rewrites OverSampleBy, SampleLength, MT8852B_HW_OverSample and ULP_SymbolRate, which the later
' steps read, and InterpFilter must be loaded by LoadInterpFilter before any capture. HourGlass
' and NormalPointer bracket long instrument work by running a wait form on its own thread and
' disabling then re-enabling controls through Buttons. ConfigureSystem reads that enabled state to
' decide whether to reconfigure the tester for the selected tab.
Imports Rendalor
Imports Rendalor.SELDENO.MT8852B
Imports System.Math
Imports System.IO
Imports System.Threading

Partial Module ULP_Tx_Tester_Module

    ''' <summary>
    ''' While True, Buttons returns at once, so control states are left alone until startup code
    ''' clears this flag.
    ''' </summary>
    Public AppInit As Boolean = True

    Private FW_DLE_VALID As Boolean

    ' Scripting
    Public MT8852B_Tester As Rendalor.SELDENO.MT8852B.Instrument
    Public ULPMeasurements As Rendalor.SELDENO.MT8852B.ULPMeas
    ''' <summary>
    ''' MT8852B_Instr's session carries every raw query and write in this module; ConfigureSystem,
    ''' ConfigureScriptMode and Option27 do nothing when it is Nothing, and CloseApp disposes each
    ''' of these three sessions and clears the fields.
    ''' </summary>
    Public MT8852B_Instr, MG3700_Instr, SMIQ_Instr As VisaUtils.Instrument
    ''' <summary>
    ''' ZoomGraphs returns at once unless this is True.
    ''' </summary>
    Public BothGraphZooming As Boolean
    ''' <summary>
    ''' Any non-Nothing value makes ConfigureSystem return without touching the instrument, so the
    ''' setup used by a running script is kept.
    ''' </summary>
    Public ScriptRunning As MT8852B.Script
    Public SavedLimits As MT8852B.LELimits

    ' Measurement
    Public Enum MT8852B_TEST_CASES
        NO_TEST_CASE
        OUTPUT_POWER
        CARRIER_DRIFT
        MOD_INDEX
        SENSITIVITY
        MAX_POWER
        POWER_STABILITY
    End Enum

    ''' <summary>
    ''' Maps each test case to its display title; NO_TEST_CASE and any value outside the enum fall
    ''' through to the Case Else text.
    ''' </summary>
    Public Function GetTestCaseString(ByVal testcase As MT8852B_TEST_CASES) As String
        Select Case testcase
            Case MT8852B_TEST_CASES.CARRIER_DRIFT
                Return "Carrier & Drift"
            Case MT8852B_TEST_CASES.MAX_POWER
                Return "Maximum Input Power"
            Case MT8852B_TEST_CASES.MOD_INDEX
                Return "Modulation Characteristics"
            Case MT8852B_TEST_CASES.OUTPUT_POWER
                Return "Output Power"
            Case MT8852B_TEST_CASES.SENSITIVITY
                Return "Sensitivity"
            Case MT8852B_TEST_CASES.POWER_STABILITY
                Return "Power Stability"

            Case Else
                Return "Unknown Test Case"
        End Select
    End Function

    ''' <summary>
    ''' Used both as the settle pause before the OPTSTATUS? query in Option27 and as the frame time
    ''' of the wait-form animation in OpenWaitForm.
    ''' </summary>
    Public Const PDC_SAMPLE_DELAY As Integer = 100 ' msec

    ''' <summary>
    ''' Held as text but multiplied directly in the GetUlpMeasSize functions, where VB converts it
    ''' to a number, so it must hold a numeric string; ProcessPacket has a parameter of the same
    ''' name that hides this field inside that method.
    ''' </summary>
    Public PayloadLength As String = "255"
    Public AdvertData As String = ""

    ' Default Broadcast Advert Address (BD_ADDR) and Access address
    Public AdvAddress As ULong = &H25B000B5AUL
    Public ScanAddress As ULong = &H25B000BA5UL
    Public InitAddress As ULong = &H112233445566UL
    Public AccessAddress As UInteger = &H12345678UI

    Public AdvName As String = "Wibree Watch"
    Public ProfID As String = "00"

    ''' <summary>
    ''' Number of samples after upsampling, set by CaptureData as MT8852B_Samples × 8;
    ''' ProcessCapture and ProcessPacket stop at this bound rather than at the array length, which
    ''' is larger after filtering.
    ''' </summary>
    Public SampleLength As Long

    ''' <summary>
    ''' Sample index of the current packet's preamble start, rewritten for every packet
    ''' ProcessCapture finds; it holds -1 after a failed correlation.
    ''' </summary>
    Public SyncOffset As Long = 0

    Public ChanMap As String = "1111111111111111111111111111111111111000"
    ''' <summary>
    ''' ProcessCapture takes the CRC seed from the txtCRCInit text box, not from this field.
    ''' </summary>
    Public CRCInit As UInteger = &H123456 ' default CRC Init value

    ''' <summary>
    ''' Coefficients read by LoadGaussFilter from GausFilt.dat, one per line after the header line.
    ''' </summary>
    Public GaussianFilter80MSPS() As Double
    ''' <summary>
    ''' Coefficients read from InterpFilt.dat; CaptureData passes this array to Filter after
    ''' zero-stuffing, so it must be loaded before the first capture.
    ''' </summary>
    Public InterpFilter() As Double

    Public ULPPkt As New Rendalor.SELDENO.ULPPacketStructure.ULPPacket
    ''' <summary>
    ''' ProcessCapture draws a packet as measured only when its decoded type equals this value, or
    ''' when this value is ULPMeasuredPktType, so the default accepts every packet type that can be
    ''' coloured.
    ''' </summary>
    Public Packet2Test As SELDENO.ULPPacketStructure.ULPPacketTypes = ULPPacketStructure.ULPPacketTypes.ULPMeasuredPktType

    Public MG3700_IPAddress As String = "192.168.0.1"

    Public Gpib As New VisaUtils.Util

    Public IQFileMultipleLength As Integer = 4

    ''' <summary>
    ''' When True, a CRC mismatch in ProcessCapture also sets MeasAbortted.
    ''' </summary>
    Public StopOnCRCFailed As Boolean = False
    ''' <summary>
    ''' Reflects only the most recent packet checked: cleared on a CRC match and set on a mismatch.
    ''' </summary>
    Public CRCHasFailed As Boolean = False
    ''' <summary>
    ''' Set by AbortMeas and by a CRC failure while StopOnCRCFailed is True; nothing in this module
    ''' sets it back to False.
    ''' </summary>
    Public MeasAbortted As Boolean = False
    Public UserAbortted As Boolean = False
    ''' <summary>
    ''' Capture length in seconds, 2.22 ms, the same as the 2220 µs GetUlpMeasSize gives for the
    ''' default 255-byte payload; CaptureData multiplies it by the sample rate to size the capture
    ''' and divides it by SampleLength to scale the time axis.
    ''' </summary>
    Public Time_Period As Double = 0.00222

    ''' <summary>
    ''' Samples per symbol after upsampling; CaptureData resets it to 8 × MT8852B_HW_OverSample,
    ''' giving 32 at 1 Msym/s or 64 at 2 Msym/s, and every index below that steps by one symbol uses
    ''' it.
    ''' </summary>
    Public OverSampleBy As Integer = 32
    Public MT8852B_HW_OverSample As Integer = 4
    Public ULP_SymbolRate As Single = 1000000.0#
    ''' <summary>
    ''' Module fields are initialised in declaration order, so this line and the next depend on the
    ''' lines above: 1,000,000 × 4 = 4,000,000 samples/s, and 0.00222 × 4,000,000 = 8880 samples.
    ''' CaptureData computes its own local rate and does not update either field.
    ''' </summary>
    Public MT8852B_SampleRate As Single = ULP_SymbolRate * MT8852B_HW_OverSample
    Public Num_samples As Long = Time_Period * MT8852B_SampleRate

    ''' <summary>
    ''' Shared sample buffer: CaptureData fills, trims, upsamples and filters its magnitude and
    ''' frequency arrays in place, and the decoding and plotting code reads them afterwards.
    ''' </summary>
    Public RawSamples As New RawMagFreqData()

    ''' <summary>
    ''' Used as the preamble length in symbols: ProcessCapture steps back Preamble × OverSampleBy
    ''' samples from the correlation peak to reach the packet start, and the value is passed on to
    ''' the decoder and the colour walker.
    ''' </summary>
    Public Preamble As SELDENO.ULPPacketStructure.ULP_PART_SIZES = SELDENO.ULPPacketStructure.ULP_PART_SIZES.PREAMBLE
    Public CTEInfo_Location As SELDENO.ULPPacketStructure.ULP_PART_SIZES
    Public CTE_Location As SELDENO.ULPPacketStructure.ULP_PART_SIZES

    Public capturerate As SELDENO.MT8852B.TXCAPTURERATE = SELDENO.MT8852B.TXCAPTURERATE.RATE_1M

    ''' <summary>
    ''' Pumps pending window messages so labels and graphs repaint during long work on the UI
    ''' thread; event handlers can run re-entrantly while it does.
    ''' </summary>
    Public Sub RefreshApp()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Stops a running capture: clears the VISA session, pauses half a second, sends ABORTCAP and
    ''' waits on *OPC?. A communication error is shown but does not stop the rest, so the abort
    ''' flag, re-enabling of controls and forced reconfiguration of the current tab always happen.
    ''' </summary>
    Public Sub AbortMeas()

        HourGlass("Aborting Capture")

        Try
            MT8852B_Instr.mbSession.Clear()

            ' Uses the module's message-pumping Sleep rather than Thread.Sleep, so the UI keeps
            ' repainting during the pause.
            Sleep(500)
            MT8852B_Instr.mbSession.Write("ABORTCAP")
            ' *OPC? returns only once the tester has finished pending operations, so the abort has
            ' completed before the controls are re-enabled below.
            MT8852B_Instr.mbSession.Query("*OPC?")


        Catch ex As Exception
            MessageBox.Show(ex.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        MeasAbortted = True
        NormalPointer()
        ' Force = True makes ConfigureSystem set the tester up for the current tab again even
        ' though the tab has not changed.
        ConfigureSystem(True)

    End Sub

    ' Store the previous selected tab so the MT8852B does not need to be reconfigured every time
    Public PreviousTab As TabPage = Nothing
    ''' <summary>
    ''' Tab that was selected when HourGlass ran; CloseWaitForm switches back to it if the selection
    ''' moved while controls were disabled.
    ''' </summary>
    Private WaitingTab As TabPage = Nothing
    Private WaitTxt As String = ""

    ''' <summary>
    ''' Sets the tester up for the selected tab only when that tab differs from PreviousTab, unless
    ''' Force is True. Without Force it also returns while cmdCaptureOnce or cmdRunRxOnce is
    ''' disabled, which is how a Buttons(False) call from HourGlass keeps a tab change from
    ''' reconfiguring in the middle of an operation.
    ''' </summary>
    Public Sub ConfigureSystem(ByVal Force As Boolean)

        If ScriptRunning IsNot Nothing Then Exit Sub
        If MT8852B_Instr Is Nothing Then Exit Sub

        With frmMain

            .menuSaveCapData.Enabled = False
            .menuLoadCapData.Enabled = False

            ' Returns before PreviousTab is updated, so PreviousTab keeps the tab visited before
            ' the GPIB tab, and going to GPIB and back to that same tab does not reconfigure.
            If .tabcontrol.SelectedTab Is .tabGPIB Then Exit Sub

            If Not Force Then
                If Not .cmdCaptureOnce.Enabled Then Exit Sub
                If Not .cmdRunRxOnce.Enabled Then Exit Sub
            End If

            ' Tx tab: capture data can be saved and loaded there, and the form configures its
            ' calibration mode.
            If (.tabcontrol.SelectedTab Is .tabTxTests) And _
                        (Not PreviousTab Is .tabTxTests Or Force) And _
                        (Not PreviousTab Is .tabGPIB Or PreviousTab Is Nothing) Then

                .menuSaveCapData.Enabled = True
                .menuLoadCapData.Enabled = True

                ' Check if option 21 is valid
                .ConfigureCalMode()

            ElseIf (.tabcontrol.SelectedTab Is .tabRxTests) And _
                        (Not PreviousTab Is .tabRxTests Or Force) And _
                        (Not PreviousTab Is .tabGPIB Or PreviousTab Is Nothing) Then

                ' Rx tab: the form configures the packet generator.
                .ConfigurePktGen()


            ElseIf (.tabcontrol.SelectedTab Is .tabScript) And _
                        (Not PreviousTab Is .tabScript Or Force) And _
                        (Not PreviousTab Is .tabGPIB Or PreviousTab Is Nothing) And _
                        (Not PreviousTab Is .TabSearch) Then

                ' Script and Search both use the script operating mode, so the PreviousTab checks
                ' skip reconfiguration when moving between these two tabs.
                ConfigureScriptMode()
            ElseIf (.tabcontrol.SelectedTab Is .TabSearch) And _
            (Not PreviousTab Is .TabSearch Or Force) And _
            (Not PreviousTab Is .tabGPIB Or PreviousTab Is Nothing) And _
            (Not PreviousTab Is .tabScript) Then

                ConfigureScriptMode()
            End If

            ' Recorded for every tab other than GPIB, including when no branch above matched.
            PreviousTab = .tabcontrol.SelectedTab

        End With

    End Sub

    ''' <summary>
    ''' Resets the tester, switches it to script operating mode, waits for completion and saves the
    ''' system settings, with the wait form shown meanwhile.
    ''' </summary>
    Public Sub ConfigureScriptMode()

        If MT8852B_Instr Is Nothing Then Exit Sub

        HourGlass("Configuring MT8852B for Script Testing")

        MT8852B_Tester.Reset()
        MT8852B_Tester.SendGPIB("OPMD SCRIPT")
        MT8852B_Tester.OperationComplete()
        MT8852B_Tester.System.Save()

        NormalPointer()

    End Sub

    ''' <summary>
    ''' PayloadLength is a string, so VB converts it before the multiply, and a non-numeric value
    ''' throws here.
    ''' </summary>
    Public Function GetUlpMeasSize() As Integer

        ' LE 1M packet time in microseconds (preamble, access address, header, payload, CRC) plus
        ' 100. With "255": 8 + 32 + 16 + 2040 + 24 + 100 = 2220.
        Return 8 + 32 + 16 + PayloadLength * 8 + 24 + 100

    End Function

    ''' <summary>
    ''' Same idea for the coded modes: 376, plus (16 + payload bits + 24 + 3) repeated twice, plus
    ''' 100. With "255": 16 + 2040 + 24 + 3 = 2083, × 2 = 4166, for a total of 4642.
    ''' </summary>
    Public Function GetUlpMeasSizeLR2() As Integer

        Return 376 + (16 + PayloadLength * 8 + 24 + 3) * 2 + 100

    End Function

    ''' <summary>
    ''' As GetUlpMeasSizeLR2 with a factor of 8: with "255", 2083 × 8 = 16664, plus 376 + 100, gives
    ''' 17140.
    ''' </summary>
    Public Function GetUlpMeasSizeLR8() As Integer

        Return 376 + (16 + PayloadLength * 8 + 24 + 3) * 8 + 100

    End Function

    ''' <summary>
    ''' Returns True when the OPTSTATUS? reply contains the text 27 or 29 anywhere, as a plain
    ''' substring match; it returns False with no instrument and after showing any query error.
    ''' </summary>
    Public Function Option27() As Boolean
        If MT8852B_Instr IsNot Nothing Then
            Try
                ' Clears pending I/O and waits 100 ms before the query, so the reply read is the
                ' one for OPTSTATUS?.
                MT8852B_Instr.mbSession.Clear()

                Thread.Sleep(PDC_SAMPLE_DELAY)
                Dim response As String = MT8852B_Instr.mbSession.Query("OPTSTATUS?")
                Return response.Contains("27") Or response.Contains("29")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Checking Option Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' Busy-waits while pumping messages so the UI stays responsive; it keeps a core busy for the
    ''' whole wait and lets event handlers run in the middle of the caller's work.
    ''' </summary>
    Public Sub Sleep(ByVal t As TimeSpan)

        Dim sw As New System.Diagnostics.Stopwatch

        sw.Reset()
        sw.Start()

        Do
            Application.DoEvents()
        Loop Until sw.Elapsed >= t

    End Sub

    ''' <summary>
    ''' Millisecond overload; the strict greater-than means Sleep(0) still waits until at least 1 ms
    ''' has elapsed.
    ''' </summary>
    Public Sub Sleep(ByVal t As Integer)

        Dim sw As New System.Diagnostics.Stopwatch

        sw.Reset()
        sw.Start()

        Do
            Application.DoEvents()
        Loop Until sw.ElapsedMilliseconds > t

    End Sub


    ''' <summary>
    ''' Event handler shared by both graphs: when linked zooming is on, it rebuilds the X axis of
    ''' FreqGraph when the sender's Name is Freq, and of PwrGraph for any other name, keeping the
    ''' current start, finish and tick so only the units text changes to ms before the repaint.
    ''' </summary>
    Public Sub ZoomGraphs(ByVal sender As Object, ByVal e As EventArgs)


        If BothGraphZooming = False Then Exit Sub

        ' A sender that is not a PWGraph makes this cast throw.
        Dim Changed As PWGraph = CType(sender, PWGraph)

        If Changed.Name = "Freq" Then
            Dim Freq As PWGraph = frmMain.FreqGraph

            Dim NewFreq As New PWGraph.Axis(Freq.X_Axis.Name, frmMain.FreqGraph.X_Axis.Start, frmMain.FreqGraph.X_Axis.Finish, frmMain.FreqGraph.X_Axis.Tick)
            NewFreq.Units = "ms"
            Freq.X_Axis = NewFreq

            Freq.Refresh()
        Else
            Dim Pwr As PWGraph = frmMain.PwrGraph

            Dim NewPwr As New PWGraph.Axis(Pwr.X_Axis.Name, frmMain.PwrGraph.X_Axis.Start, frmMain.PwrGraph.X_Axis.Finish, frmMain.PwrGraph.X_Axis.Tick)
            NewPwr.Units = "ms"
            Pwr.X_Axis = NewPwr

            Pwr.Refresh()
        End If

    End Sub

    'Sub used to load in a Filter File into filterArray
    Public Function LoadGaussFilter() As Boolean

        ' The first line must read exactly "ULP Gaussian Filter"; every later line becomes one
        ' coefficient through Val, which reads a leading number and gives 0 when there is none. On
        ' an exception the message is shown and the function ends without a Return, which yields
        ' False.
        Dim myfile As System.IO.StreamReader
        Dim filterArray As ArrayList

        Try
            myfile = New System.IO.StreamReader(Application.StartupPath + "\GausFilt.dat")

            filterArray = New ArrayList

            If myfile.ReadLine = "ULP Gaussian Filter" Then

                'Adds values into the filterArray variable, which is an array of doubles
                'filterArray(i) can then be called to collect the value
                filterArray.Clear()
                ' Do ... Loop Until tests after the body, so at least one line after the header is
                ' read.
                Do
                    filterArray.Add(Val(myfile.ReadLine))
                Loop Until myfile.EndOfStream
                ' Filter File Loaded, Close the File.
                myfile.Close()

                Dim i As Integer

                ' Copies the list into a zero-based Double array, one element per line read.
                ReDim GaussianFilter80MSPS(0 To (filterArray.Count - 1))
                For i = 0 To (filterArray.Count - 1)
                    GaussianFilter80MSPS(i) = filterArray(i)
                Next

                Return True
            Else
                MessageBox.Show("Invalid Gaussian filter file.", "Error Loading File", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load GausFilt.dat", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Same file format and flow as LoadGaussFilter, but the header must be "ULP Interpolation
    ''' Filter" and the result goes to InterpFilter, which the Filter calls in CaptureData depend
    ''' on.
    ''' </summary>
    Public Function LoadInterpFilter() As Boolean

        Dim myfile As System.IO.StreamReader
        ' Local that hides the module's OverSampleBy; the shared field is not changed here.
        Dim OverSampleBy As Integer = 0
        Dim filterArray As ArrayList

        Try
            myfile = New System.IO.StreamReader(Application.StartupPath + "\InterpFilt.dat")

            filterArray = New ArrayList

            If myfile.ReadLine = "ULP Interpolation Filter" Then

                'Adds values into the filterArray variable, which is an array of doubles
                'filterArray(i) can then be called to collect the value
                filterArray.Clear()
                Do
                    filterArray.Add(Val(myfile.ReadLine))
                Loop Until myfile.EndOfStream
                ' Filter File Loaded, Close the File.
                myfile.Close()

                Dim i As Integer

                ' OverSampleBy & NumSamples already set

                ReDim InterpFilter(0 To (filterArray.Count - 1))
                For i = 0 To (filterArray.Count - 1)
                    InterpFilter(i) = filterArray(i)
                Next

                Return True
            Else
                MessageBox.Show("Invalid interpolation filter file.", "Error Loading File", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Load InterpFilt.dat", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Puts each input sample at every UpsampleBy-th position and fills the gaps with zeros
    ''' (ZeroStuff) or with copies of that sample. The array is declared 0 To Length × UpsampleBy,
    ''' one element more than is filled, and that last element stays 0: for [a, b] by 3 with zero
    ''' stuffing the result is [a, 0, 0, b, 0, 0, 0].
    ''' </summary>
    Public Function Upsample(ByVal UpsampleBy As Integer, ByRef Samples() As Double, ByVal ZeroStuff As Boolean) As Double()

        Dim ustart As Long = 0
        Dim Brk As Single
        Dim UpSamples(0 To (Samples.Length * UpsampleBy)) As Double

        For i As Long = 0 To Samples.Length - 1
            If ZeroStuff Then
                Brk = 0
            Else
                Brk = Samples(i)
            End If

            UpSamples(ustart) = Samples(i)
            ustart += 1
            For j As Integer = 1 To UpsampleBy - 1
                UpSamples(ustart) = Brk
                ustart += 1
            Next
        Next
        Upsample = UpSamples

    End Function

    ''' <summary>
    ''' FIR convolution: the input is copied into a zero-padded buffer starting at half the filter
    ''' length, then each output i is the dot product of the coefficients with buffer elements i to
    ''' i + taps - 1. The half-length shift centres the filter so output i lines up with input i;
    ''' the result has Length + 2 × taps + 1 elements, and the positions past the loop stay 0.
    ''' </summary>
    Public Function Filter(ByRef Samples() As Double, ByRef filterArray() As Double) As Double()

        Dim ustart As Long = 0
        Dim Fill(0 To (Samples.Length) + 2 * (filterArray.Length)) As Double
        Dim UpSamples(0 To (Samples.Length) + 2 * (filterArray.Length)) As Double

        ' CInt rounds halves to even, so both 63 and 65 taps give a shift of 32.
        Samples.CopyTo(UpSamples, CInt(filterArray.Length / 2)) ' required as filter centered

        ' The accumulator is Single, so each output is rounded to single precision even though the
        ' inputs and coefficients are Double.
        Dim sample As Single
        Dim data As Double
        Dim coeff As Double

        For i As Long = 0 To UpSamples.Length - filterArray.Length - 1
            sample = 0
            For j As Integer = 0 To filterArray.Length - 1
                data = UpSamples(i + j)
                coeff = filterArray(j)
                sample += data * coeff
            Next
            Fill(ustart) = sample
            ustart += 1
        Next

        Filter = Fill

    End Function

    ''' <summary>
    ''' Scans from Offset for a run of more than CountLimit consecutive samples above Limit and
    ''' returns a position 16 before the sample that completes it: a run starting at s completes at
    ''' s + CountLimit, giving s + CountLimit - 16, which is s itself when CountLimit is 16. The
    ''' last 32 samples are never examined, and -1 means no burst was found.
    ''' </summary>
    Public Function FindStartBurst(ByVal Offset As Long, ByRef PwrSamples() As Double, ByVal Limit As Single, ByVal CountLimit As Integer) As Long
        Dim count As Integer = 0

        For i As Long = Offset To PwrSamples.Length - 32 - 1
            If (PwrSamples(i) > Limit) Then
                count += 1
            Else
                count = 0
            End If
            If count > CountLimit Then Return (i - 16)
        Next
        Return -1
    End Function


    ''' <summary>
    ''' Mirror of FindStartBurst for samples below Limit. With CountLimit 16, as ProcessCapture
    ''' uses, a quiet run starting at s is confirmed at s + 16 and s itself is returned; if the
    ''' signal never stays low long enough, the array length is returned, which ends
    ''' ProcessCapture's loop.
    ''' </summary>
    Public Function FindEndBurst(ByVal Offset As Long, ByRef PwrSamples() As Double, ByVal Limit As Single, ByVal CountLimit As Integer) As Long
        Dim count = 0

        For i As Long = Offset To PwrSamples.Length - 1
            If (PwrSamples(i) < Limit) Then
                count += 1
            Else
                count = 0
            End If
            If count > CountLimit Then Return (i - 16)
        Next

        Return PwrSamples.Length
    End Function


    ''' <summary>
    ''' Slides the reference pattern, one value per symbol, across Samples1 with its elements
    ''' OverSample samples apart, and keeps the start position with the largest dot product. The
    ''' search covers length + 1 start positions from Offset, and Offset is reused to hold the best
    ''' one; if no sum reaches 3500 the result is -1, otherwise half a symbol is subtracted, so a
    ''' peak at 1000 with OverSample 32 returns 984.
    ''' </summary>
    Public Function Correrlate(ByVal Offset As Long, ByVal OverSample As Integer, ByRef Samples1() As Double, ByVal samples2() As Double, ByVal length As Long) As Long

        Dim result As Double
        Dim s1 As Double
        Dim s2 As Double

        ' Starts at 0, so only positive correlations can be chosen.
        Dim maxdata As Single = 0

        ' Shrinks the window so that for every start i, the last pattern element at i + (pattern
        ' length - 1) × OverSample stays inside Samples1.
        If Samples1.Length - Offset - samples2.Length * OverSample < length Then
            length = Samples1.Length - Offset - samples2.Length * OverSample
        End If

        For i As Long = Offset To Offset + length

            result = 0

            For j As Long = 0 To samples2.Length - 1
                s1 = Samples1(i + j * OverSample)
                s2 = samples2(j)

                result += s1 * s2
            Next
            If result > maxdata Then
                maxdata = result
                Offset = i
            End If
        Next
        ' An arbitary value is set here as at this stage, there are no samples so the correlation threshold should fail
        If maxdata < 3500 Then Return -1
        ' additional sample shifts
        Return Offset - (OverSample / 2)
    End Function

    ''' <summary>
    ''' Writes the text eight characters per line to Bytes.txt in the current working directory,
    ''' replacing any existing file; a length that is a multiple of 8 gives exactly Length / 8
    ''' lines.
    ''' </summary>
    Public Sub WriteBytesFromBinary(ByVal txt As String)
        Dim Str As New StreamWriter("Bytes.txt")

        For i As Integer = 0 To (txt.Length / 8 - 1)
            Str.WriteLine(txt.Substring(i * 8, 8))
        Next
        Str.Close()
    End Sub

    ''' <summary>
    ''' Enables or disables nearly every input on the main and script-configuration forms in one
    ''' pass, with State False while an operation runs. Controls tied to firmware features are
    ''' enabled only when the matching flag on frmMain is set, and the HCI test buttons also need a
    ''' mode other than no-HCI control. It ends by pumping messages so the changes paint at once.
    ''' </summary>
    Public Sub Buttons(ByVal State As Boolean)

        If AppInit Then Exit Sub


        ' Capture data can be saved or loaded only from the Tx tab; on any other tab the
        ' reference-packet option is also selected.
        If frmMain.tabcontrol.SelectedTab Is frmMain.tabTxTests Then
            frmMain.menuSaveCapData.Enabled = State
            frmMain.menuLoadCapData.Enabled = State
        Else
            frmMain.menuSaveCapData.Enabled = False
            frmMain.menuLoadCapData.Enabled = False
            frmMain.optRefPacket.Checked = True
        End If

        frmMain.cmbChannel.Enabled = State
        frmMain.cmbTrigger.Enabled = State
        frmMain.cmbInputPower.Enabled = State
        frmMain.cmbPayload.Enabled = State
        frmMain.txtCapturePeriod.Enabled = State
        frmMain.txtTotalPackets.Enabled = State

        frmMain.txtDataPktSyncWord.Enabled = State

        frmMain.chkPacketContents.Enabled = State
        frmMain.cmdSend.Enabled = State
        frmMain.ULPPacketDetails.Enabled = State
        frmMain.TX_Ant_Pattern.Enabled = State

        'other buttons
        frmMain.LogCaptureToolStripMenuItem.Enabled = State
        frmMain.optNoHCIControl.Enabled = State
        frmMain.radioRS232.Enabled = State
        frmMain.radioUSB.Enabled = State
        frmMain.radioBLE2Wire.Enabled = State
        frmMain.RadioUSBADAPTOR.Enabled = State
        frmMain.RadioUSBADAPTOR_2_Wire.Enabled = State
        'RX tests buttons
        frmMain.cmdContMeas.Enabled = State
        frmMain.cmdCaptureOnce.Enabled = State
        frmMain.cmdRunRxCont.Enabled = State
        frmMain.cmdRunRxOnce.Enabled = State
        frmMain.cmbChannelRxTests.Enabled = State
        frmMain.Pattern.Enabled = State
        frmMain.Syncword.Enabled = State
        frmMain.Spacing.Enabled = State
        frmMain.PowerLevel.Enabled = State
        frmMain.Num_Frames.Enabled = State
        frmMain.AlternateCRCCheckBox.Enabled = State
        frmMain.dirtyCheckBox.Enabled = State
        frmMain.fixedOffsetTextBox.Enabled = State
        frmMain.RxTestOffsetTextBox.Enabled = State
        'Sens Test Buttons
        frmMain.cmbChannelSensTests.Enabled = State
        frmMain.startpwr.Enabled = State
        frmMain.stoppwr.Enabled = State
        frmMain.SensSearchOffsetTextBox.Enabled = State
        frmMain.stepsize.Enabled = State
        frmMain.perlimit.Enabled = State
        frmMain.senspkts.Enabled = State
        frmMain.DirtyTX.Enabled = State
        frmMain.runsens_search.Enabled = State
        'Script Button Search Config Packet
        frmScriptConfigure.SCRIPT_CTEAUTO_Radio.Enabled = State
        frmScriptConfigure.SCRIPT_CTEMANUAL_Radio.Enabled = State
        frmScriptConfigure.Script_CTETime.Enabled = State

        ' With no instrument session the connect button stays enabled regardless of State, so a
        ' connection can always be made.
        If Not MT8852B_Instr Is Nothing Then
            frmMain.cmdGPIBConnect.Enabled = State
        Else
            frmMain.cmdGPIBConnect.Enabled = True
        End If

        frmMain.MT8852B_View.Enabled = State
        frmMain.cmdRun.Enabled = State
        frmMain.cmbRange.Enabled = State


        Dim btntotest As Boolean
        ' HCI-driven controls need both State and a control mode other than no HCI.
        If frmMain.optNoHCIControl.Checked Or State = False Then
            btntotest = False
        Else
            btntotest = State
        End If


        frmMain.cmbBaudRate.Enabled = btntotest

        frmMain.cmdTxTest.Enabled = btntotest
        frmMain.cmdTxTestEnd.Enabled = btntotest

        frmMain.cmdRxTestEnd.Enabled = btntotest
        frmMain.cmdRxTest.Enabled = btntotest
        frmMain.saveTXresults.Enabled = State

        ' Script and Search tabs are unavailable in no-HCI mode, independent of State.
        If frmMain.optNoHCIControl.Checked Then
            frmMain.tabScript.Enabled = False
        Else
            frmMain.tabScript.Enabled = True
        End If

        If frmMain.optNoHCIControl.Checked Then
            frmMain.TabSearch.Enabled = False
        Else
            frmMain.TabSearch.Enabled = True
        End If


        ' chkMeasTypesAllowed can call ConfigureStopOnCheckBoxes again after it has set the
        ' measurement boxes.
        ConfigureStopOnCheckBoxes(State)

        chkMeasTypesAllowed(State)

        ' Reads the form's FW_DLE_VALID, not the private module field of the same name.
        If frmMain.FW_DLE_VALID Then
            frmMain.txtPayloadLength.Enabled = State
            frmMain.payload_length.Enabled = State
            frmMain.length_txt.Enabled = State
            frmMain.rx_payload_length.Enabled = State
            frmMain.rx_length_txt.Enabled = State
            frmScriptConfigure.txtscriptpayloadlength.Enabled = State
            frmScriptConfigure.txtscriptpayloadlengthunit.Enabled = State
            frmScriptConfigure.scriptpayloadlength.Enabled = State
        Else
            frmMain.txtPayloadLength.Enabled = False
            frmMain.payload_length.Enabled = False
            frmMain.length_txt.Enabled = False
            frmMain.rx_payload_length.Enabled = False
            frmMain.rx_length_txt.Enabled = False
            frmScriptConfigure.txtscriptpayloadlength.Enabled = False
            frmScriptConfigure.txtscriptpayloadlengthunit.Enabled = False
            frmScriptConfigure.scriptpayloadlength.Enabled = False
        End If

        If frmMain.FW_2LE_BETA_VALID Then
            frmMain.LE_2_Radio_TX.Enabled = State
            frmMain.LE_2_Radio_RX.Enabled = State
            frmMain.LE_2_Radio_Sens.Enabled = State
            frmMain.LE_2_Radio_Script.Enabled = State
        Else
            frmMain.LE_2_Radio_TX.Enabled = False
            frmMain.LE_2_Radio_RX.Enabled = False
            frmMain.LE_2_Radio_Script.Enabled = False
            frmMain.LE_2_Radio_Sens.Enabled = False
        End If

        If frmMain.FW_CTE_VALID Then
            frmMain.txtCTELength.Enabled = State
            frmMain.CTE_Radio_TX.Enabled = State
            frmMain.CTE_2_Radio_TX.Enabled = State
            frmMain.CTEType.Enabled = State
            frmMain.txtCTELengthRX.Enabled = State
            frmMain.CTE_Radio_RX.Enabled = State
            frmMain.CTE_2_Radio_RX.Enabled = State
            frmMain.CTETypeRX.Enabled = State
            frmMain.txtNoAntenna.Enabled = State
            frmMain.txtNoAntennaRX.Enabled = State
            frmMain.AntA.Enabled = State
            frmMain.AntB.Enabled = State
            frmMain.AntARX.Enabled = State
            frmMain.AntBRx.Enabled = State
            frmMain.CTE_1_Radio_Script.Enabled = State
            frmMain.CTE_2_Radio_Script.Enabled = State
            frmMain.RX_Ant_Pattern.Enabled = State

            frmMain.txtCTELengthSens.Enabled = State
            frmMain.CTETypeSens.Enabled = State
            frmMain.txtNoAntennaSens.Enabled = State
            frmMain.AntASens.Enabled = State
            frmMain.AntBSens.Enabled = State
            frmMain.Sens_Ant_Pattern.Enabled = State
            frmMain.CTE_Slot1_CheckBox_Sens.Enabled = State
            frmMain.CTE_Slot2_CheckBox_Sens.Enabled = State
            frmMain.CTE_Radio_Sens.Enabled = State
            frmMain.CTE2_Radio_Sens.Enabled = State
            frmMain.CTEStartDelay.Enabled = State
            frmMain.CTEStartDelayLabel.Enabled = State
            frmMain.CTEStartDelayUnit.Enabled = State
            frmMain.CTEStopDelay.Enabled = State
            frmMain.CTEStopDelayLabel.Enabled = State
            frmMain.CTEStopDelayUnit.Enabled = State
            frmScriptConfigure.SCRIPT_CTEAUTO_Radio.Enabled = State
            frmScriptConfigure.SCRIPT_CTEMANUAL_Radio.Enabled = State
            frmScriptConfigure.Script_CTETime.Enabled = State
        Else
            frmMain.txtCTELength.Enabled = False
            frmMain.CTE_Radio_TX.Enabled = False
            frmMain.CTE_2_Radio_TX.Enabled = False
            frmMain.CTEType.Enabled = False
            frmMain.CTE_Radio_RX.Enabled = False
            frmMain.CTE_2_Radio_RX.Enabled = False
            frmMain.CTETypeRX.Enabled = False
            frmMain.txtNoAntenna.Enabled = False
            frmMain.txtNoAntennaRX.Enabled = False
            frmMain.AntA.Enabled = False
            frmMain.AntB.Enabled = False
            frmMain.AntARX.Enabled = False
            frmMain.AntBRx.Enabled = False
            frmMain.CTE_1_Radio_Script.Enabled = False
            frmMain.CTE_2_Radio_Script.Enabled = False

            frmMain.txtCTELengthSens.Enabled = False
            frmMain.CTETypeSens.Enabled = False
            frmMain.txtNoAntennaSens.Enabled = False
            frmMain.AntASens.Enabled = False
            frmMain.AntBSens.Enabled = False
            frmMain.Sens_Ant_Pattern.Enabled = False
            frmMain.CTE_Slot1_CheckBox_Sens.Enabled = False
            frmMain.CTE_Slot2_CheckBox_Sens.Enabled = False
            frmMain.CTE_Radio_Sens.Enabled = False
            frmMain.CTE2_Radio_Sens.Enabled = False
            frmMain.CTEStartDelay.Enabled = False
            frmMain.CTEStartDelayLabel.Enabled = False
            frmMain.CTEStartDelayUnit.Enabled = False
            frmMain.CTEStopDelay.Enabled = False
            frmMain.CTEStopDelayLabel.Enabled = False
            frmMain.CTEStopDelayUnit.Enabled = False
            frmScriptConfigure.SCRIPT_CTEAUTO_Radio.Enabled = False
            frmScriptConfigure.SCRIPT_CTEMANUAL_Radio.Enabled = False
            frmScriptConfigure.Script_CTETime.Enabled = False
        End If

        ' Either the beta or the release flag enables the coded-PHY choices.
        If frmMain.FW_BLR_BETA_VALID Or frmMain.FW_BLR_VALID Then
            frmMain.BLR_2_Radio_TX.Enabled = State
            frmMain.BLR_8_Radio_TX.Enabled = State
            frmMain.BLR_2_Radio_RX.Enabled = State
            frmMain.BLR_8_Radio_RX.Enabled = State
            frmMain.BLR_2_Radio_Script.Enabled = State
            frmMain.BLR_8_Radio_Script.Enabled = State
            frmMain.BLR_2_Radio_Sens.Enabled = State
            frmMain.BLR_8_Radio_Sens.Enabled = State
        Else
            frmMain.BLR_2_Radio_TX.Enabled = False
            frmMain.BLR_8_Radio_TX.Enabled = False
            frmMain.BLR_2_Radio_RX.Enabled = False
            frmMain.BLR_8_Radio_RX.Enabled = False
            frmMain.BLR_2_Radio_Script.Enabled = False
            frmMain.BLR_8_Radio_Script.Enabled = False
            frmMain.BLR_2_Radio_Sens.Enabled = False
            frmMain.BLR_8_Radio_Sens.Enabled = False
        End If

        ' Whenever any of these flags is set, each call re-selects the standard option on all four
        ' tabs, and unchecks and disables the stable option.
        If frmMain.FW_2LE_BETA_VALID Or frmMain.FW_BLR_BETA_VALID Or frmMain.FW_BLR_VALID Then
            frmMain.LE_Standard_TX.Checked = True
            frmMain.LE_Standard_RX.Checked = True
            frmMain.LE_Standard_Script.Checked = True
            frmMain.LE_Standard_Sens.Checked = True
            frmMain.LE_Stable_TX.Checked = False
            frmMain.LE_Stable_RX.Checked = False
            frmMain.LE_Stable_Sens.Checked = False
            frmMain.LE_Stable_Script.Checked = False
            frmMain.LE_Standard_RX.Enabled = State
            frmMain.LE_Standard_TX.Enabled = State
            frmMain.LE_Standard_Script.Enabled = State
            frmMain.LE_Standard_Sens.Enabled = State
            frmMain.LE_Stable_TX.Enabled = False
            frmMain.LE_Stable_RX.Enabled = False
            frmMain.LE_Stable_Sens.Enabled = False
            frmMain.LE_Stable_Script.Enabled = False
        Else
            frmMain.LE_Stable_TX.Enabled = False
            frmMain.LE_Stable_RX.Enabled = False
            frmMain.LE_Stable_Script.Enabled = False
            frmMain.LE_Stable_Sens.Enabled = False
            frmMain.LE_Standard_TX.Enabled = False
            frmMain.LE_Standard_RX.Enabled = False
            frmMain.LE_Standard_Script.Enabled = False
            frmMain.LE_Standard_Sens.Enabled = False
        End If

        RefreshApp()

    End Sub

    ''' <summary>
    ''' Decides which measurement check boxes can be used from the trigger choice, the payload type
    ''' index and the selected PHY radio buttons. Only trigger index 1 can enable anything; any
    ''' other trigger disables the measurement boxes and all stop-on boxes, including the CRC one,
    ''' while State False disables just the measurement boxes.
    ''' </summary>
    Public Sub chkMeasTypesAllowed(ByVal state As Boolean)

        If Not state Then
            frmMain.chkInitCarrier.Enabled = False
            frmMain.chkModulation.Enabled = False
            frmMain.chkOutputPower.Enabled = False
            frmMain.chkPowerStability.Enabled = False
            Exit Sub
        End If

        ' Trigger index 1 is the only case that enables the CRC stop box.
        If frmMain.cmbTrigger.SelectedIndex = 1 Then
            frmMain.chkStopOnCRCError.Enabled = True

            Select Case frmMain.cmbPayload.SelectedIndex
                Case 0 'ULPPayloadTypes.PktValid - 0
                    'when payload packet chosen all tests are possible for LE1
                    If frmMain.BLR_2_Radio_TX.Checked Or frmMain.BLR_8_Radio_TX.Checked Then
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = False
                        frmMain.chkOutputPower.Enabled = False
                        frmMain.chkPowerStability.Enabled = False

                        'LE2 Captures only 3 tests Output Power, CTE AoA and AoD
                    ElseIf frmMain.CTE_Radio_TX.Checked Or frmMain.CTE_2_Radio_TX.Checked Then
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = False
                        If frmMain.txtPayloadLength.Text = "0" Or frmMain.txtPayloadLength.Text = "1" Then
                            frmMain.chkOutputPower.Enabled = False
                        Else
                            frmMain.chkOutputPower.Enabled = True
                        End If
                        frmMain.chkOutputPower.Enabled = True
                        If (frmMain.CTEType.Text = "AoD1" Or frmMain.CTEType.Text = "AoD2") And (frmMain.txtPayloadLength.Text = "0") Then
                            frmMain.chkPowerStability.Enabled = True
                        Else
                            frmMain.chkPowerStability.Enabled = False
                        End If
                    Else
                        frmMain.chkInitCarrier.Enabled = True
                        frmMain.chkModulation.Enabled = True
                        frmMain.chkOutputPower.Enabled = True

                        frmMain.chkPowerStability.Enabled = False
                    End If
                Case 1 'ULPPayloadTypes.PktNoCRCError - 1
                    If frmMain.BLR_2_Radio_TX.Checked Or frmMain.BLR_8_Radio_TX.Checked Then
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = False
                        frmMain.chkOutputPower.Enabled = False
                        frmMain.chkPowerStability.Enabled = False

                        'LE2 Captures only 3 tests Output Power, CTE AoA and AoD
                    ElseIf frmMain.CTE_Radio_TX.Checked Or frmMain.CTE_2_Radio_TX.Checked Then
                        frmMain.chkInitCarrier.Enabled = True
                        frmMain.chkModulation.Enabled = False
                        If frmMain.txtPayloadLength.Text = "0" Or frmMain.txtPayloadLength.Text = "1" Then
                            frmMain.chkOutputPower.Enabled = False
                        Else
                            frmMain.chkOutputPower.Enabled = True
                        End If
                        frmMain.chkOutputPower.Enabled = True
                        If (frmMain.CTEType.Text = "AoD1" Or frmMain.CTEType.Text = "AoD2") And (frmMain.txtPayloadLength.Text = "0") Then
                            frmMain.chkPowerStability.Enabled = True
                        Else
                            frmMain.chkPowerStability.Enabled = False
                        End If
                    Else
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = True
                        frmMain.chkOutputPower.Enabled = True
                        frmMain.chkPowerStability.Enabled = False
                    End If
                Case 2 'ULPPayloadTypes.PktCRCError - 2
                    If frmMain.BLR_2_Radio_TX.Checked Or frmMain.BLR_8_Radio_TX.Checked Then
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = False
                        frmMain.chkOutputPower.Enabled = True
                        frmMain.chkPowerStability.Enabled = False
                    Else
                        frmMain.chkOutputPower.Enabled = True
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = False
                        frmMain.chkPowerStability.Enabled = False
                    End If
                Case 3 'ULPPayloadTypes.PktError - 3
                    frmMain.chkInitCarrier.Enabled = False
                    frmMain.chkModulation.Enabled = False
                    frmMain.chkOutputPower.Enabled = False
                    frmMain.chkPowerStability.Enabled = False
                Case 4 'ULPPayloadTypes.BLRRawPkt - 4
                    If frmMain.BLR_8_Radio_TX.Checked Then
                        frmMain.chkInitCarrier.Enabled = True
                        frmMain.chkModulation.Enabled = True
                        frmMain.chkOutputPower.Enabled = True
                        frmMain.chkPowerStability.Enabled = False
                    Else
                        frmMain.chkInitCarrier.Enabled = False
                        frmMain.chkModulation.Enabled = False
                        frmMain.chkOutputPower.Enabled = False
                        frmMain.chkPowerStability.Enabled = False
                    End If

            End Select

            ' Updates the stop-on boxes from the measurement boxes' checked state once the enables
            ' above are chosen.
            ConfigureStopOnCheckBoxes(state)

        Else
            frmMain.chkInitCarrier.Enabled = False
            frmMain.chkModulation.Enabled = False
            frmMain.chkOutputPower.Enabled = False
            frmMain.chkPowerStability.Enabled = False
            frmMain.chkStopOnModIndex.Enabled = False
            frmMain.chkStopOnOutputPower.Enabled = False
            frmMain.chkStopOnCarrierDrift.Enabled = False
            frmMain.chkStopOnCRCError.Enabled = False
            frmMain.chkStopOnPowerStab.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' With State True each stop-on box follows whether its measurement box is checked, and the CRC
    ''' stop box is left as it is, since chkMeasTypesAllowed handles it. With State False all five
    ''' are disabled.
    ''' </summary>
    Public Sub ConfigureStopOnCheckBoxes(ByVal state As Boolean)

        If state Then
            frmMain.chkStopOnModIndex.Enabled = frmMain.chkModulation.Checked
            frmMain.chkStopOnOutputPower.Enabled = frmMain.chkOutputPower.Checked
            frmMain.chkStopOnCarrierDrift.Enabled = frmMain.chkInitCarrier.Checked
            frmMain.chkStopOnPowerStab.Enabled = frmMain.chkPowerStability.Checked
        Else
            frmMain.chkStopOnModIndex.Enabled = False
            frmMain.chkStopOnOutputPower.Enabled = False
            frmMain.chkStopOnCarrierDrift.Enabled = False
            frmMain.chkStopOnCRCError.Enabled = False
            frmMain.chkStopOnPowerStab.Enabled = False

        End If

    End Sub


    ''' <summary>
    ''' Captures Time_Period seconds of the tester's signal and turns it into upsampled,
    ''' interpolation-filtered frequency and magnitude traces in RawSamples. It returns False only
    ''' when a block read raises a VISA error, after showing a message and aborting when
    ''' AbortOnTimeout is True; otherwise it returns True, whether or not any packet was decoded.
    ''' </summary>
    Public Function CaptureData(ByVal TotalPackets As Integer, ByVal CaptureNow As Boolean, ByVal AbortOnTimeout As Boolean) As Boolean

        Dim count As Integer = 0
        ' Local that hides the module field of the same name, so the module's MT8852B_SampleRate
        ' keeps its startup value.
        Dim MT8852B_SampleRate As Single
        Dim Num8Kblocks As Integer

        ' LE 1M, both coded modes and the first CTE mode sample 4 times per symbol at 1 Msym/s;
        ' anything else is treated as 2 Msym/s at 8 samples per symbol, and the capture period
        ' text is limited to 1.5 there.
        If frmMain.LE_1_Radio_TX.Checked Or frmMain.BLR_2_Radio_TX.Checked Or frmMain.BLR_8_Radio_TX.Checked Or frmMain.CTE_Radio_TX.Checked Then
            MT8852B_HW_OverSample = 4
            ULP_SymbolRate = 1000000.0#
        Else
            If CType(frmMain.txtCapturePeriod.Text, Double) > 1.5 Then
                frmMain.txtCapturePeriod.Text = CStr(1.5)
            End If
            MT8852B_HW_OverSample = 8
            ULP_SymbolRate = 2000000.0#

        End If

        MT8852B_SampleRate = ULP_SymbolRate * MT8852B_HW_OverSample
        Dim MT8852B_Samples As Long = 0
        ' Capture length in samples: 0.00222 × 4,000,000 = 8880 at 1 Msym/s, or 0.00222 ×
        ' 16,000,000 = 35520 at 2 Msym/s.
        MT8852B_Samples = Time_Period * MT8852B_SampleRate

        frmMain.lblStatus.Text = "Capturing RF Signal..."
        Application.DoEvents()

        ' Stops any previous capture before asking for a new one of two samples more than needed;
        ' *OPC? blocks until the SERVSDATA request is done.
        MT8852B_Instr.mbSession.Write("ABORTCAP")
        'Capture on TX channel
        MT8852B_Instr.mbSession.Write("SERVSDATA " & (MT8852B_Samples + 2))
        MT8852B_Instr.mbSession.Query("*OPC?")

        ' (8880 + 2) × 4 / 4096 = 8.67, truncated to 8 and plus one, gives 9 blocks and a buffer
        ' of 9 × 4096; at 2 Msym/s, 35522 × 4 / 4096 = 34.7 gives 35 blocks.
        Num8Kblocks = Int((MT8852B_Samples + 2) * 4 / 4096) + 1

        RawSamples.SetSize(Num8Kblocks * 4096)

        For j As Integer = 1 To Num8Kblocks

            frmMain.lblStatus.Text = "MT8852B Capturing block" & j & "..."

            Try

                MT8852B_Instr.mbSession.Write("SERVRDATA " & j)
                ' Each block is requested by its 1-based number and handed to
                ' RawSamples.SampleBlock with that same number.
                RawSamples.SampleBlock(j, MT8852B_Instr.mbSession.ReadByteArray())

            Catch ex As NationalInstruments.VisaNS.VisaException
                ' Both branches return False; only with AbortOnTimeout is a message shown, worded
                ' by trigger choice, and AbortMeas run. The Finally block still pumps messages
                ' before the return.
                If AbortOnTimeout Then

                    If frmMain.cmbTrigger.SelectedIndex = 0 Then
                        ' no trigger
                        MessageBox.Show("Invalid GPIB Communication. Stopping capture." & vbCrLf & vbCrLf & _
                                        "GPIB Error: " & ex.Message, "Capture Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        ' triggered capture and no valid packet found
                        MessageBox.Show("Timeout waiting for trigger." & vbCrLf & vbCrLf & _
                                        "Please check there is a valid triggering setup.", "Capture Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    End If

                    AbortMeas()
                    Return False
                Else
                    Return False
                End If
            Finally
                Application.DoEvents()
            End Try

        Next j

        ' Resample as now the Byte data has be reduced to even numbers
        Array.Resize(RawSamples.FreqSamples, MT8852B_Samples)
        ' Both traces are cut to exactly MT8852B_Samples, dropping the block padding and the two
        ' extra samples.
        Array.Resize(RawSamples.MagSamples, MT8852B_Samples)

        ' Where magnitude is below -40, the frequency reading is scaled by 0.01, pulling
        ' low-signal stretches toward zero before correlation and plotting.
        For i As Integer = 0 To RawSamples.MagSamples.Length - 1
            If RawSamples.MagSamples(i) < -40 Then
                RawSamples.FreqSamples(i) *= 0.01
            End If
        Next

        ' Zero-stuffing by 8 followed by the interpolation filter raises 4 samples per symbol to
        ' 32, and at 2 Msym/s 8 samples per symbol to 64.
        RawSamples.FreqSamples = Upsample(8, RawSamples.FreqSamples, True)
        RawSamples.MagSamples = Upsample(8, RawSamples.MagSamples, True)

        ' Worked values at 1 Msym/s: OverSampleBy = 8 × 4 = 32, SampleLength = 8880 × 32 / 4 =
        ' 71040, and Sample_Rate = 1,000,000 × 32 = 32,000,000.
        OverSampleBy = 8 * MT8852B_HW_OverSample
        SampleLength = MT8852B_Samples * (OverSampleBy / MT8852B_HW_OverSample)

        RawSamples.Sample_Rate = ULP_SymbolRate * OverSampleBy

        ' Filtering the zero-stuffed traces interpolates between the original samples; the arrays
        ' grow again here, but only the first SampleLength entries are used afterwards.
        RawSamples.FreqSamples = Filter(RawSamples.FreqSamples, InterpFilter)
        RawSamples.MagSamples = Filter(RawSamples.MagSamples, InterpFilter)

        ' Trigger index 0 (no trigger) plots the whole trace in black without decoding and clears
        ' the packet-contents labels; any other trigger goes to ProcessCapture.
        If frmMain.cmbTrigger.SelectedIndex = 0 Then
            Dim i As Long = 0
            Dim Pwr As New PWGraph.Series(Color.Black, SampleLength - OverSampleBy - 1, "no trigger")
            Dim Freq As New PWGraph.Series(Color.Black, SampleLength - OverSampleBy - 1, "no trigger")

            Dim scale As Single
            ' Milliseconds per sample: 2.22 / 71040 ≈ 0.00003125 ms, i.e. 31.25 ns at 32 MS/s.
            scale = (Time_Period * 1000.0) / SampleLength ' in ms

            ' Stops OverSampleBy samples short of SampleLength.
            For j As Long = 0 To SampleLength - 1 - OverSampleBy
                Pwr.Points.SetValue(New PointF(j * scale, RawSamples.MagSamples(j)), i)
                Freq.Points.SetValue(New PointF(j * scale, RawSamples.FreqSamples(j)), i)
                i += 1
            Next

            frmMain.PwrGraph.Clear()
            frmMain.FreqGraph.Clear()

            frmMain.PwrGraph.Add(Pwr)
            frmMain.FreqGraph.Add(Freq)
            count = 1

            ULP_Packet_Contents.lblPreamble.Text = ""
            ULP_Packet_Contents.lblSyncWord.Text = ""
            ULP_Packet_Contents.lblHeader.Text = ""
            ULP_Packet_Contents.lblLength.Text = ""
            ULP_Packet_Contents.lblPayload.Text = ""
            ULP_Packet_Contents.lblCRC.Text = ""
        Else
            count = ProcessCapture(TotalPackets, SampleLength)
        End If

        frmMain.PwrGraph.Refresh()
        frmMain.FreqGraph.Refresh()
        frmMain.lblStatus.Text = "Stopped"

        Return True

    End Function

    ''' <summary>
    ''' Repeatedly finds the next access-address match after offset, decodes the packet there,
    ''' checks its CRC and either draws its parts through ProcessPacket or draws it grey as not
    ''' under test, moving offset past it each time. The loop stops at the end of the capture, after
    ''' TotalPackets complete packets, when no further match exists or when a packet type cannot be
    ''' coloured; any remaining samples are then drawn grey. Declared without As, it returns an
    ''' Object holding the count of complete packets.
    ''' </summary>
    Function ProcessCapture(ByVal TotalPackets As Integer, ByVal SampleLength As Long)

        frmMain.PwrGraph.Clear()
        frmMain.FreqGraph.Clear()

        Dim offset As Long = 0

        Dim scale As Single
        scale = (Time_Period * 1000.0) / SampleLength ' in ms

        Dim DataOffset As Long = 0
        Dim packetcount As Integer = 0
        Dim idx As Integer = 0

        GetUlpMeasSize()

        Dim sync As New Rendalor.SELDENO.ULPPacketStructure.ULPSyncWord

        ' The access address is typed as hex digits; the &H prefix lets CULng parse it, and
        ' invalid text throws.
        sync.AccessAddress = CULng("&H" & frmMain.txtDataPktSyncWord.Text)

        ' Reference pattern for Correrlate, one value per symbol.
        Dim corr As Double() = sync.ToDoubleArray

        ' Only LE 1M, LE 2M and the two CTE modes are decoded; for the coded modes the loop is
        ' skipped and the whole capture is drawn grey from sample 0.
        If frmMain.LE_1_Radio_TX.Checked Or frmMain.LE_2_Radio_TX.Checked Or frmMain.CTE_Radio_TX.Checked Or frmMain.CTE_2_Radio_TX.Checked Then

            Do

                Dim StartPacket As Long = offset

                packetcount += 1

                ' Searches five (Preamble + 32)-symbol spans of samples from offset; the match
                ' marks the access-address start, and subtracting Preamble symbols moves back to
                ' the preamble start.
                SyncOffset = Correrlate(StartPacket, OverSampleBy, RawSamples.FreqSamples, corr, 5 * (Preamble + 32) * OverSampleBy)
                If SyncOffset = -1 Then Exit Do
                SyncOffset = SyncOffset - (Preamble * OverSampleBy)

                ' A match behind offset would move the walk backwards, so the loop ends instead.
                If (SyncOffset - offset) < 0 Then Exit Do

                ' CalcInitOffset averages 8 symbols of frequency starting half a symbol into the
                ' packet; the result goes to DecodeFreqSamples as initoffset.
                Dim initoffset As Single = CalcInitOffset(RawSamples.FreqSamples, SyncOffset + (OverSampleBy / 2), OverSampleBy)
                ' The first packet's start becomes time zero for every series plotted in this
                ' capture.
                If DataOffset = 0 Then DataOffset = SyncOffset

                Dim PktLen As Object = 0

                ' Packet length in samples: the distance to the first magnitude below -55 after
                ' the start; if there is none, it runs to the capture end less half a symbol and
                ' one.
                For i As Long = SyncOffset + 1 To RawSamples.MagSamples.Length - 1
                    If RawSamples.MagSamples(i) < (-55) Then
                        PktLen = (i - SyncOffset)
                        Exit For
                    End If
                Next
                If PktLen = 0 Then PktLen = (RawSamples.MagSamples.Length - SyncOffset) - (OverSampleBy / 2) - 1

                Dim ulpdecoder As New Rendalor.SELDENO.ULPPacketStructure.ULPDecoder

                ulpdecoder.DecodeFreqSamples(RawSamples.FreqSamples, initoffset, SyncOffset + (OverSampleBy / 2), PktLen, OverSampleBy)

                Dim pkt As Rendalor.SELDENO.ULPPacketStructure.ULPPacket
                ' The reference-packet choice, Preamble and CTEInfo_Location are passed through to
                ' DecodePacket.
                pkt = ulpdecoder.DecodePacket(frmMain.optRefPacket.Checked, Preamble, CTEInfo_Location)
                pkt.DataInitCRC = Convert.ToUInt32(frmMain.txtCRCInit.Text, 16)

                Dim pktdata As Byte() = pkt.Payload
                Dim strPkt As String = pkt.ToString()
                If (frmMain.chkPacketContents.Checked) Then
                    ULP_Packet_Contents.UpdateLabels(pkt.PacketInfo)
                End If

                If (frmMain.ULPPacketDetailsShown) Then
                    ULP_Packet_Contents.UpdateLabels(pkt.PacketInfo)
                End If

                ' Payload length in bits: the decoded length times 8.
                Dim length = ulpdecoder.DecodeLength(Preamble, CTEInfo_Location) * 8

                Dim pktcol As ULPPacketStructure.PktColour = Nothing
                Dim [cType] As ULPPacketStructure.ULPAdvertTypes

                ' Picks the colouring scheme by packet type; ULPMeasuredPktType and any type not
                ' listed leave pktcol Nothing, which stops the loop after the CRC check below.
                Select Case pkt.PacketType
                    Case ULPPacketStructure.ULPPacketTypes.ULPAdvertPktType
                        [cType] = pkt.AdvertPDU.Header.HeaderType
                        pktcol = New ULPPacketStructure.PktColour(pkt.PacketType, length,
                                                                 [cType], 0)

                    Case ULPPacketStructure.ULPPacketTypes.ULPScanReqPktType
                        pktcol = New ULPPacketStructure.PktColour(pkt.PacketType, length,
                                                                 0, 0)
                    Case ULPPacketStructure.ULPPacketTypes.ULPDataCtrlReqPktType
                        pktcol = New ULPPacketStructure.PktColour(pkt.PacketType, length,
                                                                 0, pkt.CtrlPDU.DataControlType)
                    Case ULPPacketStructure.ULPPacketTypes.ULPInitReqPktType
                        pktcol = New ULPPacketStructure.PktColour(pkt.PacketType, length,
                                                                 0, 0)
                    Case ULPPacketStructure.ULPPacketTypes.ULPMeasuredPktType
                        pktcol = Nothing
                End Select


                ' CRC input order: the header byte and length byte first, seeded with the
                ' txtCRCInit hex value, then the payload bytes continuing from that result; the
                ' sum is compared with the CRC field the decoder read.
                Dim data1(1) As Byte
                data1(0) = pkt.Header
                ' length holds bits, so dividing by 8 gives the byte count back, e.g. 2040 gives
                ' 255.
                data1(1) = (length / 8)


                Dim crc As New Rendalor.SELDENO.BinaryUtils.CRC(24, &H65BUL)
                Dim crc1 As UInt32 = crc.GenerateCRC(data1, Convert.ToUInt32(frmMain.txtCRCInit.Text, 16))
                Dim CRCC As UInt32 = crc.GenerateCRC(pktdata, crc1)


                Dim CRCval As UInt32 = ulpdecoder.DecodeCRC(Preamble, CTEInfo_Location)


                If CRCC = CRCval Then
                    frmMain.lblStatus.Text = "CRC is correct..."
                    CRCHasFailed = False
                Else
                    If StopOnCRCFailed Then MeasAbortted = True
                    CRCHasFailed = True
                    ' A mismatch pauses one second, still pumping messages, before processing
                    ' continues.
                    Sleep(1000)
                End If

                frmMain.StatusStrip.Refresh()

                If pktcol Is Nothing Then
                    MessageBox.Show("Unable to decode packet type, abort capture.", "Capture Error",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Do
                End If

                ' With Packet2Test at its default ULPMeasuredPktType, every coloured packet is
                ' processed.
                If pkt.PacketType = Packet2Test Or Packet2Test = ULPPacketStructure.ULPPacketTypes.ULPMeasuredPktType Then


                    ' ProcessPacket moves offset forward past the parts it draws.
                    Dim valid As Boolean = ProcessPacket(SampleLength, offset, SyncOffset, DataOffset, length, scale, pktcol)

                    If valid Then
                        idx = idx + 1
                    End If
                Else

                    frmMain.lblStatus.Text = "** Invalid Packet for testing **"
                    frmMain.StatusStrip.Refresh()

                    ' For a packet not under test, offset jumps to the first sample of a quiet run
                    ' of 17 samples below -40, and the packet is drawn grey up to there.
                    offset = FindEndBurst(SyncOffset + 1, RawSamples.MagSamples, -40, (16))
                    Dim j As Long = 0

                    Dim Pwr As New PWGraph.Series(Color.Gray, offset - SyncOffset - 1, "invalid packet")
                    Dim Freq As New PWGraph.Series(Color.Gray, offset - SyncOffset - 1, "invalid packet")

                    For k As Long = SyncOffset To offset - 1
                        Pwr.Points.SetValue(New PointF((k - DataOffset) * scale, RawSamples.MagSamples(k)), j)
                        Freq.Points.SetValue(New PointF((k - DataOffset) * scale, RawSamples.FreqSamples(k)), j)
                        j += 1
                    Next

                    frmMain.PwrGraph.Add(Pwr)
                    frmMain.FreqGraph.Add(Freq)

                End If

            Loop Until (offset >= SampleLength) Or (idx >= TotalPackets)

        End If


        'Add all remaining samples in a separate color so that the user can see
        'that they are not decoded during processing
        '(If there is a ULP Preamble ## not 31 as 32 is part of Preamble Detect which is not in the SampleLength var, always 16 drop)


        If (offset < SampleLength - (OverSampleBy / 2) - 1) Then
            ' Covers the samples from offset up to SampleLength less half a symbol, e.g. up to
            ' 71040 - 16 - 1 = 71023 at 32 samples per symbol.
            Dim Pwr As New PWGraph.Series(Color.Gray, SampleLength - offset - (OverSampleBy / 2) - 1, "end of capture")
            Dim Freq As New PWGraph.Series(Color.Gray, SampleLength - offset - (OverSampleBy / 2) - 1, "end of capture")

            Dim j As Long = 0

            For k As Long = offset To (SampleLength - (OverSampleBy / 2) - 1)
                Pwr.Points.SetValue(New PointF((k - DataOffset) * scale, RawSamples.MagSamples(k)), j)
                Freq.Points.SetValue(New PointF((k - DataOffset) * scale, RawSamples.FreqSamples(k)), j)
                j += 1
            Next
            frmMain.PwrGraph.Add(Pwr)
            frmMain.FreqGraph.Add(Freq)
        End If

        ' Only packets whose parts ProcessPacket drew through to the end are counted.
        Return idx

    End Function

    ''' <summary>
    ''' Draws one packet as a chain of coloured series: grey from offset up to the packet start,
    ''' then each part that pktCol.GetNextPosition returns, with positions and sizes turned from
    ''' symbols into samples by OverSampleBy. Returns True when GetNextPosition gives position 0
    ''' after a part, and False when the capture end or a full series stops the walk first; if
    ''' SyncOffset lies past the capture, the function ends without a Return and also yields False.
    ''' offset is ByRef and advances by each part's size in samples.
    ''' </summary>
    Public Function ProcessPacket(ByVal SampleLength As Long, ByRef offset As Long, ByVal SyncOffset As Long, ByVal TriggerPos As Long, ByVal PayloadLength As Long, ByVal xscale As Single, ByVal pktCol As ULPPacketStructure.PktColour) As Boolean

        Dim PosColour As New ULPPacketStructure.PktColour.PosColourInfo()
        Dim idx As Long = 0


        frmMain.lblStatus.Text = "Processing Packet..."
        frmMain.StatusStrip.Refresh()

        ' Create Two Series (empty) of name pre-trigger
        Dim Pwr As New PWGraph.Series(Color.Gray, SyncOffset - offset, "Pre-Trigger")
        Dim Freq As New PWGraph.Series(Color.Gray, SyncOffset - offset, "Pre-Trigger")

        idx = 0


        ' populates series
        For i As Long = offset To SyncOffset - 1
            ' X values are relative to TriggerPos, the first packet's start, scaled to
            ' milliseconds.
            Pwr.Points.SetValue(New PointF((i - TriggerPos) * xscale, RawSamples.MagSamples(i)), idx)
            Freq.Points.SetValue(New PointF((i - TriggerPos) * xscale, RawSamples.FreqSamples(i)), idx)
            idx = idx + 1

        Next i

        ' Position 0 makes the first pass of the loop close the grey series and fetch the first
        ' part.
        PosColour.Position = 0
        offset = SyncOffset

        If SyncOffset <= SampleLength - 1 Then
            ' i counts samples from SyncOffset; the loop can run to the end of the capture but
            ' returns at the packet's last boundary when one is reached.
            For i As Long = 0 To (SampleLength - SyncOffset - 1)

                ' At each boundary the boundary sample is also written into the series being
                ' closed, so adjacent colours join without a gap.
                If i = PosColour.Position Then
                    Pwr.Points.SetValue(New PointF((i + SyncOffset - TriggerPos) * xscale, RawSamples.MagSamples(i + SyncOffset)), idx)
                    Freq.Points.SetValue(New PointF((i + SyncOffset - TriggerPos) * xscale, RawSamples.FreqSamples(i + SyncOffset)), idx)

                    frmMain.PwrGraph.Add(Pwr)
                    frmMain.FreqGraph.Add(Freq)
                    ' GetNextPosition is called on the same pktCol for each part in turn; its
                    ' Position is compared with i, so after scaling it is the sample count from
                    ' SyncOffset at which the next boundary is handled.
                    PosColour = pktCol.GetNextPosition(Preamble, CTEInfo_Location, CTE_Location)
                    PosColour.Position *= (OverSampleBy)
                    offset = offset + (PosColour.Size * OverSampleBy)

                    ' Position 0 here marks the end of the packet.
                    If PosColour.Position = 0 Then
                        ' When DumpBits is set, the packet's bits are written to Data.txt eight
                        ' per line, each bit 1 when the frequency half a symbol into that symbol
                        ' is above 0.
                        If My.Settings.DumpBits Then

                            Dim str As New StreamWriter("Data.txt")
                            For bit As Integer = CInt(SyncOffset + (OverSampleBy / 2)) To CInt(SyncOffset + OverSampleBy / 2 + (offset - SyncOffset)) Step OverSampleBy * 8
                                Dim lin As String = ""
                                For j As Integer = 0 To 7
                                    lin += IIf(RawSamples.FreqSamples(bit + (OverSampleBy * j)) > 0, "1", "0")
                                Next
                                str.WriteLine(lin)
                            Next
                            str.Close()
                        End If

                        Return True
                    End If

                    Pwr = New PWGraph.Series(PosColour.Colour, PosColour.Size * OverSampleBy, PosColour.name)
                    Freq = New PWGraph.Series(PosColour.Colour, PosColour.Size * OverSampleBy, PosColour.name)
                    idx = 0

                End If

                ' Stops when the capture ends or when the current series is full before its
                ' boundary arrives.
                If Not ((i + SyncOffset < SampleLength - 1) And (idx < (PosColour.Size * OverSampleBy))) Then
                    Exit For
                End If

                Pwr.Points.SetValue(New PointF((i + SyncOffset - TriggerPos) * xscale, RawSamples.MagSamples(i + SyncOffset)), idx)
                Freq.Points.SetValue(New PointF((i + SyncOffset - TriggerPos) * xscale, RawSamples.FreqSamples(i + SyncOffset)), idx)
                idx = idx + 1
            Next
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mean of 8 × OverSample frequency samples starting at Offset, the average frequency over 8
    ''' symbols: 256 samples at 32 per symbol.
    ''' </summary>
    Public Function CalcInitOffset(ByVal FreqSamples() As Double, ByVal Offset As Long, ByVal OverSample As Integer) As Double
        Dim CalcPreamble As Double = 0
        Dim CalcSamples As Integer = 8
        For idx As Long = Offset To Offset + CalcSamples * OverSample - 1
            CalcPreamble = CalcPreamble + FreqSamples(idx)
        Next
        Return CalcPreamble / (CalcSamples * OverSample)
    End Function

    ''' <summary>
    ''' Saves the tester's configuration and selected settings, disposes every VISA session, stores
    ''' the MG3700 address setting and ends the process with End, so nothing after this call runs.
    ''' Timeouts while saving the configuration are ignored, and so are I/O errors during the reset
    ''' and the later saves; any other VISA error is rethrown and stops the shutdown.
    ''' </summary>
    Public Sub CloseApp()

        ' Save Instrument Settings
        HourGlass("Saving Settings")

        Try
            If MT8852B_Tester IsNot Nothing Then MT8852B_Tester.System.SaveCfgToFile()
        Catch ex As visa32cs.Visa32Exception
            If ex.ErrorCode <> visa32cs.Visa32StatusCode.ErrorTimeout Then
                Throw ex
            End If
        End Try


        If MT8852B_Tester IsNot Nothing Then
            HourGlass("Exiting")

            Try
                MT8852B_Tester.Reset()
                MT8852B_Tester.System.SaveEUTSource()
                MT8852B_Tester.System.SaveBaudRate()
                MT8852B_Tester.System.SaveUSBPort()
            Catch ex As visa32cs.Visa32Exception
                If ex.ErrorCode <> visa32cs.Visa32StatusCode.ErrorIo And ex.ErrorCode <> visa32cs.Visa32StatusCode.ErrorTimeout Then
                    Throw ex
                End If
            End Try
            NormalPointer()

        End If

        If MT8852B_Instr IsNot Nothing Then
            If MT8852B_Instr.mbSession IsNot Nothing Then
                MT8852B_Instr.mbSession.Dispose()
            End If
            MT8852B_Instr = Nothing
        End If

        If MG3700_Instr IsNot Nothing Then
            If MG3700_Instr.mbSession IsNot Nothing Then
                MG3700_Instr.mbSession.Dispose()
            End If
            MG3700_Instr = Nothing
        End If

        If SMIQ_Instr IsNot Nothing Then
            If SMIQ_Instr.mbSession IsNot Nothing Then
                SMIQ_Instr.mbSession.Dispose()
            End If
            SMIQ_Instr = Nothing
        End If

        My.Settings.MG3700IPAddress = MG3700_IPAddress
        My.Settings.Save()

        End

    End Sub

    ''' <summary>
    ''' Starts the wait-form thread if none is running, sets the message it animates, disables
    ''' controls through Buttons(False) and shows wait cursors. Each call is meant to be paired with
    ''' NormalPointer, which stops the thread and re-enables the controls.
    ''' </summary>
    Public Sub HourGlass(ByVal txt As String)

        ' Set before the thread starts so its first frame already shows this text; calls made
        ' while the thread runs just change the text it displays.
        WaitTxt = txt

        If WaitFormThread Is Nothing Then
            WaitOver = False
            WaitFormThread = New Thread(AddressOf OpenWaitForm)
            WaitFormThread.Start()
        End If

        Buttons(False)

        WaitingTab = frmMain.tabcontrol.SelectedTab

        frmMain.Cursor = Cursors.WaitCursor
        frmMain.MainContainer.Cursor = Cursors.WaitCursor
        frmMain.ScriptContainer.Cursor = Cursors.WaitCursor
        frmMain.OutputContainer.Cursor = Cursors.WaitCursor
        frmMain.GraphsContainer.Cursor = Cursors.WaitCursor

        RefreshApp()

    End Sub

    ''' <summary>
    ''' Non-Nothing while a wait-form thread runs; HourGlass starts a thread only when this is
    ''' Nothing, and CloseWaitForm clears it after the join.
    ''' </summary>
    Private WaitFormThread As Thread
    ''' <summary>
    ''' Stop signal that OpenWaitForm checks after each 100 ms frame; set to False before each
    ''' thread starts.
    ''' </summary>
    Private WaitOver As Boolean

    ''' <summary>
    ''' Body of the wait thread: shows its form and redraws the message with 0 to 9 trailing dots,
    ''' one step every 100 ms, pumping this thread's messages until WaitOver is set.
    ''' </summary>
    <STAThread()> Public Sub OpenWaitForm()

        frmWait.Show()

        Dim t As Integer

        Do
            frmWait.Label1.Text = WaitTxt & New String("."c, t)
            frmWait.Label1.Refresh()

            Application.DoEvents()
            t += 1
            If t = 10 Then t = 0

            Thread.Sleep(PDC_SAMPLE_DELAY)
        Loop Until WaitOver

        ' This thread's own instance: the one CloseWaitForm hides belongs to the UI thread.
        frmWait.Hide()

    End Sub

    ''' <summary>
    ''' Order matters: the wait thread is stopped and the form hidden first, then controls are
    ''' re-enabled, which also lets ConfigureSystem act again because it checks the capture and Rx
    ''' buttons.
    ''' </summary>
    Public Sub NormalPointer()
        CloseWaitForm()
        Buttons(True)
    End Sub

    ''' <summary>
    ''' Joins the wait thread, so the caller blocks for up to one 100 ms animation frame until that
    ''' thread hides its form.
    ''' </summary>
    Public Sub CloseWaitForm()

        If WaitFormThread IsNot Nothing Then
            WaitOver = True
            WaitFormThread.Join()
            WaitFormThread = Nothing
        End If

        frmWait.Hide()


        If WaitingTab IsNot Nothing Then
            ' return to correct page
            If frmMain.tabcontrol.SelectedTab IsNot WaitingTab Then
                frmMain.tabcontrol.SelectedTab = WaitingTab
            End If
        End If

        frmMain.Cursor = Cursors.Default
        frmMain.MainContainer.Cursor = Cursors.Default
        frmMain.ScriptContainer.Cursor = Cursors.Default
        frmMain.OutputContainer.Cursor = Cursors.Default
        frmMain.GraphsContainer.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Typed wrapper over CollectionBase: each member forwards to the inner List, and the indexer
    ''' casts the stored object back to T, so an index outside 0 to Count - 1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Class GenericCollection(Of T)
        Inherits System.Collections.CollectionBase

        Public Default Property Item(ByVal index As Integer) As T
            Get
                Return CType(List(index), T)
            End Get
            Set(ByVal value As T)
                List(index) = value
            End Set
        End Property

        Public Sub Add(ByVal item As T)
            List.Add(item)
        End Sub
        Public Function Contains(ByVal value As T) As Boolean
            Return List.Contains(value)
        End Function

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer)
            List.CopyTo(array, index)
        End Sub
        Public Function IndexOf(ByVal value As T) As Integer
            Return List.IndexOf(value)
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal value As T)
            List.Insert(index, value)
        End Sub
        Public Sub Remove(ByVal value As T)
            List.Remove(value)
        End Sub
    End Class

End Module
