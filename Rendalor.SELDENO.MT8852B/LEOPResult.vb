''' <summary>
''' Parses one comma-separated output-power result line into average, maximum, minimum and
''' peak-to-average power plus failed and tested counts, then renders them as an HTML table or as
''' rich text. SetResult has to run first: it fills this class's private power fields and the
''' _valid, _Passed, _failed and _tested fields that come from CommonResults, and both report
''' methods only read those fields. Every accepted header shares one field order; headers starting
''' with X carry one extra field, so their values sit one index later.
''' </summary>
Public Class LEOPResult
    Inherits CommonResults
    ''' <summary>
    ''' The en-GB number format uses '.' as the decimal separator, so text such as "+0.67" parses
    ''' the same whatever culture the machine runs under; the leading '+' is accepted by the default
    ''' Double.Parse styles.
    ''' </summary>
    Dim locale As New System.Globalization.CultureInfo("en-GB")
    Private _avg As Double
    Private _max As Double
    Private _min As Double
    Private _pk2avg As Double
    ''' <summary>
    ''' These properties are declared without a type, so they return Object. They read 0 until
    ''' SetResult parses a line, and an unrecognised line later leaves the last parsed values in
    ''' place.
    ''' </summary>
    ReadOnly Property Avg_Power()
        Get
            Return _avg
        End Get
    End Property

    ReadOnly Property Max_Power()
        Get
            Return _max
        End Get
    End Property

    ReadOnly Property Min_Power()
        Get
            Return _min
        End Get
    End Property

    ReadOnly Property PeakToAvg_Power()
        Get
            Return _pk2avg
        End Get
    End Property


