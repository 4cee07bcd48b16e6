''' <summary>
''' Segments and height for one polyline extrusion, closed by default.
''' </summary>
Public Class AJEVisPolylineExtrudeItem
    Public extrudeHeight As Double
    Public segmentsList As New List(Of devDept.Geometry.Segment3D)
    Public winding As Integer = 0
    Public closed As Boolean = True
    Public maxHeight As Double = 0
End Class
