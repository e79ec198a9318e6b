' Drives one numbered script on the test instrument over a VISA message-based session. Script owns
' seven LE config objects and a PathOffset, all built on the same session and script number, and
' fans Load, Save and SetDefault out to them in a fixed order. A run goes RunScript or RunTest,
' then Run, which sends RUN, checks the event status register and polls *INS? until the script
' starts. It then starts a background thread, WaitForScriptEnd, which polls until the script ends
' and raises ScriptFinished or ScriptAbortted. Progress text goes to an optional label through
' Info, and AbortScript stops a run through a flag plus a locked ABORT write.
Imports NationalInstruments.VisaNS
Imports System.Threading

Public Class Script
    'lock for sync gpib calls
    Private _gpib_sync_lock As New GPIB_SYNC_LOCK
    Private _ScriptNumber As Integer
    Private _gpib As MessageBasedSession
    Private _info As Object
    ''' <summary>
    ''' Cleared by Run before the polling thread starts, set by AbortScript from the caller's
    ''' thread, and read by WaitForScriptEnd to choose its progress text and which event to raise.
    ''' </summary>
    Private _abort As Boolean

    ''' <summary>
    ''' Both events are raised from the WaitForScriptEnd worker thread, so handlers run off the UI
    ''' thread.
    ''' </summary>
    Public Event ScriptFinished()
    Public Event ScriptAbortted()

    Public LEOPConfig As LEOPConfig
    Public LECDConfig As LECDConfig
    Public LEMIConfig As LEMIConfig
    Public LESSConfig As LESSConfig
    Public LEMPConfig As LEMPConfig
    Public LEPRIConfig As LEPRIConfig
    Public LEPSConfig As LEPSConfig
    Private _ScriptName As String
    Public Offsets As PathOffset


    Public Property ScriptName() As String
        Get
            Return _ScriptName
        End Get
        Set(ByVal value As String)
            ' Names longer than nine characters are cut to the first nine, e.g. "ProductionA" (11
            ' chars) is stored as "Productio". This stored value is what Save sends with SCPTNM.
            If value.Length > 9 Then
                value = value.Substring(0, 9)
            End If
            _ScriptName = value
        End Set
    End Property
    Public ReadOnly Property ScriptNumber() As Integer
        Get
            Return _ScriptNumber
        End Get
    End Property

    ''' <summary>
    ''' info may be a ToolStripLabel or a Label; any other object, including Nothing, makes Info
    ''' drop all progress messages.
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession, ByVal info As Object, ByVal ScriptNumber As Integer)
        _gpib = gpib
        _info = info
        _ScriptNumber = ScriptNumber
        LEOPConfig = New LEOPConfig(_gpib, _ScriptNumber)
        LECDConfig = New LECDConfig(_gpib, _ScriptNumber)
        LEMIConfig = New LEMIConfig(_gpib, _ScriptNumber)
        LESSConfig = New LESSConfig(_gpib, _ScriptNumber)
        LEMPConfig = New LEMPConfig(_gpib, _ScriptNumber)
        LEPRIConfig = New LEPRIConfig(_gpib, _ScriptNumber)
        LEPSConfig = New LEPSConfig(_gpib, _ScriptNumber)
        Offsets = New PathOffset(_gpib, _ScriptNumber)
    End Sub

    ''' <summary>
    ''' Only copies the current property values of the config objects into a new LELimits. The
    ''' result reflects whatever Load or SetDefault last filled in.
    ''' </summary>
    Public Function GetLimits() As LELimits
        Dim limits As New LELimits
        ' get power information
        limits.Power_Avg_Max = LEOPConfig.TestAverageHigh
        limits.Power_Avg_Min = LEOPConfig.TestAverageLow
        limits.Power_Pk2Avg = LEOPConfig.TestPeakToAvg
        limits.CTEPower_Avg_Max = LEOPConfig.CTETestAverageHigh
        limits.CTEPower_Avg_Min = LEOPConfig.CTETestAverageLow
        limits.CTEPower_Pk2Avg = LEOPConfig.CTETestPeakToAvg

        ' carrier drift stuff
        limits.MaxPos = LECDConfig.TestMaxPosOffset
        limits.MaxBLRPos = LECDConfig.TestBLRMaxPosOffset
        limits.MaxCTEPos = LECDConfig.TestCTEMaxPosOffset
        limits.MaxCTE2Pos = LECDConfig.TestCTE2MaxPosOffset
        limits.MaxNeg = LECDConfig.TestMaxNegOffset
        limits.MaxBLRNeg = LECDConfig.TestBLRMaxNegOffset
        limits.MaxCTENeg = LECDConfig.TestCTEMaxNegOffset
        limits.MaxCTE2Neg = LECDConfig.TestCTE2MaxNegOffset
        limits.Drift = LECDConfig.TestDrift
        limits.BLRDrift = LECDConfig.TestBLRDrift
        limits.CTEDrift = LECDConfig.TestCTEDrift
        limits.CTE2Drift = LECDConfig.TestCTE2Drift
        limits.DriftRate = LECDConfig.TestDriftRate
        limits.BLRDriftRate = LECDConfig.TestBLRDriftRate
        limits.CTEDriftRate = LECDConfig.TestCTEDriftRate
        limits.CTE2driftRate = LECDConfig.TestCTE2DriftRate
        limits.InitialBLEDriftRate = LECDConfig.TestInitialBLEDriftRate
        limits.InitialBLRDriftRate = LECDConfig.TestInitialBLRDriftRate
        limits.InitialCTEDriftRate = LECDConfig.TestCTEInitialDriftRate
        limits.InitialCTE2DriftRate = LECDConfig.TestCTE2InitialDriftRate

        ' Mod Index Stuff
        limits.f1avgMax = LEMIConfig.TestF1AvgHigh
        limits.f1avgMin = LEMIConfig.TestF1AvgLow
        limits.f2max = LEMIConfig.TestF2Max
        limits.f1avgMax2 = LEMIConfig.TestF1AvgHigh2
        limits.f1avgMin2 = LEMIConfig.TestF1AvgLow2
        limits.f2max2 = LEMIConfig.TestF2Max2
        limits.f2f1ratio = LEMIConfig.TestF2F1ratio

        ' single slot sensitivity
        limits.SS_FER = LESSConfig.TestFER

        ' multi- sensitivity
        limits.MP_FER = LEMPConfig.TestFER

        ' PER integrity
        limits.PRI_Lower = LEPRIConfig.TestLowerFER
        limits.PRI_Upper = LEPRIConfig.TestUpperFER

        ' power level stability
        limits.PS_Power_Ref = LEPSConfig.TestRef
        limits.PS_Power_Slot = LEPSConfig.TestSlot

        Return limits
    End Function

    Public Sub Save()
        ' Scripts 1 and 2 skip the script-name write and all seven LE config saves; every script
        ' still saves offsets and switches off the two test groups. For script 3 named "MYTEST"
        ' the first command is "SCPTNM 3,MYTEST".
        If _ScriptNumber > 2 Then
            '' save ble configs
            _gpib.Write("SCPTNM " & _ScriptNumber & "," & ScriptName)
            Info("Saving script " & _ScriptNumber & ": Output power")
            LEOPConfig.Save()
            Info("Saving script " & _ScriptNumber & ": Carrier & Drirt")
            LECDConfig.Save()
            Info("Saving script " & _ScriptNumber & ": Modulation Index")
            LEMIConfig.Save()
            Info("Saving script " & _ScriptNumber & ": Sensitivity")
            LESSConfig.Save()
            Info("Saving script " & _ScriptNumber & ": PER Integirty")
            LEPRIConfig.Save()
            Info("Saving script " & _ScriptNumber & ": Max Input Power")
            LEMPConfig.Save()
            Info("Saving script " & _ScriptNumber & ": Power Stability")
            LEPSConfig.Save()
        End If
        Offsets.Save()
        ' STDTSTS and EDRTSTS are switched off after every Save, Load and SetDefault. The *OPC?
        ' query blocks until the instrument has finished all preceding commands, so "Ready" is
        ' shown only afterwards.
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ",STDTSTS,OFF")
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ",EDRTSTS,OFF")
        _gpib.Query("*OPC?")
        Info("MT8852B Ready.")
    End Sub

    Public Sub Load()
        ' The reply is split on commas and the second field trimmed, e.g. "3,MYTEST " gives
        ' "MYTEST"; a reply without a comma throws. Unlike Save, Load has no script-number guard
        ' and loads all seven configs for every script.
        _ScriptName = _gpib.Query("SCPTNM? " & _ScriptNumber).Split(","c)(1).Trim()
        'load ble configs
        Info("loading script " & _ScriptNumber & ": Output Power")
        LEOPConfig.Load()
        Info("loading script " & _ScriptNumber & ": Carrier & Drift")
        LECDConfig.Load()
        Info("loading script " & _ScriptNumber & ": Modulation Index")
        LEMIConfig.Load()
        Info("loading script " & _ScriptNumber & ": Senstivity")
        LESSConfig.Load()
        Info("loading script " & _ScriptNumber & ": PER Integrity")
        LEPRIConfig.Load()
        Info("loading script " & _ScriptNumber & ": Max Input Power")
        LEMPConfig.Load()
        Info("loading script " & _ScriptNumber & ": Power Stability")
        LEPSConfig.Load()

        Offsets.Load()
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ",STDTSTS,OFF")
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ",EDRTSTS,OFF")
        _gpib.Query("*OPC?")
        Info("MT8852B Ready.")
    End Sub

    Public Sub SetDefault()
        If _ScriptNumber > 2 Then
            'load ble configs
            Info("loading script " & _ScriptNumber & ": Output Power")
            LEOPConfig.SetDefaultSettings()
            Info("loading script " & _ScriptNumber & ": Carrier & Drift")
            LECDConfig.SetDefaultSettings()
            Info("loading script " & _ScriptNumber & ": Modulation Index")
            LEMIConfig.SetDefaultSettings()
            Info("loading script " & _ScriptNumber & ": Sensitivity")
            LESSConfig.SetDefaultSettings()
            Info("loading script " & _ScriptNumber & ": PER Integrity")
            LEPRIConfig.SetDefaultSettings()
            Info("loading script " & _ScriptNumber & ": Max Input Power")
            LEMPConfig.SetDefaultSettings()
            Info("loading script " & _ScriptNumber & ": Power Stability")
            LEPSConfig.SetDefaultSettings()
        End If

        ' SCPTRST is sent after the config objects are defaulted, and offsets are then read back
        ' from the instrument rather than defaulted.
        _gpib.Write("SCPTRST " & _ScriptNumber)
        Offsets.Load()
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ",STDTSTS,OFF")
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ",EDRTSTS,OFF")
        _gpib.Query("*OPC?")
        Info("MT8852B Ready.")
    End Sub

    Private Delegate Sub SetTextCallback(ByVal txt As String)
    ''' <summary>
    ''' For a ToolStripLabel, the owning tool strip from GetCurrentParent answers InvokeRequired;
    ''' for a Label, the label itself does. Off the UI thread the method re-enters itself through a
    ''' synchronous Invoke. On the UI thread, DoEvents pumps messages so the text appears even while
    ''' the caller keeps blocking on GPIB calls.
    ''' </summary>
    Private Sub Info(ByVal txt As String)
        'info callback
        Dim parent As Object = Nothing
        Dim control As Object = Nothing
        If TypeOf _info Is System.Windows.Forms.ToolStripLabel Then
            Dim tl As System.Windows.Forms.ToolStripLabel = CType(_info, System.Windows.Forms.ToolStripLabel)
            parent = tl.GetCurrentParent()
            control = tl
        ElseIf TypeOf _info Is System.Windows.Forms.Label Then
            Dim l As System.Windows.Forms.Label = CType(_info, System.Windows.Forms.Label)
            parent = l
            control = l
        Else
            control = Nothing
        End If

        If Not control Is Nothing Then
            If parent.InvokeRequired Then
                Dim d As New SetTextCallback(AddressOf Info)
                parent.Invoke(d, New Object() {txt})
            Else
                control.Text = txt
                If TypeOf control Is System.Windows.Forms.Label Then
                    control.Refresh()
                End If
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' VB Static locals in an instance method are kept per Script instance. The index runs
    ''' 1,2,3,4,0 and repeats, so successive calls give "/", "-", "\", "-", "|".
    ''' </summary>
    Private Function Paddle() As String
        Static paddle_index As Integer ' paddle state
        Static Locked_paddle_states As String() = {"|", "/", "-", "\", "-"}
        ' create a paddle char and return it
        paddle_index += 1
        If paddle_index > 4 Then
            paddle_index = 0
        End If
        Return Locked_paddle_states(paddle_index)
    End Function

    ''' <summary>
    ''' Puts the instrument in single-test mode for the named test case, e.g. "OPMD STEST,name",
    ''' then shares Run with RunScript.
    ''' </summary>
    Public Function RunTest(ByVal testcasename As String) As Boolean
        _gpib.Write("*CLS")
        Info("Selecting script " & _ScriptNumber)
        _gpib.Write("OPMD STEST," & testcasename)
        _gpib.Query("*OPC?")
        Info("Running single test...")
        Return Run()
    End Function

    Public Function RunScript() As Boolean
        _gpib.Write("*CLS")
        Info("Selecting script " & _ScriptNumber)
        _gpib.Write("OPMD SCRIPT")
        _gpib.Write("SCPTSEL " & _ScriptNumber)
        _gpib.Query("*OPC?")
        ' Of the three test groups only BLETSTS is left on for this script before the run.
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ", STDTSTS,OFF")
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ", EDRTSTS,OFF")
        _gpib.Write("SCPTTSTGP " & _ScriptNumber & ", BLETSTS,ON")
        Return Run()
    End Function

    Public Function Run() As Boolean
        Dim result As String
        Dim lResult As Integer

        _gpib.Write("RUN")
        ' check to see if the script run has started
        Info("Waiting for test run to start")
        'wait for up to 2 minutes for the script to start
        '60*2 = seconds
        '1000 to turning to miliseconds
        _gpib.Timeout = 120000
        _gpib.Query("*OPC?")
        'reset timeout back to default
        _gpib.Timeout = 3000
        ' The IEEE 488.2 event status bits are tested in order: device-dependent (&H8), execution
        ' (&H10), command (&H20), and the first match wins. For example, ESR 48 (&H30) reports an
        ' execution error. The message box blocks the calling thread until dismissed.
        result = _gpib.Query("*ESR?")
        lResult = Integer.Parse(result)
        If (lResult And &H8) = &H8 Then
            System.Windows.Forms.MessageBox.Show("The MT8852B found a problem with the configuration.", "Device Dependant Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
            Return False
        ElseIf (lResult And &H10) = &H10 Then
            System.Windows.Forms.MessageBox.Show("The MT8852B could not execute the RUN command.", "Execution Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
            Return False
        ElseIf (lResult And &H20) = &H20 Then
            System.Windows.Forms.MessageBox.Show("The MT8852B did not understand a command sent to it.", "Command Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
            Return False
        End If

        ' if no error was found then proceed and check
        ' for the script run to begin with INS?
        If CheckScriptRunning() Then
            ' script has started running correctly
            Info("Test run started...")
            ' reset abort
            _abort = False
            Dim thrRunner As New System.Threading.Thread(AddressOf WaitForScriptEnd)
            thrRunner.Start()
            Return True
        Else
            Info("Test run not started!")
            Return False
        End If
    End Function

    ''' <summary>
    ''' The flag is set before the lock is taken. The polling thread can therefore switch to
    ''' "Waiting for abort" while ABORT is still queued behind its current query.
    ''' </summary>
    Public Sub AbortScript()
        ' lock down the gpib interface
        _abort = True
        SyncLock _gpib_sync_lock
            _gpib.Write("ABORT")
            _gpib.Query("*OPC?")
        End SyncLock
        ' gpib interface open to others
    End Sub

    Private Sub WaitForScriptEnd()
        Dim result As String, script_ready As Boolean, iResult As Integer
        ' change the gpib timeout temp.  Script should end before the timeout
        Dim timeout_routine As Integer = _gpib.Timeout
        _gpib.Timeout = 20000
        Do

            ' lock down the gpib interface
            SyncLock _gpib_sync_lock
                result = _gpib.Query("*INS?")
            End SyncLock
            ' gpib interface open to others

            iResult = Integer.Parse(result)
            ' Check to see if script has completed
            If (iResult And &H4) = &H4 Then
                script_ready = True
            Else
                ' script didnt end, is it a abort or still running
                If _abort Then
                    Info("Waiting for abort... " & Paddle())
                Else
                    ' just keep waiting
                    Info("Script running... " & Paddle())
                End If
                Thread.Sleep(250)
            End If
        Loop Until script_ready

        _gpib.Timeout = timeout_routine
        ' The instrument is returned to script mode after every run, including single tests
        ' started through RunTest.
        _gpib.Write("OPMD SCRIPT")

        ' test the _abort value to make sure that the script has completed 
        ' before continueing to the next script
        If (iResult And &H4) = &H4 And _abort = False Then
            ' script end event raise
            RaiseEvent ScriptFinished()
        Else
            ' script aborted event raise
            RaiseEvent ScriptAbortted()
        End If
    End Sub


    ''' <summary>
    ''' Polls every 250 ms until bit &amp;H4 clears. Elapsed.Seconds is the whole-seconds component,
    ''' so the wait stops once it reads 6, roughly six seconds in. False means the run never showed
    ''' as started, not that the instrument reported an error.
    ''' </summary>
    Private Function CheckScriptRunning() As Boolean
        Dim result As String, thresponse As Boolean, iResult As Integer
        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()
        Do
            result = _gpib.Query("*INS?")
            iResult = Integer.Parse(result)
            ' is it currently enabled or disabled
            If (iResult And &H4) = 0 Then
                '' script has started
                thresponse = True
            Else
                ' waiting for the script to start
                Thread.Sleep(250)
            End If
        Loop Until thresponse Or sw.Elapsed.Seconds > 5
        ' return the correct value
        If Not thresponse Then
            ' False is no error but no start script found
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' An empty type whose instances serve only as SyncLock targets.
''' </summary>
Public Class GPIB_SYNC_LOCK
End Class