#Region "Set Test Result"


    ''' <summary>
    ''' Splits on commas without trimming and chooses a layout from the field count together with
    ''' the exact first field. Returns False for an unknown line and otherwise the inherited Passed
    ''' value. A field that fails to parse throws out of this method part-way, leaving whatever
    ''' fields were already assigned.
    ''' </summary>
    Public Function SetResult(ByVal txt As String) As Boolean
        Dim s() As String = txt.Split(",")
        ' Clearing both flags first means a line that throws or matches no case never keeps the
        ' verdict from an earlier call.
        _valid = False
        _Passed = False
        ' The first case whose condition is True runs. The non-short-circuit And is harmless here
        ' because Split always returns at least one element, so s(0) exists. Header matches are
        ' exact and case-sensitive, so a header with surrounding spaces falls through to Case
        ' Else.
        Select Case True
            Case s.Length = 9 And s(0) = "LEOP0"
                ' Cell Name (Don't care), Valid?, Avg Power, Max, Min, Pk to Avg
                ' Failed count, tested count,pass/fail
                'For example:                             
                'LEOP0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS
                _valid = IIf(s(1) = "TRUE", True, False)
                ' Worked example: "LEOP0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS" gives _avg 0.67,
                ' _max 2.87, _min -2.34, _pk2avg 2.21, _failed 1, _tested 167 and _Passed True.
                _avg = Double.Parse(s(2), locale.NumberFormat)
                _max = Double.Parse(s(3), locale.NumberFormat)
                _min = Double.Parse(s(4), locale.NumberFormat)
                _pk2avg = Double.Parse(s(5), locale.NumberFormat)
                ' The counts go through Integer.Parse, so a count written with a decimal point,
                ' such as "1.0", throws.
                _failed = Integer.Parse(s(6), locale.NumberFormat)
                _tested = Integer.Parse(s(7), locale.NumberFormat)
                ' Only the exact text "PASS" sets the flag; "FAIL", "pass" or anything else leaves
                ' it False. "TRUE" in s(1) is matched the same way.
                _Passed = IIf(s(8) = "PASS", True, False)
            ' Same nine-field layout and indexes as LEOP0.
            Case s.Length = 9 And s(0) = "LEOPBLECTE0"
                ' Cell Name (Don't care), Valid?, Avg Power, Max, Min, Pk to Avg
                ' Failed count, tested count,pass/fail
                'For example:                             
                'LEOPBLECTE0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS
                _valid = IIf(s(1) = "TRUE", True, False)
                _avg = Double.Parse(s(2), locale.NumberFormat)
                _max = Double.Parse(s(3), locale.NumberFormat)
                _min = Double.Parse(s(4), locale.NumberFormat)
                _pk2avg = Double.Parse(s(5), locale.NumberFormat)
                _failed = Integer.Parse(s(6), locale.NumberFormat)
                _tested = Integer.Parse(s(7), locale.NumberFormat)
                _Passed = IIf(s(8) = "PASS", True, False)
            ' Ten-field layout: s(1) holds a cell name that is skipped, so every value moves up
            ' one index. "XLEOP,Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL" gives _avg 0.68,
            ' _failed 1, _tested 234 and _Passed False. A comma inside the cell name makes eleven
            ' fields and drops the line to Case Else.
            Case s.Length = 10 And s(0) = "XLEOP"
                ' Cell Name (Don't care), TRUE (Valid?), Avg, Max, Min, Pk to Avg, Failed, Tested, PASS/FAIL
                ' For example:                              XLEOP , Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL
                _valid = IIf(s(2) = "TRUE", True, False)
                _avg = Double.Parse(s(3), locale.NumberFormat)
                _max = Double.Parse(s(4), locale.NumberFormat)
                _min = Double.Parse(s(5), locale.NumberFormat)
                _pk2avg = Double.Parse(s(6), locale.NumberFormat)
                _failed = Integer.Parse(s(7), locale.NumberFormat)
                _tested = Integer.Parse(s(8), locale.NumberFormat)
                _Passed = IIf(s(9) = "PASS", True, False)
            Case s.Length = 10 And s(0) = "XLEOPBLECTE"
                ' Cell Name (Don't care), TRUE (Valid?), Avg, Max, Min, Pk to Avg, Failed, Tested, PASS/FAIL
                ' For example:                              XLEOPBLECTE , Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL
                _valid = IIf(s(2) = "TRUE", True, False)
                _avg = Double.Parse(s(3), locale.NumberFormat)
                _max = Double.Parse(s(4), locale.NumberFormat)
                _min = Double.Parse(s(5), locale.NumberFormat)
                _pk2avg = Double.Parse(s(6), locale.NumberFormat)
                _failed = Integer.Parse(s(7), locale.NumberFormat)
                _tested = Integer.Parse(s(8), locale.NumberFormat)
                _Passed = IIf(s(9) = "PASS", True, False)
            ' Same nine-field layout as LEOP0; only the header differs.
            Case s.Length = 9 And s(0) = "LEOP2M0"
                ' Cell Name (Don't care), Valid?, Avg Power, Max, Min, Pk to Avg
                ' Failed count, tested count,pass/fail
                'For example:                             
                'LEOP2M0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS
                _valid = IIf(s(1) = "TRUE", True, False)
                _avg = Double.Parse(s(2), locale.NumberFormat)
                _max = Double.Parse(s(3), locale.NumberFormat)
                _min = Double.Parse(s(4), locale.NumberFormat)
                _pk2avg = Double.Parse(s(5), locale.NumberFormat)
                _failed = Integer.Parse(s(6), locale.NumberFormat)
                _tested = Integer.Parse(s(7), locale.NumberFormat)
                _Passed = IIf(s(8) = "PASS", True, False)
            Case s.Length = 9 And s(0) = "LEOP2LECTE0"
                ' Cell Name (Don't care), Valid?, Avg Power, Max, Min, Pk to Avg
                ' Failed count, tested count,pass/fail
                'For example:                             
                'LEOP2LECTE0,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS
                _valid = IIf(s(1) = "TRUE", True, False)
                _avg = Double.Parse(s(2), locale.NumberFormat)
                _max = Double.Parse(s(3), locale.NumberFormat)
                _min = Double.Parse(s(4), locale.NumberFormat)
                _pk2avg = Double.Parse(s(5), locale.NumberFormat)
                _failed = Integer.Parse(s(6), locale.NumberFormat)
                _tested = Integer.Parse(s(7), locale.NumberFormat)
                _Passed = IIf(s(8) = "PASS", True, False)
            ' Same ten-field, shifted layout as XLEOP.
            Case s.Length = 10 And s(0) = "XLEOP2M"
                ' Cell Name (Don't care), TRUE (Valid?), Avg, Max, Min, Pk to Avg, Failed, Tested, PASS/FAIL
                ' For example:                              XLEOP2M , Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL
                _valid = IIf(s(2) = "TRUE", True, False)
                _avg = Double.Parse(s(3), locale.NumberFormat)
                _max = Double.Parse(s(4), locale.NumberFormat)
                _min = Double.Parse(s(5), locale.NumberFormat)
                _pk2avg = Double.Parse(s(6), locale.NumberFormat)
                _failed = Integer.Parse(s(7), locale.NumberFormat)
                _tested = Integer.Parse(s(8), locale.NumberFormat)
                _Passed = IIf(s(9) = "PASS", True, False)
            Case s.Length = 10 And s(0) = "XLEOP2LECTE"
                ' Cell Name (Don't care), TRUE (Valid?), Avg, Max, Min, Pk to Avg, Failed, Tested, PASS/FAIL
                ' For example:                              XLEOP2LECTE , Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL
                _valid = IIf(s(2) = "TRUE", True, False)
                _avg = Double.Parse(s(3), locale.NumberFormat)
                _max = Double.Parse(s(4), locale.NumberFormat)
                _min = Double.Parse(s(5), locale.NumberFormat)
                _pk2avg = Double.Parse(s(6), locale.NumberFormat)
                _failed = Integer.Parse(s(7), locale.NumberFormat)
                _tested = Integer.Parse(s(8), locale.NumberFormat)
                _Passed = IIf(s(9) = "PASS", True, False)
            ' Same nine-field layout as LEOP0.
            Case s.Length = 9 And s(0) = "LEOPLR80"
                ' Cell Name (Don't care), Valid?, Avg Power, Max, Min, Pk to Avg
                ' Failed count, tested count,pass/fail
                'For example:                             
                'LEOPLR80,TRUE,+0.67,+2.87,-2.34,2.21,1,167,PASS
                _valid = IIf(s(1) = "TRUE", True, False)
                _avg = Double.Parse(s(2), locale.NumberFormat)
                _max = Double.Parse(s(3), locale.NumberFormat)
                _min = Double.Parse(s(4), locale.NumberFormat)
                _pk2avg = Double.Parse(s(5), locale.NumberFormat)
                _failed = Integer.Parse(s(6), locale.NumberFormat)
                _tested = Integer.Parse(s(7), locale.NumberFormat)
                _Passed = IIf(s(8) = "PASS", True, False)
            ' Same ten-field, shifted layout as XLEOP.
            Case s.Length = 10 And s(0) = "XLEOPLR8"
                ' Cell Name (Don't care), TRUE (Valid?), Avg, Max, Min, Pk to Avg, Failed, Tested, PASS/FAIL
                ' For example:                              XLEOPLR8 , Cell A,TRUE,0.68,2.84,-2.46,2.16,1,234,FAIL
                _valid = IIf(s(2) = "TRUE", True, False)
                _avg = Double.Parse(s(3), locale.NumberFormat)
                _max = Double.Parse(s(4), locale.NumberFormat)
                _min = Double.Parse(s(5), locale.NumberFormat)
                _pk2avg = Double.Parse(s(6), locale.NumberFormat)
                _failed = Integer.Parse(s(7), locale.NumberFormat)
                _tested = Integer.Parse(s(8), locale.NumberFormat)
                _Passed = IIf(s(9) = "PASS", True, False)
            ' Reached when the header is unknown or the field count does not suit the header, for
            ' example "LEOP0" with ten fields. The measurement fields are not touched here.
            Case Else
                _valid = False
                _Passed = False
                Return False ' wrong type of string!
        End Select

        ' Case Else also returns False, so a False result alone does not show whether the line was
        ' recognised.
        Return Passed
    End Function

