' Checks of the small outside libraries' replacements (issue 8), each on small input.
Imports Accord.Genetic
Imports TriangleNet.Geometry
Imports DotSpatial.Projections
Imports SharpAvi.Output

''' <summary>
''' Checks each library on one small, hand-checkable case: a genetic search, a constrained
''' triangulation, a reprojection there and back, and an uncompressed AVI whose chunks are counted.
''' </summary>
Public Class SmallLibrariesTests

    ''' <summary>
    ''' Scores a permutation of indexes into List by how many pairs it reads out of order, which
    ''' steers the search toward the order that sorts the eight values.
    ''' </summary>
    Private Class SortedOrder
        Implements IFitnessFunction
        ''' <summary>
        ''' The values are distinct, so only one index order, 3,1,7,2,5,0,6,4, reads them ascending
        ''' and scores 1.
        ''' </summary>
        Public ReadOnly List As Integer() = {42, 7, 19, 3, 88, 25, 61, 12}
        ' Fewer inversions of the list read in the chromosome's order is fitter; sorted gives 1.
        Public Function Evaluate(c As IChromosome) As Double Implements IFitnessFunction.Evaluate
            Dim v = CType(c, PermutationChromosome).Value
            ' The two range clauses pair every i with every j (64 pairs for 8 genes), and the
            ' Where keeps the 28 with i < j. Swapping two neighbours of the sorted order leaves
            ' one inversion.
            Dim inversions = Aggregate i In Enumerable.Range(0, v.Length), j In Enumerable.Range(0, v.Length)
                             Where i < j AndAlso List(v(i)) > List(v(j)) Into Count()
            ' Zero inversions gives exactly 1.0, one gives 0.5, and the fully reversed order's 28
            ' gives 1/29, so the score stays in (0, 1].
            Return 1 / (1 + inversions)
        End Function
        Public Function Translate(c As IChromosome) As Object Implements IFitnessFunction.Translate
            Return c.ToString()
        End Function
    End Class

    <Fact>
    Public Sub GeneticSearchSortsAShuffledList()
        Dim f As New SortedOrder()
        Dim p As New Population(40, New PermutationChromosome(f.List.Length), f, New EliteSelection())
        ' Runs at most 2000 epochs of 40 chromosomes. Testing for exactly 1 works because 1 / (1 +
        ' 0) is exactly 1.0.
        For i = 1 To 2000
            p.RunEpoch()
            If p.BestChromosome.Fitness = 1 Then Exit For
        Next
        Dim best = CType(p.BestChromosome, PermutationChromosome).Value
        ' Reading the best order's indexes through List must give the values ascending; this fails
        ' if the loop ran out first.
        Assert.Equal({3, 7, 12, 19, 25, 42, 61, 88}, best.Select(Function(k) f.List(k)).ToArray())
    End Sub

    <Fact>
    Public Sub TriangulatesASquareWithAConstrainedDiagonal()
        Dim poly As New Polygon()
        ' Each corner's height is X + Y, so the whole square lies on the plane z = x + y, which
        ' the last assert relies on.
        For Each xy In {(0, 0, 0), (1, 0, 1), (1, 1, 2), (0, 1, 1)}
            poly.Points.Add(New Vertex(xy.Item1, xy.Item2) With {.Z = xy.Item3})
        Next
        ' The outline is segments too, otherwise triangles are eaten away from the hull.
        For i = 0 To 3 : poly.Segments.Add(New Segment(poly.Points(i), poly.Points((i + 1) Mod 4), 4)) : Next
        poly.Segments.Add(New Segment(poly.Points(0), poly.Points(2), 1))
        Dim mesh = New TriangleNet.Meshing.GenericMesher(New TriangleNet.Meshing.Algorithm.Dwyer()).Triangulate(poly, New TriangleNet.Meshing.ConstraintOptions())
        ' Gives the sign of Y − X: +1 above the diagonal y = x, −1 below it and 0 on it. A
        ' triangle with vertices on both sides would cross the constraint.
        Dim side = Function(v As Vertex) Math.Sign(v.Y - v.X)
        Dim area = 0.0
        For Each t In mesh.Triangles
            Dim a = t.GetVertex(0), b = t.GetVertex(1), c = t.GetVertex(2)
            ' Half the absolute cross product is the triangle's area whatever its winding. The two
            ' halves of the square give 0.5 each, so the sum must be 1.
            area += Math.Abs((b.X - a.X) * (c.Y - a.Y) - (c.X - a.X) * (b.Y - a.Y)) / 2
            ' No triangle reaches across the constraint.
            Assert.False({a, b, c}.Any(Function(v) side(v) > 0) AndAlso {a, b, c}.Any(Function(v) side(v) < 0))
        Next
        Assert.Equal(1.0, area, 9)
        ' Heights carry over, also onto any point added on the constraint.
        Assert.All(mesh.Vertices, Sub(v) Assert.Equal(v.X + v.Y, v.Z, 9))
    End Sub

    <Fact>
    Public Sub ReprojectsFlindersPeakToMgaZone55AndBack()
        ' The GDA technical manual's example: 37°57'03.7203"S 144°25'29.5244"E is E 273741.297 N 5796489.777.
        Dim mga = New ProjectedSystems().GetCategory("NationalGridsAustralia").GetProjection("GDA1994MGAZone55")
        ' Degrees, minutes and seconds become decimal degrees, with longitude first as X and
        ' latitude negated for south. lonLat keeps a copy because ReprojectPoints overwrites xy in
        ' place.
        Dim xy = {144 + 25 / 60 + 29.5244 / 3600, -(37 + 57 / 60 + 3.7203 / 3600)}, lonLat = xy.ToArray()
        ' The single height 0.0 and the arguments 0 and 1 reproject one point, starting at index
        ' 0.
        Reproject.ReprojectPoints(xy, {0.0}, KnownCoordinateSystems.Geographic.World.WGS1984, mga, 0, 1)
        Assert.Equal(273741.297, xy(0), 0.01)
        Assert.Equal(5796489.777, xy(1), 0.01)
        Reproject.ReprojectPoints(xy, {0.0}, mga, KnownCoordinateSystems.Geographic.World.WGS1984, 0, 1)
        ' Only latitude is compared after the round trip; 0.0000002 degrees is about two
        ' centimetres on the ground.
        Assert.Equal(lonLat(1), xy(1), 0.0000002)
    End Sub

    <Fact>
    Public Sub WritesAnAviOfThreeFramesThatItsHeaderCounts()
        Dim file = IO.Path.GetTempFileName()
        Dim writer As New AviWriter(file) With {.FramesPerSecond = 10, .EmitIndex1 = True}
        ' The frame is 3 by 2 pixels. Each frame is passed in as 24 bytes, 4 per pixel, all set to
        ' the frame number.
        Dim stream = writer.AddEncodingVideoStream(New SharpAvi.Codecs.UncompressedVideoEncoder(3, 2), True, 3, 2)
        For i = 1 To 3 : stream.WriteFrame(True, Enumerable.Repeat(CByte(i), 3 * 2 * 4).ToArray(), 0, 24) : Next
        writer.Close()
        ' Walk the RIFF chunks: avih's frame count, the movi frame chunks and the idx1 entries.
        Dim b = IO.File.ReadAllBytes(file)
        Dim cc = Function(at As Integer) Text.Encoding.ASCII.GetString(b, at, 4)
        ' The RIFF size field counts everything after its own 8-byte header.
        Assert.Equal("RIFF", cc(0)) : Assert.Equal("AVI ", cc(8)) : Assert.Equal(b.Length - 8, BitConverter.ToInt32(b, 4))
        Dim counts As New Dictionary(Of String, Integer)
        ' The lambda is declared as an Action before it is assigned so that it can call itself for
        ' nested LIST chunks. A LIST's children begin 12 bytes in, after its 4-byte list type, and
        ' end 8 + size bytes in.
        Dim walk As Action(Of Integer, Integer) = Sub(at, [end])
                                                      While at < [end]
                                                          Dim id = cc(at), size = BitConverter.ToInt32(b, at + 4)
                                                          If id = "LIST" Then walk(at + 12, at + 8 + size)
                                                          ' The main header's total frame count is its fifth
                                                          ' 4-byte field, 16 bytes into the chunk data.
                                                          If id = "avih" Then counts("frames") = BitConverter.ToInt32(b, at + 8 + 16)
                                                          ' Each idx1 entry is 16 bytes, so three frames give
                                                          ' a size of 48.
                                                          If id = "idx1" Then counts("index") = size \ 16
                                                          If id = "00db" Then counts("00db") = If(counts.ContainsKey("00db"), counts("00db"), 0) + 1 : Assert.Equal(2 * 12, size) ' two rows of 9 bytes padded to 12
                                                          ' Chunks are padded to an even length, so a 24-byte
                                                          ' frame chunk moves on 32 bytes and an odd size of 9
                                                          ' would move on 18.
                                                          at += 8 + size + (size And 1)
                                                      End While
                                                  End Sub
        walk(12, b.Length)
        Assert.Equal({3, 3, 3}, {counts("frames"), counts("00db"), counts("index")})
        IO.File.Delete(file)
    End Sub

End Class
