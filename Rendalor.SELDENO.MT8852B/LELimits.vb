''' <summary>
''' Stores the LE test limits.
''' </summary>
Public Class LELimits

    ''' <summary>
    ''' Public Double fields with no initialisers, so each limit reads 0 until the caller assigns
    ''' it; nothing in this class checks ranges or that a minimum stays below its maximum.
    ''' </summary>
    Public Power_Avg_Max, Power_Avg_Min, Power_Pk2Avg As Double

    Public CTEPower_Avg_Max, CTEPower_Avg_Min, CTEPower_Pk2Avg As Double

    Public MaxPos, MaxBLRPos, MaxCTEPos, MaxCTE2Pos As Double
    Public MaxNeg, MaxBLRNeg, MaxCTENeg, MaxCTE2Neg As Double

    Public DriftRate, BLRDriftRate, CTEDriftRate, CTE2driftRate As Double
    Public InitialBLEDriftRate, InitialBLRDriftRate, InitialCTEDriftRate, InitialCTE2DriftRate As Double

    Public Drift, BLRDrift, CTEDrift, CTE2Drift As Double

    Public f1avgMin, f1avgMax, f2max As Double
    Public f1avgMin2, f1avgMax2, f2max2 As Double

    Public f2f1ratio As Double


    ''' <summary>
    ''' SS_FER and MP_FER are the percentage limits that LESensResults.HTMLReport prints, picked by
    ''' its sensitivity type.
    ''' </summary>
    Public SS_FER, MP_FER As Double
    Public PRI_Lower, PRI_Upper As Double
    Public PS_Power_Ref, PS_Power_Slot As Double

End Class
