' Parses one comma-separated instrument reply for a modulation-characteristics test into
' frequency-deviation figures, then renders them as a rich-text report or an HTML table. SetResult
' must run before either report. It picks a layout from the exact first field and the field count,
' and fills the private fields that the read-only properties expose. The two report methods only
' read that state, and BLR_New_Results decides which F1 figures they show. Deviations are held in
' Hz and shown in kHz, rounded to one decimal.
Imports System.Globalization
Imports System.Math


Public Class LEMIResult
    Inherits CommonResults
    ''' <summary>
    ''' Fixed en-GB number format, so parsing does not follow the machine's culture: a field "12.5"
    ''' parses as 12.5 on any system. Commas never reach Parse, because they are consumed as field
    ''' separators.
    ''' </summary>
    Private locale As New CultureInfo("en-GB")
    ''' <summary>
    ''' Each SetResult call resets it, and both report methods read it, so a report follows the
    ''' reply format of this instance's most recent parse.
    ''' </summary>
    Public BLR_New_Results As Boolean = False

        ''' <summary>
        ''' Read-only views of the values last stored by SetResult. Deviations are in Hz, since both
        ''' reports divide them by 1000 to show kHz.
        ''' </summary>
        Public ReadOnly Property F1Avg() As Double
            Get
                Return _F1Avg
            End Get
        End Property
        Public ReadOnly Property F1Max() As Double
            Get
                Return _F1Max
            End Get
        End Property
    Public ReadOnly Property F2Avg() As Double
        Get
            Return _F2Avg
        End Get
    End Property
    Public ReadOnly Property F2Max() As Double
        Get
            Return _F2Max
        End Get
    End Property
    Public ReadOnly Property F2F1Ratio() As Double
        Get
            Return _F2F1Ratio
        End Get
    End Property
    Public ReadOnly Property F2MaxFailed() As Double
        Get
            Return _F2MaxFailed
        End Get
    End Property
    ''' <summary>
    ''' The count fields are parsed as Integer and widened to Double. The reports use the failed and
    ''' total counts to form a pass rate.
    ''' </summary>
    Public ReadOnly Property F2MaxCount() As Double
        Get
            Return _F2MaxCount
        End Get
    End Property
        ''' <summary>
        ''' Written only by SetResult. A layout that does not carry a value leaves its field as an
        ''' earlier parse set it, or zero on a fresh instance.
        ''' </summary>
        Private _F1Avg As Double
        Private _F1Max As Double
    Private _F2Avg As Double
    Private _F2Max As Double
    Private _F2F1Ratio As Double
    Private _F2MaxFailed As Double
    Private _F2MaxCount As Double

        ''' <summary>
        ''' Splits the reply on commas and matches both the first field and the exact number of
        ''' fields. A known name with any other count falls to the rejection branch and returns
        ''' False. Otherwise it returns Passed after _Passed has been set. A null reply throws. A
        ''' malformed number makes Parse throw after the earlier fields of that layout have already
        ''' been stored.
        ''' </summary>
        Public Function SetResult(ByVal txt As String) As Boolean
            'LEMI0 , PASS|FAIL , F1 MAX , F1 AVG , F2 MAX , F2 AVG , F1/F2, 
            '  #samples exceed,    , #samples, pass
            Dim i() As String = txt.Split(","c)
            ' Cleared before matching, so every layout except the two short long-range ones leaves
            ' it False, and so does a rejected reply.
            BLR_New_Results = False
 
            ' Thirteen-field classic layout. Validity is at index 1, F1 max and average at 2 and
            ' 3, and F2 max and average at 4 and 5. The ratio is at 6, F2 failed and count at 7
            ' and 8, failed and tested at 9 and 10, and the PASS text at 11. Index 12 is not read.
            ' VB's And evaluates both sides, which is harmless here because Split always returns
            ' at least one element.
            If i.Length = 13 And i(0) = "LEMI0" Then
                'may specify special limit - XLEMI0
                _valid = IIf(i(1) = "TRUE", True, False)
                _F1Max = Double.Parse(i(2), locale.NumberFormat)
                _F1Avg = Double.Parse(i(3), locale.NumberFormat)
                _F2Max = Double.Parse(i(4), locale.NumberFormat)
                _F2Avg = Double.Parse(i(5), locale.NumberFormat)
                _F2F1Ratio = Double.Parse(i(6), locale.NumberFormat)
                ' Integer.Parse rejects a fractional count such as 3.0 and throws rather than
                ' truncating.
                _F2MaxFailed = Integer.Parse(i(7), locale.NumberFormat)
                _F2MaxCount = Integer.Parse(i(8), locale.NumberFormat)
            _failed = Integer.Parse(i(9), locale.NumberFormat)
                _tested = Integer.Parse(i(10), locale.NumberFormat)

            _Passed = IIf(i(11) = "PASS", True, False)
        ElseIf i.Length = 14 And i(0) = "XLEMI" Then
            'may specify special limit
            _valid = IIf(i(2) = "TRUE", True, False)
            ' The X layouts carry one extra field after the name, so every value sits one index
            ' later than in the plain form and index 1 is never read. For example, F1 max moves
            ' from index 2 to 3 and the PASS text from 11 to 12.
            _F1Max = Double.Parse(i(3), locale.NumberFormat)
            _F1Avg = Double.Parse(i(4), locale.NumberFormat)
            _F2Max = Double.Parse(i(5), locale.NumberFormat)
            _F2Avg = Double.Parse(i(6), locale.NumberFormat)
            _F2F1Ratio = Double.Parse(i(7), locale.NumberFormat)
            _F2MaxFailed = Integer.Parse(i(8), locale.NumberFormat)
            _F2MaxCount = Integer.Parse(i(9), locale.NumberFormat)
            ' Tested and failed are assigned in the opposite order to the other branches, but from
            ' the same indexes 11 and 10, so the stored result is the same.
            _tested = Integer.Parse(i(11), locale.NumberFormat)
            _failed = Integer.Parse(i(10), locale.NumberFormat)
            _Passed = IIf(i(12) = "PASS", True, False)
        ElseIf i.Length = 13 And i(0) = "LEMI2M0" Then
                'may specify special limit - XLEMI2M0
                _valid = IIf(i(1) = "TRUE", True, False)
                ' Same indexes as the LEMI0 layout; only the name in the first field differs.
                _F1Max = Double.Parse(i(2), locale.NumberFormat)
                _F1Avg = Double.Parse(i(3), locale.NumberFormat)
                _F2Max = Double.Parse(i(4), locale.NumberFormat)
                _F2Avg = Double.Parse(i(5), locale.NumberFormat)
                _F2F1Ratio = Double.Parse(i(6), locale.NumberFormat)
                _F2MaxFailed = Integer.Parse(i(7), locale.NumberFormat)
                _F2MaxCount = Integer.Parse(i(8), locale.NumberFormat)
                _failed = Integer.Parse(i(9), locale.NumberFormat)
                _tested = Integer.Parse(i(10), locale.NumberFormat)
            _Passed = IIf(i(11) = "PASS", True, False)
     
        ElseIf i.Length = 14 And i(0) = "XLEMI2M" Then
            'may specify special limit
            _valid = IIf(i(2) = "TRUE", True, False)
            ' Same indexes as the XLEMI layout.
            _F1Max = Double.Parse(i(3), locale.NumberFormat)
            _F1Avg = Double.Parse(i(4), locale.NumberFormat)
            _F2Max = Double.Parse(i(5), locale.NumberFormat)
            _F2Avg = Double.Parse(i(6), locale.NumberFormat)
            _F2F1Ratio = Double.Parse(i(7), locale.NumberFormat)
            _F2MaxFailed = Integer.Parse(i(8), locale.NumberFormat)
            _F2MaxCount = Integer.Parse(i(9), locale.NumberFormat)
            _failed = Integer.Parse(i(10), locale.NumberFormat)
            _tested = Integer.Parse(i(11), locale.NumberFormat)
            _Passed = IIf(i(12) = "PASS", True, False)

      ElseIf i.Length = 13 And i(0) = "LEMILR80" Then
                'may specify special limit - LEMILR80
                _valid = IIf(i(1) = "TRUE", True, False)
                ' The thirteen-field long-range reply is parsed exactly like LEMI0 and leaves
                ' BLR_New_Results False, so both reports treat it as a classic result.
                _F1Max = Double.Parse(i(2), locale.NumberFormat)
                _F1Avg = Double.Parse(i(3), locale.NumberFormat)
                _F2Max = Double.Parse(i(4), locale.NumberFormat)
                _F2Avg = Double.Parse(i(5), locale.NumberFormat)
                _F2F1Ratio = Double.Parse(i(6), locale.NumberFormat)
                _F2MaxFailed = Integer.Parse(i(7), locale.NumberFormat)
                _F2MaxCount = Integer.Parse(i(8), locale.NumberFormat)
                _failed = Integer.Parse(i(9), locale.NumberFormat)
                _tested = Integer.Parse(i(10), locale.NumberFormat)
            _Passed = IIf(i(11) = "PASS", True, False)

        ElseIf i.Length = 11 And i(0) = "LEMILR80" Then
                'may specify special limit - LEMILR80
                _valid = IIf(i(1) = "TRUE", True, False)
                ' The eleven-field long-range reply has no F2 values. After F1 max and average
                ' come the lowest F1 max at 4 and its failed and total counts at 5 and 6. Failed
                ' and tested follow at 7 and 8, and PASS at 9. The F2 fields keep whatever an
                ' earlier parse stored.
                _F1Max = Double.Parse(i(2), locale.NumberFormat)
                _F1Avg = Double.Parse(i(3), locale.NumberFormat)
            _F1MaxLower = Double.Parse(i(4), locale.NumberFormat)
            _F1MaxFailed = Integer.Parse(i(5), locale.NumberFormat)
            _F1MaxCount = Integer.Parse(i(6), locale.NumberFormat)
            _failed = Integer.Parse(i(7), locale.NumberFormat)
            _tested = Integer.Parse(i(8), locale.NumberFormat)
            _Passed = IIf(i(9) = "PASS", True, False)

            ' Set only after every field has parsed, so a Parse exception in this branch leaves
            ' the flag False from the reset above.
            BLR_New_Results = True

        ElseIf i.Length = 14 And i(0) = "XLEMILR8" Then
                'may specify special limit
                _valid = IIf(i(2) = "TRUE", True, False)
                ' Fourteen-field X form of the long-range reply. It uses the same indexes as XLEMI
                ' and leaves the flag False.
                _F1Max = Double.Parse(i(3), locale.NumberFormat)
                _F1Avg = Double.Parse(i(4), locale.NumberFormat)
                _F2Max = Double.Parse(i(5), locale.NumberFormat)
                _F2Avg = Double.Parse(i(6), locale.NumberFormat)
                _F2F1Ratio = Double.Parse(i(7), locale.NumberFormat)
                _F2MaxFailed = Integer.Parse(i(8), locale.NumberFormat)
                _F2MaxCount = Integer.Parse(i(9), locale.NumberFormat)
                _failed = Integer.Parse(i(10), locale.NumberFormat)
                _tested = Integer.Parse(i(11), locale.NumberFormat)
                _Passed = IIf(i(12) = "PASS", True, False)

        ElseIf i.Length = 12 And i(0) = "XLEMILR8" Then
            'may specify special limit
            _valid = IIf(i(2) = "TRUE", True, False)
            ' Twelve-field X form of the short long-range reply: the eleven-field indexes shifted
            ' by one, with index 1 unread. For example, the lowest F1 max is at 5 and PASS at 10.
            _F1Max = Double.Parse(i(3), locale.NumberFormat)
            _F1Avg = Double.Parse(i(4), locale.NumberFormat)
            _F1MaxLower = Double.Parse(i(5), locale.NumberFormat)
            _F1MaxFailed = Integer.Parse(i(6), locale.NumberFormat)
            _F1MaxCount = Integer.Parse(i(7), locale.NumberFormat)
            _failed = Integer.Parse(i(8), locale.NumberFormat)
            _tested = Integer.Parse(i(9), locale.NumberFormat)
            _Passed = IIf(i(10) = "PASS", True, False)
            BLR_New_Results = True
        Else
            ' A rejected reply marks the result invalid and not passed. All measured values and
            ' the failed and tested counts stay as the previous parse left them.
            _valid = False
            _Passed = False
            Return False
        End If
        Return Me.Passed
        End Function