#End Region

#Region "HTML Report"

    ''' <summary>
    ''' Builds a one-column table in a fixed row order: name, average, maximum, minimum,
    ''' peak-to-average, failed count, tested count and verdict. When the result is not valid, the
    ''' four power rows show "-.--" and the verdict shows "N/A", but both counts are still printed.
    ''' freqname is inserted as raw HTML.
    ''' </summary>
    Function HTMLReport(ByVal freqname As String) As String
        Dim txt As String
        ' Format with "0.00" always gives two decimals, for example 0.5 becomes "0.50". It follows
        ' the current culture rather than the en-GB format used for parsing.
        txt = "<table border='0' width='100%'>" _
            & "<tr><td><font size='2'><b><u>" & freqname & "</u></b></font></td></tr>" _
            & "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_avg, "0.00")) & " dBm</font></td></tr>" _
            & "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_max, "0.00")) & " dBm</font></td></tr>" _
            & "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_min, "0.00")) & " dBm</font></td></tr>" _
            & "<tr><td><font size='2'>" & IIf(Not _valid, "-.--", Format(_pk2avg, "0.00")) & " dB</font></td></tr>" _
            & "<tr><td><font size='2'>" & _failed & "</font></td></tr>" _
            & "<tr><td><font size='2'>" & _tested & "</font></td></tr>" _
            & "<tr><td><font size='2'>" & IIf(Not _valid, "N/A", IIf(_Passed, "Passed", "Failed")) & "</font></td></tr>" _
            & "</table>"

        ' Returns a self-contained table fragment; the caller places it within a larger page.
        Return txt
    End Function
