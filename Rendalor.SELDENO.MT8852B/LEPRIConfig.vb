' Keeps the settings of one LE packet-error-rate test for a numbered script on an instrument
' reached through a VISA message-based session, and reads back and reports its results.
' LEPRIConfig mirrors instrument settings in fields: Load pulls each value with a LEPRICFG? query,
' the property setters check ranges locally, and Save pushes the values back with LEPRICFG and
' SCPTCFG writes. LEPRIResults picks which result set to request from the options and packet types
' the instrument reports, parses the comma-separated reply into per-cycle records, and renders
' them as HTML tables. Both classes parse and format numbers with the en-GB culture, so the
' decimal separator does not depend on the machine's regional settings.
Imports System.Globalization
Imports NationalInstruments.VisaNS


Public Class LEPRIConfig
    Inherits TestCaseFreqConfig
    Implements CommonCfg

    ''' <summary>
    ''' Culture used for every number parsed from or written to the instrument; en-GB uses a period
    ''' as the decimal separator.
    ''' </summary>
    Dim locale As CultureInfo

    Private _ScriptNumber As Integer
    Const _TestName = "LEPRI"
    Private _gpib As MessageBasedSession
    Private _Selected As Boolean
    ''' <summary>
    ''' The script number goes to the base class and is also kept here, because every LEPRICFG and
    ''' SCPTCFG command names the script it targets.
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession, ByVal ScriptNumber As Integer)
        MyBase.New(gpib, ScriptNumber, _TestName)
        _gpib = gpib
        _ScriptNumber = ScriptNumber
        locale = New CultureInfo("en-GB")
    End Sub

    ''' <summary>
    ''' Asks the instrument to restore this script's defaults, then calls Load so the fields match
    ''' what the instrument now holds.
    ''' </summary>
    Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings
        _gpib.Write("LEPRICFG " & _ScriptNumber & ",DEFAULT")
        Load()
    End Sub

    Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function
    Public Property Selected() As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            ' The selection is sent on each change only for scripts above 2. For scripts 1 and 2
            ' it is just stored, and Save also returns before its SCPTCFG write for them.
            If _ScriptNumber > 2 Then
                _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEPRI," & IIf(_Selected, "ON", "OFF"))
            End If
        End Set
    End Property

    Shadows Sub Load() Implements CommonCfg.Load
        ' Each reply is split on commas and one field is taken by position. Here the frequency is
        ' the fourth field and is divided by one million to hold MHz, so a field of 2440000000
        ' becomes 2440, matching the MHZ suffix that Save appends.
        Me(FREQS.MEDFREQ) = Double.Parse(_gpib.Query("LEPRICFG? " & _ScriptNumber & ",MRXFREQ,FREQ").Split(CChar(","))(3), locale.NumberFormat) / 1000000
        _NumberOfPackets = Integer.Parse(_gpib.Query("LEPRICFG? " & _ScriptNumber & ",NUMPKTS").Split(CChar(","))(2), locale.NumberFormat)
        _NumberOfCycles = Integer.Parse(_gpib.Query("LEPRICFG? " & _ScriptNumber & ",NUMCYC").Split(CChar(","))(2), locale.NumberFormat)
        Dim dummy As String

        ' The mode field is trimmed and compared case-insensitively; a reply other than FIXED or
        ' RANDOM leaves the current mode unchanged.
        dummy = _gpib.Query("LEPRICFG? " & _ScriptNumber & ",PKTNUMMODE").Split(CChar(","))(2).Trim

        If dummy.ToUpper = "FIXED" Then
            _PacketNumberMode = PacketNumberMode.Fixed
        ElseIf dummy.ToUpper = "RANDOM" Then
            _PacketNumberMode = PacketNumberMode.Random
        End If

        ' Like the counts above, the power and both PER limits are read straight into the backing
        ' fields, so the property setters' range checks are not applied to values from the
        ' instrument.
        _TxPower = Double.Parse(_gpib.Query("LEPRICFG? " & _ScriptNumber & ",TXPWR").Split(CChar(","))(2), locale.NumberFormat)
        _TestLowerFER = Double.Parse(_gpib.Query("LEPRICFG? " & _ScriptNumber & ",LOWPERLIM").Split(CChar(","))(2), locale.NumberFormat)
        _TestUpperFER = Double.Parse(_gpib.Query("LEPRICFG? " & _ScriptNumber & ",HIGHPERLIM").Split(CChar(","))(2), locale.NumberFormat)
    End Sub


    ''' <summary>
    ''' Puts the instrument into script operating mode first, then writes the TX power, which is
    ''' sent for every script number.
    ''' </summary>
    Public Shadows Sub Save() Implements CommonCfg.Save
        _gpib.Write("OPMD SCRIPT")


        _gpib.Write("LEPRICFG " & _ScriptNumber & ",TXPWR," & String.Format(locale.NumberFormat, "{0}", _TxPower))
        ' Scripts 1 and 2 stop after the TX power: frequency, counts, packet mode, limits and
        ' selection are not written for them, and the closing *OPC? is not sent.
        If _ScriptNumber < 3 Then Exit Sub
        _gpib.Write("LEPRICFG " & _ScriptNumber & ",MRXFREQ,FREQ," & String.Format(locale.NumberFormat, Me(FREQS.MEDFREQ)) & "MHZ")
        _gpib.Write("LEPRICFG " & _ScriptNumber & ",NUMCYC," & String.Format(locale.NumberFormat, _NumberOfCycles))
        _gpib.Write("LEPRICFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, _NumberOfPackets))

        ' Each known mode writes its keyword; any other enum value sends no PKTNUMMODE command.
        If _PacketNumberMode = PacketNumberMode.Fixed Then
            _gpib.Write("LEPRICFG " & _ScriptNumber & ",PKTNUMMODE,FIXED")
        ElseIf _PacketNumberMode = PacketNumberMode.Random Then
            _gpib.Write("LEPRICFG " & _ScriptNumber & ",PKTNUMMODE,RANDOM")
        End If
        _gpib.Write("LEPRICFG " & _ScriptNumber & ",LOWPERLIM," & String.Format(locale.NumberFormat, "{0}", _TestLowerFER))
        _gpib.Write("LEPRICFG " & _ScriptNumber & ",HIGHPERLIM," & String.Format(locale.NumberFormat, "{0}", _TestUpperFER))


        _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEPRI," & IIf(_Selected, "ON", "OFF"))
        ' *OPC? waits until the instrument reports that all preceding commands have completed, so
        ' Save does not return while the writes are still pending.
        _gpib.Query("*OPC?")

    End Sub

    Private _PacketNumberMode As PacketNumberMode = PacketNumberMode.Random
    ''' <summary>
    ''' Fixed count of the custom sequence configuration
    ''' </summary>
    Public Property PacketNumberMode() As PacketNumberMode
        Get
            Return _PacketNumberMode
        End Get
        Set(ByVal value As PacketNumberMode)
            _PacketNumberMode = value
        End Set
    End Property
    Private _NumberOfCycles As Long = 3
    ''' <summary>
    ''' Count of the custom sequence configuration
    ''' </summary>
    Public Property NumberOfCycles() As Long
        Get
            Return _NumberOfCycles
        End Get
        Set(ByVal value As Long)
            ' Accepts 0 through 5 cycles; anything else raises ArgumentException before the field
            ' changes.
            If value < 0 Or value > 5 Then Throw New ArgumentException("Out of Range. Number of packets must be between 1 and 5")
            _NumberOfCycles = value
        End Set
    End Property

    Private _NumberOfPackets As Long = 1500
    ''' <summary>
    ''' Count of the custom sequence configuration
    ''' </summary>
    Public Property NumberOfPackets() As Long
        Get
            Return _NumberOfPackets
        End Get
        Set(ByVal value As Long)
            ' Accepts an even count from 0 to 10000, so 1500 passes but 1501 or 10002 throws.
            If value < 0 Or value > 10000 Or value Mod 2 <> 0 Then Throw New ArgumentException("Out of Range. Number of packets must be an even number and between 0 and 10,000")
            _NumberOfPackets = value
        End Set
    End Property

    Private _TxPower As Double = -30
    Public Property TxPower() As Double
        Get
            Return _TxPower
        End Get
        Set(ByVal value As Double)
            _TxPower = value
        End Set
    End Property

    Private _TestLowerFER As Double = 50
    Public Property TestLowerFER() As Double
        Get
            Return _TestLowerFER
        End Get
        Set(ByVal value As Double)
            ' Both PER limits are accepted only from 10 to 100, and each setter checks its own
            ' value alone.
            If value < 10 Or value > 100 Then Throw New ArgumentException("Value should be between 10 and 100")
            _TestLowerFER = value
        End Set
    End Property

    Private _TestUpperFER As Double = 65.4
    Public Property TestUpperFER() As Double
        Get
            Return _TestUpperFER
        End Get
        Set(ByVal value As Double)
            If value < 10 Or value > 100 Then Throw New ArgumentException("Value should be between 10 and 100")
            _TestUpperFER = value
        End Set
    End Property





