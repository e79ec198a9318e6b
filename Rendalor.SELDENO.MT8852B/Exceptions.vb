Namespace Exceptions
    ''' <summary>
    ''' Raised by ErrList.CheckDSPerror when the tester's DSP reports a status other than OK.
    ''' </summary>
    Public Class DSPException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
