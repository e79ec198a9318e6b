Namespace ULPPacketStructure

    ''' <summary>
    ''' Sizes of the packet's parts in symbols (one bit a symbol on the uncoded PHYs).
    ''' </summary>
    Public Enum ULP_PART_SIZES
        PREAMBLE = 8
        LE_1M_PREAMBLE = 8
        LE_2M_PREAMBLE = 16
        LE_CTEINFO = 8
        ACCESS_ADDRESS = 32
        HEADER = 8
        LENGTH = 8
        CRC = 24
    End Enum

    ''' <summary>
    ''' ULPMeasuredPktType is no packet type of its own: as the packet to test it accepts any.
    ''' BleAdvert, BleData and BlePacket are the names the measurement options use.
    ''' </summary>
    Public Enum ULPPacketTypes
        ULPMeasuredPktType
        ULPAdvertPktType
        ULPScanReqPktType
        ULPDataCtrlReqPktType
        ULPInitReqPktType
        BleAdvert = ULPAdvertPktType
        BleData = ULPDataCtrlReqPktType
        BlePacket = ULPMeasuredPktType
    End Enum

    ''' <summary>
    ''' PDU type of an advertising channel packet (the header's low 4 bits). REFERENCE marks a
    ''' reference (test) packet, whose PDU type names its payload pattern instead.
    ''' </summary>
    Public Enum ULPAdvertTypes
        ADV_IND
        ADV_DIRECT_IND
        ADV_NONCONN_IND
        SCAN_REQ
        SCAN_RSP
        CONNECT_REQ
        ADV_SCAN_IND
        REFERENCE = 16
    End Enum

    Public Class ULPPacket

        Public Class AdvertHeader
            Public HeaderType As ULPAdvertTypes
        End Class

        Public Class AdvertFields
            Public Header As New AdvertHeader
        End Class

        Public Class CtrlFields
            ''' <summary>LLID of a data channel packet: 3 for an LL control PDU.</summary>
            Public DataControlType As Integer
        End Class

        Public PacketType As ULPPacketTypes
        Public AdvertPDU As New AdvertFields
        Public CtrlPDU As New CtrlFields
        Public Header As Byte
        Public Payload As Byte() = {}
        Public DataInitCRC As UInteger
        ''' <summary>Preamble, sync word, header, length, CTEInfo, payload and CRC, in hex.</summary>
        Public PacketInfo As String() = {"", "", "", "0", "0", "", ""}

        Public Overrides Function ToString() As String
            Return String.Join(" ", PacketInfo)
        End Function

    End Class

    Public Class ULPSyncWord

        Public AccessAddress As ULong

        ''' <summary>
        ''' Correlation template, one value a symbol in air order (least significant bit first):
        ''' +1 for a 1 (positive deviation), -1 for a 0.
        ''' </summary>
        Public Function ToDoubleArray() As Double()
            Dim template(ULP_PART_SIZES.ACCESS_ADDRESS - 1) As Double
            For i As Integer = 0 To template.Length - 1
                template(i) = If(((AccessAddress >> i) And 1UL) = 1UL, 1.0, -1.0)
            Next
            Return template
        End Function

    End Class

    ''' <summary>
    ''' Turns frequency samples into bits and the bits into the packet's fields: bytes least
    ''' significant bit first, the CRC from bit 23 down to bit 0.
    ''' </summary>
    Public Class ULPDecoder

        Private ReadOnly bits As New List(Of Boolean)

        ''' <summary>
        ''' One bit a symbol, read every overSample samples from start (the middle of the first
        ''' symbol): 1 where the frequency is above initOffset.
        ''' </summary>
        Public Sub DecodeFreqSamples(ByVal samples As Double(), ByVal initOffset As Single, ByVal start As Long, ByVal length As Long, ByVal overSample As Integer)
            bits.Clear()
            For i As Long = start To Math.Min(start + length, samples.Length) - 1 Step overSample
                bits.Add(samples(i) > initOffset)
            Next
        End Sub

        ''' <summary>Count bits from symbol first, least significant first; bits past the end read 0.</summary>
        Private Function Value(ByVal first As Integer, ByVal count As Integer) As ULong
            Dim v As ULong = 0
            For i As Integer = count - 1 To 0 Step -1
                v = (v << 1) Or If(first + i < bits.Count AndAlso bits(first + i), 1UL, 0UL)
            Next
            Return v
        End Function

        Public Function DecodeLength(ByVal preamble As ULP_PART_SIZES, ByVal cteInfo As ULP_PART_SIZES) As Integer
            Return CInt(Value(preamble + ULP_PART_SIZES.ACCESS_ADDRESS + ULP_PART_SIZES.HEADER, ULP_PART_SIZES.LENGTH))
        End Function

        Private Function PayloadStart(ByVal preamble As ULP_PART_SIZES, ByVal cteInfo As ULP_PART_SIZES) As Integer
            Return preamble + ULP_PART_SIZES.ACCESS_ADDRESS + ULP_PART_SIZES.HEADER + ULP_PART_SIZES.LENGTH + cteInfo
        End Function

        Public Function DecodeCRC(ByVal preamble As ULP_PART_SIZES, ByVal cteInfo As ULP_PART_SIZES) As UInteger
            Dim first As Integer = PayloadStart(preamble, cteInfo) + DecodeLength(preamble, cteInfo) * 8
            Dim crc As UInteger = 0
            For i As Integer = 0 To ULP_PART_SIZES.CRC - 1
                crc = (crc << 1) Or CUInt(Value(first + i, 1))
            Next
            Return crc
        End Function

        ''' <summary>
        ''' A reference (test) packet is told by isRefPacket; otherwise the advertising access
        ''' address marks an advertising channel packet and any other a data channel packet.
        ''' </summary>
        Public Function DecodePacket(ByVal isRefPacket As Boolean, ByVal preamble As ULP_PART_SIZES, ByVal cteInfo As ULP_PART_SIZES) As ULPPacket
            Dim pkt As New ULPPacket
            Dim address As ULong = Value(preamble, ULP_PART_SIZES.ACCESS_ADDRESS)
            Dim length As Integer = DecodeLength(preamble, cteInfo)
            pkt.Header = CByte(Value(preamble + ULP_PART_SIZES.ACCESS_ADDRESS, ULP_PART_SIZES.HEADER))
            ' The CRC covers a CTEInfo with the payload, so Payload starts with it when there is one.
            Dim cteInfoStart As Integer = PayloadStart(preamble, cteInfo) - cteInfo
            ReDim pkt.Payload(length + cteInfo \ 8 - 1)
            For i As Integer = 0 To pkt.Payload.Length - 1
                pkt.Payload(i) = CByte(Value(cteInfoStart + 8 * i, 8))
            Next

            If isRefPacket Then
                pkt.PacketType = ULPPacketTypes.ULPAdvertPktType
                pkt.AdvertPDU.Header.HeaderType = ULPAdvertTypes.REFERENCE
            ElseIf address = &H8E89BED6UL Then
                pkt.AdvertPDU.Header.HeaderType = CType(pkt.Header And &HF, ULPAdvertTypes)
                Select Case pkt.AdvertPDU.Header.HeaderType
                    Case ULPAdvertTypes.SCAN_REQ
                        pkt.PacketType = ULPPacketTypes.ULPScanReqPktType
                    Case ULPAdvertTypes.CONNECT_REQ
                        pkt.PacketType = ULPPacketTypes.ULPInitReqPktType
                    Case Else
                        pkt.PacketType = ULPPacketTypes.ULPAdvertPktType
                End Select
            Else
                pkt.PacketType = ULPPacketTypes.ULPDataCtrlReqPktType
                pkt.CtrlPDU.DataControlType = pkt.Header And 3
            End If

            pkt.PacketInfo = {Value(0, preamble).ToString("X" & (preamble \ 4)), address.ToString("X8"),
                              pkt.Header.ToString("X2"), length.ToString("X2"),
                              Value(cteInfoStart, cteInfo).ToString("X2"),
                              BitConverter.ToString(pkt.Payload.Skip(cteInfo \ 8).ToArray).Replace("-", " "),
                              DecodeCRC(preamble, cteInfo).ToString("X6")}
            Return pkt
        End Function

    End Class

    ''' <summary>
    ''' Walks the parts of a packet for plotting: each call gives the next part's end and size in
    ''' symbols from the packet start, its colour and name; Position 0 follows the last part.
    ''' </summary>
    Public Class PktColour

        Public Structure PosColourInfo
            Public Position As Long
            Public Size As Integer
            Public Colour As Color
            Public name As String
        End Structure

        Private ReadOnly payloadParts As New List(Of PosColourInfo)
        Private nextPart As Integer
        Private partEnd As Long

        ''' <summary>
        ''' lengthBits is the payload size; the payload splits into its packet type's fields, device
        ''' addresses taking 48 bits and an LL control opcode 8, the last field the rest.
        ''' </summary>
        Public Sub New(ByVal type As ULPPacketTypes, ByVal lengthBits As Integer, ByVal advType As ULPAdvertTypes, ByVal ctrlType As Integer)
            Dim names As String() = {"Payload"}
            Select Case type
                Case ULPPacketTypes.ULPAdvertPktType
                    If advType = ULPAdvertTypes.ADV_DIRECT_IND Then
                        names = {"AdvA", "InitA"}
                    ElseIf advType <> ULPAdvertTypes.REFERENCE Then
                        names = {"AdvA", "AdvData"}
                    End If
                Case ULPPacketTypes.ULPScanReqPktType
                    names = {"ScanA", "AdvA"}
                Case ULPPacketTypes.ULPInitReqPktType
                    names = {"InitA", "AdvA", "LLData"}
                Case ULPPacketTypes.ULPDataCtrlReqPktType
                    If ctrlType = 3 Then names = {"Opcode", "CtrData"}
            End Select

            Dim colours As Color() = {Color.Blue, Color.DarkCyan, Color.Purple}
            For i As Integer = 0 To names.Length - 1
                Dim size As Integer = If(i = names.Length - 1, lengthBits, Math.Min(If(names(i) = "Opcode", 8, 48), lengthBits))
                payloadParts.Add(Part(names(i), size, colours(i)))
                lengthBits -= size
            Next
        End Sub

        Private Shared Function Part(ByVal name As String, ByVal size As Integer, ByVal colour As Color) As PosColourInfo
            Return New PosColourInfo With {.name = name, .Size = size, .Colour = colour}
        End Function

        Public Function GetNextPosition(ByVal preamble As ULP_PART_SIZES, ByVal cteInfo As ULP_PART_SIZES, ByVal cte As ULP_PART_SIZES) As PosColourInfo
            Dim parts As New List(Of PosColourInfo) From {
                Part("Preamble", preamble, Color.Orange), Part("Sync Word", ULP_PART_SIZES.ACCESS_ADDRESS, Color.Red),
                Part("Header", ULP_PART_SIZES.HEADER, Color.Green), Part("Length", ULP_PART_SIZES.LENGTH, Color.Magenta),
                Part("CTEInfo", cteInfo, Color.Brown)}
            parts.AddRange(payloadParts)
            parts.Add(Part("CRC", ULP_PART_SIZES.CRC, Color.DarkGreen))
            parts.Add(Part("CTE", cte, Color.Goldenrod))
            parts.RemoveAll(Function(p) p.Size = 0)

            If nextPart >= parts.Count Then Return New PosColourInfo
            Dim info As PosColourInfo = parts(nextPart)
            nextPart += 1
            partEnd += info.Size
            info.Position = partEnd
            Return info
        End Function

    End Class

End Namespace
