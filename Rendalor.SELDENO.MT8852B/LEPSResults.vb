' Reads CTE power-stability results for the instrument's current test case over a VISA message
' session. It keeps them in four LEPSResult objects: low, mid, high and summary. GetResults asks
' for the selected test case and option status, uses the CTE slot and packet-type configuration to
' pick one of four result names, queries that result and hands the reply to the matching
' LEPSResult. HTMLReport repeats the slot query to choose a title. It then lays out a label
' column, three per-frequency columns and a limits column, whose rows line up by position.
Imports Rendalor.SELDENO.MT8852B.TestCaseFreqConfig
Imports NationalInstruments.VisaNS

Public Class LEPSResults

    Private _gpib As MessageBasedSession
    ''' <summary>
    ''' The bound 3 is the upper index, so there are four entries: 0 Low, 1 Mid, 2 High, 3 Summary,
    ''' the mapping GetResults uses.
    ''' </summary>
    Private Results() As LEPSResult = New LEPSResult(3) {}

    ''' <summary>
    ''' All four entries are created up front, so HTMLReport, AnyValid and the indexer never meet
    ''' Nothing before GetResults has run.
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession)
        _gpib = gpib
        Results(0) = New LEPSResult
        Results(1) = New LEPSResult
        Results(2) = New LEPSResult
        Results(3) = New LEPSResult
    End Sub

    ''' <summary>
    ''' Returns the SetResult value of the LEPSResult it fills. Each call sends three queries when
    ''' the option status lacks "37": SCPTSEL?, OPTSTATUS? and the result query. It sends six when
    ''' "37" is present, adding three LEPSCFG? queries.
    ''' </summary>
    Public Function GetResults(ByVal freq As TestCaseFreqConfig.FREQS) As Boolean
        Dim res As String = Nothing
        Dim result As LEPSResult = Nothing
        ' The second space-separated token of the SCPTSEL? reply is the test-case name. A reply
        ' with no space throws IndexOutOfRangeException here.
        Dim cmdCurrentTestCase As String = _gpib.Query("SCPTSEL?").Split(" ")(1).Trim()
        'First check slot
        Dim overallOptionStatus As String = _gpib.Query("OPTSTATUS?")
        Dim cteSlot1us As String = ""
        Dim cteSlot2us As String = ""
        Dim lePacketType As String = ""
        Dim message As String = ""

        ' This is a plain substring test, so any status text containing "37" enables the
        ' configuration queries. Without a match, the three strings stay empty.
        If overallOptionStatus.Contains("37") Then
            cteSlot1us = _gpib.Query("LEPSCFG? " + cmdCurrentTestCase + ", CTESLOT,1US")
            cteSlot2us = _gpib.Query("LEPSCFG? " + cmdCurrentTestCase + ", CTESLOT,2US")
            lePacketType = _gpib.Query("LEPSCFG? " + cmdCurrentTestCase + ", LEPKTTYPE,2LECTE")
        End If

        ' Branch order picks the name. 1 us without 2LECTE gives LEPSBLECTE1US; 2 us without
        ' 2LECTE gives LEPSBLECTE2US; 1 us with 2LECTE gives LEPS2LECTE1US. Everything else gives
        ' LEPS2LECTE2US, including empty replies or packet-type text with neither TRUE nor FALSE.
        ' If both slot replies contain TRUE, 1 us wins.
        If cteSlot1us.Contains("TRUE") And lePacketType.Contains("FALSE") Then
            Select Case freq
                Case FREQS.Summary
                    ' Summary uses ORESULT with test index 0, while Low, Mid and High use XRESULT
                    ' with HOPOFFL, HOPOFFM or HOPOFFH. The trimmed reply goes to the LEPSResult
                    ' chosen alongside.
                    res = _gpib.Query("ORESULT TEST,0,LEPSBLECTE1US").Trim
                    result = Me.Results(3)
                Case FREQS.Low
                    res = _gpib.Query("XRESULT LEPSBLECTE1US, HOPOFFL").Trim
                    result = Me.Results(0)
                Case FREQS.Mid
                    res = _gpib.Query("XRESULT LEPSBLECTE1US, HOPOFFM").Trim
                    result = Me.Results(1)
                Case FREQS.High
                    res = _gpib.Query("XRESULT LEPSBLECTE1US, HOPOFFH").Trim
                    result = Me.Results(2)
                Case Else
                    ' Thrown after the configuration queries have already been sent; no result
                    ' query is made.
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf cteSlot2us.Contains("TRUE") And lePacketType.Contains("FALSE") Then
            Select Case freq
                Case FREQS.Summary
                    res = _gpib.Query("ORESULT TEST,0,LEPSBLECTE2US").Trim
                    result = Me.Results(3)
                Case FREQS.Low
                    res = _gpib.Query("XRESULT LEPSBLECTE2US, HOPOFFL").Trim
                    result = Me.Results(0)
                Case FREQS.Mid
                    res = _gpib.Query("XRESULT LEPSBLECTE2US, HOPOFFM").Trim
                    result = Me.Results(1)
                Case FREQS.High
                    res = _gpib.Query("XRESULT LEPSBLECTE2US, HOPOFFH").Trim
                    result = Me.Results(2)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        ElseIf cteSlot1us.Contains("TRUE") And lePacketType.Contains("TRUE") Then
            Select Case freq
                Case FREQS.Summary
                    res = _gpib.Query("ORESULT TEST,0,LEPS2LECTE1US").Trim
                    result = Me.Results(3)
                Case FREQS.Low
                    res = _gpib.Query("XRESULT LEPS2LECTE1US, HOPOFFL").Trim
                    result = Me.Results(0)
                Case FREQS.Mid
                    res = _gpib.Query("XRESULT LEPS2LECTE1US, HOPOFFM").Trim
                    result = Me.Results(1)
                Case FREQS.High
                    res = _gpib.Query("XRESULT LEPS2LECTE1US, HOPOFFH").Trim
                    result = Me.Results(2)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        Else
            Select Case freq
                Case FREQS.Summary
                    res = _gpib.Query("ORESULT TEST,0,LEPS2LECTE2US").Trim
                    result = Me.Results(3)
                Case FREQS.Low
                    res = _gpib.Query("XRESULT LEPS2LECTE2US, HOPOFFL").Trim
                    result = Me.Results(0)
                Case FREQS.Mid
                    res = _gpib.Query("XRESULT LEPS2LECTE2US, HOPOFFM").Trim
                    result = Me.Results(1)
                Case FREQS.High
                    res = _gpib.Query("XRESULT LEPS2LECTE2US, HOPOFFH").Trim
                    result = Me.Results(2)
                Case Else
                    Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
            End Select
        End If
        ' The stored LEPSResult is updated in place, so references obtained earlier through the
        ' indexer see the new values.
        Return result.SetResult(res)
    End Function

    Default Public ReadOnly Property Result(ByVal idx As TestCaseFreqConfig.FREQS) As LEPSResult
        Get
            ' This indexes by FREQS' underlying value, not by GetResults' Select mapping. It
            ' returns the same object only if Low, Mid, High and Summary are numbered 0 to 3;
            ' values outside 0–3 throw IndexOutOfRangeException.
            Return Results(idx)
        End Get
    End Property

    ''' <summary>
    ''' Only Low, Mid and High are checked, so a valid Summary entry alone still yields False.
    ''' </summary>
    Public Function AnyValid() As Boolean
        Dim ret As Boolean = False
        ret = ret Or Results(0).Valid
        ret = ret Or Results(1).Valid
        ret = ret Or Results(2).Valid
        Return ret
    End Function

    ''' <summary>
    ''' Only the title depends on the instrument. A 1US reply containing TRUE gives "1 us"; anything
    ''' else gives "2 us", including when option 37 is absent. Packet type is not queried and the
    ''' Summary result is not shown. Both branches build the same row: labels 25%, Low, Medium and
    ''' High 13% each, limits 25%.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String
        Dim cmdCurrentTestCase As String = _gpib.Query("SCPTSEL?").Split(" ")(1).Trim()
        'First check slot
        Dim overallOptionStatus As String = _gpib.Query("OPTSTATUS?")
        Dim cteSlot1us As String = ""
        Dim cteSlot2us As String = ""
        If overallOptionStatus.Contains("37") Then
            cteSlot1us = _gpib.Query("LEPSCFG? " + cmdCurrentTestCase + ", CTESLOT,1US")
            cteSlot2us = _gpib.Query("LEPSCFG? " + cmdCurrentTestCase + ", CTESLOT,2US")
        End If

        If cteSlot1us.Contains("TRUE") Then
            Dim report As String
            report = "<i><u><strong>Power Stability - 1 us</strong></u></i><br />"
            report &= "<table border='0' width='100%'><tr>"
            report &= "<td width='25%'>" + Detail() + "</td>"
            report &= "<td width='13%'>" + Results(0).HTMLReport("Low") + "</td>"
            report &= "<td width='13%'>" + Results(1).HTMLReport("Medium") + "</td>"
            report &= "<td width='13%'>" + Results(2).HTMLReport("High") + "</td>"
            report &= "<td width='25%'>" + LimitsTxt(limits) + "</td>"
            report &= "</tr></table><br /><br />"
            Return report
        Else
            Dim report As String
            report = "<i><u><strong>Power Stability - 2 us</strong></u></i><br />"
            report &= "<table border='0' width='100%'><tr>"
            report &= "<td width='25%'>" + Detail() + "</td>"
            report &= "<td width='13%'>" + Results(0).HTMLReport("Low") + "</td>"
            report &= "<td width='13%'>" + Results(1).HTMLReport("Medium") + "</td>"
            report &= "<td width='13%'>" + Results(2).HTMLReport("High") + "</td>"
            report &= "<td width='25%'>" + LimitsTxt(limits) + "</td>"
            report &= "</tr></table><br /><br />"
            Return report
        End If


    End Function

    ''' <summary>
    ''' Seven label rows, the first blank so it sits beside each frequency column's caption. The
    ''' order must match LEPSResult.HTMLReport row for row.
    ''' </summary>
    Private Function Detail() As String

        Dim detailHtml As String = "<table border='0' width='100%'>" & _
        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "<tr><td><font size='2'>TX Reference Power</font></td></tr>" & _
        "<tr><td><font size='2'>Max Slot Power</font></td></tr>" & _
        "<tr><td><font size='2'>Average Slot Power</font></td></tr>" & _
        "<tr><td><font size='2'>Total Packets Received</font></td></tr>" & _
        "<tr><td><font size='2'>Total Packets Transmitted</font></td></tr>" & _
        "<tr><td><font size='2'>Result</font></td></tr>" & _
        "</table>"

        Return detailHtml

    End Function

    ''' <summary>
    ''' Seven rows to match the other columns: caption, the upper reference-power limit, and the
    ''' same slot-power lower limit for both max and average slot power. Three blanks follow, beside
    ''' the counts and verdict rows.
    ''' </summary>
    Private Function LimitsTxt(ByVal limits As LELimits) As String

        Dim limitsHtml As String = "<table border='0' width='100%'>" & _
        "<tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
        "<tr><td><font size='2'>&le; " & limits.PS_Power_Ref & "</font></td></tr><tr><td><font size='2'>" & _
        "&ge; " & limits.PS_Power_Slot & "</font></td></tr><tr><td><font size='2'>" & _
        "&ge; " & limits.PS_Power_Slot & "</font></td></tr><tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "</table>"
        Return limitsHtml
    End Function

End Class
