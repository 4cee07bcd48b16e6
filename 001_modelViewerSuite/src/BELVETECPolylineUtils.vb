' Wraps one AutoCAD database transaction on the active drawing and adds helpers that pick lines
' and polylines, look them up by hexadecimal handle, and read geometry from them: lengths,
' vertices, arc midpoints, chainage (distance along the curve), signed offsets, points at a
' chainage and offset, and elevations of 3D polylines. The constructor starts the transaction and
' every lookup opens objects through it, so closeTransaction must be called last to commit and
' dispose it. Most methods take a polyline ByRef and fall back to the remembered curPoly or
' curPoly3D when passed Nothing; they also store the polyline they used back into that field, so
' later calls can pass Nothing and reuse it. Exceptions are caught and queued in errorList instead
' of thrown, and are shown only if closeTransaction is asked to display them. Measurements on 3D
' polylines are made in plan, on a projection onto the world XY plane, and heights are then read
' back from the 3D polyline along the Z axis.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

''' <summary>
''' Each instance lasts for one transaction: create it, call the helpers, then call
''' closeTransaction. The curPoly, curPoly3D and curLine fields are state shared across calls, so
''' when a method is passed Nothing its result depends on which object an earlier call stored.
''' </summary>
Public Class BELVETECPolylineUtils
    ''' <summary>
    ''' The document, its database and its editor are captured once, when the instance is created,
    ''' from whichever drawing is active at that moment. Later calls keep working on that drawing
    ''' even if the user switches documents.
    ''' </summary>
    Private acDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
    Private acCurDb As Database = acDoc.Database
    Private ed As Editor = acDoc.Editor

    ''' <summary>
    ''' These are set only when the constructor asks for model space write access. createTestPoint
    ''' appends to acBlkTblRec and so needs that mode.
    ''' </summary>
    Private acBlkTbl As BlockTable
    Private acBlkTblRec As BlockTableRecord
    ''' <summary>
    ''' Public so callers can open further objects in the same transaction. Everything opened here
    ''' lives until closeTransaction commits and disposes it.
    ''' </summary>
    Public acTrans As Autodesk.AutoCAD.DatabaseServices.Transaction
    ''' <summary>
    ''' Holds the exceptions caught by the helpers. Nothing is rethrown, so when a call fails the
    ''' caller sees only Nothing, zero, False or an unchanged ByRef value.
    ''' </summary>
    Private errorList As New List(Of Exception)

    ''' <summary>
    ''' These are set by the select, lookup and measurement methods and are used as the default
    ''' whenever a method is passed Nothing.
    ''' </summary>
    Public curPoly As Polyline
    Public curPoly3D As Polyline3d
    Public curLine As Line
    ''' <summary>
    ''' The transaction starts immediately, so each instance must be finished with closeTransaction.
    ''' </summary>
    Sub New(openModelSpaceWrite As Boolean)
        Me.errorList.Clear()
        Me.startTransaction(openModelSpaceWrite)
    End Sub

    ''' <summary>
    ''' The block table is opened for read and only the model space record is opened for write,
    ''' which is all that appending a new entity needs.
    ''' </summary>
    Sub startTransaction(openModelSpaceWrite As Boolean)
        acTrans = acCurDb.TransactionManager.StartTransaction()
        If openModelSpaceWrite Then
            acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead)
            acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
        End If
    End Sub

    Public Function returnCurrentPolyline2d() As Polyline
        Return curPoly
    End Function

    Public Function returnCurrentPolyline3d() As Polyline3d
        Return curPoly3D
    End Function

    ''' <summary>
    ''' Adds a DBPoint at the given X, Y, Z to model space inside the open transaction; it becomes
    ''' permanent only when closeTransaction commits. The instance must have been built with
    ''' openModelSpaceWrite True, otherwise acBlkTblRec is Nothing.
    ''' </summary>
    Public Sub createTestPoint(curPoint As ardLibraries.BELVETECGeom.point)
        Dim acDBPoint As New DBPoint(New Geometry.Point3d(curPoint.X, curPoint.Y, curPoint.Z))
        ' Applies the drawing's current layer, colour and other defaults before the point is
        ' added.
        acDBPoint.SetDatabaseDefaults()
        acBlkTblRec.AppendEntity(acDBPoint)
        ' Registers the new object with the transaction so that it is committed or discarded
        ' together with it.
        acTrans.AddNewlyCreatedDBObject(acDBPoint, True)
    End Sub
    ''' <summary>
    ''' Reports which of the two remembered polylines is set. Having both set gives the same answer
    ''' as having neither.
    ''' </summary>
    Public Function GetCurrentPolylineType() As String
        If curPoly IsNot Nothing AndAlso curPoly3D Is Nothing Then
            Return "2D"
        ElseIf curPoly3D IsNot Nothing AndAlso curPoly Is Nothing Then
            Return "3D"
        Else
            Return "None or both"
        End If
    End Function
    ''' <summary>
    ''' Returns the plan midpoint of each arc segment, keyed by vertex index, with Z forced to 0.
    ''' Line segments are skipped, so a polyline with arcs on segments 1 and 3 yields keys 1 and 3
    ''' only. A polyline with a single vertex gives an empty dictionary.
    ''' </summary>
    Public Function returnArcMidPoints(ByRef curPolyline As Polyline) As Dictionary(Of Integer, ardLibraries.BELVETECGeom.point)
        Dim midPoints As New Dictionary(Of Integer, ardLibraries.BELVETECGeom.point)
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            If curPoly.NumberOfVertices > 1 Then
                For index As Int16 = 0 To curPoly.NumberOfVertices - 1
                    If curPoly.GetSegmentType(index) = SegmentType.Arc Then
                        Dim curPointArc As Geometry.CircularArc2d = curPoly.GetArcSegment2dAt(index)
                        ' The point is evaluated at the average of the start and end angles: for
                        ' an arc from 0 to π/2 that is π/4, halfway round.
                        Dim curPoint2d As Geometry.Point2d = curPointArc.EvaluatePoint((curPointArc.EndAngle + curPointArc.StartAngle) / 2)
                        midPoints.Add(index, New ardLibraries.BELVETECGeom.point(curPoint2d.X, curPoint2d.Y, 0))
                    End If
                Next
            End If
        End If
        Return (midPoints)
    End Function
    ''' <summary>
    ''' Prompts for a 2D polyline and converts it into a feature line whose IPs are the start points
    ''' of its segments; arc IPs also carry the end point, centre, radius and direction. Returns
    ''' Nothing if nothing is picked or the polyline has fewer than two vertices.
    ''' </summary>
    Public Function createFeatureLineFromPoly(message As String) As AJEBFeatureLine
        Dim retVal As AJEBFeatureLine
        ' The prompt text is fixed, and the picked polyline also replaces curPoly.
        curPoly = selectPolylineFromDrawing("Select polyline: " + vbNewLine)
        If curPoly IsNot Nothing Then
            If curPoly.NumberOfVertices > 1 Then
                retVal = New AJEBFeatureLine
                For index As Int16 = 0 To curPoly.NumberOfVertices - 1
                    Dim vertexPoint As Geometry.Point2d = curPoly.GetPoint2dAt(index)
                    ' Each index is tested separately for Line and Arc, so an index whose segment
                    ' is of any other type adds no IP.
                    If curPoly.GetSegmentType(index) = SegmentType.Line Then
                        Dim lineSeg As Geometry.LineSegment2d = curPoly.GetLineSegment2dAt(index)
                        ' Z is set to 0 and the IP is marked user controlled, so no elevation is
                        ' taken from the polyline.
                        Dim newIp As New AJEBIP(lineSeg.StartPoint.X, lineSeg.StartPoint.Y, 0.0#, AJEBHorizontalCalculationType.userControlled)
                        retVal.Points.Add(newIp)
                    End If
                    If curPoly.GetSegmentType(index) = SegmentType.Arc Then
                        Dim arcSeg As Geometry.CircularArc2d = curPoly.GetArcSegment2dAt(index)
                        ' IsClockWise is passed along so the arc keeps its sense after conversion.
                        Dim newIp As New AJEBIP(arcSeg.StartPoint.X, arcSeg.StartPoint.Y, 0.0#, arcSeg.EndPoint.X, arcSeg.EndPoint.Y, 0.0#, arcSeg.Center.X, arcSeg.Center.Y, arcSeg.Radius, arcSeg.IsClockWise, AJEBHorizontalCalculationType.userControlled)
                        retVal.Points.Add(newIp)
                    End If
                Next
            End If
        End If
        Return (retVal)
    End Function

    ''' <summary>
    ''' Prompts for a Line entity. The user cannot press Enter to skip, and any other entity type is
    ''' rejected with the message shown. A cancelled prompt returns Nothing; a successful pick also
    ''' becomes curLine.
    ''' </summary>
    Public Function selectLineFromDrawing(message As String) As Line
        Dim returnValue As Line = Nothing
        Try

            Dim oEntityOptions As EditorInput.PromptEntityOptions = New EditorInput.PromptEntityOptions(message)
            oEntityOptions.SetRejectMessage("Must be Line")
            ' The True argument asks for an exact type match, so only Line itself is accepted.
            oEntityOptions.AddAllowedClass(GetType(Line), True)
            oEntityOptions.AllowNone = False
            Dim res As EditorInput.PromptEntityResult = ed.GetEntity(oEntityOptions)
            If res.Status = PromptStatus.OK Then
                ' The line is opened for read in the shared transaction; to modify it, reopen it
                ' for write, for example through returnLineFromHandle.
                Dim returnedLine As Line = DirectCast(acTrans.GetObject(res.ObjectId, OpenMode.ForRead), Line)
                curLine = returnedLine
                Return (returnedLine)
            End If
        Catch ex As Exception
            errorList.Add(ex)
        End Try
        Return (returnValue)
    End Function
    ''' <summary>
    ''' Lets the user pick either a lightweight 2D polyline or a 3D polyline and returns its handle
    ''' as a hexadecimal string, the form that returnObjectID parses back. Returns Nothing on cancel
    ''' or error. Unlike the other select methods, it leaves curPoly and curPoly3D unchanged.
    ''' </summary>
    Public Function selectPolylineHandleFromDrawing(message As String) As String
        Try
            Dim oEntityOptions As EditorInput.PromptEntityOptions = New EditorInput.PromptEntityOptions(message)
            oEntityOptions.SetRejectMessage("Must be a 2D or 3D Polyline")
            oEntityOptions.AddAllowedClass(GetType(Polyline), True)
            oEntityOptions.AddAllowedClass(GetType(Polyline3d), True)
            oEntityOptions.AllowNone = False
            Dim res As EditorInput.PromptEntityResult = ed.GetEntity(oEntityOptions)
            If res.Status = PromptStatus.OK Then
                Dim curPolyline As Entity = acTrans.GetObject(res.ObjectId, OpenMode.ForRead)
                ' This type test repeats the prompt's filter, so a handle is returned only for the
                ' two polyline kinds.
                If TypeOf curPolyline Is Polyline OrElse TypeOf curPolyline Is Polyline3d Then
                    Return (curPolyline.Handle.ToString)
                End If
            End If
        Catch ex As System.Exception
            errorList.Add(ex)
        End Try
        Return (Nothing)
    End Function

    ''' <summary>
    ''' Follows the same flow as selectLineFromDrawing, for lightweight polylines. A successful pick
    ''' replaces curPoly, which later calls that pass Nothing then reuse.
    ''' </summary>
    Public Function selectPolylineFromDrawing(message As String) As Polyline
        Dim returnValue As Polyline = Nothing
        Try

            Dim oEntityOptions As EditorInput.PromptEntityOptions = New EditorInput.PromptEntityOptions(message)
            oEntityOptions.SetRejectMessage("Must be Polyline")
            oEntityOptions.AddAllowedClass(GetType(Polyline), True)
            oEntityOptions.AllowNone = False
            Dim res As EditorInput.PromptEntityResult = ed.GetEntity(oEntityOptions)
            If res.Status = PromptStatus.OK Then
                Dim returnedPoly As Polyline = DirectCast(acTrans.GetObject(res.ObjectId, OpenMode.ForRead), Polyline)
                curPoly = returnedPoly
                Return (returnedPoly)
            End If
        Catch ex As Exception
            errorList.Add(ex)
        End Try
        Return (returnValue)
    End Function
    ''' <summary>
    ''' Picks a 3D polyline with the document locked while the prompt runs and the object is read.
    ''' The lock is released when the Using block ends, on both return paths.
    ''' </summary>
    Public Function selectPolyline3DFromDrawing(message As String) As Polyline3d
        Dim returnValue As Polyline3d = Nothing
        Try
            Using (acDoc.LockDocument)
                Dim oEntityOptions As EditorInput.PromptEntityOptions = New EditorInput.PromptEntityOptions(message)
                oEntityOptions.SetRejectMessage("Must be Polyline")
                oEntityOptions.AddAllowedClass(GetType(Polyline3d), True)
                oEntityOptions.AllowNone = False
                Dim res As EditorInput.PromptEntityResult = ed.GetEntity(oEntityOptions)
                If res.Status = PromptStatus.OK Then
                    Dim returnedPoly As Polyline3d = DirectCast(acTrans.GetObject(res.ObjectId, OpenMode.ForRead), Polyline3d)
                    curPoly3D = returnedPoly
                    Return (returnedPoly)
                End If
            End Using
        Catch ex As Exception
            errorList.Add(ex)
        End Try
        Return (returnValue)
    End Function
    ''' <summary>
    ''' Converts a handle string into an ObjectId in this database. objectExists is True only when
    ''' TryGetObjectId finds the handle. A string that does not parse lands in the catch, which sets
    ''' objectExists False and returns the default ObjectId without adding anything to errorList.
    ''' </summary>
    Public Function returnObjectID(handleAsString As String, ByRef objectExists As Boolean) As ObjectId
        ' objectExists starts True and is cleared on each failure path, so callers can test it
        ' instead of the returned value.
        objectExists = True
        Try
            ' The string is read as base 16: for example "1A3" becomes 419.
            Dim handleAsInt64 As Int64 = Convert.ToInt64(handleAsString, 16)
            Dim objHandle As New Handle(handleAsInt64)
            Dim foundId As ObjectId
            If acCurDb.TryGetObjectId(objHandle, foundId) Then
                objectExists = True
                Return foundId
            Else
                objectExists = False
                Return (Nothing)
            End If
        Catch ex As System.Exception
            objectExists = False
        End Try
    End Function
    ''' <summary>
    ''' Opens a Line by handle, for read or write as requested, in the shared transaction and stores
    ''' it as curLine. A missing handle returns Nothing with objectExists False. If the handle
    ''' belongs to an entity that is not a Line, the assignment throws; the exception is logged,
    ''' objectExists becomes False and Nothing is returned.
    ''' </summary>
    Public Function returnLineFromHandle(lineID As String, forRead As Boolean, ByRef objectExists As Boolean) As Line
        Try
            ' The two branches differ only in the open mode.
            If forRead Then
                Dim retLineID As ObjectId = returnObjectID(lineID, objectExists)
                If objectExists Then
                    curLine = acTrans.GetObject(retLineID, OpenMode.ForRead)
                Else
                    Return (Nothing)
                End If
            Else
                Dim retLineID As ObjectId = returnObjectID(lineID, objectExists)
                If objectExists Then
                    curLine = acTrans.GetObject(retLineID, OpenMode.ForWrite)
                Else
                    Return (Nothing)
                End If
            End If
            Return (curLine)
        Catch ex As System.Exception
            objectExists = False
            errorList.Add(ex)
        End Try
    End Function
    ''' <summary>
    ''' Looks up a lightweight polyline by handle, following the same rules as returnLineFromHandle;
    ''' the result replaces curPoly.
    ''' </summary>
    Public Function returnPolyLineFromHandle(polyID As String, forRead As Boolean, ByRef objectExists As Boolean) As Polyline
        Try
            If forRead Then
                Dim retPolyID As ObjectId = returnObjectID(polyID, objectExists)
                If objectExists Then
                    curPoly = acTrans.GetObject(retPolyID, OpenMode.ForRead)
                Else
                    Return (Nothing)
                End If
            Else
                Dim retPolyID As ObjectId = returnObjectID(polyID, objectExists)
                If objectExists Then
                    curPoly = acTrans.GetObject(retPolyID, OpenMode.ForWrite)
                Else
                    Return (Nothing)
                End If
            End If
            Return (curPoly)
        Catch ex As System.Exception
            objectExists = False
            errorList.Add(ex)
        End Try
    End Function
    ''' <summary>
    ''' Opens whatever the handle points to and returns it only if it is a 2D or 3D polyline,
    ''' storing it in curPoly or curPoly3D to match. An existing object of another type is still
    ''' opened, but the call returns Nothing and sets objectExists False, so callers can treat it
    ''' like a missing handle. Use a TypeOf test on the result to tell which kind came back.
    ''' </summary>
    Public Function returnAnyPolylineFromHandle(polyID As String, forRead As Boolean, ByRef objectExists As Boolean) As Entity
        Try
            ' Write mode lets the caller edit the polyline within this transaction.
            Dim curOpenMode As OpenMode
            If forRead Then
                curOpenMode = OpenMode.ForRead
            Else
                curOpenMode = OpenMode.ForWrite
            End If

            Dim curPolyID As ObjectId = returnObjectID(polyID, objectExists)
            If objectExists Then
                Dim returnPoly As Entity = acTrans.GetObject(curPolyID, curOpenMode)
                If TypeOf returnPoly Is Polyline Then
                    curPoly = returnPoly
                    Return (curPoly)
                End If
                If TypeOf returnPoly Is Polyline3d Then
                    curPoly3D = returnPoly
                    Return (curPoly3D)
                End If
                objectExists = False
                Return (Nothing)
            Else
                Return (Nothing)
            End If
        Catch ex As System.Exception
            objectExists = False
            errorList.Add(ex)
            Return (Nothing)
        End Try
    End Function
    ''' <summary>
    ''' The 3D counterpart of returnPolyLineFromHandle. The handle is resolved through
    ''' AJEBCADUtilities.returnObjectID rather than this class's own returnObjectID, and the result
    ''' replaces curPoly3D.
    ''' </summary>
    Public Function returnPolyLine3DFromHandle(polyID As String, forRead As Boolean, ByRef objectExists As Boolean) As Polyline3d
        Try
            If forRead Then
                Dim retPolyID As ObjectId = AJEBCADUtilities.returnObjectID(polyID, objectExists)
                If objectExists Then
                    curPoly3D = acTrans.GetObject(retPolyID, OpenMode.ForRead)
                Else
                    Return (Nothing)
                End If
            Else
                Dim retPolyID As ObjectId = AJEBCADUtilities.returnObjectID(polyID, objectExists)
                If objectExists Then
                    curPoly3D = acTrans.GetObject(retPolyID, OpenMode.ForWrite)
                Else
                    Return (Nothing)
                End If
            End If
            Return (curPoly3D)
        Catch ex As System.Exception
            objectExists = False
            errorList.Add(ex)
        End Try
    End Function

    ''' <summary>
    ''' Gives the length along the whole polyline, arcs included. Unlike most helpers it has no
    ''' error handling, so a Nothing argument with no curPoly raises a NullReferenceException to the
    ''' caller.
    ''' </summary>
    Public Function returnPolyLineLength(ByRef curPolyline As Polyline) As Double
        If curPolyline Is Nothing Then curPolyline = curPoly
        Return (curPolyline.Length)
    End Function
    ''' <summary>
    ''' For a 3D polyline this is the length along its sloping segments, which is never less than
    ''' the plan chainage that returnChainage3DPolyline measures.
    ''' </summary>
    Public Function returnPolyLine3DLength(ByRef curPolyline As Polyline3d) As Double
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        Return (curPolyline.Length)
    End Function

    ''' <summary>
    ''' Finds the point on the polyline nearest the given X, Y (placed at Z 0, with no extension)
    ''' and returns through chainage the distance along the polyline from its start to that point. A
    ''' point beyond either end snaps to that end, so its chainage is 0 or the full length. On
    ''' failure chainage is left unchanged.
    ''' </summary>
    Public Sub returnChainage(ByRef curPolyline As Polyline, curPoint As ardLibraries.BELVETECGeom.point, ByRef chainage As Double, Optional decimalPlaces As Integer = 3)
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                Dim curCurve As Curve = curPolyline
                Dim curPoint3d As Geometry.Point3d = curCurve.GetClosestPointTo(New Geometry.Point3d(curPoint.X, curPoint.Y, 0), False)
                ' FormatNumber rounds to decimalPlaces digits: for example 12.34567 with the
                ' default of 3 gives 12.346.
                chainage = FormatNumber(curCurve.GetDistAtPoint(curPoint3d), decimalPlaces)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Projects the 3D polyline straight down onto the world XY plane and measures chainage on that
    ''' projection, so the result is a plan distance that ignores changes in height. This matches
    ''' returnPoint3DPoly and returnElevation, which both take a plan chainage.
    ''' </summary>
    Public Sub returnChainage3DPolyline(ByRef curPolyline As Polyline3d, curPoint As ardLibraries.BELVETECGeom.point, ByRef chainage As Double, Optional decimalPlaces As Integer = 3)
        Dim plnePlane As New Autodesk.AutoCAD.Geometry.Plane(New Geometry.Point3d(0, 0, 0), Geometry.Vector3d.ZAxis)
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Try
                ' The projection direction equals the plane normal, so each vertex keeps its X and
                ' Y and loses only its Z.
                Dim projectedCurve As Curve = curPolyline.GetProjectedCurve(plnePlane, plnePlane.Normal)
                Dim curPoint3d As Geometry.Point3d = projectedCurve.GetClosestPointTo(New Geometry.Point3d(curPoint.X, curPoint.Y, 0), False)
                chainage = FormatNumber(projectedCurve.GetDistAtPoint(curPoint3d), decimalPlaces)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds a temporary plan line for the alignment section from P0 to P1 and intersects it with
    ''' the plan projection of the 3D polyline. It then reports the smallest and largest plan
    ''' distances from P0 to the crossings: crossings 3 and 7 units from P0 give 3 and 7, or -3 and
    ''' -7 when isLeft is True. The temporary Line is never added to the drawing.
    ''' </summary>
    Public Sub returnOffset3DPolyline(ByRef curPolyline3D As Polyline3d, curAlignmentSection As ardLibraries.BELVETECGeom.segment, ByRef closestOffset As Double, ByRef furthestOffset As Double, isLeft As Boolean, Optional decimalPlaces As Integer = 3)
        If curPolyline3D Is Nothing Then curPolyline3D = curPoly3D
        If curPolyline3D IsNot Nothing Then
            Try

                ' Define your start and end points in 2D
                Dim startPoint As New Autodesk.AutoCAD.Geometry.Point3d(curAlignmentSection.P0.X, curAlignmentSection.P0.Y, 0)
                Dim endPoint As New Autodesk.AutoCAD.Geometry.Point3d(curAlignmentSection.P1.X, curAlignmentSection.P1.Y, 0)

                ' Create a Line object in 2D
                Dim curLine As New Autodesk.AutoCAD.DatabaseServices.Line(startPoint, endPoint)

                Dim plnePlane As New Autodesk.AutoCAD.Geometry.Plane(New Geometry.Point3d(0, 0, 0), Geometry.Vector3d.ZAxis)

                ' Assuming curPolyline3D is your Polyline3d object
                Dim curProjectedCurve As Curve = curPolyline3D.GetProjectedCurve(plnePlane, plnePlane.Normal)

                Dim intersectionPoints As New Geometry.Point3dCollection
                ' OnBothOperands keeps only crossings that lie within both the section and the
                ' projected polyline, not on their extensions.
                curProjectedCurve.IntersectWith(curLine, Intersect.OnBothOperands, intersectionPoints, IntPtr.Zero, IntPtr.Zero)

                Dim closestPoint As Geometry.Point3d = Geometry.Point3d.Origin
                Dim furthestPoint As Geometry.Point3d = Geometry.Point3d.Origin
                ' These are sentinels. Distances are never negative, and Double.MinValue is the
                ' most negative double, so the first crossing replaces both values.
                closestOffset = Double.MaxValue
                furthestOffset = Double.MinValue


                For Each intersectionPoint As Geometry.Point3d In intersectionPoints
                    ' Calculate the distance between the start point and the intersection point
                    Dim distance As Double = Math.Sqrt((startPoint.X - intersectionPoint.X) ^ 2 + (startPoint.Y - intersectionPoint.Y) ^ 2)

                    ' Check if this distance is smaller than the current smallest distance
                    If distance < closestOffset Then
                        closestOffset = distance
                        closestPoint = intersectionPoint
                    End If
                    If distance > furthestOffset Then
                        furthestOffset = distance
                        furthestPoint = intersectionPoint
                    End If
                Next
                ' Sections on the left are reported as negative offsets. The sign is applied
                ' before the no-crossing check, so the -9999 marker is never negated.
                If isLeft Then
                    closestOffset = -closestOffset
                    furthestOffset = -furthestOffset
                End If

                ' -9999 marks a section that does not meet the polyline. With a single crossing,
                ' the closest and furthest values are equal.
                If intersectionPoints.Count = 0 Then closestOffset = -9999
                If intersectionPoints.Count = 0 Then furthestOffset = -9999

            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The 2D version of returnOffset3DPolyline. The probe line is built at the Z of the polyline's
    ''' first vertex and intersected directly, with no projection. It uses the same sentinels, sign
    ''' rule and -9999 marker, and the polyline becomes curPoly.
    ''' </summary>
    Public Sub returnOffset(ByRef curPolyline As Polyline, curAlignmentSection As ardLibraries.BELVETECGeom.segment, ByRef closestOffset As Double, ByRef furtherestOffset As Double, isLeft As Boolean, Optional decimalPlaces As Integer = 3)
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                Dim pt1 As Geometry.Point3d = curPolyline.GetPoint3dAt(0)
                Dim polyZ As Double = pt1.Z
                Dim startPoint As New Geometry.Point3d(curAlignmentSection.P0.X, curAlignmentSection.P0.Y, polyZ)
                Dim endPoint As New Geometry.Point3d(curAlignmentSection.P1.X, curAlignmentSection.P1.Y, polyZ)

                ' Create the line
                Dim curLine As New DatabaseServices.Line(startPoint, endPoint)

                Dim intersectionPoints As New Geometry.Point3dCollection
                curLine.IntersectWith(curPolyline, Intersect.OnBothOperands, intersectionPoints, IntPtr.Zero, IntPtr.Zero)

                Dim closestPoint As Geometry.Point3d = Geometry.Point3d.Origin
                Dim furtherestPoint As Geometry.Point3d = Geometry.Point3d.Origin
                closestOffset = Double.MaxValue
                furtherestOffset = Double.MinValue


                For Each intersectionPoint As Geometry.Point3d In intersectionPoints
                    ' Calculate the distance between the start point and the intersection point
                    Dim distance As Double = startPoint.DistanceTo(intersectionPoint)

                    ' Check if this distance is smaller than the current smallest distance
                    If distance < closestOffset Then
                        closestOffset = distance
                        closestPoint = intersectionPoint
                    End If
                    If distance > furtherestOffset Then
                        furtherestOffset = distance
                        furtherestPoint = intersectionPoint
                    End If
                Next
                If isLeft Then
                    closestOffset = -closestOffset
                    furtherestOffset = -furtherestOffset
                End If

                If intersectionPoints.Count = 0 Then closestOffset = -9999
                If intersectionPoints.Count = 0 Then furtherestOffset = -9999

            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns both the chainage and the signed plan offset of a point relative to a 2D polyline;
    ''' the chainage is found as in returnChainage. The offset is the plan distance from the point
    ''' to its nearest point on the polyline: positive on the right of the direction of travel,
    ''' negative on the left. For a polyline running along +X, a point 2 units below it gives +2 and
    ''' a point 2 units above it gives -2.
    ''' </summary>
    Public Sub returnChainageOffset(ByRef curPolyline As Polyline, curPoint As ardLibraries.BELVETECGeom.point, ByRef chainage As Double, ByRef offset As Double, Optional decimalPlaces As Integer = 3)
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                ' The search runs without extension, so for a point beyond either end the offset
                ' is measured to that end vertex.
                Dim curPoint3d As Geometry.Point3d = curPolyline.GetClosestPointTo(New Geometry.Point3d(curPoint.X, curPoint.Y, 0), False)
                chainage = FormatNumber(curPolyline.GetDistAtPoint(curPoint3d), decimalPlaces)
                Dim closestPointSegment As New ardLibraries.BELVETECGeom.segment(New ardLibraries.BELVETECGeom.point(curPoint3d.X, curPoint3d.Y), curPoint)
                ' The offset is a plan length taken from the geometry library's segment and
                ' rounded the same way as the chainage.
                offset = FormatNumber(closestPointSegment.getLength, decimalPlaces)
                ' Passing a Point3d selects the view-based IsRightDirection overload, not the
                ' winding-number one.
                If Not IsRightDirection(curPolyline, New Geometry.Point3d(curPoint.X, curPoint.Y, 0)) Then offset = -offset

            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Enumerating a Polyline3d yields the ObjectIds of its vertices, so counting them gives the
    ''' vertex count. Returns 0 when no polyline is available, because the function then ends
    ''' without a Return.
    ''' </summary>
    Public Function returnVertexCount3DPoly(ByRef curPolyline As Polyline3d) As Integer
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Try
                Dim returnValue As Integer = 0
                For Each objID As ObjectId In curPolyline
                    returnValue += 1
                Next
                Return (returnValue)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Returns the zero-based index of the vertex nearest the given point in plan, since each
    ''' vertex is rebuilt from X and Y only. On a tie the first vertex found wins. Because the
    ''' starting threshold is 100000000, index 0 is returned if every vertex is farther away than
    ''' that.
    ''' </summary>
    Public Function returnClosestVertex3DPoly(ByRef curPolyline As Polyline3d, selectedPoint As ardLibraries.BELVETECGeom.point) As Integer
        Dim tmpDist As Double = 100000000
        Dim returnIndex As Integer
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Try
                Dim index As Integer = 0
                For Each objID As ObjectId In curPolyline
                    ' Each vertex is a separate database object and must be opened through the
                    ' transaction before its position can be read.
                    Dim obj As PolylineVertex3d = acTrans.GetObject(objID, OpenMode.ForRead)
                    Dim vertexPoint As New ardLibraries.BELVETECGeom.point(obj.Position.X, obj.Position.Y)
                    Dim testSegment As New ardLibraries.BELVETECGeom.segment(selectedPoint, vertexPoint)
                    If testSegment.getLength < tmpDist Then
                        tmpDist = testSegment.getLength
                        returnIndex = index
                    End If
                    index += 1
                Next
                Return (returnIndex)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' The 2D counterpart of returnClosestVertex3DPoly. It reads vertices by index instead of
    ''' opening vertex objects, and follows the same tie and threshold rules.
    ''' </summary>
    Public Function returnClosestVertex(ByRef curPolyline As Polyline, selectedPoint As ardLibraries.BELVETECGeom.point) As Integer
        Dim tmpDist As Double = 100000000
        Dim returnIndex As Integer
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try

                For index = 0 To curPolyline.NumberOfVertices - 1
                    Dim rawPoint As Geometry.Point2d = curPolyline.GetPoint2dAt(index)
                    Dim vertexPoint As New ardLibraries.BELVETECGeom.point(rawPoint.X, rawPoint.Y)
                    Dim testSegment As New ardLibraries.BELVETECGeom.segment(selectedPoint, vertexPoint)
                    If testSegment.getLength < tmpDist Then
                        tmpDist = testSegment.getLength
                        returnIndex = index
                    End If
                Next
                Return (returnIndex)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Returns the polyline's Closed flag. With no polyline available the function falls through
    ''' and returns False.
    ''' </summary>
    Public Function isPoly3DClosed(ByRef curPolyline As Polyline3d) As Boolean
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Try
                Return (curPolyline.Closed)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function

    ''' <summary>
    ''' Does the same as isPoly3DClosed, for a lightweight polyline.
    ''' </summary>
    Public Function isPolyClosed(ByRef curPolyline As Polyline) As Boolean
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                Return (curPolyline.Closed)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Returns the vertex count of the lightweight polyline, or 0 when none is available.
    ''' </summary>
    Public Function returnVertexCount(ByRef curPolyline As Polyline) As Integer
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                Return (curPolyline.NumberOfVertices)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Walks the vertex objects in order and returns the position, Z included, of the one at the
    ''' given zero-based index, setting found True. An index past the last vertex sets found False
    ''' and returns Nothing.
    ''' </summary>
    Public Function returnPointAtVertex3DPoly(ByRef curPolyline As Polyline3d, index As Integer, ByRef found As Boolean) As ardLibraries.BELVETECGeom.point
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Dim counter As Integer = 0
            Try
                ' The count comes from a separate enumeration, so an index that is too large is
                ' rejected before any vertex object is opened.
                If index > returnVertexCount3DPoly(curPolyline) - 1 Then
                    found = False
                    Return (Nothing)
                End If
                For Each objID As ObjectId In curPolyline
                    Dim obj As PolylineVertex3d = acTrans.GetObject(objID, OpenMode.ForRead)
                    If counter = index Then
                        found = True
                        Return (New ardLibraries.BELVETECGeom.point(obj.Position.X, obj.Position.Y, obj.Position.Z))
                    End If
                    counter += 1
                Next

            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Lists the plan coordinates of every vertex in order. With ensureClosed the first vertex is
    ''' appended again, so a 4-vertex polyline gives 5 points whose first and last match. This
    ''' happens whether or not the polyline is already flagged Closed, and arc bulges are not
    ''' represented.
    ''' </summary>
    Public Function returnPointVertices(ByRef curPolyline As Polyline, ensureClosed As Boolean) As List(Of ardLibraries.BELVETECGeom.point)
        Dim returnValue As New List(Of ardLibraries.BELVETECGeom.point)
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            For index = 0 To returnVertexCount(curPolyline) - 1
                Dim rawPoint As Geometry.Point2d = curPolyline.GetPoint2dAt(index)
                returnValue.Add(New ardLibraries.BELVETECGeom.point(rawPoint.X, rawPoint.Y))
            Next
            If ensureClosed Then
                Dim rawPoint As Geometry.Point2d = curPolyline.GetPoint2dAt(0)
                returnValue.Add(New ardLibraries.BELVETECGeom.point(rawPoint.X, rawPoint.Y))
            End If
        End If
        Return (returnValue)
    End Function
    ''' <summary>
    ''' Returns the plan position of one vertex by zero-based index; an index past the end returns
    ''' Nothing with found False. found is optional, so a caller that omits it can tell a miss only
    ''' by the Nothing result.
    ''' </summary>
    Public Function returnPointAtVertex(ByRef curPolyline As Polyline, index As Integer, Optional ByRef found As Boolean = False) As ardLibraries.BELVETECGeom.point
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                If index > returnVertexCount(curPolyline) - 1 Then
                    found = False
                    Return (Nothing)
                End If
                Dim rawPoint As Geometry.Point2d = curPolyline.GetPoint2dAt(index)
                found = True
                Return (New ardLibraries.BELVETECGeom.point(rawPoint.X, rawPoint.Y))
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Function
    ''' <summary>
    ''' Converts a Line into a segment from its start to its end with full 3D coordinates. Passing
    ''' Nothing reuses curLine from an earlier pick or lookup.
    ''' </summary>
    Public Function returnLineDetails(curLineObj As Line) As ardLibraries.BELVETECGeom.segment
        If curLineObj IsNot Nothing Then curLine = curLineObj
        Dim pt0 As New ardLibraries.BELVETECGeom.point(curLine.StartPoint.X, curLine.StartPoint.Y, curLine.StartPoint.Z)
        Dim pt1 As New ardLibraries.BELVETECGeom.point(curLine.EndPoint.X, curLine.EndPoint.Y, curLine.EndPoint.Z)
        Return (New ardLibraries.BELVETECGeom.segment(pt0, pt1))
    End Function
    ''' <summary>
    ''' Returns the plan point at a chainage along the polyline, shifted sideways by offset. The
    ''' unit tangent there is scaled by the size of the offset and turned 90 degrees about the
    ''' polyline normal; with a normal of +Z it then points to the left of travel. A negative offset
    ''' adds that vector (left) and a positive one subtracts it (right), matching the sign used by
    ''' returnChainageOffset.
    ''' </summary>
    Public Function returnPoint(ByRef curPolyline As Polyline, chainage As Double, offset As Double) As ardLibraries.BELVETECGeom.point
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                ' If GetPointAtDist rejects the chainage, the exception is logged and Nothing is
                ' returned.
                Dim pnt3d As Geometry.Point3d = curPolyline.GetPointAtDist(chainage)
                ' A zero offset skips the tangent work and returns the point on the polyline
                ' directly.
                If offset = 0 Then Return (New ardLibraries.BELVETECGeom.point(pnt3d.X, pnt3d.Y))
                Dim vec1 As Geometry.Vector3d = curPolyline.GetFirstDerivative(curPolyline.GetParameterAtPoint(pnt3d))
                vec1 = vec1.GetNormal() * Math.Abs(offset)
                ' Example: for a polyline along +X from the origin, chainage 10 and offset 2, the
                ' tangent becomes (2,0,0) and rotates to (0,2,0). Subtracting it gives (10,-2),
                ' two units to the right.
                vec1 = vec1.TransformBy(Geometry.Matrix3d.Rotation(90.0 * Math.PI / 180.0, curPolyline.Normal, Geometry.Point3d.Origin))
                Dim pnt2 As Geometry.Point3d
                If offset < 0 Then
                    pnt2 = pnt3d + vec1
                Else
                    pnt2 = pnt3d - vec1
                End If

                Return (New ardLibraries.BELVETECGeom.point(pnt2.X, pnt2.Y))
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Turns a plan chainage into a 3D point. The chainage is located on the XY projection, then
    ''' the 3D polyline is searched along the Z axis for the point directly above or below it, and
    ''' that point's height becomes the Z of the result.
    ''' </summary>
    Public Function returnPoint3DPoly(ByRef curPolyline As Polyline3d, chainage As Double) As ardLibraries.BELVETECGeom.point
        Dim plnePlane As New Autodesk.AutoCAD.Geometry.Plane(New Geometry.Point3d(0, 0, 0), Geometry.Vector3d.ZAxis)
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Try
                Dim projectedCurve As Curve = curPolyline.GetProjectedCurve(plnePlane, plnePlane.Normal)

                Dim projectedPoint As Geometry.Point3d

                projectedPoint = projectedCurve.GetPointAtDist(chainage)

                ' This form of GetClosestPointTo compares positions as seen along Z, so the X and
                ' Y differences decide the match and the Z is read from the 3D polyline.
                Dim pnt3D As Geometry.Point3d = curPolyline.GetClosestPointTo(projectedPoint, Geometry.Vector3d.ZAxis, False)

                ' X and Y come from the projected point and only Z from the 3D search, which keeps
                ' the plan position exactly at the requested chainage.
                Return (New ardLibraries.BELVETECGeom.point(projectedPoint.X, projectedPoint.Y, pnt3D.Z))
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Returns the elevation of a lightweight polyline, the single height shared by all its
    ''' vertices.
    ''' </summary>
    Public Function returnElevation2DPoly(ByRef curPolyline As Polyline) As Double
        If curPolyline Is Nothing Then curPolyline = curPoly
        If curPolyline IsNot Nothing Then
            curPoly = curPolyline
            Try
                Return (curPolyline.Elevation)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If

    End Function
    ''' <summary>
    ''' Intersects an alignment section with the plan projection of a 3D polyline, as
    ''' returnOffset3DPolyline does. Returns the 3D polyline's height at the crossing nearest P0
    ''' when findClosest is True, or at the farthest crossing otherwise.
    ''' </summary>
    Public Function returnElevation(ByRef curPolyline3D As Polyline3d, curAlignmentSection As ardLibraries.BELVETECGeom.segment, findClosest As Boolean) As Double
        If curPolyline3D Is Nothing Then curPolyline3D = curPoly3D
        If curPolyline3D IsNot Nothing Then
            Try

                ' Define your start and end points in 2D
                Dim startPoint As New Autodesk.AutoCAD.Geometry.Point3d(curAlignmentSection.P0.X, curAlignmentSection.P0.Y, 0)
                Dim endPoint As New Autodesk.AutoCAD.Geometry.Point3d(curAlignmentSection.P1.X, curAlignmentSection.P1.Y, 0)

                ' Create a Line object in 2D
                Dim curLine As New Autodesk.AutoCAD.DatabaseServices.Line(startPoint, endPoint)

                Dim plnePlane As New Autodesk.AutoCAD.Geometry.Plane(New Geometry.Point3d(0, 0, 0), Geometry.Vector3d.ZAxis)

                ' Assuming curPolyline3D is your Polyline3d object
                Dim curProjectedCurve As Curve = curPolyline3D.GetProjectedCurve(plnePlane, plnePlane.Normal)

                Dim intersectionPoints As New Geometry.Point3dCollection
                curProjectedCurve.IntersectWith(curLine, Intersect.OnBothOperands, intersectionPoints, IntPtr.Zero, IntPtr.Zero)

                Dim closestPoint As Geometry.Point3d = Geometry.Point3d.Origin
                Dim furthestPoint As Geometry.Point3d = Geometry.Point3d.Origin
                Dim closestOffset As Double = Double.MaxValue
                Dim furthestOffset As Double = Double.MinValue


                For Each intersectionPoint As Geometry.Point3d In intersectionPoints
                    ' Calculate the distance between the start point and the intersection point
                    Dim distance As Double = Math.Sqrt((startPoint.X - intersectionPoint.X) ^ 2 + (startPoint.Y - intersectionPoint.Y) ^ 2)

                    ' Check if this distance is smaller than the current smallest distance
                    If distance < closestOffset Then
                        closestOffset = distance
                        closestPoint = intersectionPoint
                    End If
                    If distance > furthestOffset Then
                        furthestOffset = distance
                        furthestPoint = intersectionPoint
                    End If
                Next

                ' With no crossing, closestPoint and furthestPoint stay at the origin, so the
                ' height returned is the polyline's height at its plan point nearest the origin.
                If findClosest Then
                    Return (curPolyline3D.GetClosestPointTo(closestPoint, Geometry.Vector3d.ZAxis, False).Z)
                Else
                    Return (curPolyline3D.GetClosestPointTo(furthestPoint, Geometry.Vector3d.ZAxis, False).Z)
                End If

            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns the height of the 3D polyline at a plan chainage, found as in returnPoint3DPoly.
    ''' This overload is chosen when a Double is passed instead of a section and a flag.
    ''' </summary>
    Public Function returnElevation(ByRef curPolyline As Polyline3d, chainage As Double) As Double
        Dim plnePlane As New Autodesk.AutoCAD.Geometry.Plane(New Geometry.Point3d(0, 0, 0), Geometry.Vector3d.ZAxis)
        If curPolyline Is Nothing Then curPolyline = curPoly3D
        If curPolyline IsNot Nothing Then
            curPoly3D = curPolyline
            Try
                Dim projectedCurve As Curve = curPolyline.GetProjectedCurve(plnePlane, plnePlane.Normal)

                Dim projectedPoint As Geometry.Point3d
                projectedPoint = projectedCurve.GetPointAtDist(chainage)

                Dim pnt3D As Geometry.Point3d = curPolyline.GetClosestPointTo(projectedPoint, Geometry.Vector3d.ZAxis, False)

                Return (pnt3D.Z)
            Catch ex As System.Exception
                errorList.Add(ex)
            End Try
        End If
    End Function


    ''' <summary>
    ''' Runs a winding-number test of the 2D point against the polyline's vertices, taken as a
    ''' closed polygon. Returns True when the polygon winds counterclockwise around the point at
    ''' least once, meaning the point lies inside a counterclockwise ring. Arc bulges are ignored;
    ''' only the straight edges between vertices count.
    ''' </summary>
    Function IsRightDirection(ByRef curPolyline As Polyline, p As Autodesk.AutoCAD.Geometry.Point2d) As Boolean
        Dim wn As Integer = 0
        ' Starting from the last vertex makes the first edge the closing edge back to vertex 0,
        ' whether or not the polyline is flagged Closed.
        Dim vt0 As Geometry.Point2d = curPolyline.GetPoint2dAt(curPolyline.NumberOfVertices - 1)

        For i As Integer = 0 To curPolyline.NumberOfVertices - 1
            Dim vt1 As Geometry.Point2d = curPolyline.GetPoint2dAt(i)
            ' An edge that crosses the point's Y going upward adds 1 when the point is left of it;
            ' one crossing downward subtracts 1 when the point is right of it. The <= and > tests
            ' place a vertex at exactly the point's Y on one side only, so it is not counted
            ' twice.
            If vt0.Y <= p.Y Then
                If vt1.Y > p.Y Then
                    If IsLeft(vt0, vt1, p) > 0 Then
                        wn += 1
                    End If
                End If
            Else
                If vt1.Y <= p.Y Then
                    If IsLeft(vt0, vt1, p) < 0 Then
                        wn -= 1
                    End If
                End If
            End If
            vt0 = vt1
        Next

        Return (wn > 0)
    End Function

    ''' <summary>
    ''' Computes twice the signed area of the triangle A, B, point: positive when the point is left
    ''' of the line from A to B, negative when right, zero when collinear. For A (0,0), B (1,0) and
    ''' point (0,1) it gives 1, so the point is on the left.
    ''' </summary>
    Public Function IsLeft(pointA As Geometry.Point2d, pointB As Geometry.Point2d, point As Geometry.Point2d) As Double
        Return (pointB.X - pointA.X) * (point.Y - pointA.Y) - (point.X - pointA.X) * (pointB.Y - pointA.Y)
    End Function


    ''' <summary>
    ''' Decides which side of the polyline a 3D point lies on, seen from the polyline's normal; True
    ''' means right of the direction of travel. The cross product of the normal with the tangent
    ''' points left, so a negative dot product with the vector from the curve to the point puts the
    ''' point on the right.
    ''' </summary>
    Function IsRightDirection(ByRef curPolyline As Polyline, p As Autodesk.AutoCAD.Geometry.Point3d) As Boolean

        ' Get the view direction of the current viewport
        Dim viewDir As Geometry.Point3d = Core.Application.GetSystemVariable("VIEWDIR")

        ' Transform the input point to the current UCS
        Dim ucsPoint As Geometry.Point3d = p.TransformBy(ed.CurrentUserCoordinateSystem)

        ' Turn into a vector
        Dim viewVec As Geometry.Vector3d = viewDir.GetAsVector()
        ' Defaults to world Z and is replaced by the plane's normal only when the polyline is
        ' planar.
        Dim nrmVec As Geometry.Vector3d = Geometry.Vector3d.ZAxis

        ' If it's planar the result can be valid
        If curPolyline.IsPlanar Then
            ' Get the plane the polyline is defined on
            Dim curPlane As Geometry.Plane = curPolyline.GetPlane()
            ' Get the normal to the plane and project the input point
            ' onto it
            nrmVec = curPlane.Normal
            ' The point is moved onto the polyline's plane along the current view direction, so
            ' its side is judged as the user sees it.
            p = p.Project(curPlane, viewVec)
        End If


        ' Find closest point to p on poly curve object
        Dim pt As Geometry.Point3d = curPolyline.GetClosestPointTo(p, True)
        ' Get a candidate side vector
        Dim ptSide As Geometry.Vector3d = p - pt
        ' Get tangent vector at closest point
        Dim ptDeriv As Geometry.Vector3d = curPolyline.GetFirstDerivative(pt)
        ' Use the normal vector crossed into the tangent vector to get the direction the polyline progresses
        ' Use the dot product of that and the candidate side vector for the calculation
        If nrmVec.CrossProduct(ptDeriv).DotProduct(ptSide) < 0 Then
            ' Example: a polyline along +X with normal +Z has tangent (1,0,0), and Z × X =
            ' (0,1,0). A point at Y -2 gives a side vector (0,-2,0) and a dot product of -2, hence
            ' True. The closest-point search allows extension, so points beyond the ends are
            ' judged against the extended curve.
            Return (True)
        End If
        Return (False)

    End Function

    ''' <summary>
    ''' Ends the instance's work. It optionally shows each queued error with its stack trace in a
    ''' message box, commits the transaction, then disposes the remembered polylines and the
    ''' transaction. Errors along the way are swallowed, so it never throws. Objects opened through
    ''' this instance should not be used after it returns.
    ''' </summary>
    Public Sub closeTransaction(Optional ByRef displayErrors As Boolean = False)
        Try
            If (errorList.Count > 0) And (displayErrors = True) Then
                For Each errRec In errorList
                    MsgBox(errRec.Message + vbNewLine + errRec.StackTrace)
                Next
            End If
            Try
                ' A failed commit is ignored so that the dispose steps below still run.
                acTrans.Commit()
            Catch ex As System.Exception

            End Try
            ' The remembered polylines are disposed only after the commit, so their changes are
            ' saved first.
            If curPoly IsNot Nothing Then curPoly.Dispose()
            If curPoly3D IsNot Nothing Then curPoly3D.Dispose()
            acTrans.Dispose()
            acDoc.LockDocument.Dispose()
        Catch ex As System.Exception

        End Try

    End Sub

End Class
