''' <summary>
''' Holds one cycle's FER value, received and transmitted counts, and a pass flag.
''' </summary>
Public Structure LEPRIResultCycle
    Public FER As Double
    Public Received As Integer
    Public Transmitted As Integer
    Public Passed As Boolean
End Structure
