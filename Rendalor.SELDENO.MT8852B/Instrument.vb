Imports NationalInstruments.VisaNS

''' <summary>
''' The MT8852B tester as the program drives it: one session shared by the system settings,
''' scripts 1 to 10, the error list and the results of the last script run.
''' </summary>
Public Class Instrument
    Private _gpib As MessageBasedSession
    Private _Scripts(9) As Script

    Public System As SystemConfig
    Public ErrorList As ErrList

    Public LEOPResults As LEOPResults
    Public LECDResults As LECDResults
    Public LEMIResults As LEMIResults
    Public LESSResults As LESensResults
    Public LEMPResults As LESensResults
    Public LEPRIResults As LEPRIResults
    Public LEPSResults As LEPSResults

    ''' <summary>
    ''' Reads the tester's system settings, so System shows its EUT source, baud rate, range and
    ''' selected script. info receives the scripts' progress text (a Label or ToolStripLabel).
    ''' </summary>
    Public Sub New(ByVal session As MessageBasedSession, ByVal info As Object)
        _gpib = session
        System = New SystemConfig(_gpib)
        ErrorList = New ErrList(_gpib)
        For n As Integer = 1 To 10
            _Scripts(n - 1) = New Script(_gpib, info, n)
        Next
        LEOPResults = New LEOPResults(_gpib)
        LECDResults = New LECDResults(_gpib)
        LEMIResults = New LEMIResults(_gpib)
        LESSResults = New LESensResults(_gpib, "LESS")
        LEMPResults = New LESensResults(_gpib, "LEMP")
        LEPRIResults = New LEPRIResults(_gpib)
        LEPSResults = New LEPSResults(_gpib)
        System.Load()
    End Sub

    ''' <summary>
    ''' Script 1 to 10.
    ''' </summary>
    Public ReadOnly Property Script(ByVal n As Integer) As Script
        Get
            Return _Scripts(n - 1)
        End Get
    End Property

    Public Sub SendGPIB(ByVal cmd As String)
        _gpib.Write(cmd)
    End Sub

    Public Function QueryGPIB(ByVal cmd As String) As String
        Return _gpib.Query(cmd)
    End Function

    ''' <summary>
    ''' Waits for *OPC? to answer, that is until the commands sent before it are done.
    ''' </summary>
    Public Sub OperationComplete()
        _gpib.Query("*OPC?")
    End Sub

    Public Sub Reset()
        _gpib.Write("*RST")
    End Sub

    ''' <summary>
    ''' Joins the handlers to the end and abort events of every script.
    ''' </summary>
    Public Sub AddHandlers(ByVal finished As Script.ScriptFinishedEventHandler, ByVal aborted As Script.ScriptAborttedEventHandler)
        For Each s As Script In _Scripts
            AddHandler s.ScriptFinished, finished
            AddHandler s.ScriptAbortted, aborted
        Next
    End Sub

    ''' <summary>
    ''' Fetches the low, medium and high channel results of every test after a script run.
    ''' </summary>
    Public Sub LoadAllResults()
        For Each freq As TestCaseFreqConfig.FREQS In New TestCaseFreqConfig.FREQS() {TestCaseFreqConfig.FREQS.LOWFREQ, TestCaseFreqConfig.FREQS.MEDFREQ, TestCaseFreqConfig.FREQS.HIGHFREQ}
            LEOPResults.GetResults(freq)
            LECDResults.GetResults(freq)
            LEMIResults.GetResults(freq)
            LESSResults.GetResults(freq)
            LEMPResults.GetResults(freq)
            LEPSResults.GetResults(freq)
        Next
        LEPRIResults.GetResults()
    End Sub

    ''' <summary>
    ''' The report of the last run: a section for each test that has a valid result.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String
        Dim report As String = "<html><body><font face='Arial'>"
        If LEOPResults.AnyValid Then report &= LEOPResults.HTMLReport(limits)
        If LECDResults.AnyValid Then report &= LECDResults.HTMLReport(limits)
        If LEMIResults.AnyValid Then report &= LEMIResults.HTMLReport(limits)
        If LESSResults.AnyValid Then report &= LESSResults.HTMLReport(limits)
        If LEMPResults.AnyValid Then report &= LEMPResults.HTMLReport(limits)
        If LEPRIResults.AnyValid Then report &= LEPRIResults.HTMLReport(limits)
        If LEPSResults.AnyValid Then report &= LEPSResults.HTMLReport(limits)
        Return report & "</font></body></html>"
    End Function
End Class