End Class


''' <summary>
''' Holds one parsed result set from the instrument: the overall valid and pass flags, the
''' packet-number mode, and one LEPRIResultCycle per measured cycle.
''' </summary>
Public Class LEPRIResults

    Dim locale As CultureInfo

    Private _FER As Double
    Private _Mode As PacketNumberMode
    Private _Valid As Boolean
    Private _Passed As Boolean
    Private _Cycles As Integer
    Private _gpib As MessageBasedSession

    ''' <summary>
    ''' SetResult sizes this to the cycle count. It stays Nothing until a reply with a matching
    ''' field count has been parsed, and the default Result property indexes it directly.
    ''' </summary>
    Private _Results() As LEPRIResultCycle

    ''' <summary>
    ''' Process the result string.
    ''' </summary>
    ''' <param name="txt">ASCII result string from the instrument</param>
    ''' <returns>True if all packets passed, False if one or more cycles failed, also returns false if the results are invalid</returns>
    ''' <remarks></remarks>
    Public Function SetResult(ByVal txt As String) As Boolean
        Dim idx As Integer
        Dim Index As Integer
        Dim frms() As String = txt.Split(CChar(","))

        _Valid = False
        _Passed = False

        ' The reply must have at least the four header fields and one of the four recognised test
        ' names in the first field; otherwise both flags stay False and nothing else is updated.
        If frms.Length >= 4 AndAlso ((frms(0) = "LEPRI0") Or (frms(0) = "LEPRI2M0") Or (frms(0) = "LEPRILR20") Or (frms(0) = "LEPRILR80")) Then
            _Valid = CBool(IIf(frms(1) = "TRUE", True, False))
            _Mode = CType(IIf(frms(2) = "RANDOM", PacketNumberMode.Random, PacketNumberMode.Fixed), PacketNumberMode)
            _Cycles = Integer.Parse(frms(3), locale.NumberFormat)

            ' Each cycle takes four fields after the four-field header, and one overall verdict
            ' follows at the end. With 2 cycles the reply must have 13 fields: cycle one at 4 to
            ' 7, cycle two at 8 to 11, and idx ends at 12 for the verdict.
            If frms.Length = 5 + _Cycles * 4 Then
                ReDim _Results(_Cycles - 1)
                idx = 4
                For Index = 0 To _Cycles - 1
                    _Results(Index) = New LEPRIResultCycle
                    _Results(Index).FER = Double.Parse(frms(idx), locale.NumberFormat)
                    _Results(Index).Received = Integer.Parse(frms(idx + 1), locale.NumberFormat)
                    _Results(Index).Transmitted = Integer.Parse(frms(idx + 2), locale.NumberFormat)
                    _Results(Index).Passed = CBool(IIf(frms(idx + 3) = "PASS", True, False))
                    idx += 4
                Next Index
                ' After the loop idx points at the last field, which holds the overall PASS or
                ' FAIL.
                _Passed = CBool(IIf(frms(idx) = "PASS", True, False))
            Else
                _Valid = False
                Return False
            End If
        Else
            Return False
        End If

        Return Passed
    End Function

    Public Function HTMLReport(ByVal idx As Integer) As String
        Dim tmp As String
        tmp = "<table border='0' width='100%'><tr><td><font size='2'><b><u>Cycle " & idx + 1 & "</u></b></font></td></tr>"
        ' The If operator evaluates only the chosen branch, so when the result is invalid the
        ' cycle array is never indexed and placeholders are shown instead.
        tmp &= "<tr><td><font size='2'>" & If(Not _Valid, "---.--", Me(idx).FER.ToString("0.00")) & " %</font></td></tr>"
        tmp &= "<tr><td><font size='2'>" & If(Not _Valid, "---.--", Me(idx).Received.ToString("0")) & "</font></td></tr>"
        tmp &= "<tr><td><font size='2'>" & If(Not _Valid, "---.--", Me(idx).Transmitted.ToString("0")) & "</font></td></tr>"
        tmp &= "<tr><td><font size='2'>" & If(Not _Valid, "N/A", If(Me(idx).Passed, "Passed", "Failed")) & "</font></td></tr>"
        tmp &= "</table>"
        Return tmp
    End Function

    Public Property Passed() As Boolean
        Get
            Return _Passed
        End Get
        Set(ByVal value As Boolean)
            _Passed = value
        End Set
    End Property


    ''' <summary>
    ''' Constructor; stores reference to GPIB
    ''' </summary>
    ''' <param name="gpib"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal gpib As MessageBasedSession)
        _gpib = gpib
        locale = New CultureInfo("en-GB")
    End Sub

    ''' <summary>
    ''' Access results of an individual cycle
    ''' </summary>
    ''' <param name="idx">Cycle number, zero based</param>
    ''' <value>LEPRIResultCycle structure</value>
    ''' <returns>LEPRIResultCycle structure</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Result(ByVal idx As Integer) As LEPRIResultCycle
        Get
            Return _Results(idx)
        End Get
    End Property

    ''' <summary>
    ''' Are any results valid (no valid results indicate either a timeout or improper setup)
    ''' </summary>
    ''' <returns>True if at least one entry is appropriate</returns>
    ''' <remarks></remarks>
    Public Function AnyValid() As Boolean
        Return _Valid
    End Function


    ''' <summary>
    ''' Gets results from the instrument and processes them.
    ''' </summary>
    ''' <returns>True if all cycles and packets pass</returns>
    ''' <remarks></remarks>
    Public Function GetResults() As Boolean
        Dim txt As String
        Dim optst As String
        Dim scpt As String
        Dim LR2Result As String = ""
        Dim LR8Result As String = ""
        Dim LE2Result As String = ""

        txt = _gpib.Query("SCPTSEL?")
        ' The selected script number is the second space-separated token of the SCPTSEL? reply,
        ' and it is reused in the packet-type queries.
        scpt = txt.Split(CChar(" "))(1).Trim

        optst = _gpib.Query("OPTSTATUS?")
        ' Option codes are matched as substrings of the OPTSTATUS? reply. Packet-type queries are
        ' sent only when a matching code appears; otherwise the reply strings stay empty and
        ' cannot contain TRUE.
        If optst.Contains("60") Or optst.Contains("35") Then
            LE2Result = _gpib.Query("LEPRICFG? " & scpt & ", LEPKTTYPE,2LE")
        End If

        'LE Long Range
        If optst.Contains("61") Or optst.Contains("62") Or optst.Contains("36") Then
            LR2Result = _gpib.Query("LEPRICFG? " & scpt & ", LEPKTTYPE,LR2")
            LR8Result = _gpib.Query("LEPRICFG? " & scpt & ", LEPKTTYPE,LR8")
        End If

        ' The first packet type reported as TRUE decides the result set, checked in the order 2LE,
        ' LR2, LR8, with the plain LEPRI result used when none is enabled.
        If LE2Result.Contains("TRUE") Then
            txt = _gpib.Query("ORESULT TEST,0,LEPRI2M").Trim
        ElseIf LR2Result.Contains("TRUE") Then
            txt = _gpib.Query("ORESULT TEST,0,LEPRILR2").Trim
        ElseIf LR8Result.Contains("TRUE") Then
            txt = _gpib.Query("ORESULT TEST,0,LEPRILR8").Trim
        Else
            txt = _gpib.Query("ORESULT TEST,0,LEPRI").Trim
        End If
        Return SetResult(txt)
    End Function

    ''' <summary>
    ''' Lays out a single row: a 25% label column from Detail, one column per cycle sharing 40% of
    ''' the width, and a 25% limits column.
    ''' </summary>
    Public Function HTMLReport(ByVal limits As LELimits) As String
        Dim retval As String

        retval = "<i><u><strong>PER Report Integrity</strong></u></i><br />"
        retval &= "<table border='0' width='100%'><tr>"
        retval &= "<td width='25%'>" & Detail() & "</td>"

        For idx As Integer = 0 To _Cycles - 1
            ' The cycle width is rounded to a whole percent, so 3 cycles give 40/3 = 13.33 and a
            ' width of 13 %.
            retval &= "<td width='" & Format(40 / _Cycles, "0") & " %'>" & HTMLReport(idx) & "</td>"
        Next

        retval &= "<td width='25%'>" & LimitsTxt(limits) & "</td>"
        retval &= "</tr></table><br /><br />"
        Return retval
    End Function

    Private Function Detail() As String
        Dim retval As String
        retval = "<table border='0' width='100%'><tr>" & _
        "<td><font size='2'>&nbsp;</font></td></tr>" & _
        "<tr><td><font size='2'>Packet Error Rate</font></td></tr>" & _
        "<tr><td><font size='2'>Total Packets Received</font></td></tr>" & _
        "<tr><td><font size='2'>Total Packets Transmitted</font></td></tr>" & _
        "<tr><td><font size='2'>Result</font></td></tr></table>"
        Return retval
    End Function

    ''' <summary>
    ''' Only the second row carries text; the blank rows keep the limits column the same height as
    ''' Detail and the cycle tables, whose five rows line up beside it.
    ''' </summary>
    Private Function LimitsTxt(ByVal limits As LELimits) As String
        Dim retval As String
        retval = "<table border='0' width='100%'><tr>" & _
        "<td><font size='2'><b><u>Limits</u></b></font></td></tr>" & _
        "<tr><td><font size='2'>" & _
            limits.PRI_Lower.ToString("0.0") & " % &le; PER &le; " & _
            limits.PRI_Upper.ToString("0.0") & " %</font></td></tr>" & _
        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "<tr><td><font size='2'>&nbsp;</font></td></tr>" & _
        "</table>"
        Return retval
    End Function
End Class
