Imports System.IO
Imports Rendalor.SELDENO
Imports Rendalor.SELDENO.ULPPacketStructure
Imports Xunit

''' <summary>
''' Packet capture and decoding: the tester stand-in sends the burst of the device under test, the
''' program reads it through CaptureData as the Tx tab does and shows the packet's contents.
''' </summary>
<Collection("StandIn")>
Public Class CaptureTests
    Inherits StandInTest

    ' The LE test packet payload PRBS9, least significant bit first.
    Private Const Prbs9Payload As String = "FF C1 FB E8 4C 90 72 8B E7 B3 51 89 63 AB 23 23 02 84 18 72 AA 61 2F 3B 51 A8 E5 37 49 FB C9 CA 0C 18 53 2C FD"

    Private ReadOnly contents As ULP_Packet_Contents = Global.Rendalor.SELDENO.My.MyProject.Forms.ULP_Packet_Contents

    Public Sub New()
        server.DUT.Active = True
        MT8852B_Instr = New VisaUtils.Instrument
        MT8852B_Instr.OpenInstrument("GPIB0::27::INSTR")
        ' LoadInterpFilter reads the program's folder, which under the test host is not this one.
        InterpFilter = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(GetType(CaptureTests).Assembly.Location), "InterpFilt.dat")).Skip(1).Select(Function(line) Val(line)).ToArray
        main.LE_1_Radio_TX.Checked = True
        main.cmbTrigger.SelectedIndex = 1
        main.optRefPacket.Checked = True
        main.ULPPacketDetailsShown = True
        For Each label As Control In {contents.lblSyncWord, contents.lblHeader, contents.lblLength, contents.lblPayload, contents.lblCRC}
            label.Text = ""
        Next
    End Sub

    ''' <summary>Sets the device's packet and the capture period it needs, then captures.</summary>
    Private Sub CaptureFromDevice(ByVal pattern As String, ByVal length As Integer)
        server.DUT.Pattern = pattern
        server.DUT.PayloadLength = length
        PayloadLength = CStr(length)
        main.txtCapturePeriod.Text = (GetUlpMeasSize() / 1000).ToString()
        main.txtCapturePeriod_Enter(Nothing, Nothing)
        Assert.True(CaptureData(1, False, False))
    End Sub

    Private Function Shown() As String
        Return String.Join("|", contents.lblSyncWord.Text, contents.lblHeader.Text, contents.lblLength.Text, contents.lblPayload.Text, contents.lblCRC.Text)
    End Function

    <Fact>
    Public Sub CaptureDecodesThePacketTheDeviceSends()
        CaptureFromDevice("PRBS9", 37)
        Assert.False(CRCHasFailed)
        Dim crc As New BinaryUtils.CRC(24, &H65BUL)
        Dim pdu As Byte() = New Byte() {0, 37}.Concat(Prbs9Payload.Split(" "c).Select(Function(b) Convert.ToByte(b, 16))).ToArray
        ' The length field 0x25 is shown plus one.
        Dim expected As String = "71764129|00|0x26 (38 )|" & Prbs9Payload & "|" & crc.GenerateCRC(pdu, &H555555UI).ToString("X6")
        Assert.Equal(expected, Shown())
        ' LE 2M: the tester gives 8 samples a symbol.
        main.LE_2_Radio_TX_CheckedChanged(Nothing, Nothing)
        server.DUT.Phy = "2LE"
        server.DUT.CaptureType = "2LE"
        Try
            CaptureFromDevice("PRBS9", 37)
            Assert.False(CRCHasFailed)
            Assert.Equal(expected, Shown())
        Finally
            main.LE_1_Radio_TX_CheckedChanged(Nothing, Nothing)
            server.DUT.Phy = "BLE"
            server.DUT.CaptureType = "BLE"
        End Try
    End Sub

    <Fact>
    Public Sub SavedCaptureLoadsBackAsTheSamePacket()
        CaptureFromDevice("11110000", 10)
        Dim decoded As String = Shown()
        Assert.Contains("|0F 0F 0F 0F 0F 0F 0F 0F 0F 0F|", decoded)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        main.menuSaveCapData.Enabled = True
        main.menuLoadCapData.Enabled = True
        AcceptDialog(file)
        main.menuSaveCapData.PerformClick()
        contents.lblPayload.Text = ""
        contents.lblCRC.Text = ""
        AcceptDialog(file)
        main.menuLoadCapData.PerformClick()
        Assert.Equal(decoded, Shown())
        Assert.False(CRCHasFailed)
        ' Rows saved with a decimal comma: -7.5 kHz at -81 dBm, 12.5 kHz at 0 dBm.
        Dim lines As String() = IO.File.ReadAllLines(file)
        lines(3) = "0,-7,5,-81"
        lines(4) = "1,12,5,0"
        IO.File.WriteAllLines(file, lines)
        AcceptDialog(file)
        main.menuLoadCapData.PerformClick()
        IO.File.Delete(file)
        Assert.Equal({-7.5, 12.5}, RawSamples.FreqSamples.Take(2))
        Assert.Equal({-81.0, 0.0}, RawSamples.MagSamples.Take(2))
    End Sub

    <Fact>
    Public Sub CorruptedBitFailsTheCrc()
        CaptureFromDevice("PRBS9", 37)
        ' Inverts the first payload symbol: 8 preamble, 32 address, 16 header symbols after the start.
        For i As Long = SyncOffset + 56 * OverSampleBy To SyncOffset + 57 * OverSampleBy - 1
            RawSamples.FreqSamples(i) = -RawSamples.FreqSamples(i)
        Next
        ProcessCapture(1, SampleLength)
        Assert.True(CRCHasFailed)
        Assert.StartsWith("FE C1 FB", contents.lblPayload.Text)
    End Sub

    <Fact>
    Public Sub WrongAccessAddressFindsNoPacket()
        ' No stretch of the device's burst matches this address closely enough to pass the correlator.
        main.txtDataPktSyncWord.Text = "A1B2C3D4"
        Try
            CaptureFromDevice("PRBS9", 37)
        Finally
            main.txtDataPktSyncWord.Text = "71764129"
        End Try
        Assert.Equal(-1, SyncOffset)
        Assert.Equal("||||", Shown())
    End Sub

    ''' <summary>Each part as name:end/size in symbols, up to the end of the packet.</summary>
    Private Shared Function Walk(ByVal colour As PktColour, ByVal preamble As ULP_PART_SIZES, ByVal cteInfo As ULP_PART_SIZES, ByVal cte As ULP_PART_SIZES) As String
        Dim parts As New List(Of String)
        Do
            Dim part As PktColour.PosColourInfo = colour.GetNextPosition(preamble, cteInfo, cte)
            If part.Position = 0 Then Return String.Join(" ", parts)
            parts.Add(part.name & ":" & part.Position & "/" & part.Size)
        Loop
    End Function

    <Fact>
    Public Sub PacketColoursWalkTheFieldsOfEachPacketType()
        Dim start As String = "Preamble:8/8 Sync Word:40/32 Header:48/8 Length:56/8 "
        Assert.Equal(start & "Payload:352/296 CRC:376/24",
                     Walk(New PktColour(ULPPacketTypes.ULPAdvertPktType, 296, ULPAdvertTypes.REFERENCE, 0), ULP_PART_SIZES.LE_1M_PREAMBLE, 0, 0))
        Assert.Equal(start & "AdvA:104/48 AdvData:152/48 CRC:176/24",
                     Walk(New PktColour(ULPPacketTypes.ULPAdvertPktType, 96, ULPAdvertTypes.ADV_IND, 0), ULP_PART_SIZES.LE_1M_PREAMBLE, 0, 0))
        Assert.Equal(start & "AdvA:104/48 InitA:152/48 CRC:176/24",
                     Walk(New PktColour(ULPPacketTypes.ULPAdvertPktType, 96, ULPAdvertTypes.ADV_DIRECT_IND, 0), ULP_PART_SIZES.LE_1M_PREAMBLE, 0, 0))
        Assert.Equal(start & "ScanA:104/48 AdvA:152/48 CRC:176/24",
                     Walk(New PktColour(ULPPacketTypes.ULPScanReqPktType, 96, 0, 0), ULP_PART_SIZES.LE_1M_PREAMBLE, 0, 0))
        Assert.Equal(start & "InitA:104/48 AdvA:152/48 LLData:328/176 CRC:352/24",
                     Walk(New PktColour(ULPPacketTypes.ULPInitReqPktType, 272, 0, 0), ULP_PART_SIZES.LE_1M_PREAMBLE, 0, 0))
        Assert.Equal(start & "Opcode:64/8 CtrData:88/24 CRC:112/24",
                     Walk(New PktColour(ULPPacketTypes.ULPDataCtrlReqPktType, 32, 0, 3), ULP_PART_SIZES.LE_1M_PREAMBLE, 0, 0))
        ' An empty data packet has no payload part; LE 2M has 16 preamble symbols and CTE parts.
        Assert.Equal("Preamble:16/16 Sync Word:48/32 Header:56/8 Length:64/8 CTEInfo:72/8 CRC:96/24 CTE:256/160",
                     Walk(New PktColour(ULPPacketTypes.ULPDataCtrlReqPktType, 0, 0, 1), ULP_PART_SIZES.LE_2M_PREAMBLE, ULP_PART_SIZES.LE_CTEINFO, 160))
    End Sub

End Class
