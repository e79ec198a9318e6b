Imports Rendalor.SELDENO.MT8852B

''' <summary>
''' Tag of a test-case node in the script tree: the test's configuration in one script and the
''' dialog that shows and edits it.
''' </summary>
Public Class MT8852BTreeViewTagObject

    Public Sub New(ByVal configObject As CommonCfg, ByVal formObject As CommonFrmCfg)
        Me.ConfigObject = configObject
        Me.FormObject = formObject
    End Sub

    Public ReadOnly Property ConfigObject() As CommonCfg

    Public ReadOnly Property FormObject() As CommonFrmCfg

End Class
