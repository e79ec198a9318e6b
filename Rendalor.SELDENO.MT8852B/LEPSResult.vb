' Parses one comma-separated power-stability result reply into reference, peak-slot and
' average-slot power, packet counts, a validity flag and a verdict. It then renders those values
' either as an HTML column or as rich text. SetResult must run first: it fills the fields that
' HTMLReport and RTReport read, and the validity flag decides whether the renderers print numbers
' or placeholders. The status fields _valid, _Passed, _failed and _tested are inherited from
' CommonResults. This class writes them directly but reads Valid and Passed back through the base
' properties.
Imports Rendalor.SELDENO.MT8852B.TestCaseFreqConfig
Imports Rendalor.SELDENO.CommonUtils.RichTextCreator
Imports Rendalor.SELDENO.CommonUtils.Math
Imports System.Globalization
Public Class LEPSResult
    Inherits CommonResults

    ''' <summary>
    ''' Parsing uses the fixed en-GB number format, so "0.12" means the same on a PC whose current
    ''' culture uses a comma as its decimal separator.
    ''' </summary>
    Private locale As CultureInfo = New Globalization.CultureInfo("en-GB")
    Private _TxRefPWR As Double

    ''' <summary>
    ''' Declared without an As clause, so the property's type is Object holding the Double.
    ''' </summary>
    Public ReadOnly Property TxRefPWR
        Get
            Return _TxRefPWR
        End Get
    End Property

    Private _MaxSlotPWR As Double

    Public ReadOnly Property MaxSlotPWR
        Get
            Return _MaxSlotPWR
        End Get
    End Property

    Private _AVGSlotPWR As Double

    Public ReadOnly Property AVGSlotPWR
        Get
            Return _AVGSlotPWR
        End Get
    End Property

    ''' <summary>
    ''' The reply is matched on both its field count and its exact, case-sensitive header text, so a
    ''' known header with the wrong number of fields is rejected.
    ''' </summary>
    Public Function SetResult(ByVal txt As String) As Boolean

        Dim results() As String = txt.Split(",")
        ' Both flags are cleared before matching, so an unrecognised reply cannot leave an earlier
        ' pass standing. The power and count fields are not cleared, and in that case they keep
        ' their previous values.
        _valid = False
        _Passed = False
        ' Eight-field layout: header, validity, three powers, failed count, tested count, verdict.
        ' Example: "LEPSBLECTE1US0,TRUE,0.12,0.20,0.15,0,100,PASS" gives _valid True, powers 0.12,
        ' 0.20 and 0.15, _failed 0, _tested 100 and _Passed True. Any text other than exactly
        ' "TRUE" or "PASS" reads as False.
        If results.Length = 8 And results(0) = "LEPSBLECTE1US0" Then
            _valid = IIf(results(1) = "TRUE", True, False)
            ' A non-numeric field makes Parse throw out of SetResult, and by then _valid has
            ' already been set from this reply.
            _TxRefPWR = Double.Parse(results(2), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(3), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _failed = Integer.Parse(results(5), locale.NumberFormat)
            _tested = Integer.Parse(results(6), locale.NumberFormat)
            _Passed = IIf(results(7) = "PASS", True, False)
        ElseIf results.Length = 9 And results(0) = "XLEPSBLECTE1US" Then
            _valid = IIf(results(2) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(3), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(5), locale.NumberFormat)
            _failed = Double.Parse(results(6), locale.NumberFormat)
            _tested = Double.Parse(results(7), locale.NumberFormat)
            _Passed = IIf(results(8) = "PASS", True, False)
        ElseIf results.Length = 8 And results(0) = "LEPS2LECTE1US0" Then
            _valid = IIf(results(1) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(2), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(3), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _failed = Integer.Parse(results(5), locale.NumberFormat)
            _tested = Integer.Parse(results(6), locale.NumberFormat)
            _Passed = IIf(results(7) = "PASS", True, False)
        ElseIf results.Length = 9 And results(0) = "XLEPS2LECTE1US" Then
            _valid = IIf(results(2) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(3), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(5), locale.NumberFormat)
            _failed = Double.Parse(results(6), locale.NumberFormat)
            _tested = Double.Parse(results(7), locale.NumberFormat)
            _Passed = IIf(results(8) = "PASS", True, False)
        ElseIf results.Length = 8 And results(0) = "LEPSBLECTE2US0" Then
            _valid = IIf(results(1) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(2), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(3), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _failed = Integer.Parse(results(5), locale.NumberFormat)
            _tested = Integer.Parse(results(6), locale.NumberFormat)
            _Passed = IIf(results(7) = "PASS", True, False)
        ElseIf results.Length = 9 And results(0) = "XLEPSBLECTE2US" Then
            _valid = IIf(results(2) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(3), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(5), locale.NumberFormat)
            _failed = Double.Parse(results(6), locale.NumberFormat)
            _tested = Double.Parse(results(7), locale.NumberFormat)
            _Passed = IIf(results(8) = "PASS", True, False)
        ElseIf results.Length = 8 And results(0) = "LEPS2LECTE2US0" Then
            _valid = IIf(results(1) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(2), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(3), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _failed = Integer.Parse(results(5), locale.NumberFormat)
            _tested = Integer.Parse(results(6), locale.NumberFormat)
            _Passed = IIf(results(7) = "PASS", True, False)
        ElseIf results.Length = 9 And results(0) = "XLEPS2LECTE2US" Then
            _valid = IIf(results(2) = "TRUE", True, False)
            _TxRefPWR = Double.Parse(results(3), locale.NumberFormat)
            _MaxSlotPWR = Double.Parse(results(4), locale.NumberFormat)
            _AVGSlotPWR = Double.Parse(results(5), locale.NumberFormat)
            _failed = Double.Parse(results(6), locale.NumberFormat)
            _tested = Double.Parse(results(7), locale.NumberFormat)
            _Passed = IIf(results(8) = "PASS", True, False)
        Else
            _valid = False
            _Passed = False
            Return False
        End If
        ' A recognised reply returns the Passed property; an unrecognised one returns False
        ' directly.
        Return Passed

    End Function

    ''' <summary>
    ''' Builds a seven-row table: caption, three powers, failed count, tested count and verdict. The
    ''' rows line up by position with LEPSResults' label and limit columns, so a row must be added
    ''' in all three places. Powers use two decimals, so 0.1 shows as 0.10.
    ''' </summary>
    Public Function HTMLReport(ByVal freqname As String) As String
        Dim report As String

        ' When _valid is False the powers show "-.--" and the verdict shows "N/A". The counts are
        ' printed regardless, so they show whatever was last stored.
        report = "<table border='0' width='100%'><tr>" & _
        "<td><font size='2'><b><u>" & freqname & "</u></b></font></td></tr>" & _
        "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_TxRefPWR, "0.00")) & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_MaxSlotPWR, "0.00")) & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_AVGSlotPWR, "0.00")) & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & _failed & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & _tested & "</font></td></tr>" & _
        "<tr><td><font size='2'>" & IIf(Not _valid, "N/A", IIf(_Passed, "Passed", "Failed")) & "</font></td></tr>" & _
        "</table>"

        Return report
    End Function

    'this is mto be used for meas page
    Public Function RTReport(ByVal rtb As RichTextCreator) As String

        ' If a creator is passed in, the text is appended to it, and the returned RichText
        ' includes whatever it already held.
        If rtb Is Nothing Then

            'make a new empty richtextbox 
            rtb = New RichTextCreator
        End If

        ' The "Limit: 0.25" text is fixed in both branches and is not read from any limits object.
        If Not Valid Then
            rtb.AddTxt("Power Stability - CTE" & vbCrLf, New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.AddTxt("Ref Power", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(": --.-")
            rtb.SLTxt(".  Limit: 0.25" & vbCrLf)
            rtb.AddTxt("Slot P")
            rtb.AddTxt("pk", -3)
            rtb.SLTxt(": --.-")
            rtb.SLTxt(".  Limit: 0.25" & vbCrLf)
            rtb.AddTxt("Slot P")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(": --.-")
            rtb.SLTxt(".  Limit: 0.25" & vbCrLf)
            rtb.AddTxt("Result: N/A")
        Else
            rtb.AddTxt("Power Stability - CTE" & vbCrLf, New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.AddTxt("Ref Power: ", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)

            ' Each power goes through Math.Round with 2 digits before being added in bold.
            rtb.SLTxt(Math.Round(TxRefPWR, 2), New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: 0.25" & vbCrLf, New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.AddTxt("Slot P")
            rtb.AddTxt("pk", -3)
            rtb.SLTxt(": ")
            rtb.SLTxt(Math.Round(MaxSlotPWR, 2), New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: 0.25" & vbCrLf, New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.AddTxt("Slot P")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(": ")
            rtb.SLTxt(Math.Round(AVGSlotPWR, 2), New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: 0.25" & vbCrLf, New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.AddTxt("Result: " & IIf(Passed, "Passed", "Failed"))
        End If

        Return rtb.RichText
    End Function
End Class
