''' <summary>
''' Contains all Sensitivity results and retrieval operations for a given test
''' </summary>
Public Class LESensResults

    ''' <summary>
    ''' GetResults overwrites this from instrument queries before each fetch, and HTMLReport uses
    ''' whatever value it holds last.
    ''' </summary>
    Private _SensType As String
    Private _gpib As NationalInstruments.VisaNS.MessageBasedSession
    ''' <summary>
    ''' Four slots, indexed 0 to 3 in the constructor's order: low, medium, high and summary.
    ''' </summary>
    Private Results(3) As LESensResult

    ''' <summary>
    ''' Only constructor requires gpib session. Pass in LESS or LEMP
    ''' </summary>
    ''' <param name="gpib">Shared Gpib Connection</param>
    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal SensType As String)
        _gpib = gpib
        _SensType = SensType

        Results(0) = New LESensResult            'LOW
        Results(1) = New LESensResult            'MED
        Results(2) = New LESensResult            'HIGH
        Results(3) = New LESensResult            'SUMMARY

    End Sub

    ''' <summary>
    ''' Index result by Low/Med/High/Summary
    ''' </summary>
    Default Public ReadOnly Property Result(ByVal idx As TestCaseFreqConfig.FREQS) As LESensResult
        Get
            ' The enum value is cast straight to an array index, so a value outside 0 to 3 throws
            ' IndexOutOfRangeException rather than the ArgumentException used in GetResults.
            Return Results(CType(idx, Integer))
        End Get
    End Property

    ''' <summary>
    ''' Returns true if any result is valid.
    ''' </summary>
    Public Function AnyValid() As Boolean
        ' The summary slot, Results(3), is left out, so only per-frequency results count.
        Dim retval As Boolean = False
        retval = retval Or Results(0).Valid
        retval = retval Or Results(1).Valid
        retval = retval Or Results(2).Valid
        Return retval
    End Function

    Public Function GetResults(ByVal freq As TestCaseFreqConfig.FREQS) As Boolean

        'Must not duplicate or mark as invalid. Will assume that if receiver sensitivity run then
        'ONLY 2M mode was used and ONLY receiver sensitivity being run.

        Dim resp As String = Nothing
        Dim Sel As LESensResult = Nothing

        Dim VREResp As String = ""
        Dim VRELR2Resp As String = ""
        Dim VRELR8Resp As String = ""
        Dim VREMPResp As String = ""

        ' The selected script is the second space-separated token of the SCPTSEL? reply, and the
        ' OPTSTATUS? reply is checked for option substrings before each packet-type query; the
        ' priority is 2M, then LR2, then LR8, and with no "TRUE" reply (or no query sent) the type
        ' falls back to plain LESS.
        If _SensType = "LESS" Or _SensType = "LESS2M" Or _SensType = "LESSLR2" Or _SensType = "LESSLR8" Then
            'Check if any booleans are on
            Dim PTTypeResp As String = _gpib.Query("SCPTSEL?")
            Dim VreCase As String = PTTypeResp.Split(" "c)(1).Trim
            Dim PacketTypes As String = _gpib.Query("OPTSTATUS?")
            If PacketTypes.Contains("60") Or PacketTypes.Contains("35") Then 'Option 60 --- 2MPHY
                VREResp = _gpib.Query("LESSCFG? " & VreCase & ", LEPKTTYPE,2LE")
            End If
            If PacketTypes.Contains("61") Or PacketTypes.Contains("62") Or PacketTypes.Contains("36") Then 'Option 61 --- LR2&LR8MOD
                VRELR2Resp = _gpib.Query("LESSCFG? " & VreCase & ", LEPKTTYPE,LR2")
                VRELR8Resp = _gpib.Query("LESSCFG? " & VreCase & ", LEPKTTYPE,LR8")
            End If
            If VREResp.Contains("TRUE") Then
                _SensType = "LESS2M"
            ElseIf VRELR2Resp.Contains("TRUE") Then
                _SensType = "LESSLR2"
            ElseIf VRELR8Resp.Contains("TRUE") Then
                _SensType = "LESSLR8"
            Else
                _SensType = "LESS"
            End If

        End If

        ' The LEMP family checks only the 2LE packet type, and without a "TRUE" reply it falls
        ' back to plain LEMP.
        If _SensType = "LEMP" Or _SensType = "LEMP2M" Then
            'Check if any booleans are on
            Dim PTTypeResp As String = _gpib.Query("SCPTSEL?")
            Dim VreCase As String = PTTypeResp.Split(" "c)(1).Trim
            Dim PacketTypes As String = _gpib.Query("OPTSTATUS?")
            If PacketTypes.Contains("60") Or PacketTypes.Contains("35") Then 'Option 60 --- 2MPHY
                VREMPResp = _gpib.Query("LEMPCFG? " & VreCase & ", LEPKTTYPE,2LE")
            End If
            If VREMPResp.Contains("TRUE") Then
                _SensType = "LEMP2M"
            Else
                _SensType = "LEMP"
            End If
        End If


        Select Case freq
            Case TestCaseFreqConfig.FREQS.SUMMARY
                ' The summary uses ORESULT with the current type, while each frequency uses
                ' XRESULT with its HOPOFF suffix; the trimmed reply goes to the chosen slot's
                ' SetResult, and its return value is passed back.
                resp = _gpib.Query("ORESULT TEST,0," & _SensType).Trim
                Sel = Results(3)

            Case TestCaseFreqConfig.FREQS.LOWFREQ
                resp = _gpib.Query("XRESULT " & _SensType & ", HOPOFFL").Trim
                Sel = Results(0)

            Case TestCaseFreqConfig.FREQS.MEDFREQ
                resp = _gpib.Query("XRESULT " & _SensType & ", HOPOFFM").Trim
                Sel = Results(1)

            Case TestCaseFreqConfig.FREQS.HIGHFREQ
                resp = _gpib.Query("XRESULT " & _SensType & ", HOPOFFH").Trim
                Sel = Results(2)

            Case Else
                ' This throws only after the instrument queries above have already run and may
                ' have changed _SensType.
                Throw New ArgumentException("Invalid frequency selection. 0=Low, 1=Medium, 2=High, 3=Summary.")
        End Select

        Return Sel.SetResult(resp)

    End Function


    ''' <summary>
    ''' Generates a table of results and a table of limits.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String

        Dim limit As Double
        Dim str As String

        ' Both LEMP types get the Maximum Input Power heading and the MP_FER limit; every other
        ' type, including any unrecognised one, gets Receiver Sensitivity and SS_FER.
        If _SensType = "LEMP" Or _SensType = "LEMP2M" Then
            str = "<i><u><strong>Maximum Input Power</strong></u></i><br />"
            limit = limits.MP_FER
        Else
            str = "<i><u><strong>Receiver Sensitivity</strong></u></i><br />"
            limit = limits.SS_FER
        End If
        ' One row with five cells: row labels, the low, medium and high results, then the limit
        ' column.
        str = str & "<table border='0' width='100%'><tr>"
        str = str & "<td width='25%'>" & Detail() & "</td>"
        str = str & "<td width='13%'>" & Results(0).HTMLReport("Low") & "</td>"
        str = str & "<td width='13%'>" & Results(1).HTMLReport("Medium") & "</td>"
        str = str & "<td width='13%'>" & Results(2).HTMLReport("High") & "</td>"
        str = str & "<td width='25%'>" & LimitsTxt(limit) & "</td>"
        str = str & "</tr></table><br /><br />"
        Return str


    End Function


    Private Function Detail() As String
        Dim str As String
        ' The blank first row lines up with the "Limits" heading row in LimitsTxt, so the labels
        ' sit level with the value rows.
        str = "<table border='0' width='100%'>" & _
                        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                        "<tr><td><font size='2'>Packet Error Rate</font></td></tr>" & _
                        "<tr><td><font size='2'>Total Packets Received</font></td></tr>" & _
                        "<tr><td><font size='2'>Total Packets Tested</font></td></tr>" & _
                        "<tr><td><font size='2'>Result</font></td></tr>" & _
                        "</table>"
        Return str

    End Function

    Private Function LimitsTxt(ByVal limit As Double) As String
        Dim str As String
        ' The limit is joined into the text with the current culture's number format, so 30.8 may
        ' show as "30,8" on some machines.
        str = "<table border='0' width='100%'>" & _
                "<tr><td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
                "<tr><td><font size='2'>&le; " & limit & " %</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
                "</table>"
        Return str
    End Function

End Class
