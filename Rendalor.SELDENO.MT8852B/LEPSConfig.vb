''' <summary>
''' Holds one script's LEPS test settings and moves them to and from the instrument as LEPSCFG
''' commands over a VISA message session. Load queries each setting, picks a field from the
''' comma-separated reply and parses it with a fixed culture. Save writes the fields back and waits
''' for completion. SetDefaultSettings resets the instrument's copy, then calls Load so the local
''' fields match it. Property setters change only the local copy, except Selected, which also writes
''' at once for scripts above 2; the three frequencies live in the base class, indexed by FREQS.
''' </summary>
Public Class LEPSConfig
    Inherits TestCaseFreqConfig
    Implements CommonCfg
    Dim _gpib As NationalInstruments.VisaNS.MessageBasedSession
    ''' <summary>
    ''' A fixed culture means decimals parse and format with a full stop, whatever the PC's regional
    ''' settings are.
    ''' </summary>
    Dim locale As System.Globalization.CultureInfo
    Dim _ScriptNumber As Integer
    Const _TestName As String = "LEPS"
    Dim _Selected As Boolean
    ''' <summary>
    ''' These defaults apply only until Load or SetDefaultSettings overwrites them from the
    ''' instrument.
    ''' </summary>
    Dim _NumberOfPackets As Int64 = 10
    Dim _TestRef As Double = 0.25
    Dim _CTESlot1us As Boolean = False
    Dim _CTESlot2us As Boolean = True
    Dim _TestSlot As Double = 0.25
    Dim _SlotDuration As Integer = 1

    Dim _NoOfAntenna As Integer = 2
    Dim _AntMode As String = "Manual"
    ''' <summary>
    ''' The value "0" makes Save send a zero switch list instead of a custom pattern.
    ''' </summary>
    Dim _Ant_Pattern As String = "0"
    Dim _Ant_Switch As String = "A"

    Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal ScriptNumber As Integer)
        MyBase.New(gpib, ScriptNumber, _TestName)
        _gpib = gpib
        _ScriptNumber = ScriptNumber
        locale = New System.Globalization.CultureInfo("en-GB")

    End Sub

#Region "Default Settings"
    Public Sub SetDefaultSettings() Implements CommonCfg.SetDefaultSettings

        ' The instrument is reset first, and Load then copies its new defaults into the local
        ' fields.
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",DEFAULT")
        Load()
    End Sub

#End Region

#Region "TestName Property"

    Public Function TestName() As String Implements CommonCfg.TestName
        Return _TestName
    End Function

#End Region

#Region "Select Property (Not Used)"
    Public Property Selected() As Boolean Implements CommonCfg.Selected
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            ' Scripts 1 and 2 get no SCPTCFG command here, matching Save, which skips the
            ' selection write for them too.
            If (_ScriptNumber > 2) Then
                _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEPS," & IIf(_Selected, "ON", "OFF"))
            End If
        End Set
    End Property
#End Region

#Region "Load and Save Commands"
    Public Sub Load() Implements CommonCfg.Load
        ' The value is in reply field 3 and is divided by 10^6 to give whole megahertz, so a field
        ' value of 2402000000 becomes 2402.
        Me(FREQS.LOWFREQ) = CLng(Double.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",LTXFREQ,FREQ").Split(",")(3), locale.NumberFormat) / (10 ^ 6))
        Me(FREQS.MEDFREQ) = CLng(Double.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",MTXFREQ,FREQ").Split(",")(3), locale.NumberFormat) / (10 ^ 6))
        Me(FREQS.HIGHFREQ) = CLng(Double.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",HTXFREQ,FREQ").Split(",")(3), locale.NumberFormat) / (10 ^ 6))
        ' This reply carries its value in field 2, one position earlier than the frequency
        ' replies.
        _NumberOfPackets = Integer.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",NUMPKTS").Split(",")(2), locale.NumberFormat)
        ' Boolean.Parse accepts only "True" or "False", in any letter case, and throws on any
        ' other text.
        _CTESlot1us = Boolean.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",CTESLOT, 1US").Split(",")(3))
        _CTESlot2us = Boolean.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",CTESLOT, 2US").Split(",")(3))
        _NoOfAntenna = Integer.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",NUMANT").Split(",")(2), locale.NumberFormat)
        _AntMode = _gpib.Query("LEPSCFG? " & _ScriptNumber & ",NUMANTMODE").Split(",")(2)
        ' Ant_Pattern and SlotDuration are never read back, so they keep their local values.
        _Ant_Switch = _gpib.Query("LEPSCFG? " & _ScriptNumber & ",ANTSWPAT").Split(",")(2)
        _TestRef = Double.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",REFPWRLIM").Split(",")(2), locale.NumberFormat)
        _TestSlot = Double.Parse(_gpib.Query("LEPSCFG? " & _ScriptNumber & ",SLOTPWRLIM").Split(",")(2), locale.NumberFormat)

    End Sub
    Public Overloads Sub Save() Implements CommonCfg.Save

        ' The instrument is switched to script mode before any configuration is written.
        _gpib.Write("OPMD SCRIPT")

        ' A Boolean concatenated into the command becomes "True" or "False", the same text that
        ' Load parses.
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",CTESLOT, 1US," & CTESlot1us)
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",CTESLOT, 2US," & CTESlot2us)
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",NUMANT," & String.Format(locale.NumberFormat, _NoOfAntenna))
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",NUMANTMODE," & String.Format(locale.NumberFormat, _AntMode))
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",ANTSWPAT," & String.Format(locale.NumberFormat, _Ant_Switch))

        If _Ant_Pattern = "0" Then
            _gpib.Write("LEPSCFG " & _ScriptNumber & ",ANTSWLIST," & String.Format(locale.NumberFormat, "0"))
        Else

            ' The length is the count of comma-separated entries, so "0,1,0,1" sends SWPATLEN 4
            ' before the list itself.
            Dim Len As Integer = _Ant_Pattern.Split(",").Length
            _gpib.Write("LEPSCFG " & _ScriptNumber & ",SWPATLEN," & String.Format(locale.NumberFormat, Len))
            _gpib.Write("LEPSCFG " & _ScriptNumber & ",ANTSWLIST," & String.Format(locale.NumberFormat, _Ant_Pattern))      'From ACB_4.11.2.2.22
        End If

        ' *OPC? blocks until the instrument has finished the preceding writes.
        _gpib.Query("*OPC?")

        ' Scripts 1 and 2 receive only the CTE and antenna settings above. Frequencies, packet
        ' count, power limits and selection are written only for scripts 3 and up.
        If _ScriptNumber < 3 Then
            Exit Sub
        End If

        MyBase.Save()

        ' Frequencies are stored in megahertz, so the MHZ suffix mirrors the division in Load.
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",LTXFREQ,FREQ," & String.Format(locale.NumberFormat, Me(FREQS.LOWFREQ)) & "MHZ")
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",MTXFREQ,FREQ," & String.Format(locale.NumberFormat, Me(FREQS.MEDFREQ)) & "MHZ")
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",HTXFREQ,FREQ," & String.Format(locale.NumberFormat, Me(FREQS.HIGHFREQ)) & "MHZ")
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",NUMPKTS," & String.Format(locale.NumberFormat, _NumberOfPackets))
        ' The fixed culture turns 0.25 into "0.25" rather than "0,25".
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",REFPWRLIM," & String.Format(locale.NumberFormat, "{0}", _TestRef))
        _gpib.Write("LEPSCFG " & _ScriptNumber & ",SLOTPWRLIM," & String.Format(locale.NumberFormat, "{0}", _TestSlot))

        _gpib.Write("SCPTCFG " & _ScriptNumber & ",LEPS," & IIf(_Selected, "ON", "OFF"))

        ' A second *OPC? waits for the frequency, limit and selection writes to complete.
        _gpib.Query("*OPC?")

    End Sub
#End Region


#Region " NumberOfPackets Property"
    Public Property NumberOfPackets() As Long
        Get
            Return _NumberOfPackets
        End Get
        Set(ByVal value As Long)
            ' Only even counts from 0 to 10000 are accepted, so 11 and 10002 throw and 0 passes.
            If value < 0 Or value > 10000 Or ((value Mod 2) <> 0) Then
                Throw New System.ArgumentException("Out of Range. Number of packets must be an even number and between 0 and 10,000")
            End If
            _NumberOfPackets = value
        End Set
    End Property
    Public Property TestRef() As Double
        Get
            Return _TestRef
        End Get
        Set(ByVal value As Double)
            _TestRef = value
        End Set
    End Property
    Public Property CTESlot1us() As Boolean
        Get
            Return _CTESlot1us
        End Get
        Set(ByVal value As Boolean)
            _CTESlot1us = value
        End Set
    End Property
    Public Property CTESlot2us() As Boolean
        Get
            Return _CTESlot2us
        End Get
        Set(ByVal value As Boolean)
            _CTESlot2us = value
        End Set
    End Property
    Public Property TestSlot() As Double
        Get
            Return _TestSlot
        End Get
        Set(ByVal value As Double)
            _TestSlot = value
        End Set
    End Property

    ''' <summary>
    ''' SlotDuration is kept only locally; neither Load nor Save sends it to the instrument.
    ''' </summary>
    Public Property SlotDuration() As Integer
        Get
            Return _SlotDuration
        End Get
        Set(ByVal value As Integer)
            _SlotDuration = value
        End Set
    End Property
#End Region

#Region "No. of Antenna and Ant Pattern"
    Public Property NoOfAntenna As Integer
        Get
            Return _NoOfAntenna
        End Get
        Set(ByVal value As Integer)
            _NoOfAntenna = value
        End Set
    End Property

    Public Property AntMode As String
        Get
            Return _AntMode
        End Get
        Set(ByVal value As String)
            _AntMode = value
        End Set
    End Property

    ''' <summary>
    ''' Save treats the exact string "0" specially; any other value is sent as a comma-separated
    ''' switch list along with its entry count.
    ''' </summary>
    Public Property Ant_Pattern As String
        Get
            Return _Ant_Pattern
        End Get
        Set(ByVal value As String)
            _Ant_Pattern = value
        End Set
    End Property

    Public Property Ant_Switch As String
        Get
            Return _Ant_Switch
        End Get
        Set(ByVal value As String)
            _Ant_Switch = value
        End Set
    End Property
#End Region
End Class
