' Holds the LEMI test settings for one numbered script on an instrument reached through a VISA
' message session, and moves them between the instrument and local fields. Load queries each
' setting with LEMICFG? and converts the reply into local units. Save writes the settings back
' with LEMICFG commands, then the script selection, then waits for the instrument to finish. Both
' Load and Save call the base class's version before handling their own settings. Scripts numbered
' 1 and 2 are not written: Save exits early for them, and the Selected setter sends nothing.
Imports System.Globalization

Public Class LEMIConfig
	Inherits TestCaseFreqConfig
	Implements CommonCfg

	Enum MITOGGLE
		Once
		Continuous
	End Enum

	''' <summary>
	''' Used for every parse and format, so numbers go to and from the instrument with a point as
	''' the decimal separator whatever the machine's culture is.
	''' </summary>
	Dim locale As CultureInfo
	Dim _ScriptNumber As Integer
	Const _TestName As String = "LEMI"
	Dim _gpib As NationalInstruments.VisaNS.MessageBasedSession

    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal ScriptNumber As Integer)
        MyBase.New(gpib, ScriptNumber, _TestName)
        _gpib = gpib
        _ScriptNumber = ScriptNumber
        locale = New CultureInfo("en-GB")
    End Sub

    Public Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function

    Public Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings
        ' The instrument resets this script to its defaults, then Load reads them back so the
        ' local fields match the instrument.
        _gpib.Write("LEMICFG " & _ScriptNumber & ",DEFAULT")
        Load()
    End Sub

    Dim _Selected As Boolean
    Public Property Selected() As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal NewSelectedValue As Boolean)
            _Selected = NewSelectedValue
            ' Only scripts numbered 3 and above send the change. For scripts 1 and 2, only the
            ' local field is updated.
            If _ScriptNumber > 2 Then _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEMI," & IIf(_Selected, "ON", "OFF"))
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the base Load, so the base frequency settings are loaded first by calling it
    ''' explicitly before the LEMI values are read.
    ''' </summary>
    Public Shadows Sub Load() Implements CommonCfg.Load
        MyBase.Load()


        ' Each reply is split on commas. The value is the fourth field for frequencies and the
        ' third for the other settings. Frequencies are divided by 1,000,000, so a field of
        ' 2402000000 becomes 2402, which Save writes back with an MHZ suffix.
        Me(FREQS.LOWFREQ) = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",LTXFREQ,FREQ").Split(","c)(3), locale.NumberFormat) / 1000000
        Me(FREQS.MEDFREQ) = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",MTXFREQ,FREQ").Split(","c)(3), locale.NumberFormat) / 1000000
        Me(FREQS.HIGHFREQ) = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",HTXFREQ,FREQ").Split(","c)(3), locale.NumberFormat) / 1000000

        ' Assigned to the field directly, so the 0 to 10,000 check in the NumberOfPackets setter
        ' is not applied to values read from the instrument.
        _NumberOfPackets = Long.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",NUMPKTS").Split(","c)(2), locale.NumberFormat)
        ' Any reply containing ONCE gives Once. Every other reply gives Continuous.
        _Toggle = IIf(_gpib.Query("LEMICFG? " & _ScriptNumber & ",TOGGLE").Contains("ONCE"), MITOGGLE.Once, MITOGGLE.Continuous)

        ' Limits are divided by 1000, so a field of 225000 becomes 225, which Save writes back
        ' with a KHZ suffix.
        _TestF1AvgLow = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F1AVGMIN").Split(","c)(2), locale.NumberFormat) / 1000
        _TestF1AvgHigh = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F1AVGMAX").Split(","c)(2), locale.NumberFormat) / 1000
        _TestF2Max = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F2MAXLIM").Split(","c)(2), locale.NumberFormat) / 1000
		
		_TestF1AvgLow2 = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F1AVG2MIN").Split(","c)(2), locale.NumberFormat) / 1000
        _TestF1AvgHigh2 = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F1AVG2MAX").Split(","c)(2), locale.NumberFormat) / 1000
        _TestF2Max2 = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F2MAX2LIM").Split(","c)(2), locale.NumberFormat) / 1000
        ' The ratio is not scaled, and Save writes it with no unit.
        _TestF2F1ratio = Double.Parse(_gpib.Query("LEMICFG? " & _ScriptNumber & ",F1F2MAX").Split(","c)(2), locale.NumberFormat)
		
    End Sub

    Public Sub Save() Implements CommonCfg.Save
        ' Script mode is set before the early exit, so scripts 1 and 2 still switch mode but have
        ' none of their settings written.
        _gpib.Write("OPMD SCRIPT")
        If (_ScriptNumber < 3) Then Exit Sub
        MyBase.Save()
        _gpib.Write("LEMICFG " & _ScriptNumber & ",LTXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.LOWFREQ)) & "MHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",MTXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.MEDFREQ)) & "MHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",HTXFREQ,FREQ," & String.Format(locale.NumberFormat, "{0}", Me(FREQS.HIGHFREQ)) & "MHZ")

        _gpib.Write("LEMICFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, _NumberOfPackets))

        _gpib.Write("LEMICFG " & _ScriptNumber & ",TOGGLE," & IIf(_Toggle = MITOGGLE.Once, "ONCE", "CONT"))

        _gpib.Write("LEMICFG " & _ScriptNumber & ",F1AVGMIN," & String.Format(locale.NumberFormat, "{0}", _TestF1AvgLow) & "KHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",F1AVGMAX," & String.Format(locale.NumberFormat, "{0}", _TestF1AvgHigh) & "KHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",F2MAXLIM," & String.Format(locale.NumberFormat, "{0}", _TestF2Max) & "KHZ")
		
		 _gpib.Write("LEMICFG " & _ScriptNumber & ",F1AVG2MIN," & String.Format(locale.NumberFormat, "{0}", _TestF1AvgLow2) & "KHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",F1AVG2MAX," & String.Format(locale.NumberFormat, "{0}", _TestF1AvgHigh2) & "KHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",F2MAX2LIM," & String.Format(locale.NumberFormat, "{0}", _TestF2Max2) & "KHZ")
        _gpib.Write("LEMICFG " & _ScriptNumber & ",F1F2MAX," & String.Format(locale.NumberFormat, "{0}", _TestF2F1ratio))

        'Both the Selection of Script and the Script Toggle need to be done.
        _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEMI," & IIf(_Selected, "ON", "OFF"))

        ' The query blocks until the instrument reports that all earlier commands are complete, so
        ' Save does not return while writes are still pending.
        _gpib.Query("*OPC?")
    End Sub

    ''' <summary>
    ''' Holds 10 until Load replaces it with the instrument's value.
    ''' </summary>
    Dim _NumberOfPackets As Long = 10
    Public Property NumberOfPackets() As Long
        Get
            Return _NumberOfPackets
        End Get
        Set(ByVal NewValue As Long)
            ' Bounds are inclusive. An out-of-range value throws and leaves the field unchanged.
            If NewValue < 0 Or NewValue > 10000 Then Throw New ArgumentException("Out of Range. Number of packets must be between 0 and 10,000")
            _NumberOfPackets = NewValue
        End Set
    End Property

    Dim _Toggle As MITOGGLE = MITOGGLE.Once
    Public Property Toggle() As MITOGGLE
        Get
            Return _Toggle
        End Get
        Set(ByVal NewValue As MITOGGLE)
            _Toggle = NewValue
        End Set
    End Property

    ''' <summary>
    ''' These defaults use the units Load produces: kHz for the limits, and a plain number for the
    ''' ratio.
    ''' </summary>
    Dim _TestF1AvgLow As Double = 225
    Public Property TestF1AvgLow() As Double
        Get
            Return _TestF1AvgLow
        End Get
        Set(ByVal Value As Double)
            _TestF1AvgLow = Value
        End Set
    End Property

	Dim _TestF1AvgLow2 As Double = 450
    Public Property TestF1AvgLow2() As Double
        Get
            Return _TestF1AvgLow2
        End Get
        Set(ByVal Value As Double)
            _TestF1AvgLow2 = Value
        End Set
    End Property

    Dim _TestF1AvgHigh As Double = 275
    Public Property TestF1AvgHigh() As Double
        Get
            Return _TestF1AvgHigh
        End Get
        Set(ByVal Value As Double)
            _TestF1AvgHigh = Value
        End Set
    End Property

	Dim _TestF1AvgHigh2 As Double = 550
    Public Property TestF1AvgHigh2() As Double
        Get
            Return _TestF1AvgHigh2
        End Get
        Set(ByVal Value As Double)
            _TestF1AvgHigh2 = Value
        End Set
    End Property

    Dim _TestF2Max As Double = 185
    Public Property TestF2Max() As Double
        Get
            Return _TestF2Max
        End Get
        Set(ByVal Value As Double)
            _TestF2Max = Value
        End Set
    End Property
		
	Dim _TestF2Max2 As Double = 370
    Public Property TestF2Max2() As Double
        Get
            Return _TestF2Max2
        End Get
        Set(ByVal Value As Double)
            _TestF2Max2 = Value
        End Set
    End Property

    Dim _TestF2F1ratio As Double = 0.8
    Public Property TestF2F1ratio() As Double
        Get
            Return _TestF2F1ratio
        End Get
        Set(ByVal Value As Double)
            _TestF2F1ratio = Value
        End Set
    End Property

End Class
