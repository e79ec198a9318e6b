''' <summary>
''' Draws 37 bytes from a 9-bit PRBS seeded 511, then waits.
''' </summary>
Module TestModule

    Public Sub main()
        Dim p As New PRBS
        Dim b() As Byte
        b = p.Bytes(9, 511, 37)
        Console.WriteLine("Press any key...")
        Console.ReadKey()
    End Sub

End Module
