' Holds the LEOP test settings for one script on an instrument reached through a VISA
' message-based session, and keeps them in step with it. Load queries the instrument for the three
' transmit frequencies, the packet count and the power limits, and stores them in fields. The
' properties then read and change only those cached fields. Save writes them all back as LEOPCFG
' and SCPTCFG commands. The CTE limits are exchanged only when the OPTSTATUS? reply contains "37",
' and scripts below 3 are skipped on save and on selection changes.
Option Explicit On

Imports NationalInstruments.VisaNS
Imports System.Globalization

Public Class LEOPConfig
    Inherits TestCaseFreqConfig
    Implements CommonCfg
    ''' <summary>
    ''' Fixed en-GB culture, so a period is the decimal separator when parsing replies and
    ''' formatting commands, whatever culture the PC runs.
    ''' </summary>
    Private locale As CultureInfo
    Private _ScriptNumber As Integer
    Private Const _TestName As String = "LEOP"
    Private _gpib As MessageBasedSession

    ''' <summary>
    ''' The base class receives the same session, script number and test name, while this class
    ''' keeps its own reference to the session for the LEOP commands.
    ''' </summary>
    Public Sub New(ByVal gpib As MessageBasedSession, ByVal ScriptNumber As Integer)
        MyBase.New(gpib, ScriptNumber, _TestName)
        _gpib = gpib
        _ScriptNumber = ScriptNumber
        locale = New CultureInfo("en-GB")
    End Sub

    ''' <summary>
    ''' Asks the instrument to reset this script's LEOP settings, then reloads so the cached fields
    ''' match the instrument again.
    ''' </summary>
    Public Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",DEFAULT")
        Load()
    End Sub

    Public Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function

    Private _Selected As Boolean
    '''  <summary>
    '''  If This Test is Enabled in the Scripts to Run (CS Medium Mode - Scripts 3-16)
    '''  </summary>
    Public Property Selected As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            ' For scripts 1 and 2 only the cached flag changes, while higher scripts also send the
            ' change at once; Load never reads this flag back, so it reflects only what was last
            ' set here.
            _Selected = value
            If _ScriptNumber > 2 Then
                _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEOP," & IIf(_Selected, "ON", "OFF"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Base settings are loaded first, then this test's values; each reply is split on commas and
    ''' the value taken by position, so a reply with too few fields throws.
    ''' </summary>
    Public Overloads Sub Load() Implements CommonCfg.Load
        MyBase.Load()
        Dim val As String = _gpib.Query("OPTSTATUS?")
        Dim valScpt As String = _gpib.Query("SCPTSEL?")
        Dim ScriptMode As String
        ' Takes the second space-separated word of the SCPTSEL? reply; a reply with no space
        ' throws IndexOutOfRangeException.
        ScriptMode = valScpt.Split(" "c)(1).Trim
        Dim AFsg As String = ""
        Dim BFsg As String = ""
        ' The fourth comma field is a frequency in Hz; dividing by 1,000,000 and converting with
        ' CLng gives whole MHz, e.g. 2402000000 becomes 2402, and 2402.5 MHz would round to 2402.
        Me(FREQS.LOWFREQ) = CLng(Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",LTXFREQ,FREQ").Split(","c)(3), locale.NumberFormat) / 1000000)
        Me(FREQS.MEDFREQ) = CLng(Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",MTXFREQ,FREQ").Split(","c)(3), locale.NumberFormat) / 1000000)
        Me(FREQS.HIGHFREQ) = CLng(Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",HTXFREQ,FREQ").Split(","c)(3), locale.NumberFormat) / 1000000)
        ' Written to the field directly, so the 0 to 10000 check in NumberOfPackets is not applied
        ' to the instrument's value.
        Me._NumberOfPackets = Long.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",NUMPKTS").Split(","c)(2), locale.NumberFormat)
        ' Otherwise the CTE fields keep their previous or default values.
        If val.Contains("37") Then
            Me._CTETestAverageHigh = Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",AVGMXCTELIM").Split(","c)(2), locale.NumberFormat)
            Me._CTETestAverageLow = Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",AVGMNCTELIM").Split(","c)(2), locale.NumberFormat)
            Me._CTETestPeakToAvg = Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",PEAKCTELIM").Split(","c)(2), locale.NumberFormat)
        End If
        Me._TestAverageHigh = Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",AVGMXLIM").Split(","c)(2), locale.NumberFormat)
        Me._TestAverageLow = Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",AVGMNLIM").Split(","c)(2), locale.NumberFormat)
        Me._TestPeakToAvg = Double.Parse(_gpib.Query("LEOPCFG? " & _ScriptNumber & ",PEAKLIM").Split(","c)(2), locale.NumberFormat)
    End Sub

    Public Overloads Sub Save() Implements CommonCfg.Save
        ' Script operating mode is selected first, even for scripts 1 and 2, which then return
        ' without calling the base Save or writing any LEOP settings.
        _gpib.Write("OPMD SCRIPT")
        If _ScriptNumber < 3 Then Return 'LEOP Test is set off in Scripts 1 and 2
        Dim val As String
        Dim valScpt As String
        Dim ScriptMode As String
        MyBase.Save()
        ' Frequencies go out as whole MHz with a MHZ suffix, the inverse of the Hz-to-MHz division
        ' in Load; e.g. 2480 is sent as "2480MHZ".
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",LTXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.LOWFREQ)) & "MHZ")
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",MTXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.MEDFREQ)) & "MHZ")
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",HTXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.HIGHFREQ)) & "MHZ")
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, "{0}", Me._NumberOfPackets))
        ' The option status is queried again rather than taken from Load, so the CTE block follows
        ' the instrument's current reply.
        val = _gpib.Query("OPTSTATUS?")
        valScpt = _gpib.Query("SCPTSEL?")
        ScriptMode = valScpt.Split(" "c)(1).Trim
        If val.Contains("37") Then
            ' en-GB formatting of a Double such as -20.5 gives "-20.5", sent as "-20.5DBM".
            _gpib.Write("LEOPCFG " & _ScriptNumber & ",AVGMXCTELIM," & String.Format(locale.NumberFormat, "{0}", Me._CTETestAverageHigh) & "DBM")
            _gpib.Write("LEOPCFG " & _ScriptNumber & ",AVGMNCTELIM," & String.Format(locale.NumberFormat, "{0}", Me._CTETestAverageLow) & "DBM")
            _gpib.Write("LEOPCFG " & _ScriptNumber & ",PEAKCTELIM," & String.Format(locale.NumberFormat, "{0}", Me._CTETestPeakToAvg) & "DBM")
        End If
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",AVGMXLIM," & String.Format(locale.NumberFormat, "{0}", Me._TestAverageHigh) & "DBM")
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",AVGMNLIM," & String.Format(locale.NumberFormat, "{0}", Me._TestAverageLow) & "DBM")
        _gpib.Write("LEOPCFG " & _ScriptNumber & ",PEAKLIM," & String.Format(locale.NumberFormat, "{0}", Me._TestPeakToAvg) & "DBM")
        ' Sent unconditionally here, since scripts below 3 have already returned.
        _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEOP," & IIf(_Selected, "ON", "OFF"))
        ' *OPC? waits until the instrument reports the preceding commands complete, so Save
        ' returns only after they are applied; the reply is discarded.
        _gpib.Query("*OPC?")
    End Sub
    Private _NumberOfPackets As Long = 10

    ''' <summary>
    ''' Number Of Packets to Generate
    ''' </summary>
    ''' <value>0 to 10000</value>
    ''' <returns>value</returns>
    Public Property NumberOfPackets() As Long
        Get
            Return Me._NumberOfPackets
        End Get
        Set(ByVal value As Long)
            ' Bounds are inclusive: 0 and 10000 are accepted, while -1 or 10001 throw before the
            ' field changes.
            If value < 0 Or value > 10000 Then Throw New ArgumentException("Out of Range. Number of packets must be between 0 and 10,000")
            Me._NumberOfPackets = value
        End Set
    End Property

    ''' <summary>
    ''' Field defaults apply until Load replaces them with the instrument's values.
    ''' </summary>
    Private _TestAverageLow As Double = -20

    ''' <summary>
    ''' Minimum of average power range for high and low power test
    ''' </summary>
    ''' <value>-60 dBm to 30 dBm</value>
    ''' <returns>value</returns>
    Public Property TestAverageLow() As Double
        Get
            Return Me._TestAverageLow
        End Get
        Set(ByVal value As Double)
            ' Stored as given with no range check; the value reaches the instrument only when Save
            ' runs.
            Me._TestAverageLow = value
        End Set
    End Property

    Private _TestAverageHigh As Double = 10

    ''' <summary>
    ''' Maximum of average power range for high and low power test
    ''' </summary>
    ''' <value>-60 dBm to 30 dBm</value>
    ''' <returns>value</returns>
    Public Property TestAverageHigh() As Double
        Get
            Return Me._TestAverageHigh
        End Get
        Set(ByVal value As Double)
            Me._TestAverageHigh = value
        End Set
    End Property

    Private _TestPeakToAvg As Double = 3

    ''' <summary>
    ''' Maximum average to peak limit for the test
    '''  </summary>
    ''' <value> 0 to 150 dB</value>
    ''' <returns>value</returns>
    Public Property TestPeakToAvg() As Double
        Get
            Return Me._TestPeakToAvg
        End Get
        Set(ByVal value As Double)
            Me._TestPeakToAvg = value
        End Set
    End Property

    Private _CTETestAverageLow As Double = -20

    ''' <summary>
    ''' Minimum of average power range for high and low power test
    ''' </summary>
    ''' <value>-60 dBm to 30 dBm</value>
    ''' <returns>value</returns>
    Public Property CTETestAverageLow() As Double
        Get
            Return Me._CTETestAverageLow
        End Get
        Set(ByVal value As Double)
            ' Sent by Save only if the OPTSTATUS? reply then contains "37"; otherwise it stays
            ' local.
            Me._CTETestAverageLow = value
        End Set
    End Property

    Private _CTETestAverageHigh As Double = 20

    ''' <summary>
    ''' Maximum of average power range for high and low power test for CTE
    ''' </summary>
    ''' <value>-60 dBm to 30 dBm</value>
    ''' <returns>value</returns>
    Public Property CTETestAverageHigh() As Double
        Get
            Return Me._CTETestAverageHigh
        End Get
        Set(ByVal value As Double)
            Me._CTETestAverageHigh = value
        End Set
    End Property

    Private _CTETestPeakToAvg As Double = 3

    ''' <summary>
    ''' Maximum average to peak limit for the test for CTE with SLVD enabled
    '''  </summary>
    ''' <value> 0 to 150 dB</value>
    ''' <returns>value</returns>
    Public Property CTETestPeakToAvg() As Double
        Get
            Return Me._CTETestPeakToAvg
        End Get
        Set(ByVal value As Double)
            ' As with the other CTE limits, this is exchanged with the instrument only when the
            ' option reply contains "37".
            Me._CTETestPeakToAvg = value
        End Set
    End Property
End Class
