Imports NationalInstruments.VisaNS
Imports Rendalor.SELDENO.VisaUtils
Imports Xunit

<Collection("StandIn")>
Public Class VisaUtilsTests
    Private ReadOnly standIn As StandInFixture

    Public Sub New(ByVal fixture As StandInFixture)
        standIn = fixture
    End Sub

    <Fact>
    Public Sub FindInstrumentsIdentifiesTheTesterAndListsOnlyAddressesThatAnswer()
        Dim gpib As New Util
        Assert.Equal(3, gpib.FindInstruments())
        Dim tester As Instrument = Nothing
        For Each device As Instrument In gpib.Instruments
            ' Address 5 is expected to stay silent, so it must not appear in the list.
            Assert.NotEqual(5, device.Address)
            If device.Address = 27 Then tester = device
        Next
        Assert.Equal("MT8852B", tester.Model)
        Assert.Equal(standIn.Server.Version, tester.Version)
        Assert.False(String.IsNullOrEmpty(tester.Serial))
    End Sub

    <Fact>
    Public Sub ReadWithNoReplyRaisesTimeout()
        Dim tester As New Instrument
        tester.OpenInstrument("GPIB0::27::INSTR")
        ' Nothing was written before the read, so no reply comes; the short timeout makes the read
        ' fail quickly.
        tester.mbSession.Timeout = 300
        Dim ex As VisaException = Assert.Throws(Of VisaException)(Function() tester.mbSession.ReadString())
        Assert.Equal(VisaException.ErrorTimeout, ex.ErrorCode)
    End Sub

End Class
