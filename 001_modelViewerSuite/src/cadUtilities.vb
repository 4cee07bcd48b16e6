' Wraps AutoCAD geometry calls to sample line and arc vertices from cogo points, find points on
' arcs, measure an angle within a UCS, load and rotate an aerial image, and look up layer colours.
' Cogo points are read through pointDetails and copied into AutoCAD Point2d or Point3d values.
' Those values are handed to AutoCAD curve objects, and the results are copied back into
' BELVETECGeom points. Layer colours are cached in draw.layerNames and draw.layerColours, two
' lists that must stay index-aligned. A name is looked up in the drawing's layer table only when
' it is missing from that cache.
Imports ardLibraries

Public Class cadUtilities

    ''' <summary>
    ''' The result is chosen by the sign of x: a positive x gives Math.Atan(y/x), e.g. (1, 1) gives
    ''' π/4; a negative x subtracts π, e.g. (-1, -1) gives π/4 - π = -3π/4; a zero x returns a fixed
    ''' value picked by the sign of y, and 0 when both are zero.
    ''' </summary>
    Public Shared Function Atan(y As Double, x As Double) As Double
        If x > 0 Then
            Return Math.Atan(y / x)
        ElseIf x < 0 Then
            Return Math.Atan(y / x) - Math.PI
        Else
            If y > 0 Then
                Return Math.PI
            ElseIf y < 0 Then
                Return -Math.PI
            Else
                Return 0.0
            End If
        End If
    End Function

    ''' <summary>
    ''' Only X and Y of the three points are used; the result comes from returnArcCP, with the bulge
    ''' applied at the second point.
    ''' </summary>
    Public Shared Function getARCCenterPoint(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, p3 As BELVETECCogoPoint, bulge As Double) As BELVETECGeom.point

        Dim ucsStartPoint As New Autodesk.AutoCAD.Geometry.Point2d(p1.pointDetails.X, p1.pointDetails.Y)
        Dim ucsItermediatePoint As New Autodesk.AutoCAD.Geometry.Point2d(p2.pointDetails.X, p2.pointDetails.Y)
        Dim ucsEndPoint As New Autodesk.AutoCAD.Geometry.Point2d(p3.pointDetails.X, p3.pointDetails.Y)

        ' Make and input plane of the UCS
        Dim ucsPlane As New Autodesk.AutoCAD.Geometry.Plane(Autodesk.AutoCAD.Geometry.Point3d.Origin, Autodesk.AutoCAD.Geometry.Vector3d.ZAxis)

        ' Calculate the angles between points
        Dim ucsAngleOne As Double = ucsStartPoint.GetVectorTo(ucsItermediatePoint).Angle
        Dim ucsAngleTwo As Double = ucsItermediatePoint.GetVectorTo(ucsEndPoint).Angle

        Return cadUtilities.returnArcCP(ucsStartPoint, ucsItermediatePoint, ucsEndPoint, bulge)

    End Function

    ''' <summary>
    ''' Builds a temporary three-vertex polyline whose only arc is the segment from p2 to p3, and
    ''' returns the point at parameter 0.5 of that arc.
    ''' </summary>
    Public Shared Function returnArcCP(p1 As Autodesk.AutoCAD.Geometry.Point2d, p2 As Autodesk.AutoCAD.Geometry.Point2d, p3 As Autodesk.AutoCAD.Geometry.Point2d, bulge As Double) As BELVETECGeom.point

        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        ' Open a Transaction
        Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            ' Create a Polyline object
            Using plLoop As New Autodesk.AutoCAD.DatabaseServices.Polyline
                ' Create segments in the polyline
                plLoop.AddVertexAt(0, p1, 0, 0, 0)
                ' A bulge belongs to the segment that starts at its vertex, so index 1 must carry
                ' it for GetArcSegment2dAt(1) to return an arc; the zero bulge on vertex 0 keeps
                ' the first segment straight.
                plLoop.AddVertexAt(1, p2, bulge, 0, 0)
                plLoop.AddVertexAt(2, p3, 0, 0, 0)

                ' Use 0 - 1 - 2 or 0 - 1 - 2 - 3 - 4 ...
                Dim arSegment As Autodesk.AutoCAD.Geometry.CircularArc2d = plLoop.GetArcSegment2dAt(1)

                Dim arSegmentMidPoint As Autodesk.AutoCAD.Geometry.Point2d = arSegment.EvaluatePoint(0.5)
                ' The polyline is never added to the database and the transaction is disposed
                ' without Commit, so leaving through this Return changes nothing in the drawing.
                Return New BELVETECGeom.point(arSegmentMidPoint.X, arSegmentMidPoint.Y)

            End Using
        End Using

    End Function

    ''' <summary>
    ''' The half-vector from start to end is projected onto xdir and onto the UCS Z axis crossed
    ''' with xdir, giving coordinates in the UCS plane; halving scales both the same way, so y/x and
    ''' the angle match the full vector.
    ''' </summary>
    Public Shared Function ComputeAngle(startPoint As BELVETECGeom.point, endPoint As BELVETECGeom.point, xdir As Autodesk.AutoCAD.Geometry.Vector3d, ucs As Autodesk.AutoCAD.Geometry.Matrix3d) As Double
        Dim pos As New Autodesk.AutoCAD.Geometry.Vector3d((endPoint.X - startPoint.X) / 2, (endPoint.Y - startPoint.Y) / 2, (endPoint.Z - startPoint.Z) / 2)
        Dim x As Double = pos.DotProduct(xdir)
        Dim y As Double

        Dim zdir As Autodesk.AutoCAD.Geometry.Vector3d = Autodesk.AutoCAD.Geometry.Vector3d.ZAxis
        ' TransformBy maps the world Z axis into the given UCS, so the second projection axis lies
        ' perpendicular to xdir within that UCS plane.
        zdir = zdir.TransformBy(ucs)
        y = pos.DotProduct(zdir.CrossProduct(xdir))

        Return cadUtilities.Atan(y, x)
    End Function

    Public Shared Function returnTangentSegments2d(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, sampleRate As Double) As List(Of BELVETECGeom.point)
        Dim tangentPoints As List(Of BELVETECGeom.point) = New List(Of BELVETECGeom.point)

        Dim ucsStartPoint As New Autodesk.AutoCAD.Geometry.Point2d(p1.pointDetails.X, p1.pointDetails.Y)
        Dim ucsEndPoint As New Autodesk.AutoCAD.Geometry.Point2d(p2.pointDetails.X, p2.pointDetails.Y)

        Dim lsTangent As New Autodesk.AutoCAD.Geometry.LineSegment2d(ucsStartPoint, ucsEndPoint)

        Dim curSeg As BELVETECGeom.segment = New BELVETECGeom.segment(p1.pointDetails, p2.pointDetails)
        Dim lsDist As Double = curSeg.getLength

        ' Assigning the Double to an Integer rounds to nearest with ties to even, e.g. length 10
        ' and sampleRate 3 ask for 3 samples, while length 10 and sampleRate 4 give 2.5, which
        ' rounds to 2.
        Dim totPoints As Integer = lsDist / sampleRate

        Dim segPoints As Autodesk.AutoCAD.Geometry.Point2d() = lsTangent.GetSamplePoints(totPoints)
        For Each segPoint As Autodesk.AutoCAD.Geometry.Point2d In segPoints
            tangentPoints.Add(New BELVETECGeom.point(segPoint.X, segPoint.Y))
        Next
        Return tangentPoints

    End Function
    Public Shared Function returnTangentSegments3d(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, sampleRate As Double) As List(Of BELVETECGeom.point)
        Dim tangentPoints As List(Of BELVETECGeom.point) = New List(Of BELVETECGeom.point)

        Dim ucsStartPoint As New Autodesk.AutoCAD.Geometry.Point3d(p1.pointDetails.X, p1.pointDetails.Y, p1.pointDetails.Z)
        Dim ucsEndPoint As New Autodesk.AutoCAD.Geometry.Point3d(p2.pointDetails.X, p2.pointDetails.Y, p2.pointDetails.Z)

        Dim lsTangent As New Autodesk.AutoCAD.Geometry.LineSegment3d(ucsStartPoint, ucsEndPoint)

        Dim curSeg As BELVETECGeom.segment = New BELVETECGeom.segment(p1.pointDetails, p2.pointDetails)
        Dim lsDist As Double = curSeg.getLength

        ' Same rounding as the 2D version; Z is sampled along the segment as well.
        Dim totPoints As Integer = lsDist / sampleRate

        Dim segPoints As Autodesk.AutoCAD.Geometry.PointOnCurve3d() = lsTangent.GetSamplePoints(totPoints)
        For Each segPoint As Autodesk.AutoCAD.Geometry.PointOnCurve3d In segPoints
            tangentPoints.Add(New BELVETECGeom.point(segPoint.Point.X, segPoint.Point.Y, segPoint.Point.Z))
        Next
        Return tangentPoints

    End Function
    Public Shared Function rotateAerialImage(curCadImage As CADImage) As Bitmap
        ' The file stays open for as long as the returned bitmap is alive. An image with no
        ' rotation is returned exactly as loaded.
        Dim tmp As Bitmap = Image.FromFile(curCadImage.Path)
        'form a graphic to use
        If IsNumeric(curCadImage.Rotation) And curCadImage.Rotation <> 0 Then
            Dim GFX As Graphics = Graphics.FromImage(tmp)
            ' These factors relate bitmap pixels to the image's placed size, e.g. a Width of 200
            ' over a 100-pixel-wide bitmap gives 2.
            Dim xScale As Double = curCadImage.Width / tmp.Width
            Dim yScale As Double = curCadImage.Height / tmp.Height

            Dim curBMP As Bitmap
            BELVETECVisualisation.RotateImage(tmp, curCadImage.Rotation, xScale, yScale, curBMP, curCadImage)
            ' tmp is replaced by whatever curBMP holds after RotateImage returns.
            tmp = curBMP

        End If
        Return tmp
    End Function
    Public Shared Function returnArcSegments3D(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, p3 As BELVETECCogoPoint, chordPercent As Double) As List(Of BELVETECGeom.point)
        Dim arcPoints As List(Of BELVETECGeom.point) = New List(Of BELVETECGeom.point)

        Dim ucsStartPoint As New Autodesk.AutoCAD.Geometry.Point3d(p1.pointDetails.X, p1.pointDetails.Y, p1.pointDetails.Z)
        Dim ucsItermediatePoint As New Autodesk.AutoCAD.Geometry.Point3d(p2.pointDetails.X, p2.pointDetails.Y, p2.pointDetails.Z)
        Dim ucsEndPoint As New Autodesk.AutoCAD.Geometry.Point3d(p3.pointDetails.X, p3.pointDetails.Y, p3.pointDetails.Z)

        ' The arc passes through all three points in order, so p2 sets both the curvature and the
        ' side the arc bends toward.
        Dim lsArc As New Autodesk.AutoCAD.Geometry.CircularArc3d(ucsStartPoint, ucsItermediatePoint, ucsEndPoint)

        Dim arLen As Double = lsArc.GetLength(lsArc.GetParameterOf(lsArc.StartPoint), lsArc.GetParameterOf(lsArc.EndPoint), chordPercent)
        ' The length cancels out, so the count is 1 / chordPercent, e.g. 0.1 asks for 10 samples
        ' whatever the arc's size; a chordPercent of 0 gives an infinite quotient, which throws on
        ' conversion to Integer.
        Dim totPoints As Integer = arLen / (chordPercent * arLen)

        Dim segPoints As Autodesk.AutoCAD.Geometry.PointOnCurve3d() = lsArc.GetSamplePoints(totPoints)

        For Each segpoint As Autodesk.AutoCAD.Geometry.PointOnCurve3d In segPoints
            arcPoints.Add(New BELVETECGeom.point(segpoint.Point.X, segpoint.Point.Y, segpoint.Point.Z))
        Next

        Return arcPoints

    End Function

    ''' <summary>
    ''' Builds an arc from the two end points and the bulge, and returns the point evaluated midway
    ''' between its start and end angles.
    ''' </summary>
    Public Shared Function returnCenterPointArc(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, bulge As Double, Optional ByRef endAngle As Double = -1) As BELVETECGeom.point

        Dim ucsStartPoint As New Autodesk.AutoCAD.Geometry.Point2d(p1.pointDetails.X, p1.pointDetails.Y)
        Dim ucsEndPoint As New Autodesk.AutoCAD.Geometry.Point2d(p2.pointDetails.X, p2.pointDetails.Y)

        Dim lsArc As Autodesk.AutoCAD.Geometry.CircularArc2d = New Autodesk.AutoCAD.Geometry.CircularArc2d(ucsStartPoint, ucsEndPoint, bulge, False)
        Dim curArc As Autodesk.AutoCAD.Geometry.Curve2d = lsArc

        Dim curPoint As Autodesk.AutoCAD.Geometry.Point2d = curArc.EvaluatePoint((lsArc.EndAngle + lsArc.StartAngle) / 2)

        Dim returnPoint As New BELVETECGeom.point(curPoint.X, curPoint.Y)

        ' The point was already copied into returnPoint, so disposing the arc here does not affect
        ' the result.
        lsArc.Dispose()
        Return returnPoint
    End Function
    Public Shared Function returnArcSegments2D(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, p3 As BELVETECCogoPoint, chordPercent As Double) As List(Of BELVETECGeom.point)
        Dim arcPoints As List(Of BELVETECGeom.point) = New List(Of BELVETECGeom.point)

        Dim ucsStartPoint As New Autodesk.AutoCAD.Geometry.Point2d(p1.pointDetails.X, p1.pointDetails.Y)
        Dim ucsItermediatePoint As New Autodesk.AutoCAD.Geometry.Point2d(p2.pointDetails.X, p2.pointDetails.Y)
        Dim ucsEndPoint As New Autodesk.AutoCAD.Geometry.Point2d(p3.pointDetails.X, p3.pointDetails.Y)

        Dim lsArc As New Autodesk.AutoCAD.Geometry.CircularArc2d(ucsStartPoint, ucsItermediatePoint, ucsEndPoint)

        Dim arLen As Double = lsArc.GetLength(lsArc.GetParameterOf(lsArc.StartPoint), lsArc.GetParameterOf(lsArc.EndPoint))
        ' Same count as the 3D version, 1 / chordPercent rounded with ties to even, but here
        ' GetLength is called without a tolerance argument.
        Dim totPoints As Integer = arLen / (arLen * chordPercent)

        Dim segPoints As Autodesk.AutoCAD.Geometry.Point2d() = lsArc.GetSamplePoints(totPoints)

        For Each segpoint As Autodesk.AutoCAD.Geometry.Point2d In segPoints
            arcPoints.Add(New BELVETECGeom.point(segpoint.X, segpoint.Y))
        Next

        Return arcPoints

    End Function

    ''' <summary>
    ''' Looks in the cache first, where draw.layerNames(i) pairs with draw.layerColours(i); only on
    ''' a miss does it open the layer table.
    ''' </summary>
    Public Shared Function returnLayerColour(LayerName As String) As System.Drawing.Color
        Dim i As Integer = 0
        For Each testName As String In draw.layerNames
            If testName = LayerName Then
                Return draw.layerColours(i)
            End If
            i += 1
        Next


        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction

            ' Ensure the layer table is opened for read
            Dim lt As Autodesk.AutoCAD.DatabaseServices.LayerTable =
                            DirectCast(tr.GetObject(db.LayerTableId,
                                        Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead),
                                        Autodesk.AutoCAD.DatabaseServices.LayerTable)

            ' Loop through and return the matching layer
            For Each layerID As Autodesk.AutoCAD.DatabaseServices.ObjectId In lt
                Dim layer As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord =
                        DirectCast(tr.GetObject(layerID,
                                        Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead),
                                    Autodesk.AutoCAD.DatabaseServices.LayerTableRecord)
                ' Return the matched layer
                If LayerName = layer.Name Then
                    ' Both lists grow together, which keeps the index pairing that the cache loop
                    ' above relies on.
                    Dim lyrColor As System.Drawing.Color = AcadColorAciToDrawingColor(layer)
                    draw.layerNames.Add(LayerName)
                    draw.layerColours.Add(lyrColor)
                    Return lyrColor
                End If
            Next

        End Using
        ' An unknown layer yields White and is not cached, so each later call for that name scans
        ' the layer table again.
        Return Color.White

    End Function

    Private Shared Function AcadColorAciToDrawingColor(layer As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord) As System.Drawing.Color
        ' Convert.ToByte throws OverflowException for an index outside 0 to 255.
        Dim aciColorindex As Byte = Convert.ToByte(layer.Color.ColorIndex)
        Dim acadRGBcolor As Integer = Autodesk.AutoCAD.Colors.EntityColor.LookUpRgb(aciColorindex)
        ' After the endian check, byte 0 is the lowest byte of the packed value, e.g. &H00FF8000
        ' gives red 255, green 128, blue 0.
        Dim bytes As Byte() = BitConverter.GetBytes(acadRGBcolor)

        If Not BitConverter.IsLittleEndian Then
            Array.Reverse(bytes)
        End If
        Dim red As Integer = bytes(2)
        Dim grn As Integer = bytes(1)
        Dim blu As Integer = bytes(0)

        Return System.Drawing.Color.FromArgb(red, grn, blu)
    End Function
End Class
