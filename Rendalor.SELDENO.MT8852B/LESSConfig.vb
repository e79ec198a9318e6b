''' <summary>
''' Holds one script's LESS test settings and moves them between fields and an instrument reached
''' through a VISA message-based session. Load fills the base-class frequency list, then reads each
''' LESSCFG? reply by splitting on commas and taking a fixed field. Save writes the same settings
''' back in LESSCFG commands and finishes with *OPC?. Both Load and Save parse the firmware field of
''' *IDN? to decide whether the LR2 and LR8 powers are read or written. The Selected and Dirty
''' setters write to the instrument straight away, but only for script numbers above 2.
''' </summary>
Public Class LESSConfig
    Inherits TestCaseFreqConfig
    Implements CommonCfg


    ''' <summary>
    ''' Set to en-GB in the constructor and used for every parse and format here, so numbers use '.'
    ''' as the decimal separator whatever the machine culture is.
    ''' </summary>
    Private locale As System.Globalization.CultureInfo
    Private _ScriptNumber As Integer
    Private Const _TestName As String = "LESS"
    Private _gpib As NationalInstruments.VisaNS.MessageBasedSession
    Private _Selected As Boolean

    Private _Dirty As Boolean = True
    ''' <summary>
    ''' These defaults last only until Load overwrites them; the LR2 and LR8 powers are overwritten
    ''' only when the firmware check in Load passes.
    ''' </summary>
    Private _NumberOfPackets As Long = 1500 'Set default to 1500 packets
    Private _TxPower As Double = -70 'Set default Level to -70 dBms
    Private _TxPowerLR2 As Double = -75 'Set default to -75 dBms
    Private _TxPowerLR8 As Double = -82 'Set default to -82 dBms
    Private _TestFER As Double = 30.8

    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal ScriptNumber As Integer)
        ' The base class gets the same session and script number plus the fixed test name.
        MyBase.New(gpib, ScriptNumber, _TestName)

        _gpib = gpib
        _ScriptNumber = ScriptNumber

        locale = New System.Globalization.CultureInfo("en-GB")

    End Sub

    Public Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings

        ' The instrument resets this script's LESS settings first, and Load then reads them back
        ' so the fields match the instrument.
        _gpib.Write("LESSCFG " & _ScriptNumber & ",DEFAULT")
        Me.Load()

    End Sub

    Public Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function

    Public Overloads Property Selected() As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)

            _Selected = value

            'Settable only for special (possibly marketing) scripts.
            If _ScriptNumber > 2 Then
                ' For scripts 1 and 2 the flag is only stored locally, and Save also returns
                ' before it reaches its SCPTCFG write for those scripts.
                _gpib.Write("SCPTCFG " & _ScriptNumber & ",LESS," & IIf(_Selected, "ON", "OFF"))
            End If

        End Set
    End Property

    Public Property Dirty() As Boolean
        Get
            Return _Dirty
        End Get
        Set(ByVal value As Boolean)
            _Dirty = value
            'Dont write if this is the 'before' setup
            If _ScriptNumber > 2 Then
                ' Unlike Load, which sets _Dirty directly, this setter pushes the value to the
                ' instrument for scripts above 2.
                _gpib.Write(String.Format("LESSCFG {0},DIRTYTX,{1}", _ScriptNumber, IIf(_Dirty, "ON", "OFF")))
            End If
        End Set
    End Property

    Public Overloads Sub Load() Implements CommonCfg.Load

        ' The base Load runs first, and the frequency entries it handles are then overwritten from
        ' the LESSCFG? replies below.
        MyBase.Load()

        ' Field index 3 of the reply holds the frequency in Hz; dividing by 1E+06 and converting
        ' with CLng stores whole MHz, so 2402000000 becomes 2402.
        Me(TestCaseFreqConfig.FREQS.LOWFREQ) = CLng(((Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",LRXFREQ,FREQ").Split(","c)(3), locale.
                                                                                          NumberFormat)) / 1E+06))
        Me(TestCaseFreqConfig.FREQS.MEDFREQ) = CLng(((Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",MRXFREQ,FREQ").Split(","c)(3), locale.
                                                                                          NumberFormat)) / 1E+06))
        Me(TestCaseFreqConfig.FREQS.HIGHFREQ) = CLng(((Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",HRXFREQ,FREQ").Split(","c)(3), locale.
                                                                                          NumberFormat)) / 1E+06))

        ' The packet count and the FER limit come from field index 2 of their replies; Int32.Parse
        ' feeds a Long field and skips the 0 to 10,000 check in the setter.
        _NumberOfPackets = Int32.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",NUMPKTS").Split(","c)(2), locale.NumberFormat)
        _TxPower = Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",TXPWR").Split(","c)(2), locale.NumberFormat)

        _TestFER = Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",FERLIM").Split(","c)(2), locale.NumberFormat)

        ' The query has a space before DIRTYTX; the trimmed third field must equal "ON" exactly,
        ' and any other text sets the flag False.
        _Dirty = IIf(_gpib.Query("LESSCFG? " & _ScriptNumber & ", DIRTYTX").Split(","c)(2).Trim = "ON", True, False)

        Dim ProceedInfo As Boolean = False

        'Perform a *IDN? Query to see the Firmware Version
        Dim sl As String = (_gpib.Query("*IDN?").Trim)
        ' The fourth comma field of the *IDN? reply is the firmware version, and it is split on
        ' dots into major, minor and build parts; a reply with fewer fields throws
        ' IndexOutOfRangeException.
        Dim exp As String() = sl.Split(","c)
        Dim FW As String = exp(3)
        Dim tmpFW As String = FW.Trim
        Dim VerExp As String() = tmpFW.Split("."c)
        Dim MajorVerStepper As String = VerExp(0)
        ' A two-character major part keeps only its last character, so "05" becomes "5".
        If MajorVerStepper.Length = 2 Then
            MajorVerStepper = MajorVerStepper.Remove(0, 1)
        End If
        Dim MinorVerStepper As String = VerExp(1)
        Dim BuildVerStepper As String = VerExp(2)
        ' A five-character build is cut to its first three characters, so only a four-character
        ' build can match "018F" in the next test.
        If BuildVerStepper.Length = 5 Then
            BuildVerStepper = BuildVerStepper.Remove(3, 2)
        End If

        If MajorVerStepper = "5" And MinorVerStepper = "00" And BuildVerStepper = "018F" Then
            'need to proceed with Info: ON
            ProceedInfo = True
        End If

        ' A four-character build loses its last character, so "018F" becomes "018" and "019A"
        ' becomes "019" before the ordered comparison.
        If BuildVerStepper.Length = 4 Then
            BuildVerStepper = BuildVerStepper.Remove(3, 1)
        End If

        ' The >= compares strings character by character, so "019" and "020" pass and "018" fails.
        If MajorVerStepper = "5" And MinorVerStepper = "00" And BuildVerStepper >= "019" Then
            'need to proceed with Info: ON
            ProceedInfo = True
        End If

        ' If neither firmware test passes, the LR2 and LR8 powers keep their defaults or whatever
        ' values they held before.
        If ProceedInfo Then
            'Read TxPowerLR2 and TxPowerLR8
            _TxPowerLR2 = Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",TXPWRLR2").Split(","c)(2), locale.NumberFormat)
            _TxPowerLR8 = Double.Parse(_gpib.Query("LESSCFG? " & _ScriptNumber & ",TXPWRLR8").Split(","c)(2), locale.NumberFormat)
        End If

    End Sub

    Public Overloads Sub Save() Implements CommonCfg.Save
        ' OPMD SCRIPT is sent before any LESSCFG write, and TX power is written for every script
        ' number.
        _gpib.Write("OPMD SCRIPT")
        _gpib.Write("LESSCFG " & _ScriptNumber & ",TXPWR," & String.Format(locale.NumberFormat, "{0}", _TxPower))

        ' Scripts 1 and 2 stop here, so they also skip the base Save, the selection write and the
        ' *OPC? wait.
        If _ScriptNumber < 3 Then
            Exit Sub
        End If

        MyBase.Save()
        ' Frequencies are written as whole MHz with an "MHZ" suffix, the reverse of the Hz to MHz
        ' conversion in Load.
        _gpib.Write("LESSCFG " & _ScriptNumber & ",LRXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(TestCaseFreqConfig.FREQS.LOWFREQ)) & "MHZ")
        _gpib.Write("LESSCFG " & _ScriptNumber & ",MRXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(TestCaseFreqConfig.FREQS.MEDFREQ)) & "MHZ")
        _gpib.Write("LESSCFG " & _ScriptNumber & ",HRXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(TestCaseFreqConfig.FREQS.HIGHFREQ)) & "MHZ")
        _gpib.Write("LESSCFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, "{0}", _NumberOfPackets))

        _gpib.Write("LESSCFG " & _ScriptNumber & ",FERLIM," & String.Format(locale.NumberFormat, "{0}", _TestFER))

        _gpib.Write("SCPTCFG " & _ScriptNumber & ",LESS," & IIf(_Selected, "ON", "OFF"))

        Dim ProceedInfo As Boolean = False

        'Perform a *IDN? Query to see the Firmware Version
        Dim sl As String = (_gpib.Query("*IDN?").Trim)
        ' This repeats the firmware parsing in Load, so reading and writing the LR2 and LR8 powers
        ' use the same rule; a change to one copy needs the same change in the other.
        Dim exp As String() = sl.Split(","c)
        Dim FW As String = exp(3)
        Dim tmpFW As String = FW.Trim
        Dim VerExp As String() = tmpFW.Split("."c)
        Dim MajorVerStepper As String = VerExp(0)
        If MajorVerStepper.Length = 2 Then
            MajorVerStepper = MajorVerStepper.Remove(0, 1)
        End If
        Dim MinorVerStepper As String = VerExp(1)
        Dim BuildVerStepper As String = VerExp(2)
        If BuildVerStepper.Length = 5 Then
            BuildVerStepper = BuildVerStepper.Remove(3, 2)
        End If

        If MajorVerStepper = "5" And MinorVerStepper = "00" And BuildVerStepper = "018F" Then
            'need to proceed with Info: ON
            ProceedInfo = True
        End If

        If BuildVerStepper.Length = 4 Then
            BuildVerStepper = BuildVerStepper.Remove(3, 1)
        End If

        If MajorVerStepper = "5" And MinorVerStepper = "00" And BuildVerStepper >= "019" Then
            'need to proceed with Info: ON
            ProceedInfo = True
        End If

        If ProceedInfo Then
            'Write TxPowerLR2 and TxPowerLR8
            _gpib.Write("LESSCFG " & _ScriptNumber & ",TXPWRLR2," & String.Format(locale.NumberFormat, "{0}", _TxPowerLR2))
            _gpib.Write("LESSCFG " & _ScriptNumber & ",TXPWRLR8," & String.Format(locale.NumberFormat, "{0}", _TxPowerLR8))
        End If

        ' The *OPC? query waits for the instrument's reply before returning, and the reply itself
        ' is discarded.
        _gpib.Query("*OPC?")

    End Sub


    Public Property NumberOfPackets() As Long
        Get
            Return _NumberOfPackets
        End Get
        Set(ByVal value As Long)
            ' Both 0 and 10,000 are allowed.
            If value < 0 Or value > 10000 Then
                Throw New ArgumentException("Out of Range. Number of packets must be between 0 and 10,000")
            End If
            _NumberOfPackets = value
        End Set
    End Property

    ''' <summary>
    ''' TxPower, TxPowerLR2, TxPowerLR8 and TestFER take any value without a range check.
    ''' </summary>
    Public Property TxPower() As Double
        Get
            Return _TxPower
        End Get
        Set(ByVal value As Double)
            _TxPower = value
        End Set
    End Property

    Public Property TxPowerLR2() As Double
        Get
            Return _TxPowerLR2
        End Get
        Set(ByVal value As Double)
            _TxPowerLR2 = value
        End Set
    End Property

    Public Property TxPowerLR8() As Double
        Get
            Return _TxPowerLR8
        End Get
        Set(ByVal value As Double)
            _TxPowerLR8 = value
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
