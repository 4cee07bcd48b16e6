''' <summary>
''' Holds one chain of vertex indices built by joinUpCall2, plus an area value.
''' </summary>
Public Class AJEBclsPolygonFromTriangles3
    Public polygon As List(Of Integer)
    Public area As Double
    Public Sub New()
        polygon = New List(Of Integer)
    End Sub
    Public Function lastPt() As Integer
        lastPt = polygon(polygon.Count - 1)
    End Function
    Public Sub reverseList()
        polygon.Reverse()
    End Sub
    Public Function closed() As Boolean
        ' A loop counts as closed when its last index repeats the first.
        If polygon(0) = polygon(polygon.Count - 1) Then Return True
        Return False
    End Function
End Class
