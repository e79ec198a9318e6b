''' <summary>
''' Lets callers show any implementing form for an object and get its DialogResult.
''' </summary>
Public Interface CommonFrmCfg
    Function Display(ByVal tc As Object, ByVal enabled As Boolean) As DialogResult

End Interface
