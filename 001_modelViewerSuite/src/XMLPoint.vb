''' <summary>
''' Holds one surveyed point's name, code, grid coordinates, processed feature name and attribute
''' name-value pairs, as LoadPoints fills and merges them by name.
''' </summary>
Public Class XMLPoint
    Public Property ID As String       ' Required ID field
    Public Property Name As String
    Public Property Code As String
    Public Property North As Double
    Public Property East As Double
    Public Property Elevation As Double
    Public Property Attributes As Dictionary(Of String, String)
    Public Property FeatureName As String
End Class
