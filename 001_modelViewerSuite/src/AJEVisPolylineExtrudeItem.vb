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

''' <summary>
''' The winding number of a closed polyline (AJEBCADUtilities.polyWindingNumber): traced
''' anticlockwise it turns through +2π, clockwise through −2π.
''' </summary>
Public Enum Winding
    Clockwise = -1
    AntiClockwise = 1
End Enum
