' Checks of the maker's library stand-in (stubs/ardLibraries): the geometry rules the jobs rest on.
Imports ardLibraries
Imports ardLibraries.BELVETECGeom

Public Class ardLibrariesTests
    <Fact>
    Public Sub GeometryIntersectionsLengthsAndArcs()
        Dim a As New segment(New point(0, 0, 0), New point(10, 10, 10))
        Dim hit = a.IntersectsWith(New segment(New point(0, 10), New point(10, 0)))
        Assert.Equal(5.0, hit.X, 9) : Assert.Equal(5.0, hit.Y, 9) : Assert.Equal(5.0, hit.Z, 9)
        Assert.Null(a.IntersectsWith(New segment(New point(6, 0), New point(20, 0))))   ' would cross beyond a's end
        Assert.Null(a.IntersectsWith(New segment(New point(1, 0), New point(11, 10))))  ' parallel
        Assert.Equal(Math.Sqrt(200), a.getLength(), 9)
        Assert.Equal(Math.Sqrt(300), a.get3DLength(), 9)
        Dim ext = segment.returnExtendedSegment(New point(0, 0), Math.PI / 2, 10)        ' bearing east
        Assert.Equal(10.0, ext.P1.X, 9) : Assert.Equal(0.0, ext.P1.Y, 9)
        ' an arc of radius 50 drawn as vertices: the alignment reports its radius and measures along it
        Dim arcPts = Enumerable.Range(0, 91).Select(Function(d) New point(50 * Math.Cos(d * Math.PI / 180), 50 * Math.Sin(d * Math.PI / 180))).ToList()
        Dim roads As New alignmentList
        Dim n = roads.add("Arc", arcPts, 100)
        Dim radius As Double
        roads.getRadius(n, 130, radius)
        Assert.Equal(50.0, radius, 3)
        Assert.Equal(100 + 25 * Math.PI, roads.endingStation(n), 2)
        Dim x, y, brg, ch, off, outside As Double
        roads.pointLocation(n, 110, 2, x, y, brg)
        roads.stationOffset(n, x, y, ch, off, outside)
        Assert.Equal(110.0, ch, 6) : Assert.Equal(2.0, off, 6) : Assert.Equal(0.0, outside, 9)
    End Sub
End Class
