Imports Accord.IO
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Geometries.Implementation
Imports NetTopologySuite.Operation.Polygonize
Imports NetTopologySuite
Imports devDept.Eyeshot
Public Class BELVETECSectionalVolumesCalculator
    Public Polygons As New List(Of Polygon)
    ''' <summary>
    ''' Each new calculator runs CreateGeometryFactory here, which resets the global
    ''' NtsGeometryServices instance again.
    ''' </summary>
    Private geometryFactory = CreateGeometryFactory()
    Private line1 As LineString
    Private line2 As LineString

    Private Sub ConfigureNtsGeometryServices()
        ' Replaces the process-wide NTS defaults, so every later NTS call in the program uses this
        ' precision model and overlay engine, not just this class.
        NtsGeometryServices.Instance = New NtsGeometryServices(
            CoordinateArraySequenceFactory.Instance,
            New PrecisionModel(100000),
            0,
            GeometryOverlay.NG,
            New CoordinateEqualityComparer())
    End Sub
    Private Function CreateGeometryFactory() As GeometryFactory
        ConfigureNtsGeometryServices()
        ' Scale 100000 is a fixed grid of 0.00001 units, so overlay results on this factory's
        ' lines come out on that grid.
        Return New GeometryFactory(New PrecisionModel(100000), 0)
    End Function
    ''' <summary>
    ''' The probe reaches 10000 units above and below the point. Crossings beyond that are missed,
    ''' and with several crossings only the first coordinate is returned.
    ''' </summary>
    Public Shared Function GetVerticalIntersection(belvetecPoint As ardLibraries.BELVETECGeom.point, lineString As LineString) As ardLibraries.BELVETECGeom.point
        ' Create a vertical line crossing the BELVETEC point
        Dim geometryFactory As New GeometryFactory()
        ' Define a vertical line slightly longer than the expected length of any line string
        Dim verticalLine As LineString = geometryFactory.CreateLineString(New Coordinate() {
        New Coordinate(belvetecPoint.X, belvetecPoint.Y - 10000), ' Start below the point
        New Coordinate(belvetecPoint.X, belvetecPoint.Y + 10000)  ' End above the point
    })

        ' Find the intersection between the vertical line and the line string
        Dim intersection = verticalLine.Intersection(lineString)

        If intersection IsNot Nothing AndAlso Not intersection.IsEmpty AndAlso intersection.Coordinates.Length > 0 Then
            ' Normally, there should be one intersection point, find it
            Dim intersectingPoint = intersection.Coordinate
            Return New ardLibraries.BELVETECGeom.point(intersectingPoint.X, intersectingPoint.Y)
        Else
            ' No intersection found
            Return Nothing
        End If
    End Function
    Function ConvertToCoordinateList(section As List(Of ardLibraries.BELVETECGeom.point), Optional shift As Double = 0) As List(Of Coordinate)
        Dim coordinates As New List(Of Coordinate)(section.Count)
        Dim previousCoordinate As Coordinate = Nothing ' To store the last added coordinate
        Dim currentCoordinate As New Coordinate() ' Temporary holder for current coordinate

        For index As Integer = 0 To section.Count - 1
            Dim p As ardLibraries.BELVETECGeom.point = section(index)
            ' The shift applies only to interior points; the first and last points keep their X.
            Dim x = If(index > 0 AndAlso index < section.Count - 1, p.X + shift, p.X)
            Dim y = If(index > 0 AndAlso index < section.Count - 1, p.Y, p.Y)
            currentCoordinate.X = x
            currentCoordinate.Y = y

            ' Only add the coordinate if it's not the same as the last added coordinate
            If previousCoordinate Is Nothing OrElse Not currentCoordinate.Equals2D(previousCoordinate) Then
                ' A fresh Coordinate is added for the same reason, otherwise every list entry
                ' would be one object holding the last point.
                coordinates.Add(New Coordinate(currentCoordinate.X, currentCoordinate.Y))
                ' Update previousCoordinate to a copy of the current coordinate
                previousCoordinate = currentCoordinate.Copy()
            End If
        Next

        Return coordinates
    End Function
    Private Sub AddSegmentsToPolygonizer(brokenLines As Geometry, polygonizer As Polygonizer)
        ' Only a MultiLineString is split into edges, so a difference that comes back as a single
        ' LineString (for example when the lines never cross) adds nothing and yields no polygon.
        If brokenLines IsNot Nothing AndAlso TypeOf brokenLines Is MultiLineString Then
            Dim multiLineString As MultiLineString = CType(brokenLines, MultiLineString)
            For Each geom As Geometry In multiLineString.Geometries
                Dim lineString As LineString = CType(geom, LineString)
                ' Every segment is added on its own so the polygonizer gets separate edges rather
                ' than whole pieces.
                For i As Integer = 0 To lineString.Coordinates.Length - 2
                    Dim segment As New LineString(New Coordinate() {lineString.Coordinates(i), lineString.Coordinates(i + 1)})
                    polygonizer.Add(segment)
                Next
            Next
        End If
    End Sub
    Function CalculatePolygons(section1 As List(Of ardLibraries.BELVETECGeom.point), section2 As List(Of ardLibraries.BELVETECGeom.point)) As List(Of Polygon)
        Try
            Dim coords1 = ConvertToCoordinateList(section1.ToList, 0)
            Dim coords2 = ConvertToCoordinateList(section2.ToList, 0)

            line1 = geometryFactory.CreateLineString(coords1.ToArray)
            line2 = geometryFactory.CreateLineString(coords2.ToArray)

            ' The difference splits each line where it crosses the other and drops any stretch the
            ' two share, leaving only the edges that can bound a cut or fill area.
            Dim brokenLines1 = line1.Difference(line2)
            Dim brokenLines2 = line2.Difference(line1)

            Dim polygonizer As New Polygonizer()
            AddSegmentsToPolygonizer(brokenLines1, polygonizer)
            AddSegmentsToPolygonizer(brokenLines2, polygonizer)

            ' line1 and line2 are kept in fields because DeterminePolygonType reads line2, so this
            ' method must run first.
            Polygons = polygonizer.GetPolygons().Cast(Of Polygon).ToList
            ' Drops slivers of 0.001 square units or less.
            Polygons = Polygons.Where(Function(p) p.Area > 0.001).ToList

        Catch ex As Exception

            ' Any failure, including a profile that reduces to a single point, gives an empty
            ' list.
            Return New List(Of Polygon)

        End Try

        Return Polygons
    End Function
    Private Sub DrawBrokenSegments(brokenLines As Geometry, design As devDept.Eyeshot.Control.Design)
        If brokenLines IsNot Nothing AndAlso TypeOf brokenLines Is MultiLineString Then
            Dim multiLineString As MultiLineString = CType(brokenLines, MultiLineString)
            Dim randomnumber As New Random
            For Each geom As Geometry In multiLineString.Geometries
                Dim lineString As LineString = CType(geom, LineString)
                Dim cuts2DCollection As New List(Of devDept.Geometry.Point3D)
                For Each p In lineString.Coordinates
                    cuts2DCollection.Add(New devDept.Geometry.Point3D(p.X, p.Y, 0))

                Next
                ' Each piece becomes its own LinearPath at Z=0.
                Dim continents As New Entities.LinearPath(cuts2DCollection.ToArray)
                continents.Color = Drawing.Color.FromArgb(randomnumber.Next(256), randomnumber.Next(256), randomnumber.Next(256))
                continents.ColorMethod = Entities.colorMethodType.byLayer
                continents.LineTypeMethod = Entities.colorMethodType.byLayer
                continents.LineWeight = 2.0F
                design.Entities.Add(continents)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The first boundary vertex more than 0.005 off line2 decides the result. For example, if
    ''' line2 is at 10 and a vertex is at 9.99, the vertex is below 9.995, so the result is Cut.
    ''' Vertices lying on line2 are skipped.
    ''' </summary>
    Function DeterminePolygonType(polygon As Polygon) As String
        If geometryFactory Is Nothing Then
            geometryFactory = CreateGeometryFactory()
        End If
        ' Define Tolerance as a small value to avoid direct numerical comparison limitations
        Dim Tolerance As Double = 0.005
        ' Iterate through each vertex of the polygon
        For Each vertex As Coordinate In polygon.Boundary.Coordinates
            ' Interpolate the Y value on line2 for the vertex's X coordinate
            Dim yOnLine2 = InterpolateYOnLine(line2, vertex.X)

            ' If the vertex's Y is significantly less than the interpolated Y on line2, it's a cut
            If yOnLine2.HasValue Then
                If vertex.Y < yOnLine2.Value - Tolerance Then
                    Return "Cut"
                ElseIf vertex.Y > yOnLine2.Value + Tolerance Then
                    ' If significantly greater, then it could be filled
                    Return "Fill"
                End If
            End If
        Next
        ' Additional condition based on the centroid
        Dim centroid As Point = polygon.Centroid
        ' Used only when every vertex is within tolerance of line2 or outside its X range.
        Dim yOnLine2Centroid = InterpolateYOnLine(line2, centroid.X)
        If yOnLine2Centroid.HasValue Then
            If centroid.Y < yOnLine2Centroid.Value - Tolerance Then
                Return "Cut"
            ElseIf centroid.Y > yOnLine2Centroid.Value + Tolerance Then
                Return "Fill"
            End If
        End If
        ' Default return if no clear Cut or Fill is detected based on line2
        Return "Fill"
    End Function
    Private Function InterpolateYOnLine(line As LineString, x As Double) As Double?
        Dim coordinates() As Coordinate = line.Coordinates
        Dim coordinateCount As Integer = coordinates.Length

        ' Precompute Min and Max X Values
        Dim minX As Double = Double.MaxValue
        ' For an empty line minX stays above maxX, so every x returns Nothing.
        Dim maxX As Double = Double.MinValue

        For Each coord As Coordinate In coordinates
            If coord.X < minX Then minX = coord.X
            If coord.X > maxX Then maxX = coord.X
        Next

        ' Check if the target x is within the line's bounds
        If x < minX OrElse x > maxX Then Return Nothing

        ' Determine whether X is monotonic along the line
        Dim isMonotonicIncreasing As Boolean = True
        Dim isMonotonicDecreasing As Boolean = True
        For i As Integer = 0 To coordinateCount - 2
            If coordinates(i).X > coordinates(i + 1).X Then
                isMonotonicIncreasing = False
            ElseIf coordinates(i).X < coordinates(i + 1).X Then
                isMonotonicDecreasing = False
            End If
        Next

        ' When all X values are equal, both flags stay True.
        If isMonotonicIncreasing OrElse isMonotonicDecreasing Then
            ' Binary Search
            Dim low As Integer = 0
            ' The last start index is count-2 because each step reads index mid+1.
            Dim high As Integer = coordinateCount - 2
            While low <= high
                Dim mid As Integer = (low + high) \ 2
                Dim coordMid As Coordinate = coordinates(mid)
                Dim coordNext As Coordinate = coordinates(mid + 1)

                ' Condition to identify the interval containing x
                If (coordMid.X <= x AndAlso x <= coordNext.X) OrElse (coordNext.X <= x AndAlso x <= coordMid.X) Then
                    Dim deltaX As Double = coordNext.X - coordMid.X
                    ' Handle division by zero
                    If deltaX = 0 Then Return coordMid.Y
                    ' For example, with the segment running from (0,10) to (4,18) and x=1, t is
                    ' 0.25 and y is 12.
                    Dim t As Double = (x - coordMid.X) / deltaX
                    Dim y As Double = coordMid.Y + t * (coordNext.Y - coordMid.Y)
                    Return y
                Else
                    ' Use the monotonic property to narrow down the search interval
                    If isMonotonicIncreasing AndAlso x < coordMid.X OrElse isMonotonicDecreasing AndAlso x > coordMid.X Then
                        high = mid - 1
                    Else
                        low = mid + 1
                    End If
                End If
            End While
        Else
            ' Fallback to linear search if the line is not monotonic
            For i As Integer = 0 To coordinateCount - 2

                Dim c1 As Coordinate = coordinates(i)
                Dim c2 As Coordinate = coordinates(i + 1)

                If (c1.X <= x AndAlso x <= c2.X) OrElse (c2.X <= x AndAlso x <= c1.X) Then
                    Dim deltaX As Double = c2.X - c1.X
                    ' Handle division by zero
                    If deltaX = 0 Then Return c1.Y
                    Dim t As Double = (x - c1.X) / deltaX
                    Dim y As Double = c1.Y + t * (c2.Y - c1.Y)
                    Return y
                End If
            Next
        End If

        ' If x is not within the bounds covered by the line, return Nothing
        Return Nothing
    End Function
End Class
