''' <summary>
''' Generates a pseudo-random bit sequence from a linear-feedback shift register held in a Long.
''' Each table row gives a register length, then tap positions, then -1 padding. Config must run
''' first: it picks the row for a length from 2 to 64, copies the taps and loads the seed, and
''' throws for other lengths. BitStream XORs the bits at the listed taps, places the result at bit
''' length-1, shifts the register right and returns its new low bit. Bytes configures the register,
''' then packs eight bits per byte with the first bit least significant.
''' </summary>
Public Class PRBS

    Private PRBSArray(,) As Integer = { _
        {2, 1, 0, -1, -1, -1, -1}, _
        {3, 1, 0, -1, -1, -1, -1}, _
        {4, 1, 0, -1, -1, -1, -1}, _
        {5, 2, 0, -1, -1, -1, -1}, _
        {6, 1, 0, -1, -1, -1, -1}, _
        {7, 1, 0, -1, -1, -1, -1}, _
        {8, 4, 3, 2, 0, -1, -1}, _
        {9, 4, 0, -1, -1, -1, -1}, _
        {10, 3, 0, -1, -1, -1, -1}, _
        {11, 2, 0, -1, -1, -1, -1}, _
        {12, 11, 8, 6, 0, -1, -1}, _
        {13, 12, 10, 9, 0, -1, -1}, _
        {14, 13, 11, 9, 0, -1, -1}, _
        {15, 1, 0, -1, -1, -1, -1}, _
        {16, 12, 3, 1, 0, -1, -1}, _
        {17, 3, 0, -1, -1, -1, -1}, _
        {18, 7, 0, -1, -1, -1, -1}, _
        {19, 18, 17, 13, 0, -1, -1}, _
        {20, 3, 0, -1, -1, -1, -1}, _
        {21, 2, 0, -1, -1, -1, -1}, _
        {22, 1, 0, -1, -1, -1, -1}, _
        {23, 5, 0, -1, -1, -1, -1}, _
        {24, 7, 2, 1, 0, -1, -1}, _
        {25, 3, 0, -1, -1, -1, -1}, _
        {26, 25, 24, 20, 0, -1, -1}, _
        {27, 26, 25, 22, 0, -1, -1}, _
        {28, 3, 0, -1, -1, -1, -1}, _
        {29, 2, 0, -1, -1, -1, -1}, _
        {30, 29, 26, 24, 0, -1, -1}, _
        {31, 3, 0, -1, -1, -1, -1}, _
        {32, 31, 30, 10, 0, -1, -1}, _
        {33, 13, 0, -1, -1, -1, -1}, _
        {34, 33, 32, 7, 0, -1, -1}, _
        {35, 2, 0, -1, -1, -1, -1}, _
        {36, 11, 0, -1, -1, -1, -1}, _
        {37, 36, 35, 34, 33, 32, 0}, _
        {38, 37, 33, 32, 0, -1, -1}, _
        {39, 4, 0, -1, -1, -1, -1}, _
        {40, 21, 19, 2, 0, -1, -1}, _
        {41, 3, 0, -1, -1, -1, -1}, _
        {42, 23, 22, 1, 0, -1, -1}, _
        {43, 6, 5, 1, 0, -1, -1}, _
        {44, 27, 26, 1, 0, -1, -1}, _
        {45, 4, 3, 1, 0, -1, -1}, _
        {46, 21, 20, 1, 0, -1, -1}, _
        {47, 5, 0, -1, -1, -1, -1}, _
        {48, 28, 27, 1, 0, -1, -1}, _
        {49, 9, 0, -1, -1, -1, -1}, _
        {50, 27, 26, 1, 0, -1, -1}, _
        {51, 16, 15, 1, 0, -1, -1}, _
        {52, 3, 0, -1, -1, -1, -1}, _
        {53, 16, 15, 1, 0, -1, -1}, _
        {54, 37, 36, 1, 0, -1, -1}, _
        {55, 24, 0, -1, -1, -1, -1}, _
        {56, 22, 21, 1, 0, -1, -1}, _
        {57, 7, 0, -1, -1, -1, -1}, _
        {58, 19, 0, -1, -1, -1, -1}, _
        {59, 22, 21, 1, 0, -1, -1}, _
        {60, 1, 0, -1, -1, -1, -1}, _
        {61, 16, 15, 1, 0, -1, -1}, _
        {62, 57, 56, 1, 0, -1, -1}, _
        {63, 1, 0, -1, -1, -1, -1}, _
        {64, 4, 3, 1, 0, -1, -1}}
    Private term_count As Integer
    Private terms(6) As Integer
    Private PRBSGen As Long

    Public Function Config(ByVal Term As Integer, ByVal Seed As Long) As Boolean
        Term -= 2
        If Term < PRBSArray.GetLowerBound(0) Or Term > PRBSArray.GetUpperBound(0) Then
            Throw New Exception("Term value is only between 2 and " & (PRBSArray.GetUpperBound(0) + 2))
        Else
            PRBSGen = Seed
            term_count = 7
            For i As Integer = 0 To 6
                If PRBSArray(Term, i) <> -1 Then
                    terms(i) = PRBSArray(Term, i)
                Else
                    term_count = i
                    Exit For
                End If
            Next i
        End If
        Return True 'succeed
    End Function

    Public Function BitStream() As Short
        Dim bit(6) As Short
        Dim res As Long
        For i As Integer = 1 To term_count - 1
            bit(i) = (PRBSGen And (2 ^ terms(i))) >> terms(i)
            res = res Xor bit(i)
        Next i
        res <<= (terms(0) - 1)
        PRBSGen = (PRBSGen >> 1) And Long.MaxValue
        PRBSGen = PRBSGen Or res
        Return (PRBSGen And 1)
    End Function

    Public Function Bytes(ByVal Term As Integer, ByVal Seed As Long, ByVal Length As Integer)
        Dim res(Length - 1) As Byte, pow As Integer, value As Byte = 0
        Me.Config(Term, Seed)
        For i As Integer = 0 To Length - 1
            value = 0
            For pow = 0 To 7
                value += Me.BitStream() * (2 ^ pow)
            Next pow
            res(i) = value
        Next i
        Return res 'Object Cast
    End Function

End Class
