' Parses one comma-separated sensitivity result reply into a frame error rate, packet counts,
' validity and verdict, and renders them as one HTML column.
Imports Rendalor.SELDENO.MT8852B.TestCaseFreqConfig
Imports System.Globalization
Imports Rendalor.SELDENO.CommonUtils.Math
Public Class LESensResult
    Inherits CommonResults
    Private locale As CultureInfo = New Globalization.CultureInfo("en-GB")
    Private _FER As Double

    Public ReadOnly Property FER
        Get
            Return _FER
        End Get
    End Property

    Public Function SetResult(ByVal txt As String) As Boolean
        Dim results() As String = txt.Split(",")
        ' Only seven-field replies with one of six exact headers are accepted. Field 1 is skipped;
        ' then come validity, FER, failed count, tested count and verdict. Unlike LEPSResult,
        ' flags are cleared only when the reply is rejected.
        If results.Length = 7 And (results(0) = "XLESS" Or results(0) = "XLEMP" Or results(0) = "XLEMP2M" Or results(0) = "XLESS2M" Or results(0) = "XLESSLR2" Or results(0) = "XLESSLR8") Then
            _valid = IIf(results(2) = "TRUE", True, False)
            _FER = Double.Parse(results(3), locale.NumberFormat)
            _Passed = IIf(results(6) = "PASS", True, False)
            _tested = Integer.Parse(results(5), locale.NumberFormat)
            _failed = Integer.Parse(results(4), locale.NumberFormat)
        Else
            _valid = False
            _Passed = False
            Return False
        End If
        Return Passed
    End Function

    Public Function HTMLReport(ByVal freqname As String) As String
        Dim report As String
        ' FER is shown with a % suffix, so 12.5 shows as "12.50 %". An invalid result shows
        ' "---.--", but the counts still print.
        report = "<table border='0' width='100%'><tr>" & _
        "<td><font size='2'><b><u>" & freqname & "</u></b></font></td></tr>" & _
        "<tr><td><font size='2'>" & IIf(Not _valid, "---.--", Format(_FER, "##0.00")) & " %</font></td></tr>" & _
        "<tr><td><font size='2'>" & _failed & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & _tested & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & IIf(Not _valid, "N/A", IIf(_Passed, "Passed", "Failed")) & "</font></td></tr>" & _
        "</table>"

        Return report
    End Function

End Class
