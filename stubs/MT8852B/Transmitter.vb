' Stand-in for the Anritsu MT8852B tester (a device): what the simulated device under test or the
' tester's generator is transmitting now, for the capture samples.
Public Class Transmitter
    Public Active As Boolean
    Public ChannelMHz As Integer = 2402
    Public Phy As String = "BLE"              ' BLE (LE 1M), 2LE, LR2, LR8
    Public PayloadLength As Integer = 37
    Public Pattern As String = "PRBS9"        ' PRBS9, 10101010, 11110000, ZEROS, ONES, or an HCI payload code "0".."7"
    Public AccessAddress As UInteger = &H71764129UI
    Public LevelDbm As Double = 0
    Public CteInfo As Integer                 ' CTEInfo byte of a CTE packet (CTETime, CTEType << 6), 0 for none
    Public CaptureType As String = "BLE"      ' last SETBLECAPTYP
End Class
