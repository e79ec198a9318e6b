Imports Xunit

''' <summary>
''' One instrument stand-in for every test that talks to the tester; the VISA replacement finds it
''' through VISA_PORT_BASE.
''' </summary>
Public Class StandInFixture
    Implements IDisposable

    Public ReadOnly Server As StandIn.Server

    Public Sub New()
        Dim portBase As Integer = StandIn.Server.FreePortBase()
        Environment.SetEnvironmentVariable("VISA_PORT_BASE", CStr(portBase))
        Server = New StandIn.Server(portBase)
        Server.Start()
    End Sub

    ''' <summary>
    ''' Connects as the program does: finds the MT8852B at address 27, hands the tester CONT and
    ''' builds the driver on its session.
    ''' </summary>
    Public Function Connect(Optional ByRef session As NationalInstruments.VisaNS.MessageBasedSession = Nothing) As Rendalor.SELDENO.MT8852B.Instrument
        Dim gpib As New Rendalor.SELDENO.VisaUtils.Util
        gpib.FindInstruments()
        For Each device As Rendalor.SELDENO.VisaUtils.Instrument In gpib.Instruments
            If device.Model = "MT8852B" And device.Address = 27 Then
                device.mbSession.Write("CONT")
                device.mbSession.Timeout = 10000
                session = device.mbSession
                Return New Rendalor.SELDENO.MT8852B.Instrument(device.mbSession, Nothing)
            End If
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
    End Sub
End Class
