''' <summary>
''' Base of the result classes: the validity, the instrument's verdict and the packet counts that
''' SetResult reads from one result line.
''' </summary>
Public Class CommonResults
    Protected _valid As Boolean
    Protected _Passed As Boolean
    Protected _failed As Integer
    Protected _tested As Integer

    Public ReadOnly Property Valid() As Boolean
        Get
            Return _valid
        End Get
    End Property

    Public ReadOnly Property Passed() As Boolean
        Get
            Return _Passed
        End Get
    End Property

    ''' <summary>
    ''' True for a valid reading that the instrument judged FAIL. An invalid or unread slot is
    ''' not failed.
    ''' </summary>
    Public ReadOnly Property Failed() As Boolean
        Get
            Return _valid And Not _Passed
        End Get
    End Property
End Class
