' Runs each test in the same way: a Run method writes one command built by joining the current
' property values, queries *OPC?, then waits in WaitTestComplete for the measurement-complete
' status bit. Only on success does it ask one of the four result collections for its summary;
' otherwise it returns False. Every property feeds the command text, so all of them must be set
' before a Run call. OutputRTB later reads the same summaries into one rich text report and picks
' limit arguments from option and configuration queries. AbortMeas stops a capture that is in
' progress.
Imports System.Threading
Imports NationalInstruments.VisaNS

''' <summary>
''' Runs low energy transmitter tests on the instrument and gathers their summary results in the
''' four result collections the constructor creates on the same session.
''' </summary>
Public Class ULPMeas
    ''' <summary>
    ''' This one session is shared with every result collection and with ErrList, so all commands
    ''' and queries here go over the same connection.
    ''' </summary>
    Private _gpib As MessageBasedSession
''' <summary>
''' Run methods choose a collection by test: UOPResults for output power, UICDResults for carrier
''' and drift, UMIResults for modulation index and UPSResults for power stability.
''' </summary>
Public UOPResults As LEOPResults
    Public UICDResults As LECDResults
    Public UMIResults As LEMIResults
    Public UPSResults As LEPSResults

    ''' <summary>
    ''' This flag is joined into commands as the text True or False, through VB's Boolean-to-string
    ''' conversion.
    ''' </summary>
    Private _ClearMeas As Boolean
    Private _NumOfPackets As UInt32
    Private _CTEType As String
    Private _CTELength As UInt32
    Private _payloadlength As UInt32
    Private _SyncWord As String
    ''' <summary>
    ''' It stays zero until set. At zero, WaitTestComplete polls only once, about 200 ms after it
    ''' starts, because the Do loop checks its exit condition after the body.
    ''' </summary>
    Private _TimeOut As TimeSpan

    ''' <summary>
    ''' All four collections get the same session as this object, so results are fetched over the
    ''' connection the tests ran on.
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession)
        _gpib = gpib
        UOPResults = New LEOPResults(_gpib)
        UICDResults = New LECDResults(_gpib)
        UMIResults = New LEMIResults(_gpib)
        UPSResults = New LEPSResults(_gpib)
    End Sub

    Public Property ClearMeas() As Boolean
        Get
            Return _ClearMeas
        End Get
        Set(ByVal value As Boolean)
            _ClearMeas = value
        End Set
    End Property

    Public Property NumberOfPackets() As UInt32
        Get
            Return _NumOfPackets
        End Get
        Set(ByVal value As UInt32)
            _NumOfPackets = value
        End Set
    End Property

    Public Property CTEType() As String
        Get
            Return _CTEType
        End Get
        Set(ByVal value As String)
            _CTEType = value
        End Set
    End Property

    Public Property CTELength() As UInt32
        Get
            Return _CTELength
        End Get
        Set(ByVal value As UInt32)
            _CTELength = value
        End Set
    End Property


    Public Property payloadlength() As UInt32
        Get
            Return _payloadlength
        End Get
        Set(ByVal value As UInt32)
            _payloadlength = value
        End Set
    End Property


    Public Property SyncWord() As String
        Get
            Return _SyncWord
        End Get
        Set(ByVal value As String)
            _SyncWord = value
        End Set
    End Property

    Public Property TimeOut() As TimeSpan
        Get
            Return _TimeOut
        End Get
        Set(ByVal value As TimeSpan)
            _TimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Example: with NumberOfPackets 10, ClearMeas True and SyncWord set to S, the command reads
    ''' SERVULP LEOP, 10, NA, True,S. SERVULP commands carry no payload length field.
    ''' </summary>
    Public Function RunOutputPower() As Boolean
        _gpib.Write("SERVULP LEOP, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord)
        ' The reply is discarded; this call only makes the method wait for the instrument to
        ' answer before status polling begins.
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            ' The Boolean from GetResults becomes this method's result, while a timeout returns
            ' False without fetching anything.
            Return UOPResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunInitCarrierAndDrift() As Boolean
        _gpib.Write("SERVULP LEICD, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord)
        _gpib.Query("*OPC?")
        If WaitTestComplete() Then
            Return UICDResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If
        Return False
    End Function

    Public Function RunModIndex10101010() As Boolean
        ' The third field selects the bit pattern; RunModIndex11110000 differs from this method
        ' only in that field.
        _gpib.Write("SERVULP LEMI, " & CStr(NumberOfPackets) & ", MOD10101010, " & ClearMeas & "," & SyncWord)
        _gpib.Query("*OPC?")
        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunModIndex11110000() As Boolean
        _gpib.Write("SERVULP LEMI, " & CStr(NumberOfPackets) & ", MOD11110000, " & ClearMeas & "," & SyncWord)
        _gpib.Query("*OPC?")
        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    ''' <summary>
    ''' SERVULPX variants add payloadlength as a sixth field after SyncWord. Between them, only the
    ''' test name in the first field and the pattern field change.
    ''' </summary>
    Public Function RunOutputPowerx() As Boolean
        _gpib.Write("SERVULPX LEOP, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UOPResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    ''' <summary>
    ''' SERVULPX2 commands add CTEType and CTELength after payloadlength, so the field order is:
    ''' test, packets, pattern, ClearMeas, SyncWord, payload length, CTE type, CTE length.
    ''' </summary>
    Public Function RunOutputPowerxLECTE() As Boolean
        _gpib.Write("SERVULPX2 LEOPBLECTE, " & CStr(NumberOfPackets) & ", MOD11110000, " & ClearMeas & "," & SyncWord & "," & payloadlength & "," & CTEType & "," & CTELength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UOPResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunOutputPowerx2LE() As Boolean
        _gpib.Write("SERVULPX LEOP2M, " & CStr(NumberOfPackets) & ", MOD11110000, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UOPResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunOutputPowerx2LECTE() As Boolean
        _gpib.Write("SERVULPX2 LEOP2LECTE, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength & "," & CTEType & "," & CTELength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UOPResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunOutputPowerxLR8() As Boolean
        _gpib.Write("SERVULPX LEOPLR8, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UOPResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunInitCarrierAndDriftx() As Boolean
        _gpib.Write("SERVULPX LEICD, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UICDResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunInitCarrierAndDriftxCTE() As Boolean
        _gpib.Write("SERVULPX2 LEICDBLECTE, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength & "," & CTEType & "," & CTELength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UICDResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunInitCarrierAndDriftx2LE() As Boolean
        _gpib.Write("SERVULPX LEICD2M, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UICDResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunInitCarrierAndDriftx2LECTE() As Boolean
        _gpib.Write("SERVULPX2 LEICD2LECTE, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength & "," & CTEType & "," & CTELength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UICDResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Power stability first sets the CTE slot configuration for the selected slot. It then runs
    ''' SERVULPX2 with a literal 0 in the payload length position in place of payloadlength.
    ''' </summary>
    Public Function RunPowerStability() As Boolean
        Dim slot As String
        Dim str As String
        ' The reply must contain a space, because the slot is element 1 after splitting, trimmed.
        ' For a reply of X 3 the slot is 3; a reply with no space raises IndexOutOfRangeException.
        str = _gpib.Query("SCPTSEL?")
        slot = (str.Split(" "c))(1).Trim
        ' Exactly one of the 1US and 2US settings is sent as TRUE. AoD1 enables 1US, and any other
        ' CTEType, including Nothing, enables 2US.
        If CTEType = "AoD1" Then
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,1US,TRUE")
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,2US,FALSE")
        Else
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,1US,FALSE")
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,2US,TRUE")
        End If
        _gpib.Write("SERVULPX2 LEPSBLECTE, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & ", 0," & CTEType & "," & CTELength)
        _gpib.Query("*OPC?")
        If WaitTestComplete() Then
            Return UPSResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If
        Return False
    End Function

    ''' <summary>
    ''' The slot setup is the same as in RunPowerStability; only the test name sent differs.
    ''' </summary>
    Public Function RunPowerStability2LE() As Boolean
        Dim slot As String
        Dim str As String
        str = _gpib.Query("SCPTSEL?")
        slot = (str.Split(" "c))(1).Trim
        If CTEType = "AoD1" Then
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,1US,TRUE")
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,2US,FALSE")
        Else
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,1US,FALSE")
            _gpib.Write("LEPSCFG " & slot & ", CTESLOT,2US,TRUE")
        End If
        _gpib.Write("SERVULPX2 LEPS2LECTE, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & ", 0," & CTEType & "," & CTELength)
        _gpib.Query("*OPC?")
        If WaitTestComplete() Then
            Return UPSResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If
        Return False
    End Function

    Public Function RunInitCarrierAndDriftxLR8() As Boolean
        _gpib.Write("SERVULPX LEICDLR8, " & CStr(NumberOfPackets) & ", NA, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UICDResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunModIndex10101010x() As Boolean
        _gpib.Write("SERVULPX LEMI, " & CStr(NumberOfPackets) & ", MOD10101010, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunModIndex10101010x2LE() As Boolean
        _gpib.Write("SERVULPX LEMI2M, " & CStr(NumberOfPackets) & ", MOD10101010, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunModIndex11110000x() As Boolean
        _gpib.Write("SERVULPX LEMI, " & CStr(NumberOfPackets) & ", MOD11110000, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunModIndex11110000x2LE() As Boolean
        _gpib.Write("SERVULPX LEMI2M, " & CStr(NumberOfPackets) & ", MOD11110000, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    Public Function RunModIndex11110000xLR8() As Boolean
        _gpib.Write("SERVULPX LEMILR8, " & CStr(NumberOfPackets) & ", MOD11110000, " & ClearMeas & "," & SyncWord & "," & payloadlength)
        _gpib.Query("*OPC?")

        If WaitTestComplete() Then
            Return UMIResults.GetResults(TestCaseFreqConfig.FREQS.SUMMARY)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Polls every 200 ms: it reads *INS?, converts the reply with Val (non-numeric text gives 0)
    ''' and tests bit value 4. For example, a reply of 6 gives 6 And 4 = 4 and returns True, while a
    ''' reply of 3 gives 0 and polling continues.
    ''' </summary>
    Private Function WaitTestComplete() As Boolean
        Dim errorList As ErrList = New ErrList(_gpib)
        Dim stat As Integer

        Dim sw As New Stopwatch
        sw.Reset()
        sw.Start()
        Do
            Thread.Sleep(200)
            stat = CInt(Val(_gpib.Query("*INS?")))
            Dim measbit As Boolean = CBool(stat And 4)
            If (measbit) Then
                Return True
            End If
            ' The error checks run only on passes where the bit is still clear, after that pass's
            ' status read.
            errorList.CheckErrorList()
            errorList.CheckDSPerror()
        Loop Until sw.Elapsed > TimeOut

        ' This is reached only when TimeOut elapses without the bit being set. Nothing here aborts
        ' the test running on the instrument.
        Return False
    End Function

    ''' <summary>
    ''' Builds the whole report in one RichTextCreator: a title and a timestamp, then the summaries
    ''' for output power, carrier and drift, modulation index and power stability, in that order.
    ''' The text returned is RTC.RichText, not the strings assigned to the locals.
    ''' </summary>
    Public Function OutputRTB() As String

Dim leoprtb, licdrtb, lemirtb, lepsrtb As String

Dim RTC As New RichTextCreator
RTC.ClrTxt()
RTC.AddTxt("Rendalor Bluetooth low energy measurements", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
' The timestamp text follows the current culture's date and time format.
RTC.AddTxt(CStr(Now))
leoprtb = Me.UOPResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 3, -6, 20)
        Dim str As String
        Dim slot As String
        str = _gpib.Query("SCPTSEL?")
        slot = (str.Split(" "c))(1).Trim
        Dim str1 As String
        ' The option reply is searched as plain text. Configuration queries are sent only when a
        ' matching option code appears; otherwise str2, str3 and str4 stay empty, so their TRUE
        ' checks fail.
        str1 = _gpib.Query("OPTSTATUS?")
        Dim str2 As String = ""
        Dim str3 As String = ""
        Dim str4 As String = ""
        If str1.Contains("61") Or str1.Contains("62") Or str1.Contains("36") Then
            str2 = _gpib.Query("LEICDCFG? " & slot & ", LEPKTTYPE,LR8")
        End If
        If str1.Contains("37") Then
            str3 = _gpib.Query("LEICDCFG? " & slot & ", LEPKTTYPE,BLECTE")
            str4 = _gpib.Query("LEICDCFG? " & slot & ", LEPKTTYPE,2LECTE")
        End If

        ' The branch order sets the priority: LR8 is checked before BLECTE, and BLECTE before
        ' 2LECTE. So when both LR8 and BLECTE report TRUE, the LR8 arguments are used, and the
        ' last branch covers a missing option or no TRUE reply.
        If str2.Contains("TRUE") Then
            licdrtb = Me.UICDResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 150, 50, 19.2, 19.2, 48)

        ElseIf str3.Contains("TRUE") Then
            licdrtb = Me.UICDResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 150, 50, 19.2, 19.2, 50)

        ElseIf str4.Contains("TRUE") Then
            licdrtb = Me.UICDResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 150, 50, 19.2, 13.6, 50)
        Else
            licdrtb = Me.UICDResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 150, 50, 20, 23, 50)
        End If

        ' The 450, 550, 370 argument set is used only when option 60 or 35 appears and LEMICFG
        ' reports TRUE; every other case uses the 225, 275, 185 set.
        If str1.Contains("60") Or str1.Contains("35") Then
            Dim str5 As String
            str5 = _gpib.Query("LEMICFG? " & slot & ",LEPKTTYPE,2LE")
            If str5.Contains("TRUE") Then
                lemirtb = Me.UMIResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 450, 550, 0.8, 0.999, 370)
            Else
                lemirtb = Me.UMIResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 225, 275, 0.8, 0.999, 185)
            End If
        Else
            lemirtb = Me.UMIResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC, 225, 275, 0.8, 0.999, 185)
        End If
        ' The power stability summary is added with no limit arguments.
        lepsrtb = Me.UPSResults.Result(TestCaseFreqConfig.FREQS.SUMMARY).RTReport(RTC)
        Return RTC.RichText
    End Function

    ''' <summary>
    ''' Clears the session, waits 500 ms, then sends ABORTCAP and waits on *OPC?, so the call
    ''' returns only after the instrument answers.
    ''' </summary>
    Public Sub AbortMeas()
        _gpib.Clear()
        Thread.Sleep(500)
        _gpib.Write("ABORTCAP")
        _gpib.Query("*OPC?")
    End Sub

End Class
