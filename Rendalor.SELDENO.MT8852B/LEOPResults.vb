' Reads LE output-power results from an instrument over a VISA message-based session and renders
' them as an HTML report. It keeps four LEOPResult entries, and the TestCaseFreqConfig.FREQS value
' is used directly as the array index. GetResults first asks the instrument for the selected
' script slot and option status. From these it works out which LE packet type is configured, sends
' the matching result query, and passes the reply to the LEOPResult for the requested frequency.
' HTMLReport then lays out row labels, the first three results and a limits column. LimitsTxt
' queries the instrument again while building that column, so the session must still be open when
' the report is built.
Imports NationalInstruments.VisaNS
Imports System

Public Class LEOPResults
    Private _gpib As MessageBasedSession
    Private Results() As LEOPResult

    Public Sub New(ByVal gpib As MessageBasedSession)
        ' Visual Basic gives an upper bound here, so this makes four elements, indices 0 to 3, and
        ' each one is filled before any call can read it.
        ReDim Results(3)
        _gpib = gpib
        Results(0) = New LEOPResult()
        Results(1) = New LEOPResult()
        Results(2) = New LEOPResult()
        Results(3) = New LEOPResult()
    End Sub

    Public Function GetResults(ByVal freq As TestCaseFreqConfig.FREQS) As Boolean
        Dim strRes As String = Nothing
        Dim current_lv As LEOPResult = Nothing
        Dim slotnumber() As String
        Dim current_slot As String
        Dim leop2msetting As String
        Dim leopfreqoffsetlr8setting As String
        Dim slot1 As String
        Dim s2Cteslot1 As String
        Dim sCteslot1 As String
        Dim opStatus As String

        ' The reply is split on spaces and the second token is used as the slot, so a reply of
        ' "SCPTSEL 3" gives "3". A reply with no space leaves only one element, and indexing
        ' element 1 then throws IndexOutOfRangeException.
        current_slot = _gpib.Query("SCPTSEL?")
        slotnumber = current_slot.Split(" "c)
        current_slot = slotnumber(1).Trim()

        opStatus = _gpib.Query("OPTSTATUS?")

        ' These start as empty strings rather than Nothing, so the Contains checks below still
        ' work when a query is skipped, and they simply return False.
        leop2msetting = ""
        leopfreqoffsetlr8setting = ""
        slot1 = ""
        s2Cteslot1 = ""
        sCteslot1 = ""

        'Is Standard Mode 1 Set?
        If opStatus.Contains("60") Or opStatus.Contains("35") Then
            leop2msetting = _gpib.Query("LEOPCFG? " & current_slot & ", LEPKTTYPE,2LE")
        End If

        'Is Standard Mode 3 or Mode 2 Set?
        If opStatus.Contains("61") Or opStatus.Contains("62") Or opStatus.Contains("36") Then
            leopfreqoffsetlr8setting = _gpib.Query("LEOPCFG? " & current_slot & ", LEPKTTYPE,LR8")
        End If

        'Is Standard Mode 4 Set?
        If opStatus.Contains("37") Then
            sCteslot1 = _gpib.Query("LEOPCFG? " & current_slot & ", LEPKTTYPE,BLECTE")
            s2Cteslot1 = _gpib.Query("LEOPCFG? " & current_slot & ", LEPKTTYPE,2LECTE")
        End If

        'Signal Tests to run for 2M
        If leop2msetting.Contains("TRUE") Then
            ' In every branch, SUMMARY uses an ORESULT TEST,0 query on the packet-type name. LOW,
            ' MID and HIGH use XRESULT with HOPOFFL, HOPOFFM or HOPOFFH. Each reply is trimmed
            ' before it is stored.
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    strRes = _gpib.Query("ORESULT TEST,0,LEOP2M").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOW
                    strRes = _gpib.Query("XRESULT LEOP2M, HOPOFFL").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.LOW)
                Case TestCaseFreqConfig.FREQS.MID
                    strRes = _gpib.Query("XRESULT LEOP2M, HOPOFFM").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.MID)
                Case TestCaseFreqConfig.FREQS.HIGH
                    strRes = _gpib.Query("XRESULT LEOP2M, HOPOFFH").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.HIGH)
                Case Else
                    ' An enum value outside the four listed cases reaches this line before any
                    ' result query is sent, so no stored entry is changed.
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select

            'Signal Tests to run for Frequency Offset for LR8 
        ElseIf leopfreqoffsetlr8setting.Contains("TRUE") Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    strRes = _gpib.Query("ORESULT TEST,0,LEOPLR8").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOW
                    strRes = _gpib.Query("XRESULT LEOPLR8, HOPOFFL").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.LOW)
                Case TestCaseFreqConfig.FREQS.MID
                    strRes = _gpib.Query("XRESULT LEOPLR8, HOPOFFM").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.MID)
                Case TestCaseFreqConfig.FREQS.HIGH
                    strRes = _gpib.Query("XRESULT LEOPLR8, HOPOFFH").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.HIGH)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select

            'Signal Tests to run for SCTE
        ElseIf sCteslot1.Contains("TRUE") Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    strRes = _gpib.Query("ORESULT TEST,0,LEOPBLECTE").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOW
                    strRes = _gpib.Query("XRESULT LEOPBLECTE, HOPOFFL").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.LOW)
                Case TestCaseFreqConfig.FREQS.MID
                    strRes = _gpib.Query("XRESULT LEOPBLECTE, HOPOFFM").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.MID)
                Case TestCaseFreqConfig.FREQS.HIGH
                    strRes = _gpib.Query("XRESULT LEOPBLECTE, HOPOFFH").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.HIGH)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select

            'Signal Tests to run for 2SCTE
        ElseIf s2Cteslot1.Contains("TRUE") Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    strRes = _gpib.Query("ORESULT TEST,0,LEOP2LECTE").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOW
                    strRes = _gpib.Query("XRESULT LEOP2LECTE, HOPOFFL").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.LOW)
                Case TestCaseFreqConfig.FREQS.MID
                    strRes = _gpib.Query("XRESULT LEOP2LECTE, HOPOFFM").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.MID)
                Case TestCaseFreqConfig.FREQS.HIGH
                    strRes = _gpib.Query("XRESULT LEOP2LECTE, HOPOFFH").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.HIGH)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        Else

            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    strRes = _gpib.Query("ORESULT TEST,0,LEOP").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOW
                    strRes = _gpib.Query("XRESULT LEOP, HOPOFFL").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.LOW)
                Case TestCaseFreqConfig.FREQS.MID
                    strRes = _gpib.Query("XRESULT LEOP, HOPOFFM").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.MID)
                Case TestCaseFreqConfig.FREQS.HIGH
                    strRes = _gpib.Query("XRESULT LEOP, HOPOFFH").Trim()
                    current_lv = Results(TestCaseFreqConfig.FREQS.HIGH)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        End If
        ' Only the entry chosen by freq receives the reply, and the other three keep whatever they
        ' held before. The Boolean returned by SetResult is passed back unchanged.
        Return current_lv.SetResult(strRes)
    End Function

    ''' <summary>
    ''' As the default property, this lets callers write results(FREQS.LOW). The enum value is used
    ''' as the index with no check, so a value outside 0 to 3 throws IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Result(ByVal idx As TestCaseFreqConfig.FREQS) As LEOPResult
        Get
            Return Results(idx)
        End Get
    End Property

    ''' <summary>
    ''' This ORs the Valid flags of entries 0 to 2 only, so entry 3 (SUMMARY, according to the
    ''' exception message) is never counted. For example, if only entry 3 is valid, the function
    ''' returns False.
    ''' </summary>
    Public Function AnyValid() As Boolean
        AnyValid = False
        AnyValid = AnyValid Or Results(0).Valid
        AnyValid = AnyValid Or Results(1).Valid
        AnyValid = AnyValid Or Results(2).Valid
    End Function

    ''' <summary>
    ''' The report is a single table row with five cells: labels, Low, Medium, High and limits. The
    ''' widths are 25, 13, 13, 13 and 25 percent. As in AnyValid, entry 3 does not appear in the
    ''' report.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String
        Dim Report As String = "<i><u><strong>Output Power</strong></u></i><br/>"
        Report &= "<table border='0' width='100%'><tr>"
        Report &= "<td width='25%'>" & Detail() & "</td>"
        Report &= "<td width='13%'>" & Results(0).HTMLReport("Low") & "</td>"
        Report &= "<td width='13%'>" & Results(1).HTMLReport("Medium") & "</td>"
        Report &= "<td width='13%'>" & Results(2).HTMLReport("High") & "</td>"
        Report &= "<td width='25%'>" & LimitsTxt(limits) & "</td>"
        Report &= "</tr></table><br /><br />"
        Return Report
    End Function

    ''' <summary>
    ''' This builds eight rows: a blank first row, then Average Power, Max Power, Min Power, Peak to
    ''' Average, Total Packets Failed, Total Packets Tested and Result.
    ''' </summary>
    Private Function Detail() As String
        Dim Retval As String = "<table border='0' width='100%'>" & _
            "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
            "<tr><td><font size='2'>Average Power</font></td></tr>" & _
            "<tr><td><font size='2'>Max Power</font></td></tr>" & _
            "<tr><td><font size='2'>Min Power</font></td></tr>" & _
            "<tr><td><font size='2'>Peak to Average</font></td></tr>" & _
            "<tr><td><font size='2'>Total Packets Failed</font></td></tr>" & _
            "<tr><td><font size='2'>Total Packets Tested</font></td></tr>" & _
            "<tr><td><font size='2'>Result</font></td></tr>" & _
            "</table>"
        Return Retval
    End Function

    ''' <summary>
    ''' LimitsTxt also builds eight rows: a Limits heading, a blank row, three limit rows and three
    ''' blank rows. Because the two columns have the same number of rows, row 3 (≤ average maximum)
    ''' lines up with Max Power, row 4 (≥ average minimum) with Min Power, and row 5 (≤
    ''' peak-to-average) with Peak to Average. Average Power, the packet counts and Result get no
    ''' limit text.
    ''' </summary>
    Private Function LimitsTxt(ByVal limits As LELimits) As String

        Dim current_slot As String
        Dim slotnumber() As String
        Dim s2Cteslot1 As String
        Dim sCteslot1 As String
        Dim opStatus As String

        ' This runs the same slot and option queries as GetResults, so the limits follow the
        ' instrument's configuration at the time the report is built, not at the time the results
        ' were read.
        current_slot = _gpib.Query("SCPTSEL?")
        slotnumber = current_slot.Split(" "c)
        current_slot = slotnumber(1).Trim()
        opStatus = _gpib.Query("OPTSTATUS?")

        sCteslot1 = ""
        s2Cteslot1 = ""
        'Is Standard Mode 4 Set?
        If opStatus.Contains("37") Then
            sCteslot1 = _gpib.Query("LEOPCFG? " & current_slot & ", LEPKTTYPE,BLECTE")
            s2Cteslot1 = _gpib.Query("LEOPCFG? " & current_slot & ", LEPKTTYPE,2LECTE")
        End If

        ' Only the two CTE packet types are checked here, and 2LE and LR8 are ignored. CTE limits
        ' are therefore used whenever either CTE type reads TRUE. The standard Power limits are
        ' used in every other case, including when the option-status reply does not contain "37".
        If sCteslot1.Contains("TRUE") Or s2Cteslot1.Contains("TRUE") Then

            ' Filling in the Limits if SCTE measurement selected

            Dim Retval As String = "<table border='0' width='100%'>" & _
                "<tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>" & "&le; " & limits.CTEPower_Avg_Max & " dBm</font></td></tr>" & _
                "<tr><td><font size='2'>" & "&ge; " & limits.CTEPower_Avg_Min & " dBm</font></td></tr>" & _
                "<tr><td><font size='2'>" & "&le; " & limits.CTEPower_Pk2Avg & " dB</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "</table>"
            Return Retval

        Else

            'Filling in Limits if CTE measurement is not selected.

            Dim Retval As String = "<table border='0' width='100%'>" & _
                "<tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>" & "&le; " & limits.Power_Avg_Max & " dBm</font></td></tr>" & _
                "<tr><td><font size='2'>" & "&ge; " & limits.Power_Avg_Min & " dBm</font></td></tr>" & _
                "<tr><td><font size='2'>" & "&le; " & limits.Power_Pk2Avg & " dB</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "</table>"
            Return Retval

        End If

    End Function
End Class
