''' <summary>
''' Holds records for checking a triangulated surface: an edge with the indexes of the triangles on
''' either side, and a triangle number with an outside-envelope flag. A shared registry keeps a base
''' surface and a list of surfaces that are looked up by GUID. A boundary pairs a 2D polygon with an
''' optional copy of its vertices, converted from 3D or 2D Eyeshot points.
''' </summary>
Public Class ajebEdgeCheck
    Public curEdge As NetTopologySuite.Geometries.LineString
    ''' <summary>
    ''' -9999 marks a triangle slot with no index, though the constructor always sets both slots.
    ''' </summary>
    Public tri1Index As Integer = -9999
    Public tri2Index As Integer = -9999
    Sub New(curEdge As NetTopologySuite.Geometries.LineString, tri1Index As Integer, tri2Index As Integer)
        Me.curEdge = curEdge
        Me.tri1Index = tri1Index
        Me.tri2Index = tri2Index
    End Sub
End Class
Public Class ajebTriCheck
    Public triNumber As Integer
    Public outsideEnvelope As Boolean = True
    Sub New(triNumber As Integer, outsideEnvelope As Boolean)
        Me.triNumber = triNumber
        Me.outsideEnvelope = outsideEnvelope
    End Sub
End Class

Public Class jalvotecSurfaceManager
    Public Shared baseSurface As katoSurface
    Public Shared items As New List(Of katoSurface)
    ''' <summary>
    ''' Scans items in order and returns the first surface whose GUID matches, so with duplicate
    ''' GUIDs the earliest one added wins. If nothing matches, the function ends without a Return
    ''' and yields Nothing.
    ''' </summary>
    Public Shared Function returnSurface(GUID As String) As katoSurface
        For Each curItem In items
            If curItem.surfaceGUID = GUID Then
                Return curItem
            End If
        Next
    End Function
End Class
Public Class BELVETECBoundary
    Public alwaysShow As Boolean = False
    Public alwaysHide As Boolean = False
    Public alwaysOuter As Boolean = False
    Public boundary As devDept.Geometry.Polygon2D
    Public outerBDY As Boolean = False
    Public pointList As New List(Of ardLibraries.AJEBGeom.point)
    Public ObjectID As Autodesk.AutoCAD.DatabaseServices.ObjectId
    Public BdyType As String = "Surface" 'Could be another Surface or "Bridge Centerline" etc.   It's to manager to tell how to handle it when analyzing
    Public notValid As Boolean = False
    Sub New()

    End Sub
    Sub New(boundary As devDept.Geometry.Polygon2D, Optional eyeShotpointList As List(Of devDept.Geometry.Point3D) = Nothing)
        Me.boundary = boundary
        ' When no list is passed, pointList stays empty rather than Nothing.
        If eyeShotpointList IsNot Nothing Then
            For Each curPoint In eyeShotpointList
                pointList.Add(New ardLibraries.AJEBGeom.point(curPoint.X, curPoint.Y, curPoint.Z))
            Next
        End If
    End Sub
    Sub New(boundary As devDept.Geometry.Polygon2D, Optional eyeShotpointList As List(Of devDept.Geometry.Point2D) = Nothing)
        Me.boundary = boundary
        If eyeShotpointList IsNot Nothing Then
            For Each curPoint In eyeShotpointList
                pointList.Add(New ardLibraries.AJEBGeom.point(curPoint.X, curPoint.Y))
            Next
        End If
    End Sub
End Class
