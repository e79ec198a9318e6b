' Holds modulation index results for the low, medium, high and summary channels of one test run,
' read from an instrument over a VISA message session. GetResults asks the instrument which script
' is selected and which options are installed. From those answers it picks the 2LE, LR8 or plain
' LEMI result commands and hands the trimmed reply to the matching LEMIResult. HTMLReport then
' lays the stored results beside the row labels from Detail and the limits from LimitsTxt.
' LimitsTxt queries the instrument again, so reporting also needs a live session.
Imports System.Math

Public Class LEMIResults
    Private _gpib As NationalInstruments.VisaNS.MessageBasedSession
    ''' <summary>
    ''' Four slots, indices 0 to 3, filled once in the constructor and reused; the indexer and
    ''' GetResults index this array directly by the FREQS value, so a value outside 0 to 3 fails
    ''' with an array index error rather than an argument error.
    ''' </summary>
    Private Results(3) As LEMIResult
    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession)
        _gpib = gpib
        Results(0) = New LEMIResult
        Results(1) = New LEMIResult
        Results(2) = New LEMIResult
        Results(3) = New LEMIResult
    End Sub
    ''' <summary>
    ''' Passes the enum value straight through as the array index, with no range check.
    ''' </summary>
    Default Public ReadOnly Property Result(ByVal idx As TestCaseFreqConfig.FREQS) As LEMIResult
        Get
            Return Results(idx)
        End Get
    End Property
    ''' <summary>
    ''' True when at least one of the low, medium and high results is valid; the summary slot is not
    ''' consulted, and Or evaluates all three reads.
    ''' </summary>
    Public Function AnyValid() As Boolean
        Dim ret As Boolean = False
        ret = ret Or Results(TestCaseFreqConfig.FREQS.LOWFREQ).Valid
        ret = ret Or Results(TestCaseFreqConfig.FREQS.MEDFREQ).Valid
        ret = ret Or Results(TestCaseFreqConfig.FREQS.HIGHFREQ).Valid
        Return ret
    End Function
    ''' <summary>
    ''' Reads one channel's result from the instrument, stores it in that channel's slot and returns
    ''' whatever SetResult reports for the trimmed reply.
    ''' </summary>
    Public Function GetResults(ByVal freq As TestCaseFreqConfig.FREQS) As Boolean
        Dim ret As String = Nothing
        Dim res As LEMIResult = Nothing
        Dim ScriptQuery As String
        Dim OptStatus As String
        Dim ScriptLE As String = ""
        Dim ScriptLR8 As String = ""
        ' The SCPTSEL? reply is split on single spaces and its second token is taken as the script
        ' number, so a reply of 'SCPTSEL 3' gives '3'; a reply with no space makes Script(1)
        ' throw.
        ScriptQuery = _gpib.Query("SCPTSEL?")
        Dim Script() As String = ScriptQuery.Split(" ")
        Dim ScriptNumber As String = Script(1).Trim
        OptStatus = _gpib.Query("OPTSTATUS?")
        ' Option codes are matched as substrings of the OPTSTATUS? reply; the 2LE configuration is
        ' only queried when 60 or 35 appears, and LR8 only when 61, 62 or 36 appears, otherwise
        ' each string stays empty and its TRUE test fails.
        If OptStatus.Contains("60") Or OptStatus.Contains("35") Then
            ScriptLE = _gpib.Query("LEMICFG? " & ScriptNumber & ", LEPKTTYPE,2LE")
        End If
        If OptStatus.Contains("61") Or OptStatus.Contains("62") Or OptStatus.Contains("36") Then
            ScriptLR8 = _gpib.Query("LEMICFG? " & ScriptNumber & ", LEPKTTYPE,LR8")
        End If
        ' 2LE takes priority over LR8 when both configurations report TRUE, and with neither the
        ' plain LEMI commands are used; each branch uses ORESULT for the summary and XRESULT with
        ' HOPOFFL, HOPOFFM or HOPOFFH for the three channels.
        If ScriptLE.Contains("TRUE") Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    ret = _gpib.Query("ORESULT TEST,0,LEMI2M").Trim
                    res = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOWFREQ
                    ret = _gpib.Query("XRESULT LEMI2M, HOPOFFL").Trim
                    res = Results(TestCaseFreqConfig.FREQS.LOWFREQ)
                Case TestCaseFreqConfig.FREQS.MEDFREQ
                    ret = _gpib.Query("XRESULT LEMI2M, HOPOFFM").Trim
                    res = Results(TestCaseFreqConfig.FREQS.MEDFREQ)
                Case TestCaseFreqConfig.FREQS.HIGHFREQ
                    ret = _gpib.Query("XRESULT LEMI2M, HOPOFFH").Trim
                    res = Results(TestCaseFreqConfig.FREQS.HIGHFREQ)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf ScriptLR8.Contains("TRUE") Then
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    ret = _gpib.Query("ORESULT TEST,0,LEMILR8").Trim
                    res = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOWFREQ
                    ret = _gpib.Query("XRESULT LEMILR8, HOPOFFL").Trim
                    res = Results(TestCaseFreqConfig.FREQS.LOWFREQ)
                Case TestCaseFreqConfig.FREQS.MEDFREQ
                    ret = _gpib.Query("XRESULT LEMILR8, HOPOFFM").Trim
                    res = Results(TestCaseFreqConfig.FREQS.MEDFREQ)
                Case TestCaseFreqConfig.FREQS.HIGHFREQ
                    ret = _gpib.Query("XRESULT LEMILR8, HOPOFFH").Trim
                    res = Results(TestCaseFreqConfig.FREQS.HIGHFREQ)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        Else
            Select Case freq
                Case TestCaseFreqConfig.FREQS.SUMMARY
                    ret = _gpib.Query("ORESULT TEST,0,LEMI").Trim
                    res = Results(TestCaseFreqConfig.FREQS.SUMMARY)
                Case TestCaseFreqConfig.FREQS.LOWFREQ
                    ret = _gpib.Query("XRESULT LEMI, HOPOFFL").Trim
                    res = Results(TestCaseFreqConfig.FREQS.LOWFREQ)
                Case TestCaseFreqConfig.FREQS.MEDFREQ
                    ret = _gpib.Query("XRESULT LEMI, HOPOFFM").Trim
                    res = Results(TestCaseFreqConfig.FREQS.MEDFREQ)
                Case TestCaseFreqConfig.FREQS.HIGHFREQ
                    ret = _gpib.Query("XRESULT LEMI, HOPOFFH").Trim
                    res = Results(TestCaseFreqConfig.FREQS.HIGHFREQ)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        End If
        ' Every path that does not throw has set both ret and res, so res is not Nothing here.
        Return res.SetResult(ret)

    End Function

    ''' <summary>
    ''' Builds one table row of five cells: labels at 25%, the low, medium and high results at 13%
    ''' each, and the limits at 25%; the summary result is not shown.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String
        Dim sb As String = "<i><u><strong>Modulation Index</strong></u></i><br/>"
        sb &= "<table border='0' width='100%'><tr>"
        sb &= "<td width='25%'>" & Detail() & "</td>"
        ' Slots are addressed by the literals 0, 1 and 2 here, so this relies on those being the
        ' low, medium and high positions.
        sb &= "<td width='13%'>" & Results(0).HTMLReport("Low") & "</td>"
        sb &= "<td width='13%'>" & Results(1).HTMLReport("Medium") & "</td>"
        sb &= "<td width='13%'>" & Results(2).HTMLReport("High") & "</td>"
        sb &= "<td width='25%'>" & LimitsTxt(limits) & "</td>"
        sb &= "</tr></table><br /><br />"
        Return sb
    End Function
    ''' <summary>
    ''' Returns the left-hand label column, whose first row is blank so it sits beside the channel
    ''' headings.
    ''' </summary>
    Public Function Detail() As String
        ' The initial value is always replaced by one of the two branches.
        Dim sb As String = CStr(0)
        ' The rows follow the layout of the high channel, the last one LoadAllResults reads.
        If Results(TestCaseFreqConfig.FREQS.HIGHFREQ).BLR_New_Results Then
            ' Eight rows, including the F1max lower and F1max pass rate rows; the matching branch
            ' of LimitsTxt also has eight rows.
            sb = "<table border='0' width='100%'><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>'F1avg'</font></td></tr>" & _
                "<tr><td><font size='2'>'F1max'</font></td></tr>" & _
                "<tr><td><font size='2'>'F1max lower'</font></td></tr>" & _
                "<tr><td><font size='2'>'F1max' Pass Rate</font></td></tr>" & _
                "<tr><td><font size='2'>Total Packets Failed</font></td></tr>" & _
                "<tr><td><font size='2'>Total Packets Tested</font></td></tr>" & _
                "<tr><td><font size='2'>Result</font></td></tr></table>"
        Else
            ' Ten rows, including the F2 and ratio rows, the same count that the other two
            ' branches of LimitsTxt produce.
            sb = "<table border='0' width='100%'><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>'F1avg'</font></td></tr>" & _
                "<tr><td><font size='2'>'F1max'</font></td></tr>" & _
                "<tr><td><font size='2'>'F2avg'</font></td></tr>" & _
                "<tr><td><font size='2'>'F2max'</font></td></tr>" & _
                "<tr><td><font size='2'>'F2max' Pass Rate</font></td></tr>" & _
                "<tr><td><font size='2'>F1/F2 Ratio</font></td></tr>" & _
                "<tr><td><font size='2'>Total Packets Failed</font></td></tr>" & _
                "<tr><td><font size='2'>Total Packets Tested</font></td></tr>" & _
                "<tr><td><font size='2'>Result</font></td></tr></table>"
        End If
        Return sb

    End Function

    ''' <summary>
    ''' Builds the right-hand limits column, padded with blank rows so that each limit lines up with
    ''' its label in Detail.
    ''' </summary>
    Private Function LimitsTxt(ByVal limits As LELimits) As String
        Dim symbol As String = CStr(0)
        Dim OptStatus As String
        Dim ScriptLE As String = ""
        ' OPTSTATUS? is queried on every call; the script number and 2LE configuration are only
        ' queried when option 60 or 35 is present, so without them ScriptLE stays empty.
        OptStatus = _gpib.Query("OPTSTATUS?")
        If OptStatus.Contains("60") Or OptStatus.Contains("35") Then
            Dim ScriptQuery As String
            Dim ScriptNumber As String
            ScriptQuery = _gpib.Query("SCPTSEL?")
            Dim Script() As String = ScriptQuery.Split(" ")
            ScriptNumber = Script(1).Trim
            ScriptLE = _gpib.Query("LEMICFG? " & ScriptNumber & ", LEPKTTYPE,2LE")
        End If
        ' 2LE is checked before the BLR_New_Results flag, so with 2LE active the ten-row layout is
        ' used whatever that flag says.
        If ScriptLE.Contains("TRUE") Then
            ' Uses the limits ending in 2 for F1avg and F2max but the shared ratio limit; of the
            ' ten rows, the F2max limit falls on the fifth, beside 'F2max', and the ratio on the
            ' seventh, beside 'F1/F2 Ratio'. Limit values joined with & are formatted by the
            ' current culture.
            symbol = "<table border='0' width='100%'><tr><td><font size='2'><u>Limits</u></font></td></tr>" & _
                "<tr><td><font size='2'>" & limits.f1avgMin2 & " kHz &le; F1avg &le; " & limits.f1avgMax2 & " kHz</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&ge; " & limits.f2max2 & " kHz</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&ge; " & limits.f2f1ratio & "</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr></table>"
        ElseIf Results(TestCaseFreqConfig.FREQS.HIGHFREQ).BLR_New_Results Then
            ' Eight rows, with the f2max limit on the fourth row, beside the 'F1max lower' label
            ' of the matching layout in Detail.
            symbol = "<table border='0' width='100%'><tr><td><font size='2'><u>Limits</u></font></td></tr>" & _
                "<tr><td><font size='2'>" & limits.f1avgMin & " kHz &le; F1avg &le; " & limits.f1avgMax & " kHz</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&ge; " & limits.f2max & " kHz</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr></table>"
        Else
            ' Ten rows, with the standard F1avg, F2max and ratio limits on rows two, five and
            ' seven.
            symbol = "<table border='0' width='100%'><tr><td><font size='2'><u>Limits</u></font></td></tr>" & _
                "<tr><td><font size='2'>" & limits.f1avgMin & " kHz &le; F1avg &le; " & limits.f1avgMax & " kHz</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&ge; " & limits.f2max & " kHz</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&ge; " & limits.f2f1ratio & "</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr></table>"
        End If

        Return symbol
    End Function
End Class
