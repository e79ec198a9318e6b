' Holds the settings of one instrument script's LEICD test and moves them to and from the
' instrument over a VISA message-based session. Load reads the test frequencies, packet count and
' offset and drift limits with LEICDCFG? queries and keeps them in fields. Save writes them back
' with LEICDCFG commands, but only for script numbers above 2. Both methods send the optional
' groups only when the OPTSTATUS? reply or the firmware version from *IDN? allows them. Between
' the two calls, callers change the values through plain properties that do not touch the
' instrument.
Option Explicit On

Imports NationalInstruments.VisaNS
Imports System.Globalization

Public Class LECDConfig
    Inherits TestCaseFreqConfig
    Implements Rendalor.SELDENO.MT8852B.CommonCfg
    ''' <summary>
    ''' en-GB culture used for every parse and format, so replies and commands keep a point decimal
    ''' separator whatever culture the host runs under.
    ''' </summary>
    Private locale As CultureInfo
    Private _ScriptNumber As Integer
    Private Const _TestName As String = "LEICD"
    Private _gpib As MessageBasedSession
    Private _Selected As Boolean
    ''' <summary>
    ''' Packet count, also read from the instrument by Load; Load skips the range check that the
    ''' NumberOfPackets setter applies.
    ''' </summary>
    Private _NumberOfPackets As Long = 10
    ''' <summary>
    ''' Default limits in kHz, kept until Load overwrites them. A group whose queries Load skips
    ''' keeps these values. CTE fields need "37" in the option reply. BLR fields need the version
    ''' check plus "61", "62" or "36". Initial drift rates need the version check.
    ''' </summary>
    Private _TestMaxPosOffset As Double = 150
    Private _TestBLRMaxPosOffset As Double = 150
    Private _TestCTEMaxPosOffset As Double = 150
    Private _TestCTE2MaxPosOffset As Double = 150
    Private _TestMaxNegOffset As Double = 150
    Private _TestBLRMaxNegOffset As Double = 150
    Private _TestCTEMaxNegOffset As Double = 150
    Private _TestCTE2MaxNegOffset As Double = 150
    Private _TestDriftRate As Double = 20
    Private _TestBLRDriftRate As Double = 19.2
    Private _TestCTEDriftRate As Double = 19.2
    Private _TestCTE2DriftRate As Double = 19.2
    Private _TestInitialBLEDriftRate As Double = 23
    Private _TestInitialBLRDriftRate As Double = 19.2
    Private _TestCTEInitialDriftRate As Double = 19.2
    Private _TestCTE2InitialDriftRate As Double = 13.6
    Private _TestDrift As Double = 50
    Private _TestBLRDrift As Double = 50
    Private _TestCTEDrift As Double = 50
    Private _TestCTE2Drift As Double = 50



    ''' <summary>
    ''' The base class receives the same session, script number and test name; it also owns the
    ''' frequency values reached through Me(FREQS...).
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession, ByVal ScriptNumber As Integer)
        MyBase.new(gpib, ScriptNumber, _TestName)
        _gpib = gpib
        _ScriptNumber = ScriptNumber
        locale = New CultureInfo("en-GB")
    End Sub

    ''' <summary>
    ''' The instrument resets the script to its defaults first, then Load refreshes every field so
    ''' the object matches the instrument again.
    ''' </summary>
    Public Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings
        _gpib.Write("LEICDCFG " & _ScriptNumber & ",DEFAULT")
        Load()
    End Sub

    ''' <summary>
    ''' The getter returns the cached flag. The setter writes SCPTCFG straight away, but only for
    ''' script numbers above 2. For scripts 1 and 2 the value is kept only in memory.
    ''' </summary>
    Public Property Selected() As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            If _ScriptNumber > 2 Then
                _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEICD," & IIf(_Selected, "ON", "OFF"))
            End If
        End Set
    End Property

    Public Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function

    ''' <summary>
    ''' The base Load must run first; after that, each value is pulled by its own query and its
    ''' reply is split on commas.
    ''' </summary>
    Public Overloads Sub Load() Implements CommonCfg.Load
        MyBase.Load()
        ' Field 3 of the reply holds the frequency in Hz. Dividing by 1,000,000 and rounding with
        ' CLng stores MHz, so a reply of 2402000000 becomes 2402. Save later appends "MHZ" to this
        ' number.
        Me(FREQS.LOWFREQ) = CLng(Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",LTXFREQ,FREQ").Split(CChar(","))(3), locale.NumberFormat) / 1000000)
        Me(FREQS.MEDFREQ) = CLng(Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MTXFREQ,FREQ").Split(CChar(","))(3), locale.NumberFormat) / 1000000)
        Me(FREQS.HIGHFREQ) = CLng(Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",HTXFREQ,FREQ").Split(CChar(","))(3), locale.NumberFormat) / 1000000)
        ' The packet count sits at field 2 of the reply, not field 3 as for the frequencies.
        _NumberOfPackets = Integer.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",NUMPKTS").Split(CChar(","))(2), locale.NumberFormat)

        ' The option reply is tested below only by substring matches, so any occurrence of the
        ' digits anywhere in the reply turns a group on.
        Dim strOption As String = _gpib.Query("OPTSTATUS?")
        Dim strCurScptSel As String = _gpib.Query("SCPTSEL?")
        Dim strActiveScpt As String = strCurScptSel.Split(CChar(" "))(1).Trim()
        Dim strLine() As String
        Dim strLine1 As String = ""
        Dim strLine2 As String = ""

        If strOption.Contains("37") Then
            ' Limits come back at field 2 and are divided by 1000. For example, a reply value of
            ' 150000 is stored as 150, the unit Save writes with a "KHZ" suffix.
            _TestCTEMaxPosOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXPOSCTELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
            _TestCTEMaxNegOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXNEGCTELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
            _TestCTEDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLECTERATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
            _TestCTEDrift = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLECTELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000

            _TestCTE2MaxPosOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXPOS2CTELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
            _TestCTE2MaxNegOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXNEG2CTELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
            _TestCTE2DriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLE2CTERATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
            _TestCTE2Drift = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLE2CTELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
        End If

        ' These four base limits are read no matter which options the option reply reports.
        _TestMaxPosOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXPOSLIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
        _TestMaxNegOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXNEGLIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
        _TestDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLERATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
        _TestDrift = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLELIM").Split(CChar(","))(2), locale.NumberFormat) / 1000

        Dim strModel As String = ""
        Dim strVersion As String = ""
        Dim CTE As Boolean = False

        ' The fourth comma-separated field of the *IDN? reply is split on dots into model, major
        ' and minor parts. A missing field or dot raises IndexOutOfRangeException here.
        Dim strIdentity As String = _gpib.Query("*IDN?").Trim()
        Dim strId() As String = strIdentity.Split(CChar(","))
        Dim strVer As String = strId(3)
        Dim StrDot() As String = strVer.Trim().Split(CChar("."))
        strModel = StrDot(0)
        ' A two-character model part loses its first character, so "V4" would become "4".
        If strModel.Length = 2 Then strModel = strModel.Remove(0, 1)
        Dim strVerMajor As String = StrDot(1)
        Dim strVerMinor As String = StrDot(2)
        ' Only the first three characters of the minor part are kept. "00712" and "0071" both
        ' become "007" before the comparison below.
        If strVerMinor.Length = 5 Then strVerMinor = strVerMinor.Remove(3, 2)
        If strVerMinor.Length = 4 Then strVerMinor = strVerMinor.Remove(3, 1)
        ' These are ordinal string comparisons, not numeric ones. A model of "6" to "9" always
        ' turns CTE on. Model "4" turns it on only with major "00" and a minor that sorts at or
        ' after "007".
        If strModel > "5" Then CTE = True
        If strModel = "4" And strVerMajor = "00" And strVerMinor >= "007" Then CTE = True
        If CTE = True Then
            If strOption.Contains("37") Then
                _TestCTEInitialDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",INITDFTBLECTERATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
                _TestCTE2InitialDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",INITDFTBLE2CTERATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
            End If
            ' The initial drift rate is read only when the version check passed; otherwise the
            ' field keeps its default of 23.
            _TestInitialBLEDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",INITDFTBLERATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
            ' The BLR limits also need the version check. If neither condition holds, their
            ' defaults stay in place, and Save likewise skips them.
            If strOption.Contains("61") Or strOption.Contains("62") Or strOption.Contains("36") Then
                _TestBLRMaxPosOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXPOSLRLIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
                _TestBLRMaxNegOffset = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",MXNEGLRLIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
                _TestInitialBLRDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",INITDFTBLELRRATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
                _TestBLRDriftRate = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLELRRATE").Split(CChar(","))(2), locale.NumberFormat) / 1000
                _TestBLRDrift = Double.Parse(_gpib.Query("LEICDCFG? " & _ScriptNumber & ",DFTBLELRLIM").Split(CChar(","))(2), locale.NumberFormat) / 1000
            End If
        End If
    End Sub

    ''' <summary>
    ''' The instrument is switched into script mode first. For script numbers below 3 nothing else
    ''' is sent, so Save has no effect on the stored settings there.
    ''' </summary>
    Public Sub Save() Implements CommonCfg.Save
        _gpib.Write("OPMD SCRIPT")
        If _ScriptNumber < 3 Then
        Else
            MyBase.Save()
            ' Frequencies are written as whole MHz with an "MHZ" suffix, the reverse of the
            ' Hz-to-MHz conversion in Load.
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",LTXFREQ,FREQ," & String.Format(locale.NumberFormat, Me(FREQS.LOWFREQ)) & "MHZ")
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",MTXFREQ, FREQ," & String.Format(locale.NumberFormat, Me(FREQS.MEDFREQ)) & "MHZ")
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",HTXFREQ, FREQ," & String.Format(locale.NumberFormat, Me(FREQS.HIGHFREQ)) & "MHZ")
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, _NumberOfPackets))

            ' The option reply is read again here, not taken from Load, so the groups written
            ' match what the instrument reports at save time.
            Dim strOption As String = _gpib.Query("OPTSTATUS?")
            Dim strCurScptSel As String = _gpib.Query("SCPTSEL?")
            Dim strActiveScpt As String = strCurScptSel.Split(CChar(" "))(1).Trim()
            Dim strLine1 As String = ""
            Dim strLine2 As String = ""
            Dim strLine As String = ""

            If strOption.Contains("37") Then
                ' Every limit is formatted with the en-GB culture and given a "KHZ" suffix. A
                ' stored 150 is therefore sent as "150KHZ", which mirrors the divide by 1000 in
                ' Load.
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXPOSCTELIM," & String.Format(locale.NumberFormat, "{0}", _TestCTEMaxPosOffset) & "KHZ")
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXNEGCTELIM," & String.Format(locale.NumberFormat, "{0}", _TestCTEMaxNegOffset) & "KHZ")
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLECTERATE," & String.Format(locale.NumberFormat, "{0}", _TestCTEDriftRate) & "KHZ")
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLECTELIM," & String.Format(locale.NumberFormat, "{0}", _TestCTEDrift) & "KHZ")

                _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXPOS2CTELIM," & String.Format(locale.NumberFormat, "{0}", _TestCTE2MaxPosOffset) & "KHZ")
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXNEG2CTELIM," & String.Format(locale.NumberFormat, "{0}", _TestCTE2MaxNegOffset) & "KHZ")
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLE2CTERATE," & String.Format(locale.NumberFormat, "{0}", _TestCTE2DriftRate) & "KHZ")
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLE2CTELIM," & String.Format(locale.NumberFormat, "{0}", _TestCTE2Drift) & "KHZ")
            End If

            _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXPOSLIM," & String.Format(locale.NumberFormat, "{0}", _TestMaxPosOffset) & "KHZ")
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXNEGLIM," & String.Format(locale.NumberFormat, "{0}", _TestMaxNegOffset) & "KHZ")
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLERATE," & String.Format(locale.NumberFormat, "{0}", _TestDriftRate) & "KHZ")
            _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLELIM," & String.Format(locale.NumberFormat, "{0}", _TestDrift) & "KHZ")

            Dim strModel As String = ""
            Dim strVersion As String = ""
            Dim CTE As Boolean = False

            ' The version check is the same as in Load. Save therefore writes exactly the groups
            ' that Load would have read from the same instrument.
            Dim strIdentity As String = _gpib.Query("*IDN?").Trim()
            Dim strId() As String = strIdentity.Split(CChar(","))
            Dim strVer As String = strId(3)
            Dim StrDot() As String = strVer.Trim().Split(CChar("."))
            strModel = StrDot(0)
            If strModel.Length = 2 Then strModel = strModel.Remove(0, 1)
            Dim strVerMajor As String = StrDot(1)
            Dim strVerMinor As String = StrDot(2)
            If strVerMinor.Length = 5 Then strVerMinor = strVerMinor.Remove(3, 2)
            If strVerMinor.Length = 4 Then strVerMinor = strVerMinor.Remove(3, 1)
            If strModel > "5" Then CTE = True
            If strModel = "4" And strVerMajor = "00" And strVerMinor >= "007" Then CTE = True
            If CTE = True Then
                If strOption.Contains("37") Then
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",INITDFTBLECTERATE," & String.Format(locale.NumberFormat, "{0}", _TestCTEInitialDriftRate) & "KHZ")
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",INITDFTBLE2CTERATE," & String.Format(locale.NumberFormat, "{0}", _TestCTE2InitialDriftRate) & "KHZ")
                End If
                _gpib.Write("LEICDCFG " & _ScriptNumber & ",INITDFTBLERATE," & String.Format(locale.NumberFormat, "{0}", _TestInitialBLEDriftRate) & "KHZ")
                If strOption.Contains("61") Or strOption.Contains("62") Or strOption.Contains("36") Then
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXPOSLRLIM," & String.Format(locale.NumberFormat, "{0}", _TestBLRMaxPosOffset) & "KHZ")
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",MXNEGLRLIM," & String.Format(locale.NumberFormat, "{0}", _TestBLRMaxNegOffset) & "KHZ")
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",INITDFTBLELRRate," & String.Format(locale.NumberFormat, "{0}", _TestInitialBLRDriftRate) & "KHZ")
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLELRRATE," & String.Format(locale.NumberFormat, "{0}", _TestBLRDriftRate) & "KHZ")
                    _gpib.Write("LEICDCFG " & _ScriptNumber & ",DFTBLELRLIM," & String.Format(locale.NumberFormat, "{0}", _TestBLRDrift) & "KHZ")
                End If
            End If

            ' The selection flag is written again here, since for scripts above 2 the Selected
            ' setter is the only other place it reaches the instrument.
            _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEICD," & IIf(_Selected, "ON", "OFF"))
            ' *OPC? waits until the instrument reports that all earlier commands are complete, so
            ' Save returns only after the whole configuration has been applied.
            _gpib.Query("*OPC?")
        End If
    End Sub

    ''' <summary>
    ''' The packet count sent by Save; values outside 0 to 10,000 inclusive are rejected with
    ''' ArgumentException.
    ''' </summary>
    Public Property NumberOfPackets() As Long
        Get
            Return _NumberOfPackets
        End Get
        Set(ByVal value As Long)
            ' A rejected value leaves the previous count unchanged.
            If value < 0 Or value > 10000 Then Throw New ArgumentException("Out of Range. Number of packets must be between 0 and 10,000")
            _NumberOfPackets = value
        End Set
    End Property

    ''' <summary>
    ''' This and the limit properties below only set the field. There is no range check and nothing
    ''' is sent until Save, and a later Load or SetDefaultSettings overwrites unsaved values.
    ''' </summary>
    Public Property TestMaxPosOffset() As Double
        Get
            Return _TestMaxPosOffset
        End Get
        Set(ByVal value As Double)
            _TestMaxPosOffset = value
        End Set
    End Property

    ''' <summary>
    ''' The BLR limits reach the instrument only when the version check passes and the option reply
    ''' contains "61", "62" or "36".
    ''' </summary>
    Public Property TestBLRMaxPosOffset() As Double
        Get
            Return _TestBLRMaxPosOffset
        End Get
        Set(ByVal value As Double)
            _TestBLRMaxPosOffset = value
        End Set
    End Property

    ''' <summary>
    ''' The CTE and CTE2 limits reach the instrument only when the option reply contains "37".
    ''' </summary>
    Public Property TestCTEMaxPosOffset() As Double
        Get
            Return _TestCTEMaxPosOffset
        End Get
        Set(ByVal value As Double)
            _TestCTEMaxPosOffset = value
        End Set
    End Property

    Public Property TestCTE2MaxPosOffset() As Double
        Get
            Return _TestCTE2MaxPosOffset
        End Get
        Set(ByVal value As Double)
            _TestCTE2MaxPosOffset = value
        End Set
    End Property

    Public Property TestMaxNegOffset() As Double
        Get
            Return _TestMaxNegOffset
        End Get
        Set(ByVal value As Double)
            _TestMaxNegOffset = value
        End Set
    End Property

    Public Property TestBLRMaxNegOffset() As Double
        Get
            Return _TestBLRMaxNegOffset
        End Get
        Set(ByVal value As Double)
            _TestBLRMaxNegOffset = value
        End Set
    End Property

    Public Property TestCTEMaxNegOffset() As Double
        Get
            Return _TestCTEMaxNegOffset
        End Get
        Set(ByVal value As Double)
            _TestCTEMaxNegOffset = value
        End Set
    End Property

    Public Property TestCTE2MaxNegOffset() As Double
        Get
            Return _TestCTE2MaxNegOffset
        End Get
        Set(ByVal value As Double)
            _TestCTE2MaxNegOffset = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as DFTBLERATE in kHz regardless of options.
    ''' </summary>
    Public Property TestDriftRate() As Double
        Get
            Return _TestDriftRate
        End Get
        Set(ByVal value As Double)
            _TestDriftRate = value
        End Set
    End Property

    Public Property TestBLRDriftRate() As Double
        Get
            Return _TestBLRDriftRate
        End Get
        Set(ByVal value As Double)
            _TestBLRDriftRate = value
        End Set
    End Property

    Public Property TestCTEDriftRate() As Double
        Get
            Return _TestCTEDriftRate
        End Get
        Set(ByVal value As Double)
            _TestCTEDriftRate = value
        End Set
    End Property

    Public Property TestCTE2DriftRate() As Double
        Get
            Return _TestCTE2DriftRate
        End Get
        Set(ByVal value As Double)
            _TestCTE2DriftRate = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as INITDFTBLERATE only when the version check passes; otherwise a value set here is
    ''' never written.
    ''' </summary>
    Public Property TestInitialBLEDriftRate() As Double
        Get
            Return _TestInitialBLEDriftRate
        End Get
        Set(ByVal value As Double)
            _TestInitialBLEDriftRate = value
        End Set
    End Property

    Public Property TestInitialBLRDriftRate() As Double
        Get
            Return _TestInitialBLRDriftRate
        End Get
        Set(ByVal value As Double)
            _TestInitialBLRDriftRate = value
        End Set
    End Property

    ''' <summary>
    ''' The CTE initial drift rates need both the version check and "37" in the option reply before
    ''' Load reads them or Save writes them.
    ''' </summary>
    Public Property TestCTEInitialDriftRate() As Double
        Get
            Return _TestCTEInitialDriftRate
        End Get
        Set(ByVal value As Double)
            _TestCTEInitialDriftRate = value
        End Set
    End Property

    Public Property TestCTE2InitialDriftRate() As Double
        Get
            Return _TestCTE2InitialDriftRate
        End Get
        Set(ByVal value As Double)
            _TestCTE2InitialDriftRate = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as DFTBLELIM in kHz on every Save for scripts above 2.
    ''' </summary>
    Public Property TestDrift() As Double
        Get
            Return _TestDrift
        End Get
        Set(ByVal value As Double)
            _TestDrift = value
        End Set
    End Property

    Public Property TestBLRDrift() As Double
        Get
            Return _TestBLRDrift
        End Get
        Set(ByVal value As Double)
            _TestBLRDrift = value
        End Set
    End Property

    Public Property TestCTEDrift() As Double
        Get
            Return _TestCTEDrift
        End Get
        Set(ByVal value As Double)
            _TestCTEDrift = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as DFTBLE2CTELIM; like the other CTE2 values, it is exchanged with the instrument only
    ''' when the option reply contains "37".
    ''' </summary>
    Public Property TestCTE2Drift() As Double
        Get
            Return _TestCTE2Drift
        End Get
        Set(ByVal value As Double)
            _TestCTE2Drift = value
        End Set
    End Property
End Class