#Region "F1/F2"

    ''' <summary>
    ''' Filled only by the two short long-range layouts; the classic layouts leave them unchanged.
    ''' </summary>
    Private _F1MaxLower As Double
    Private _F1MaxFailed As Double
    Private _F1MaxCount As Double

    Public ReadOnly Property F1MaxLower() As Double
        Get
            Return _F1MaxLower
        End Get
    End Property
    Public ReadOnly Property F1MaxFailed() As Double
        Get
            Return _F1MaxFailed
        End Get
    End Property
    Public ReadOnly Property F1MaxCount() As Double
        Get
            Return _F1MaxCount
        End Get
    End Property
#End Region

#Region "LEMI F1/F2"
    ''' <summary>
    ''' Writes three payload sections into rtb, creating a new writer when none is given, and
    ''' returns its rich text. The two average limits are in kHz and are compared with rounded kHz
    ''' values. LimitF2maxPercentage is a fraction, multiplied by 100 for both display and
    ''' comparison. LimitF2Max is only printed and never compared.
    ''' </summary>
    Public Function RTReport(ByVal rtb As RichTextCreator, ByVal LimitLowF1Avg As Double, ByVal LimitHighF1Avg As Double, ByVal LimitRatio As Double, ByVal LimitF2maxPercentage As Double,
                                                ByVal LimitF2Max As Double) As String
        Dim F2MaxPercentage As Double
        Dim F1MaxPercentage As Double
        Dim LEMI_PassFail As Boolean = True
        If rtb Is Nothing Then
            rtb = New RichTextCreator
        End If


        rtb.AddTxt(vbCrLf & "Modulation Characteristics" & vbCrLf, New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)

        rtb.AddTxt("Payload Type: 11110000 (BLE/2LE)", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
        rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("max", -3)

        ' After a short long-range parse, the classic section shows placeholders for F1, because
        ' those values belong to the long-range section below. A stored zero also shows the
        ' placeholder, so a measured 0 Hz looks the same as a missing value.
        If BLR_New_Results Then
            rtb.SLTxt(": ---.- kHz")
        Else
            rtb.SLTxt(": ")
            If F1Max = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                ' Hz to kHz at one decimal: 162360 Hz gives 162.4 kHz.
                rtb.SLTxt(Math.Round(F1Max / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If
        End If


        rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("avg", -3)

        If BLR_New_Results Then
            rtb.SLTxt(": ---.- kHz")
        Else
            rtb.SLTxt(": ")
            If F1Avg = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                rtb.SLTxt(Math.Round(F1Avg / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If
        End If

        ' The limits are printed as passed in, without conversion, so the caller supplies them in
        ' kHz.
        rtb.SLTxt(".  Limit: " & LimitLowF1Avg & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
        rtb.SLTxt(" <=")
        rtb.AddSymbol(68)  'delta
        rtb.SLTxt(" f1")
        rtb.AddTxt("avg", -3)
        rtb.SLTxt(" <=")
        rtb.SLTxt(" " & LimitHighF1Avg & " kHz" & vbCrLf)
        ' The value is rounded to 0.1 kHz before comparing, and both bounds are inclusive. 250049
        ' Hz gives 250.0 kHz and passes limits of 225 and 275, and a rounded value equal to
        ' either limit reports Passed.
        If F1Avg > 0 And BLR_New_Results = False Then
            Dim dbF1Avg As Double = Math.Round(F1Avg / 1000.0, 1)
            If LimitLowF1Avg <= dbF1Avg And dbF1Avg <= LimitHighF1Avg Then
                rtb.AddTxt("")
                rtb.AddSymbol(68)  'delta
                rtb.SLTxt("f1")
                rtb.AddTxt("avg", -3)
                rtb.SLTxt(" Result: Passed" & vbCrLf)
            Else
                rtb.AddTxt("")
                rtb.AddSymbol(68)  'delta
                rtb.SLTxt("f1")
                rtb.AddTxt("avg", -3)
                rtb.SLTxt(" Result: Failed" & vbCrLf)
            End If
        Else
            rtb.AddTxt("")
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(" Result: N/A" & vbCrLf)
        End If


        ' This section reads the F2 fields whatever BLR_New_Results holds. After a short-form
        ' parse they still hold values from an earlier classic parse, or zero on a fresh instance,
        ' which prints as placeholders.
        rtb.AddTxt("Payload Type: 10101010 (BLE/2LE)", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
        rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f2")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(": ")
            If F2Avg = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                rtb.SLTxt(Math.Round(F2Avg / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If

            rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f2")
            rtb.AddTxt("max", -3)
            rtb.SLTxt(": ")
            If F2Max = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                rtb.SLTxt(Math.Round(F2Max / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If

            rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f2")
            rtb.AddTxt("max", -3)
            ' The rate is scaled to a percentage and then rounded to one decimal: 7 failed of
            ' 100 gives 93. The division is done in Double, so a zero count yields NaN or
            ' Infinity here instead of throwing. The value is only printed or judged when the
            ' count is above zero.
            F2MaxPercentage = Math.Round((1 - (F2MaxFailed / F2MaxCount)) * 100, 1)
            rtb.SLTxt("Pass Rate: ")
            If F2MaxCount = 0 Then
                rtb.SLTxt("--- %")
            Else
                rtb.SLTxt(F2MaxPercentage & " %", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If

            ' The percentage limit is a fraction, so 0.9 prints as 90%.
            rtb.SLTxt(".  Limit: " & LimitF2maxPercentage * 100 & "% =>", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.SLTxt(" " & LimitF2Max & " kHz" & vbCrLf)

        If F2MaxCount > 0 Then
            ' At least the limit. With LimitF2maxPercentage at 0.9, a reported 90 % passes.
            If F2MaxPercentage >= LimitF2maxPercentage * 100 Then
                rtb.AddTxt("")
                rtb.AddSymbol(68)  'delta
                rtb.SLTxt("f2")
                rtb.AddTxt("max", -3)
                rtb.SLTxt(" Result: Passed" & vbCrLf)
            Else
                rtb.AddTxt("")
                rtb.AddSymbol(68)  'delta
                rtb.SLTxt("f2")
                rtb.AddTxt("max", -3)
                rtb.SLTxt(" Result: Failed" & vbCrLf)
            End If
        Else
            rtb.AddTxt("")
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f2")
            rtb.AddTxt("max", -3)
            rtb.SLTxt(" Result: N/A" & vbCrLf)

        End If

        ' The long-range section inverts the classic one: F1 max and average are shown only after
        ' a short long-range parse. The lowest F1 max prints whenever it is nonzero, whatever the
        ' flag.
        rtb.AddTxt("Payload Type: 11111111 (LR8)", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
        rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("max", -3)
        If BLR_New_Results Then
            rtb.SLTxt(": ")
            If F1Max = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                rtb.SLTxt(Math.Round(F1Max / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If

            rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            Else
                rtb.SLTxt(": ---.- kHz" & vbCrLf)
            End If
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("max lowest", -3)
            rtb.SLTxt(": ")
            If F1MaxLower = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                rtb.SLTxt(Math.Round(F1MaxLower / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If

            rtb.SLTxt("", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("avg", -3)

        If BLR_New_Results Then
            rtb.SLTxt(": ")
            If F1Avg = 0 Then
                rtb.SLTxt("---.- kHz")
            Else
                rtb.SLTxt(Math.Round(F1Avg / 1000, 1) & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
            End If
        Else
            rtb.SLTxt(": ---.- kHz")
        End If

            rtb.SLTxt(".  Limit: " & LimitLowF1Avg & " kHz", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
            rtb.SLTxt(" <=")
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt(" f1")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(" <=")
            rtb.SLTxt(" " & LimitHighF1Avg & " kHz" & vbCrLf)

        ' Scaled and rounded as the F2 rate. It is shown against the same percentage and kHz
        ' limits as the classic F2 max, and no verdict line is written for this rate.
        F1MaxPercentage = Math.Round((1 - (F1MaxFailed / F1MaxCount)) * 100, 1)
        rtb.SLTxt("Pass Rate: ")
        If F1MaxCount = 0 Then
            rtb.SLTxt("--- %")
        Else
            rtb.SLTxt(F1MaxPercentage & " %", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black)
        End If

        rtb.SLTxt(".  Limit: " & LimitF2maxPercentage * 100 & "% =>", New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular), System.Drawing.Color.Black)
        rtb.SLTxt(" " & LimitF2Max & " kHz" & vbCrLf)

        ' Long-range counterpart of the classic F1 average verdict, with the same inclusive
        ' bounds. It is only reached when the last parse was a long-range short form.
        If F1Avg > 0 And BLR_New_Results = True Then
            Dim dbF1Avg As Double = Math.Round(F1Avg / 1000.0, 1)
            If LimitLowF1Avg <= dbF1Avg And dbF1Avg <= LimitHighF1Avg Then
                rtb.AddTxt("")
                rtb.AddSymbol(68)  'delta
                rtb.SLTxt("f1")
                rtb.AddTxt("avg", -3)
                rtb.SLTxt(" Result: Passed" & vbCrLf)
            Else
                rtb.AddTxt("")
                rtb.AddSymbol(68)  'delta
                rtb.SLTxt("f1")
                rtb.AddTxt("avg", -3)
                rtb.SLTxt(" Result: Failed" & vbCrLf)
            End If
        Else
            rtb.AddTxt("")
            rtb.AddSymbol(68)  'delta
            rtb.SLTxt("f1")
            rtb.AddTxt("avg", -3)
            rtb.SLTxt(" Result: N/A" & vbCrLf)
        End If

        Return rtb.RichText
    End Function
#End Region

    ''' <summary>
    ''' Builds a one-column HTML table with freqname as an underlined heading and one row per value.
    ''' It reads only the stored fields and uses no limits, so the verdict row shows the parsed PASS
    ''' text, not a judgement made here. When the result is invalid, each measured value shows a
    ''' placeholder and the verdict shows N/A, but the failed and tested counts still print.
    ''' </summary>
    Public Function HTMLReport(ByVal freqname As String) As String
        If BLR_New_Results Then
            ' IIf evaluates both arms, so the pass-rate division runs even for an invalid result.
            ' It is done in Double and gives NaN or Infinity on a zero count instead of throwing.
            ' Unlike the rich-text report, the rate shows two decimals. Rows: name, F1 avg,
            ' F1 max, lowest F1 max, F1 max pass rate, failed, tested, verdict.
            Return "<table border='0' width='100%'><tr><td><font size='2'><b><u>" & _
                               freqname & "</u></b></font></td></tr>" & "<tr><td><font size='2'>" & _
                               IIf(_valid = False, "---.-", Format(_F1Avg / 1000.0, "##0.0")) & " kHz</font></td></tr>" & _
                               "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(_F1Max / 1000.0, "##0.0")) & " kHz</font></td></tr>" & _
                               "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(_F1MaxLower / 1000.0, "##0.0")) & " kHz </font></td></tr>" & _
                               "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(100 * (1 - (_F1MaxFailed / _F1MaxCount)), "##0.00")) & " % </font></td></tr>" & _
                                   "<tr><td><font size='2'>" & _failed & "</font></td></tr>" & _
                               "<tr><td><font size='2'>" & _tested & "</font></td></tr>" & _
                               "<tr><td><font size='2'>" & IIf(_valid = False, "N/A", IIf(_Passed, "Passed", "Failed")) & "</font></td></tr>" & _
                               "</table>"
        Else
            ' Classic rows: name, F1 avg, F1 max, F2 avg, F2 max, F2 max pass rate, F2/F1 ratio,
            ' failed, tested and verdict. Deviations use one decimal in kHz, so 162360 Hz shows
            ' 162.4. The ratio uses two decimals, so 0.874 shows 0.87.
            Return "<table border='0' width='100%'><tr><td><font size='2'><b><u>" & _
                   freqname & "</u></b></font></td></tr>" & "<tr><td><font size='2'>" & _
                   IIf(_valid = False, "---.-", Format(_F1Avg / 1000.0, "##0.0")) & " kHz</font></td></tr>" & _
                   "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(_F1Max / 1000.0, "##0.0")) & " kHz</font></td></tr>" & _
                   "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(_F2Avg / 1000.0, "##0.0")) & " kHz </font></td></tr>" & _
                   "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(_F2Max / 1000.0, "##0.0")) & " kHz</font></td></tr>" & _
                   "<tr><td><font size='2'>" & IIf(_valid = False, "---.-", Format(100 * (1 - (_F2MaxFailed / _F2MaxCount)), "##0.00")) & " % </font></td></tr>" & _
                    "<tr><td><font size='2'>" & IIf(_valid = False, "-.--", Format(_F2F1Ratio, "0.00")) & "</font></td></tr>" & _
                       "<tr><td><font size='2'>" & _failed & "</font></td></tr>" & _
                   "<tr><td><font size='2'>" & _tested & "</font></td></tr>" & _
                   "<tr><td><font size='2'>" & IIf(_valid = False, "N/A", IIf(_Passed, "Passed", "Failed")) & "</font></td></tr>" & _
                   "</table>"
        End If
    End Function

End Class