#End Region

#Region "Rich Text Report"
    ''' <summary>
    ''' Appends an output-power section to the given builder and returns the builder's full rich
    ''' text, so any content the caller added earlier is included. LimitPeak appears only in the
    ''' printed peak limit text. The verdict line comes from Passed, and no limit is compared in
    ''' this method.
    ''' </summary>
    Function RTReport(ByVal rtb As RichTextCreator, ByVal LimitPeak As Double, ByVal LimitLowAvg As Double, ByVal LimitHighAvg As Double) As String
        ' With no builder supplied, a new one is made, so the returned text holds only this
        ' section.
        If rtb Is Nothing Then rtb = New RichTextCreator
        ' An invalid result prints placeholder values and "N/A", but the limit wording is the same
        ' as in the valid branch.
        If Not Valid Then
            rtb.AddTxt(vbCrLf & "Output Power" & vbCrLf, New Font("Tahoma", 8, FontStyle.Bold), Drawing.Color.Black)
            rtb.AddTxt("P", New Font("Tahoma", 8, FontStyle.Regular), Drawing.Color.Black)
            rtb.AddTxt("pk", -3)
            rtb.SLTxt(": " & "--.-" & " dB")
            rtb.SLTxt(".  Limit: P")
            rtb.AddTxt("pk", -3)
            rtb.SLTxt(" <= (P")
            rtb.AddTxt("avg ", -3)
            rtb.SLTxt(" + " & LimitPeak & " dB)" & vbCrLf)
            rtb.AddTxt("P")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(": " & "--.-" & " dBm")
            rtb.SLTxt(".  Limit: -20 dBm ")
            rtb.SLTxt("<= P")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt("<= +10 dBm" & vbCrLf)
            rtb.AddTxt("Result: N/A")
        Else
            rtb.AddTxt(vbCrLf & "Output Power" & vbCrLf, _
            New Font("Tahoma", 8, FontStyle.Bold), Drawing.Color.Black)
            rtb.AddTxt("P", New Font("Tahoma", 8, FontStyle.Regular), Drawing.Color.Black)
            rtb.AddTxt("pk", -3)
            rtb.SLTxt(": ")
            ' The peak row prints the peak-to-average figure in dB, rounded to two places, for
            ' example 2.214 becomes "2.21", in bold. The next call switches back to the regular
            ' font.
            rtb.SLTxt(Math.Round(_pk2avg, 2) & " dB", _
                      New Font("Tahoma", 8, FontStyle.Bold), Drawing.Color.Black)
            rtb.SLTxt(".  Limit: P", New Font("Tahoma", 8, FontStyle.Regular), Drawing.Color.Black)
            rtb.AddTxt("pk", -3)
            rtb.SLTxt(" <=")
            rtb.SLTxt(" (P")
            rtb.AddTxt("avg ", -3)
            rtb.SLTxt(" + " & LimitPeak & " dB)" & vbCrLf)
            rtb.AddTxt("P")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(": ")
            ' The average power is rounded the same way and shown in dBm. The -20 to +10 dBm range
            ' after it is fixed text.
            rtb.SLTxt(Math.Round(_avg, 2) & " dBm", _
                      New Font("Tahoma", 8, FontStyle.Bold), Drawing.Color.Black)
            rtb.SLTxt(".  Limit: -20 dBm <=", New Font("Tahoma", 8, FontStyle.Regular), Drawing.Color.Black)
            rtb.SLTxt(" P")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt("<= +10 dBm" & vbCrLf)
            ' The verdict only reads Passed; it does not re-check the values against the limits
            ' printed above.
            rtb.AddTxt("Result: " & IIf(Passed, "Passed", "Failed"))
        End If
        ' Returns everything in the builder, not just the text this call appended.
        Return rtb.RichText
    End Function
#End Region

End Class
