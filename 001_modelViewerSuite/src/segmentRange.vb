''' <summary>
''' Stores a numeric range as a lower and a higher bound, plus an integer count. The constructor
''' sets only the two bounds, so Count stays zero until it is assigned. The bounds are kept as given
''' and are not reordered.
''' </summary>
Public Class segmentRange

    Private _lower As Double
    Private _higher As Double

    Private _count As Integer

    Public Sub New(ByVal lower As Double, ByVal higher As Double)

        Me.Lower = lower
        Me.Higher = higher

    End Sub


    Public Property Lower() As Double
        Get
            Return _lower
        End Get
        Set(ByVal Value As Double)
            _lower = Value
        End Set
    End Property

    Public Property Higher() As Double
        Get
            Return _higher
        End Get
        Set(ByVal Value As Double)
            _higher = Value
        End Set
    End Property

    Public Property Count() As Integer
        Get
            Return _count
        End Get
        Set(ByVal Value As Integer)
            _count = Value
        End Set
    End Property

End Class
