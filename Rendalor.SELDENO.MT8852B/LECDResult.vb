' Parses one comma-separated carrier frequency offset and drift result line into numeric fields
' and renders them either as a rich-text section or as an HTML table column. SetResult must run
' first. It picks one of several fixed layouts by the tag in field 0 and the field count, fills
' the offset, drift, count and flag fields, and returns the pass verdict. RTReport and HTMLReport
' then only read those fields, divide each stored measurement by 1000 for display in kHz, and
' substitute placeholders when the result is not valid. The verdict both reports show is the
' parsed flag, and neither compares any value against a limit.
Imports RichTextCreator
Imports System.Drawing

''' <summary>
''' Extends CommonResults, whose _valid, _Passed, _failed and _tested fields SetResult fills
''' alongside the measurement fields declared here.
''' </summary>
Public Class LECDResult
    Inherits CommonResults

    ''' <summary>
    ''' Parsing with a fixed en-GB format reads "." as the decimal point whatever the machine
    ''' culture is, so "12.5" becomes 12.5 even where the system culture uses a comma decimal
    ''' separator.
    ''' </summary>
    Private locale As Globalization.CultureInfo = New System.Globalization.CultureInfo("en-GB")

    ''' <summary>
    ''' Measurements are stored exactly as parsed from the result line. Both reports divide them by
    ''' 1000 and label them kHz, so a stored 12345 is shown as about 12.3 kHz.
    ''' </summary>
    Private _PosFn As Double

    Private _NegFn As Double

    Private _AvgFn As Double

    ''' <summary>
    ''' Max drift, shown with no decimals in the HTML table and with one decimal in the rich-text
    ''' report.
    ''' </summary>
    Private _Drift As Double

    ''' <summary>
    ''' Set only by the layouts that carry a trailing initial-drift field, and zeroed at the start
    ''' of every SetResult call.
    ''' </summary>
    Private _InitialDrift As Double

    Private _DriftRate As Double

    Private _BLRDriftRate As Double

    Private _InitialBLEDriftRate As Double

    Private _InitialBLRDriftRate As Double

    Private _AvgDrift As Double

    Public ReadOnly Property PosFn() As Double
        Get
            Return Me._PosFn
        End Get
    End Property
    Public ReadOnly Property NegFn() As Double
        Get
            Return Me._NegFn
        End Get
    End Property

    Public ReadOnly Property AvgFn() As Double
        Get
            Return Me._AvgFn
        End Get
    End Property

    Public ReadOnly Property Drift() As Double
        Get
            Return Me._Drift
        End Get
    End Property

    Public ReadOnly Property InitialDrift() As Double
        Get
            Return Me._InitialDrift
        End Get
    End Property

    Public ReadOnly Property DriftRate() As Double
        Get
            Return Me._DriftRate
        End Get
    End Property

    Public ReadOnly Property InitialBLEDriftRate() As Double
        Get
            Return Me._InitialBLEDriftRate
        End Get
    End Property

    Public ReadOnly Property InitialBLRDriftRate() As Double
        Get
            Return Me._InitialBLRDriftRate
        End Get
    End Property

    Public ReadOnly Property AvgDrift() As Double
        Get
            Return Me._AvgDrift
        End Get
    End Property

    ''' <summary>
    ''' Returns the parsed pass flag, so a well-formed result that failed its test returns False
    ''' just as unrecognised input does; check Valid to tell the two apart. A non-numeric value in a
    ''' numeric field makes Parse throw out of this method, and every field assigned before it keeps
    ''' its new value.
    ''' </summary>
    Public Function SetResult(ByVal txt As String) As Boolean
        'This function is used to parse an ASCII result string into
        'the individual parameter properties.
        Dim temp() As String = txt.Split(",")
        ' Reset on every call, including unrecognised input. A layout without the initial-drift
        ' field, or a rejected line, therefore never keeps the previous call's value. It is the
        ' one measurement that the Case Else branch does not leave stale.
        Me._InitialDrift = 0

        ' Select Case True runs the first Case whose condition is True, so a branch is chosen by
        ' an exact, case-sensitive match on the tag in field 0 together with the field count. A
        ' known tag with the wrong count, such as LEICD0 with 12 fields, falls to Case Else. Split
        ' always yields at least one element, so temp(0) exists even for an empty string, even
        ' though And evaluates both sides.
        Select Case True
            ' Plain layout: field 1 is the valid flag. Fields 2 to 7 are average, positive and
            ' negative offset, drift rate, average drift and max drift. Field 8 is the failed
            ' count, 9 the tested count and 10 the pass flag.
            Case temp.Length = 11 And temp(0) = "LEICD0"
                ' Flags are exact string matches. Any value other than TRUE, including lower case
                ' or one with trailing spaces, reads as not valid, and the same holds for PASS in
                ' field 10.
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                ' Double.Parse with its default styles also accepts exponent notation, so 1.5E3 is
                ' stored as 1500.
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                ' Counts go through Integer.Parse, so a value written with decimals, such as 3.0,
                ' throws instead of being truncated.
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)

            ' Same plain layout as LEICD0. The tags are matched separately but fill the same
            ' fields, so nothing stored afterwards records which tag produced the result.
            Case temp.Length = 11 And temp(0) = "LEICDBLECTE0"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)

            ' Tags ending in 1 add field 11, the initial drift. The 11-field tags leave
            ' InitialDrift at zero.
            Case temp.Length = 12 And temp(0) = "LEICD1"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)
                ' Index 11 is always present because this case requires 12 fields. If it is not
                ' numeric, the flags and counts above are already stored when the parse throws.
                Me._InitialDrift = Double.Parse(temp(11), locale.NumberFormat)

            Case temp.Length = 12 And temp(0) = "LEICDBLECTE1"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)
                Me._InitialDrift = Double.Parse(temp(11), locale.NumberFormat)

            ' X layouts shift every field one place right. Field 1 is not read, the valid flag is
            ' field 2, the measurements are 3 to 8, failed is 9, tested is 10 and the pass flag is
            ' 11. For example, field 9 is the failed count in a 12-field XLEICD line, but the
            ' tested count in a 12-field LEICD1 line, whose field 11 is the initial drift.
            Case temp.Length = 12 And temp(0) = "XLEICD"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                ' The pass flag is read before the counts here, the reverse of the plain layouts.
                ' The order has no effect because each assignment reads a different field.
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)

            Case temp.Length = 12 And temp(0) = "XLEICDBLECTE"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)

            ' X tags ending in 1 add field 12 as the initial drift. The X tags without it leave
            ' InitialDrift at zero.
            Case temp.Length = 13 And temp(0) = "XLEICD1"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)
                ' Read last, and only here index 12 is guaranteed by the 13-field requirement;
                ' every other field is already updated if it fails to parse.
                Me._InitialDrift = Double.Parse(temp(12), locale.NumberFormat)

            Case temp.Length = 13 And temp(0) = "XLEICDBLECTE1"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)
                Me._InitialDrift = Double.Parse(temp(12), locale.NumberFormat)

            ' The 2M, 2LECTE and LR8 tags repeat the plain and X layouts above with different tag
            ' text. A new tag with one of these layouts needs its own Case with the matching field
            ' count.
            Case temp.Length = 11 And temp(0) = "LEICD2M0"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)

            Case temp.Length = 11 And temp(0) = "LEICD2LECTE0"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)

            Case temp.Length = 12 And temp(0) = "LEICD2M1"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)
                Me._InitialDrift = Double.Parse(temp(11), locale.NumberFormat)

            Case temp.Length = 12 And temp(0) = "LEICD2LECTE1"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)
                Me._InitialDrift = Double.Parse(temp(11), locale.NumberFormat)

            Case temp.Length = 12 And temp(0) = "XLEICD2M"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)

            Case temp.Length = 12 And temp(0) = "XLEICD2LECTE"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)

            Case temp.Length = 13 And temp(0) = "XLEICD2M1"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)
                Me._InitialDrift = Double.Parse(temp(12), locale.NumberFormat)

            Case temp.Length = 13 And temp(0) = "XLEICD2LECTE1"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)
                Me._InitialDrift = Double.Parse(temp(12), locale.NumberFormat)

            Case temp.Length = 11 And temp(0) = "LEICDLR80"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)

            Case temp.Length = 12 And temp(0) = "LEICDLR81"
                Me._valid = IIf(temp(1) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(2), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(5), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(6), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(7), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(8), locale.NumberFormat)
                Me._tested = Integer.Parse(temp(9), locale.NumberFormat)
                Me._Passed = IIf(temp(10) = "PASS", True, False)
                Me._InitialDrift = Double.Parse(temp(11), locale.NumberFormat)

            Case temp.Length = 12 And temp(0) = "XLEICDLR8"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)

            Case temp.Length = 13 And temp(0) = "XLEICDLR81"
                Me._valid = IIf(temp(2) = "TRUE", True, False)
                Me._AvgFn = Double.Parse(temp(3), locale.NumberFormat)
                Me._PosFn = Double.Parse(temp(4), locale.NumberFormat)
                Me._NegFn = Double.Parse(temp(5), locale.NumberFormat)
                Me._DriftRate = Double.Parse(temp(6), locale.NumberFormat)
                Me._AvgDrift = Double.Parse(temp(7), locale.NumberFormat)
                Me._Drift = Double.Parse(temp(8), locale.NumberFormat)
                Me._Passed = IIf(temp(11) = "PASS", True, False)
                Me._tested = Integer.Parse(temp(10), locale.NumberFormat)
                Me._failed = Integer.Parse(temp(9), locale.NumberFormat)
                Me._InitialDrift = Double.Parse(temp(12), locale.NumberFormat)

            ' Only the valid and pass flags and the counts are cleared here. Measured values from
            ' the previous successful call remain. The reports show placeholders for the
            ' measurements, and HTMLReport prints zero failed and tested counts.
            Case Else
                Me._valid = False
                Me._Passed = False
                Me._failed = 0
                Me._tested = 0
                Return False   'Bad Data
        End Select

        ' Reached only after one of the recognised layouts has been parsed in full.
        Return Me.Passed
    End Function

    ''' <summary>
    ''' Writes the offset and drift section into rtb, creating a new RichTextCreator when none is
    ''' passed, and returns its RichText. The limit arguments are printed as given, without division
    ''' or comparison, so they are expected to be in kHz already. BlockDuration follows the
    ''' drift-rate limit with a us unit, so LimitRate 20 and BlockDuration 50 print "Limit: &lt; 20
    ''' kHz / 50us".
    ''' </summary>
    Public Overloads Function RTReport(ByVal rtb As RichTextCreator, _
                              ByVal LimitInitOffset As Double, _
                               ByVal LimitDrift As Double, _
                               ByVal LimitRate As Double, _
                               ByVal limitInitialBLEDriftRate As Double, _
                               ByVal BlockDuration As Double) As String
        If rtb Is Nothing Then rtb = New RichTextCreator
        ' The heading is written before the validity check, so it appears for valid and invalid
        ' results alike.
        rtb.AddTxt(vbCrLf & "Carrier Frequency Offset and Drift" & vbCrLf, New Font("Tahoma", 8, FontStyle.Bold), Color.Black)

        ' Tests the Valid property, while HTMLReport tests the _valid field directly. When the
        ' result is not valid, every measurement shows ---.- but the limits still print, and the
        ' result line reads N/A whatever the pass flag holds.
        If Not Me.Valid Then    'No valid results were returned
            rtb.AddTxt("Max +ve Offset: ---.- kHz", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(".  Limit: <=")
            rtb.SLTxt(" " & LimitInitOffset & " kHz" & vbCrLf)

            rtb.AddTxt("Max -ve Offset: ---.- kHz")
            rtb.SLTxt(".  Limit: <=")
            rtb.SLTxt(" " & LimitInitOffset & " kHz" & vbCrLf)

            rtb.AddTxt("Average Offset: ---.- kHz" & vbCrLf)

            rtb.AddTxt("Max Drift: ---.- kHz")
            rtb.SLTxt(".  Limit: <")
            rtb.SLTxt(" " & LimitDrift & " kHz" & vbCrLf)

            rtb.AddTxt("Average Drift: ---.- kHz" & vbCrLf)

            'Initial BLE Drift Rate
            rtb.AddTxt("Initial Drift Rate: ---.- kHz")
            rtb.SLTxt(".  Limit: <")
            rtb.SLTxt(" " & limitInitialBLEDriftRate & " kHz" & vbCrLf)

            rtb.AddTxt("Drift Rate: ---.- kHz")
            rtb.SLTxt(".  Limit: <")
            rtb.SLTxt(" " & LimitRate & " kHz / " & BlockDuration & "us" & vbCrLf)

            rtb.AddTxt("Result: N/A")
        Else
            rtb.AddTxt("Max +ve Offset: ", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            ' Divides by 1000 and rounds to one decimal, so a stored 12345 becomes 12.345 and
            ' prints as 12.3 kHz. The number is joined to the text using the current culture's
            ' format, unlike the en-GB parsing.
            rtb.SLTxt(Math.Round(Me._PosFn / 1000, 1) & " kHz", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: <=", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(" " & LimitInitOffset & " kHz" & vbCrLf)

            rtb.AddTxt("Max -ve Offset: ")
            rtb.SLTxt(Math.Round(Me._NegFn / 1000, 1) & " kHz", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: <=", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(" " & LimitInitOffset & " kHz" & vbCrLf)

            rtb.AddTxt("Average Offset: ")
            rtb.SLTxt(Math.Round(Me._AvgFn / 1000, 1) & " kHz" & vbCrLf, New Font("Tahoma", 8, FontStyle.Bold), Color.Black)

            rtb.AddTxt("Max Drift: ", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(Math.Round(Me._Drift / 1000, 1) & " kHz", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: <", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(" " & LimitDrift & " kHz" & vbCrLf)

            rtb.AddTxt("Average Drift: ")
            rtb.SLTxt(Math.Round(Me._AvgDrift / 1000, 1) & " kHz" & vbCrLf, New Font("Tahoma", 8, FontStyle.Bold), Color.Black)

            'Initial BLE Drift Rate
            rtb.AddTxt("Initial Drift Rate: ", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            ' Shows InitialDrift, which is zero when the parsed format had no trailing initial
            ' drift field.
            rtb.SLTxt(Math.Round(Me._InitialDrift / 1000, 1) & " kHz", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: <", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(" " & limitInitialBLEDriftRate & " kHz" & vbCrLf)


            rtb.AddTxt("Drift Rate: ", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            ' Reads the DriftRate property, which returns the same _DriftRate field that
            ' HTMLReport uses directly.
            rtb.SLTxt(Math.Round(Me.DriftRate / 1000, 1) & " kHz", New Font("Tahoma", 8, FontStyle.Bold), Color.Black)
            rtb.SLTxt(".  Limit: <", New Font("Tahoma", 8, FontStyle.Regular), Color.Black)
            rtb.SLTxt(" " & LimitRate & " kHz / " & BlockDuration & "us" & vbCrLf)

            ' The verdict is the pass flag parsed by SetResult; none of the limits printed above
            ' is checked here.
            rtb.AddTxt("Result: " & IIf(Me.Passed, "Passed", "Failed"))
        End If
        Return rtb.RichText
    End Function

    ''' <summary>
    ''' Builds a one-column HTML table for the named frequency with one row each for the name,
    ''' average, positive and negative offset, initial drift, drift rate, max drift, average drift,
    ''' failed count, tested count and result. This row order differs from RTReport, which lists the
    ''' positive and negative offsets before the average.
    ''' </summary>
    Public Overloads Function HTMLReport(ByVal freqname As String) As String
        Dim UsePIE As Boolean = True
        Dim Report As String
        If (UsePIE) Then
            ' VB Format rounds each kHz value to the pattern's decimals in the current culture. An
            ' AvgFn of 12345 gives 12.3, an InitialDrift of 1234 gives 1.23, and a Drift of 25600
            ' gives 26. Invalid results get dash placeholders, but the failed and tested counts
            ' always print, and the result row reads N/A. IIf evaluates both arguments, so Format
            ' runs even when a placeholder is chosen.
            Report = "<table border='0' width='100%'>" & _
                     "<tr><td><font size='2'><b><u>" & freqname & "</u></b></font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "--.-", Format(Me._AvgFn / 1000, "###0.0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "--.-", Format(Me._PosFn / 1000, "###0.0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "--.-", Format(Me._NegFn / 1000, "###0.0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "-.--", Format(Me._InitialDrift / 1000, "###0.00")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "-.--", Format(Me._DriftRate / 1000, "###0.00")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "---", Format(Me._Drift / 1000, "###0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "---", Format(Me._AvgDrift / 1000, "###0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & Me._failed & "</font></td></tr>" & _
                     "<tr><td><font size='2'>" & Me._tested & "</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "N/A", IIf(Me._Passed, "Passed", "Failed")) & "</font></td></tr>" & _
                     "</table>"

        Else

            Report = "<table border='0' width='100%'>" & _
                     "<tr><td><font size='2'><b><u>" & freqname & "</u></b></font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "--.-", Format(Me._AvgFn / 1000, "###0.0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "--.-", Format(Me._PosFn / 1000, "###0.0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "--.-", Format(Me._NegFn / 1000, "###0.0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "-.--", Format(Me._DriftRate / 1000, "###0.00")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "---", Format(Me._Drift / 1000, "###0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "---", Format(Me._AvgDrift / 1000, "###0")) & " kHz</font></td></tr>" & _
                     "<tr><td><font size='2'>" & Me._failed & "</font></td></tr>" & _
                     "<tr><td><font size='2'>" & Me._tested & "</font></td></tr>" & _
                     "<tr><td><font size='2'>" & IIf(Not Me._valid, "N/A", IIf(Me._Passed, "Passed", "Failed")) & "</font></td></tr>" & _
                     "</table>"

        End If

        ' Both reports read the same fields, so calling SetResult again between reports changes
        ' what any later report shows.
        Return Report
    End Function
End Class
