' Keeps a local copy of the LEMP test settings for one instrument script and moves them to and
' from the instrument over a VISA message session. Load reads the three channel frequencies,
' packet count, transmit power and error-rate limit, and Save writes them back. SetDefaultSettings
' resets the instrument's copy and then reloads it. Numbers are parsed and formatted with en-GB
' conventions, so a period decimal separator is used whatever the machine's culture. Most writes
' happen only for script numbers above 2.
Imports System.Math

Public Class LEMPConfig
    Inherits TestCaseFreqConfig
    Implements CommonCfg


    Dim locale As System.Globalization.CultureInfo
    Private _ScriptNumber As Integer
    Private Const _TestName As String = "LEMP"
    Dim _gpib As NationalInstruments.VisaNS.MessageBasedSession
    Private _Selected As Boolean
    ''' <summary>
    ''' Local starting values, used until Load or SetDefaultSettings replaces them with the
    ''' instrument's values.
    ''' </summary>
    Private _NumberOfPackets As Long = 1500
    Private _TxPower As Double = -10.0
    Private _TestFER As Double = 30.8

    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal ScriptNumber As Integer)
        MyBase.New(gpib, ScriptNumber, _TestName)
        _gpib = gpib
        _ScriptNumber = ScriptNumber
        locale = New System.Globalization.CultureInfo("en-GB")
    End Sub

    Public Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function

    Public Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings
        ' Load follows so that the local fields match the defaults the instrument now holds.
        _gpib.Write("LEMPCFG " & _ScriptNumber & ",DEFAULT")
        Load()
    End Sub

    Public Overloads Property Selected() As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            ' The flag always changes locally, but only scripts above 2 are told; for lower
            ' scripts the setting is not sent.
            If _ScriptNumber > 2 Then
                _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEMP," & IIf(_Selected, "ON", "OFF"))
            End If
        End Set
    End Property

    Public Overloads Sub Load() Implements CommonCfg.Load
        MyBase.Load()
        ' Frequency replies carry Hz in the fourth comma field; dividing by 1e6 and applying CLng
        ' gives whole MHz, so 2402000000 becomes 2402, matching the MHZ suffix that Save writes.
        Me(FREQS.LOWFREQ) = CLng(Double.Parse(_gpib.Query("LEMPCFG? " & _ScriptNumber & ",LRXFREQ,FREQ").Split(",")(3), locale.NumberFormat) / 1000000.0)
        Me(FREQS.MEDFREQ) = CLng(Double.Parse(_gpib.Query("LEMPCFG? " & _ScriptNumber & ",MRXFREQ,FREQ").Split(",")(3), locale.NumberFormat) / 1000000.0)
        Me(FREQS.HIGHFREQ) = CLng(Double.Parse(_gpib.Query("LEMPCFG? " & _ScriptNumber & ",HRXFREQ,FREQ").Split(",")(3), locale.NumberFormat) / 1000000.0)
        ' The other replies carry their value in the third comma field; NUMPKTS is parsed as
        ' Double before CLng, and Load writes the field directly, bypassing the NumberOfPackets
        ' range check.
        Me._NumberOfPackets = CLng(Double.Parse(_gpib.Query("LEMPCFG? " & _ScriptNumber & ",NUMPKTS").Split(",")(2), locale.NumberFormat))
        Me._TxPower = Double.Parse(_gpib.Query("LEMPCFG? " & _ScriptNumber & ",TXPWR").Split(",")(2), locale.NumberFormat)
        Me._TestFER = Double.Parse(_gpib.Query("LEMPCFG? " & _ScriptNumber & ",FERLIM").Split(",")(2), locale.NumberFormat)
    End Sub

    Public Sub Save() Implements CommonCfg.Save
        ' Transmit power is sent for every script, before OPMD SCRIPT; the remaining settings are
        ' written only for scripts above 2.
        _gpib.Write("LEMPCFG " & _ScriptNumber & ",TXPWR," & String.Format(locale.NumberFormat, "{0}", _TxPower))
        _gpib.Write("OPMD SCRIPT")
        If _ScriptNumber > 2 Then
            MyBase.Save()
            _gpib.Write("LEMPCFG " & _ScriptNumber & ",LRXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.LOWFREQ)) & "MHZ")
            _gpib.Write("LEMPCFG " & _ScriptNumber & ",MRXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.MEDFREQ)) & "MHZ")
            _gpib.Write("LEMPCFG " & _ScriptNumber & ",HRXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.HIGHFREQ)) & "MHZ")
            _gpib.Write("LEMPCFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, "{0}", _NumberOfPackets))
            _gpib.Write("LEMPCFG " & _ScriptNumber & ",FERLIM," & String.Format(locale.NumberFormat, "{0}", _TestFER))
            _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEMP," & IIf(_Selected, "ON", "OFF"))
            ' *OPC? waits for the instrument to finish the queued writes before Save returns; its
            ' reply is discarded.
            _gpib.Query("*OPC?")
        End If
    End Sub

    Public Property NumberOfPackets() As Long
        Get
            Return _NumberOfPackets
        End Get
        Set(ByVal value As Long)
            ' Both bounds are inclusive, so 0 and 10000 are accepted.
            If value < 0 Or value > 10000 Then
                Throw New ArgumentException("Out of Range. Number of packets must be between 0 and 10,000")
            End If
            _NumberOfPackets = value
        End Set
    End Property
    Public Property TxPower() As Double
        Get
            Return _TxPower
        End Get
        Set(ByVal value As Double)
            ' Neither power nor the FER limit has a range check, and their values reach the
            ' instrument only on Save.
            _TxPower = value
        End Set
    End Property
    Public Property TestFER() As Double
        Get
            Return _TestFER
        End Get
        Set(ByVal value As Double)
            _TestFER = value
        End Set
    End Property
End Class
