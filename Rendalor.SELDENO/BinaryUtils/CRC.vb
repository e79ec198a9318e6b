' Computes a bit-serial CRC over a byte array, least significant bit of each byte first. Register
' width and polynomial are fixed at construction. Each call starts from the caller's seed, so one
' result can seed the next call and continue the CRC.
Namespace BinaryUtils
Public Class CRC

    Dim Table(255) As ULong
    Dim Order As Integer
    Dim ulPolynomial As ULong

    Public Function GenerateCRC(ByVal buff() As Byte, ByVal Seed As UInteger) As UInteger
        ' A null buffer returns Nothing, which as a UInteger is 0.
        If buff Is Nothing Then Return Nothing
        Dim b As Integer, byread As Byte
        'Loop all bytes
        For b = 0 To buff.Length - 1
            byread = buff(b)
            Dim i As Integer
            'Loop 8 times
            For i = 0 To 7
                Dim bit As UInteger = byread And 1
                ' The input bit is XORed with the register's top bit (bit Order-1). When they
                ' differ, the register shifts and takes the polynomial.
                If ((bit Xor (Seed >> (Order - 1))) And 1) Then
                    Seed = (Seed << 1) Xor ulPolynomial
                    Seed = Seed And &HFFFFFFUL
                Else
                    Seed <<= 1
                    Seed = Seed And &HFFFFFFUL
                End If
                byread >>= 1
            Next i
        Next b
        Return Seed
    End Function

    Public Sub New(ByVal CRCOrder As Integer, ByVal ulPoly As ULong)
        Order = CRCOrder
        ' With Order 24, 2^24-1 is &HFFFFFF, so &H65B is kept whole.
        ulPolynomial = ulPoly And ((2 ^ Order) - 1)
    End Sub

    Public Sub example()
        Dim myCRC As New CRC(24, &H65BUL)
        Dim GoodCRC, CurrentSeed As UInteger
        GoodCRC = &H555555UI
        Dim myCode() As Byte = {&H1, &H25}
        ' The first result seeds the second run, carrying the CRC across both buffers.
        CurrentSeed = myCRC.GenerateCRC(myCode, GoodCRC)
        'Try now with 37 bytes of value 0xF0
        Dim NewCode(36) As Byte
        For i As Integer = 0 To 36
            NewCode(i) = &HF0
        Next i
        Dim NewSeed As UInteger = myCRC.GenerateCRC(NewCode, CurrentSeed)
    End Sub

End Class
End Namespace
