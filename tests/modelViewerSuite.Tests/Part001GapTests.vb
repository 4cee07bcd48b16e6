' Tests three helpers and the assembly's resources. The first is a least-squares fit of point
' pairs into Helmert and affine transformations. The second thins a point cloud to one point per
' voxel, averaging both positions and colours. The third checks that embedded images and form
' resources ship in the assembly. Each test builds its own inputs, so none depends on shared
' state.
Imports modelViewerSuite
Imports NetTopologySuite.Geometries

' Classes that part 001 lacked and that its jobs rest on (001-31 point transformation, 001-59 point clouds).
Public Class Part001GapTests

    <Fact>
    Public Sub Job001_31_HelmertFitRecoversScaleRotationAndShift()
        ' x' = A·x − B·y + C, y' = B·x + A·y + D with A = 1.0005·cos 10°, B = 1.0005·sin 10°.
        Dim a As Double = 1.0005 * Math.Cos(Math.PI / 18), b As Double = 1.0005 * Math.Sin(Math.PI / 18)
        Dim fit As New AffineTransformBuilderUsage.LeastSquaresTransform
        For Each p In {New Coordinate(100, 200), New Coordinate(350, 120), New Coordinate(220, 480)}
            ' Each output point comes from an exact similarity transform, so the fit can recover
            ' A, B and the shifts with no residual. For example, (100, 200) maps to x' = 100a −
            ' 200b + 5000.
            fit.AddInputOutputPoint(p, New Coordinate(a * p.X - b * p.Y + 5000, b * p.X + a * p.Y - 300))
        Next
        ' The assertions read the result as A, B, the two shifts, and then a residual that must be
        ' near zero for this exact fit.
        Dim result = fit.GetHelmertTransformation()
        Assert.Equal(a, result(0), 9)
        Assert.Equal(b, result(1), 9)
        Assert.Equal(5000, result(2), 6)
        Assert.Equal(-300, result(3), 6)
        Assert.True(result(4) < 0.000001)
    End Sub

    <Fact>
    Public Sub Job001_31_AffineFitNeedsThreePairs()
        Dim fit As New AffineTransformBuilderUsage.LeastSquaresTransform
        fit.AddInputOutputPoint(New Coordinate(0, 0), New Coordinate(1, 1))
        fit.AddInputOutputPoint(New Coordinate(1, 0), New Coordinate(2, 1))
        ' With only two pairs, the affine fit cannot be solved, so GetAffineTransformation must
        ' throw InvalidOperationException.
        Assert.Throws(Of InvalidOperationException)(Function() fit.GetAffineTransformation())
    End Sub

    <Fact>
    Public Sub Job001_59_CentroidDownsamplingKeepsOnePointPerVoxel()
        ' Points are packed x, y, z and colours r, g, b per point. With a voxel size of 1, the
        ' first two points share the voxel at (0,0,0) and the third sits alone at (5,5,5).
        Dim cloud As New devDept.Eyeshot.Entities.FastPointCloud(New Single() {0.2, 0.2, 0, 0.6, 0.4, 0, 5.5, 5.5, 5.5}, New Byte() {10, 20, 30, 30, 40, 50, 1, 2, 3})
        Dim mfp As New MyFastPointCloud(cloud, Nothing)
        mfp.CentroidDownsampling(1)
        ' Shared voxels average their points: x = (0.2+0.6)/2 = 0.4 and y = (0.2+0.4)/2 = 0.3.
        ' Colours are averaged the same way: (10+30)/2 = 20, (20+40)/2 = 30 and (30+50)/2 = 40.
        ' The lone point and its colour are kept unchanged.
        Assert.Equal(New Single() {0.4, 0.3, 0, 5.5, 5.5, 5.5}, mfp.PointArray)
        Assert.Equal(New Byte() {20, 30, 40, 1, 2, 3}, mfp.ColorArray)
    End Sub

    <Fact>
    Public Sub Resources_ImagesOfMyResourcesAndOfTheFormsShipInTheAssembly()
        Dim asm = GetType(BELVETECEnums).Assembly
        Dim manager As New Resources.ResourceManager("modelViewerSuite.Resources", asm)
        Assert.IsType(Of System.Drawing.Bitmap)(manager.GetObject("Add"))
        Assert.Contains("modelViewerSuite.AJEBfrmPointStyle.resources", asm.GetManifestResourceNames())
    End Sub

End Class
