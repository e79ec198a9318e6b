' Helpers that turn numbers and hex text into fixed-width binary or hex strings, and reverse the
' bit order of a byte. The binary builders test powers of two from 2^(bits-1) down to 1. The hex
' variants split their input into byte pairs and pass each pair through the numeric toBinary.
Imports System.Text
Namespace BinaryUtils
Public Module Functions

    Public Const INT48 As Double = 281474976710655.0#
    Public Const INT24 As Double = 16777215

    Public Function toBinary(ByVal value As ULong, ByVal bits As Integer) As String
        Dim str As String = "" 'empty srring
        ' Example: bits=8 starts pow at 128, and value 5 yields 00000101.
        Dim pow As ULong = CType(2 ^ (bits - 1), ULong)
        Do
            If value >= pow Then
                str = str & "1"
                value -= pow
            Else
                str &= "0"
            End If
            ' Halving 1 gives 0.5, which converts back to 0 as a ULong and ends the loop.
            pow /= 2
        Loop While pow > 0
        Return str
    End Function

    Public Function toBinaryReversed(ByVal value As ULong, ByVal bits As Integer) As String
        Dim str As String = "" 'empty srring
        Dim pow As ULong = CType(2 ^ (bits - 1), ULong)
        Do
            If value >= pow Then
                ' Prepending puts the least significant bit first, so 5 with 8 bits gives
                ' 10100000.
                str = "1" & str
                value -= pow
            Else
                str = "0" & str
            End If
            pow /= 2
        Loop While pow > 0
        Return str
    End Function

    Public Function toBinary(ByVal hexString As String) As String
        Dim str As String = "" 'empty srring
        ' An odd-length string gets a leading zero so it splits into whole bytes, e.g. "ABC"
        ' becomes "0ABC".
        If (hexString.Length Mod 2) <> 0 Then hexString = "0" & hexString
        For i As Integer = 0 To hexString.Length - 1 Step 2
            Dim hex As Byte
            hex = Convert.ToByte(hexString.Substring(i, 2), 16)
            str &= toBinary(hex, 8)
        Next
        Return str
    End Function

    Public Function toBinary(ByVal hexString As String, ByVal size As Integer)
        Dim str As New StringBuilder(hexString)
        ' Pads to size bytes of two hex digits each before converting; "A" with size 2 becomes
        ' "000A".
        str.Insert(0, "0", (size * 2) - hexString.Length)
        Return toBinary(str.ToString)
    End Function

    Public Function fillZeros(ByVal binString As String, ByVal size As Integer)
        Dim str As New StringBuilder(binString)
        str.Insert(0, "0", size - binString.Length)
        Return str.ToString
    End Function

    Public Function myHex(ByVal value As ULong, ByVal size As Short) As String
        Dim hexText As String
        hexText = Hex(value)
        If hexText.Length < size Then
            Dim zeros As New String("0"c, size - hexText.Length)
            Return zeros & hexText
        Else
            Return hexText
        End If
    End Function

    Public Function HexOnly(ByVal c As Char) As Char
        ' Lowering first lets upper and lower case letters return upper case. Digits and code 8
        ' pass through unchanged, and any other character becomes Nothing.
        c = Char.ToLower(c)
        If c = "a" Or c = "b" Or c = "c" Or c = "d" Or c = "e" Or c = "f" Then
            c = Char.ToUpper(c)
        ElseIf Asc(c) = 8 Then
            'Nothing for now
        ElseIf Asc(c) < 48 Or Asc(c) > 57 Then
            c = Nothing
        End If
        Return c
    End Function

    Public Function ReverseByteBits(ByVal b As Byte) As Byte
        ' Example: 1 (00000001) reads back as 10000000, which is 128.
        Return Convert.ToByte(toBinaryReversed(b, 8), 2)
    End Function

End Module
End Namespace
