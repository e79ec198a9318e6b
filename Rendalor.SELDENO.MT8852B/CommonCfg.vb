''' <summary>
''' Contract for a selectable test configuration that has defaults, load, save and a test name.
''' </summary>
Public Interface CommonCfg
    Sub SetDefaultSettings()
    Sub Load()
    Sub Save()
    Function TestName() As String
    Property Selected() As Boolean
End Interface
