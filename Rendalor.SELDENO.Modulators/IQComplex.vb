''' <summary>
''' Holds one in-phase and quadrature sample pair as two Double fields.
''' </summary>
Public Structure IQComplex

    Dim I As Double
    Dim Q As Double

End Structure
