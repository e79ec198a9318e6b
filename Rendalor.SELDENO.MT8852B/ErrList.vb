Imports NationalInstruments.VisaNS

''' <summary>
''' The tester's error list. ERRLST answers three "!"-separated fields: the internal HCI error
''' code (0 for none), the DSP status (0 for OK) and the error text, for example
''' "ERRLST 86!0!HCI CMD TIMEOUT".
''' </summary>
Public Class ErrList
    Private _gpib As MessageBasedSession
    Private _InternalHCIError As HCIERROR_ENUM
    Private _DSPStatus As DSPSTATUS_ENUM
    Private _ErrorText As String = ""

    Public Sub New(ByVal gpib As MessageBasedSession)
        _gpib = gpib
    End Sub

    Public ReadOnly Property InternalHCIError() As HCIERROR_ENUM
        Get
            Return _InternalHCIError
        End Get
    End Property

    Public ReadOnly Property DSPStatus() As DSPSTATUS_ENUM
        Get
            Return _DSPStatus
        End Get
    End Property

    Public ReadOnly Property EUTHardwareError() As Boolean
        Get
            Return _InternalHCIError = HCIERROR_ENUM.CoreReturnedHardwareErrorEvent
        End Get
    End Property

    ''' <summary>
    ''' Reads the error list; True when it holds an HCI error or a DSP status other than OK.
    ''' </summary>
    Public Function CheckErrorList() As Boolean
        Dim fields() As String = _gpib.Query("ERRLST").Trim.Split("!"c)
        _InternalHCIError = CType(Val(fields(0).Replace("ERRLST", "")), HCIERROR_ENUM)
        _DSPStatus = CType(Val(fields(1)), DSPSTATUS_ENUM)
        _ErrorText = fields(2).Trim
        Return _InternalHCIError <> 0 Or _DSPStatus <> DSPSTATUS_ENUM.OK
    End Function

    ''' <summary>
    ''' Throws DSPException when the last CheckErrorList found a DSP status other than OK.
    ''' </summary>
    Public Sub CheckDSPerror()
        If _DSPStatus <> DSPSTATUS_ENUM.OK Then
            Throw New Exceptions.DSPException("MT8852B DSP error " & CInt(_DSPStatus) & ": " & _ErrorText)
        End If
    End Sub
End Class
