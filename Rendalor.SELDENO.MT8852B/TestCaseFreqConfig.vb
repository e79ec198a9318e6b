' Keeps the low, medium and high test frequencies and their on/off selection for one test in one
' script. It exchanges only the selection flags with the instrument, through commands built from
' the test name and script number. Load and Save are protected, so only this class and derived
' classes can call them. The FREQS enum indexes both arrays, and each indexed accessor rejects any
' value but its first three.
Imports NationalInstruments.VisaNS
Public Class TestCaseFreqConfig
    Private _gpib As NationalInstruments.VisaNS.MessageBasedSession
    Private _ScriptNumber As Integer = 1
    Private _TestName As String = "LEOP"


    ''' <summary>
    ''' Sets defaults of 2402, 2440 and 2480 MHz with all three selected. The arrays are created
    ''' with the instance, so these index writes are valid.
    ''' </summary>
    Public Sub New(ByVal gpib As NationalInstruments.VisaNS.MessageBasedSession, ByVal scriptNumber As Integer, ByVal TestName As String)
        _gpib = gpib
        _ScriptNumber = scriptNumber
        _TestName = TestName
        _Frequencys(0) = 2402
        _Frequencys(1) = 2440
        _Frequencys(2) = 2480
        _FreqSelected(0) = True
        _FreqSelected(1) = True
        _FreqSelected(2) = True
    End Sub

    ''' <summary>
    ''' Several names alias the same four values; for example, LOW, F1 and LOWFREQ are all 0.
    ''' SUMMARY and MULTI (3) name no array slot.
    ''' </summary>
    Public Enum FREQS
        LOWFREQ = 0
        MEDFREQ
        HIGHFREQ
        SUMMARY
        LOW = LOWFREQ
        MID = MEDFREQ
        MIDFREQ = MEDFREQ
        HIGH = HIGHFREQ
        HI = HIGHFREQ
        F1 = LOWFREQ
        F2 = MEDFREQ
        F3 = HIGHFREQ
        MULTI = SUMMARY
    End Enum

    ''' <summary>
    ''' Works on the value, so aliases resolve the same way: FreqName(FREQS.HI) returns "High".
    ''' </summary>
    Public Shared Function FreqName(ByVal idx As FREQS) As String
        Select Case idx
            Case FREQS.LOWFREQ
                Return "Low"
            Case FREQS.MEDFREQ
                Return "Medium"
            Case FREQS.HIGHFREQ
                Return "High"
            Case FREQS.SUMMARY
                Return "Summary"
            Case Else
                Return "Unknown"
        End Select
    End Function

    Protected Sub Load()
        ' With TestName "LEOP" and script 1, this sends "LEOPCFG? 1,LFREQSEL". Any reply
        ' containing ON selects the frequency.
        _FreqSelected(0) = IIf(_gpib.Query(_TestName & "CFG? " & _ScriptNumber & ",LFREQSEL").Contains("ON"), True, False)
        _FreqSelected(1) = IIf(_gpib.Query(_TestName & "CFG? " & _ScriptNumber & ",MFREQSEL").Contains("ON"), True, False)
        _FreqSelected(2) = IIf(_gpib.Query(_TestName & "CFG? " & _ScriptNumber & ",HFREQSEL").Contains("ON"), True, False)
    End Sub
    Protected Sub Save()
        ' Writes, for example, "LEOPCFG 1,MFREQSEL,OFF". The frequency values themselves are not
        ' sent.
        _gpib.Write(_TestName & "CFG " & _ScriptNumber & ",LFREQSEL," & IIf(_FreqSelected(0), "ON", "OFF"))
        _gpib.Write(_TestName & "CFG " & _ScriptNumber & ",MFREQSEL," & IIf(_FreqSelected(1), "ON", "OFF"))
        _gpib.Write(_TestName & "CFG " & _ScriptNumber & ",HFREQSEL," & IIf(_FreqSelected(2), "ON", "OFF"))
    End Sub
    'index = 0 = Low, 1 = Medium, 2 = High
    Private _Frequencys(2) As Long
    ''' <summary>
    ''' As the default property, it lets obj(FREQS.MID) read or write the medium slot.
    ''' </summary>
    Default Public Property Frequencys(ByVal index As FREQS) As Long
        Set(ByVal Value As Long)
            If ((index <> FREQS.HIGHFREQ) And (index <> FREQS.LOWFREQ) And (index <> FREQS.MEDFREQ)) Then
                Throw New ArgumentException("Invalid Frequency Index. 0 = Low, 1 = Medium, 2 = High")
            End If

            ' Only even MHz values from 2402 to 2480 pass. For example, 2441 (odd) and 2482 (too
            ' high) are rejected and the slot keeps its old value.
            If ((Value < 2402) Or (Value > 2480) Or ((Value Mod 2) <> 0)) Then
                Throw New ArgumentException("Out of Range. Valid frequencys must be even and between 2402MHz and 2480 MHz.")
            End If
            _Frequencys(index) = Value
        End Set
        Get
            If ((index <> FREQS.HIGHFREQ) And (index <> FREQS.LOWFREQ) And (index <> FREQS.MEDFREQ)) Then
                Throw New ArgumentException("Invalid Frequency Index. 0 = Low, 1 = Medium, 2 = High")
            End If
            Return _Frequencys(index)
        End Get
    End Property
    Private _FreqSelected(2) As Boolean
    Public Property FreqSelected(ByVal index As FREQS) As Boolean
        Set(ByVal Value As Boolean)
            If ((index <> FREQS.HIGHFREQ) And (index <> FREQS.LOWFREQ) And (index <> FREQS.MEDFREQ)) Then
                Throw New ArgumentException("Invalid Frequency Index. 0 = Low, 1 = Medium, 2 = High")
            End If
            _FreqSelected(index) = Value
        End Set
        Get
            If ((index <> FREQS.HIGHFREQ) And (index <> FREQS.LOWFREQ) And (index <> FREQS.MEDFREQ)) Then
                Throw New ArgumentException("Invalid Frequency Index. 0 = Low, 1 = Medium, 2 = High")
            End If
            Return _FreqSelected(index)
        End Get
    End Property

End Class
