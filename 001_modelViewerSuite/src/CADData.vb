Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' Turns section polygons (X = offset, Y = level) into drawing entities placed at baseX/baseY
''' with levels stretched by the vertical exaggeration: x = baseX + X, y = baseY + Y · exaggeration.
''' </summary>
Public Class CADData

    Private Shared Function sectionPoints(baseX As Double, baseY As Double, verticalExaggeration As Double, polygon As NetTopologySuite.Geometries.Polygon) As List(Of Point3D)
        Return polygon.ExteriorRing.Coordinates.Select(Function(c) New Point3D(baseX + c.X, baseY + c.Y * verticalExaggeration, 0)).ToList()
    End Function

    Public Shared Function ConvertPolygonToRegion(baseX As Double, baseY As Double, verticalExaggeration As Double, polygon As NetTopologySuite.Geometries.Polygon, color As System.Drawing.Color) As Region
        Dim region As New Region(New LinearPath(sectionPoints(baseX, baseY, verticalExaggeration, polygon)))
        region.ColorMethod = colorMethodType.byEntity
        region.Color = color
        Return region
    End Function

    Public Shared Function ConvertPolygonToLinearPath(baseX As Double, baseY As Double, verticalExaggeration As Double, polygon As NetTopologySuite.Geometries.Polygon, color As System.Drawing.Color) As LinearPath
        Dim path As New LinearPath(sectionPoints(baseX, baseY, verticalExaggeration, polygon))
        path.ColorMethod = colorMethodType.byEntity
        path.Color = color
        Return path
    End Function

    ''' <summary>
    ''' The polygon's area (true, not exaggerated, to 2 decimals) written at its centroid.
    ''' </summary>
    Public Shared Function ConvertPolygonCenterToTextEntity(baseX As Double, baseY As Double, verticalExaggeration As Double, polygon As NetTopologySuite.Geometries.Polygon, color As System.Drawing.Color) As Text
        Dim centre = polygon.Centroid.Coordinate
        Dim label As New Text(New Point3D(baseX + centre.X, baseY + centre.Y * verticalExaggeration, 0), FormatNumber(polygon.Area, 2), 0.25, Text.alignmentType.MiddleCenter)
        label.ColorMethod = colorMethodType.byEntity
        label.Color = color
        Return label
    End Function

End Class
