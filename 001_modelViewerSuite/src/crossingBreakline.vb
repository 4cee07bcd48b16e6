''' <summary>
''' Records where two named strings cross, at an easting and northing, and builds a text key for
''' that crossing. The constructor sends its arguments through the public properties into the
''' private fields. returnKeyCode sorts the two names first, so swapping string1 and string2 gives
''' the same key.
''' </summary>
Public Class crossingBreakline

    Private _string1 As String
    Private _string2 As String

    Private _easting As Double
    Private _northing As Double

    Public Sub New(ByVal string1 As String, ByVal string2 As String, ByVal easting As Double, ByVal northing As Double)

        Me.String1 = string1
        Me.String2 = string2

        Me.Easting = easting
        Me.Northing = northing

    End Sub

    Public Function returnKeyCode() As String

        'modified to add handling of duplicate crossings
        Dim _listOfStrings As New List(Of String)
        _listOfStrings.Add(Me.String1)
        _listOfStrings.Add(Me.String2)
        ' Sorting makes the key independent of name order. For example, ("B","A",10,20) and
        ' ("A","B",10,20) both yield "AB10|20". The names are joined with no separator.
        _listOfStrings.Sort()

        Dim _keyCode As String = _listOfStrings(0) & _listOfStrings(1) & Me.Easting & "|" & Me.Northing

        Return _keyCode

    End Function

    Public Property String1() As String
        Get
            Return _string1
        End Get
        Set(ByVal Value As String)
            _string1 = Value
        End Set
    End Property

    Public Property String2() As String
        Get
            Return _string2
        End Get
        Set(ByVal Value As String)
            _string2 = Value
        End Set
    End Property

    Public Property Easting() As Double
        Get
            Return _easting
        End Get
        Set(ByVal Value As Double)
            _easting = Value
        End Set
    End Property

    Public Property Northing() As Double
        Get
            Return _northing
        End Get
        Set(ByVal Value As Double)
            _northing = Value
        End Set
    End Property

End Class
