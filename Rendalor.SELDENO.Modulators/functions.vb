''' <summary>
''' Shifts a phase angle by at most one full turn toward -π to π, e.g. 4 becomes about -2.28.
''' </summary>
Public Module Functions

    Function unwrap(ByVal phase As Single) As Single

        If phase > System.Math.PI Then
            phase = phase - 2 * System.Math.PI
        ElseIf phase < -System.Math.PI Then
            phase = phase + 2 * System.Math.PI
        End If
        Return phase

    End Function
End Module
