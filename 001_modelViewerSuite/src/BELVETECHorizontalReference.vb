' Stores where an object sits in plan and how that place is found again: as fixed XY, from a COGO
' point, from one or two alignments, from one or two codes on a string, or along a 2D or 3D
' polyline found by handle. Each constructor fills only the fields its mode needs and sets
' positionType, which then picks the branch in update and returnPoint. update re-reads the
' referenced drawing objects and rewrites pointLocation. When useAlignmentRotation is set it also
' rewrites rotation, with the added chainage, offset and rotation values layered on top. Polyline
' lookups go through BELVETECPolylineUtils, whose transaction is closed after use, and errors in
' update go to the shared refresh log instead of being thrown.
Imports ardLibraries.BELVETECGeom
Imports Autodesk.AutoCAD.DatabaseServices
Imports devDept.Geometry

Public Class BELVETECHorizontalReference
    ''' <summary>
    ''' Holds the resolved position; update overwrites it in every mode except staticXY, where it is
    ''' the input used to find the nearest chainage.
    ''' </summary>
    Public pointLocation As New point 'used if staticXY
    ''' <summary>
    ''' A constructor that does not set this, such as the group one, leaves the object in staticXY
    ''' mode.
    ''' </summary>
    Public positionType As BELVETECEnums.positionReferenceType = BELVETECEnums.positionReferenceType.staticXY

    Public offset As Double 'the offset reference (used if fromalignment oder stringcode)
    Public chainage As Double 'the reference chainage(used ig fro alignment or stringcode
    ''' <summary>
    ''' update treats numeric text as a vertex index on the polyline and then ignores chainage; any
    ''' other text, including the empty default, falls back to chainage.
    ''' </summary>
    Public vertex As String = "" 'only used id reference from polylinevertex
    ''' <summary>
    ''' When False, update leaves rotation as stored and only moves pointLocation.
    ''' </summary>
    Public useAlignmentRotation As Boolean = True 'if True - the rotation is determined automatically
    Public rotation As Double 'Angle in Radians

    'used for dynamic positioning
    Public addedChainage As Double = 0
    ''' <summary>
    ''' update adds these to chainage, offset and rotation on every call, so a position can be
    ''' shifted without changing its base reference.
    ''' </summary>
    Public addedRotation As Double = 0
    Public addedOffset As Double = 0
    'data used for dynamic referencing
    Public referenceGroupGUID As String 'used if dynamic
    Public referenceGroupIndex As Integer 'used if dynamic
    Public referenceAlignment As String 'Used if dynamic
    Public referenceAlignment2 As String 'Used if dynamic
    Public referenceString As String 'Used if dynamic
    Public referenceCode As String 'Used if dynamic
    Public referenceCode2 As String 'Used if dynamic
    Public referencePolylineHandle As String 'used if dynamic
    Public referencePolylineLayerName As String 'Needed for the GUI
    Public dynamicReference As Boolean = True
    Public referenceCogoPointGUID As String 'only if frompointguid is used
    Public referenceFeatureLineID As String

    ''' <summary>
    ''' Copies wrapper fields one to one; vertex, referenceCogoPointGUID and referenceFeatureLineID
    ''' are not read from the wrapper and keep their field defaults.
    ''' </summary>
    Sub New(wData As AJEBHorizontalPositionWrapper)
        pointLocation = New point(wData.X, wData.Y)
        positionType = wData.Positiontype
        offset = wData.Offset
        chainage = wData.Chainage
        useAlignmentRotation = wData.Usealignmentrotation
        rotation = wData.Rotation
        addedChainage = wData.Addedchainage
        addedRotation = wData.Addedrotation
        addedOffset = wData.Addedrotation
        referenceGroupGUID = wData.Referencegroupguid
        referenceGroupIndex = wData.Referencegroupindex
        referenceAlignment = wData.Referencealignment
        referenceAlignment2 = wData.Referencealignment2
        referenceString = wData.Referencestring
        referenceCode = wData.Referencecode
        referenceCode2 = wData.Referencecode2
        referencePolylineHandle = wData.Referencepolylinehandle
        referencePolylineLayerName = wData.Referencepolylinelayername
        dynamicReference = wData.Dynamicreference

    End Sub
    ''' <summary>
    ''' Static position at the origin.
    ''' </summary>
    Sub New()
        pointLocation = New point(0, 0)

        positionType = BELVETECEnums.positionReferenceType.staticXY
    End Sub

    ''' <summary>
    ''' The location is filled only when update finds the COGO point by its GUID; until then
    ''' pointLocation keeps the field default.
    ''' </summary>
    Sub New(CogoPointGUID As String, calcRotation As Boolean, Optional addedAngle As Double = 0.0)
        If IsNumeric(addedAngle) = False Then addedAngle = 0
        referenceCogoPointGUID = CogoPointGUID
        positionType = BELVETECEnums.positionReferenceType.fromCOGOPoint


        addedRotation = addedAngle
        useAlignmentRotation = calcRotation
    End Sub
    ''' <summary>
    ''' The XY stays fixed; referenceAlignment, if given, is used by update only to derive the
    ''' rotation at the nearest chainage.
    ''' </summary>
    Sub New(X As Double, Y As Double, Optional referenceAlignment As String = "", Optional addedAngle As Double = 0, Optional useAlignmentRotation As Boolean = True)
        If IsNumeric(X) = False Then X = 0
        If IsNumeric(Y) = False Then Y = 0
        If IsNumeric(addedAngle) = False Then addedAngle = 0
        pointLocation = New point(X, Y)
        positionType = BELVETECEnums.positionReferenceType.staticXY
        Me.referenceAlignment = referenceAlignment
        Me.useAlignmentRotation = useAlignmentRotation
        addedRotation = addedAngle
    End Sub

    ''' <summary>
    ''' update places the point on referenceAlignment at chainage plus addedChainage and offset plus
    ''' addedOffset.
    ''' </summary>
    Sub New(referenceAlignment As String, chainage As Double, offset As Double, Optional useAlignmentRotation As Boolean = True, Optional addedRotation As Double = 0.0)
        If IsNumeric(chainage) = False Then chainage = 0
        If IsNumeric(offset) = False Then offset = 0

        If IsNumeric(addedRotation) = False Then addedRotation = 0
        Me.referenceAlignment = referenceAlignment
        Me.chainage = chainage
        Me.offset = offset
        Me.useAlignmentRotation = useAlignmentRotation
        Me.addedRotation = addedRotation

        positionType = BELVETECEnums.positionReferenceType.fromAlignment
    End Sub

    ''' <summary>
    ''' The point is placed across the first alignment, between it and referenceAlignment2, and
    ''' addedOffset shifts it from the midpoint; the offset field is not used in this mode.
    ''' </summary>
    Sub New(referenceAlignment1 As String, referenceAlignment2 As String, chainage As Double, addedOffset As Double, Optional addedRotation As Double = 0.0, Optional useAlignmentRotation As Boolean = True)
        If IsNumeric(chainage) = False Then chainage = 0
        If IsNumeric(addedOffset) = False Then addedOffset = 0

        If IsNumeric(addedRotation) = False Then addedRotation = 0
        Me.referenceAlignment = referenceAlignment1
        Me.referenceAlignment2 = referenceAlignment2
        Me.chainage = chainage
        Me.addedOffset = addedOffset
        Me.addedRotation = addedRotation
        Me.useAlignmentRotation = useAlignmentRotation
        positionType = BELVETECEnums.positionReferenceType.fromTwoAlignments
    End Sub

    ''' <summary>
    ''' The string name is also stored as referenceAlignment because update reads the code offset
    ''' from referenceString but evaluates the final point on referenceAlignment.
    ''' </summary>
    Sub New(referenceString As String, referenceCode As String, chainage As Double, addedOffset As Double, Optional useAlignmentRotation As Boolean = True, Optional addedRotation As Double = 0.0)
        If IsNumeric(chainage) = False Then chainage = 0
        If IsNumeric(addedRotation) = False Then addedRotation = 0
        Me.referenceAlignment = referenceString
        Me.referenceString = referenceString
        Me.referenceCode = referenceCode

        Me.chainage = chainage
        Me.addedOffset = addedOffset
        Me.useAlignmentRotation = useAlignmentRotation
        Me.addedRotation = addedRotation
        positionType = BELVETECEnums.positionReferenceType.fromStringCode
    End Sub

    ''' <summary>
    ''' The point lies between the offsets of the two codes on one string; update's sign handling
    ''' depends on whether either code starts with "L".
    ''' </summary>
    Sub New(referenceString As String, referenceCode1 As String, referenceCode2 As String, chainage As Double, addedoffset As Double, Optional useAlignmentRotation As Boolean = True, Optional addedRotation As Double = 0.0)
        If IsNumeric(chainage) = False Then chainage = 0
        If IsNumeric(addedoffset) = False Then addedoffset = 0
        If IsNumeric(addedRotation) = False Then addedRotation = 0
        Me.referenceAlignment = referenceString
        Me.referenceString = referenceString
        Me.referenceCode = referenceCode1
        Me.referenceCode2 = referenceCode2
        Me.chainage = chainage
        Me.addedOffset = addedoffset
        Me.useAlignmentRotation = useAlignmentRotation
        Me.addedRotation = addedRotation
        positionType = BELVETECEnums.positionReferenceType.fromTwoStringCodes


    End Sub

    ''' <summary>
    ''' Position along a 2D polyline by chainage and offset, or at a vertex when selVertex is
    ''' numeric.
    ''' </summary>
    Sub New(polylineHandle As String, chainage As Double, offset As Double, selVertex As String, Optional addedRotation As Double = 0.0)
        If IsNumeric(chainage) = False Then chainage = 0
        If IsNumeric(offset) = False Then offset = 0
        referencePolylineHandle = polylineHandle
        Me.chainage = chainage
        Me.offset = offset
        Me.addedRotation = addedRotation
        vertex = selVertex
        positionType = BELVETECEnums.positionReferenceType.fromPolyline2d
    End Sub

    ''' <summary>
    ''' A 3D polyline takes no offset, only a chainage along it or a vertex.
    ''' </summary>
    Sub New(polylineHandle As String, chainage As Double, selVertex As String, Optional addedAngle As Double = 0.0)
        If IsNumeric(chainage) = False Then chainage = 0
        If IsNumeric(addedAngle) = False Then addedAngle = 0
        referencePolylineHandle = polylineHandle
        Me.chainage = chainage
        positionType = BELVETECEnums.positionReferenceType.fromPolyline3d
        addedRotation = addedAngle
        vertex = selVertex
    End Sub

    ''' <summary>
    ''' Stores the group reference and added values; positionType keeps its staticXY default, so
    ''' update then only recomputes rotation from referenceAlignment.
    ''' </summary>
    Sub New(groupGUID As String, groupIndex As Integer, Optional addedOffset As Double = 0, Optional addedRotation As Double = 0, Optional addedChainage As Double = 0)
        If IsNumeric(addedOffset) = False Then addedOffset = 0
        If IsNumeric(addedRotation) = False Then addedRotation = 0
        If IsNumeric(addedChainage) = False Then addedChainage = 0

        referenceGroupGUID = groupGUID
        referenceGroupIndex = groupIndex
        Me.addedOffset = addedOffset
        Me.addedRotation = addedRotation
        Me.addedChainage = addedChainage
    End Sub

    ''' <summary>
    ''' Evaluates a point for any chainage and offset without changing this object's fields. With a
    ''' referenceAlignment the alignment API is used; otherwise the polyline is opened by handle. If
    ''' the handle lookup fails, resultP is never assigned and Nothing is returned. Other modes
    ''' without an alignment end without a Return and also yield Nothing.
    ''' </summary>
    Public Function returnPoint(ByVal chainage As Double, ByVal offset As Double) As point
        If referenceAlignment = "" Then
            If positionType = BELVETECEnums.positionReferenceType.fromPolyline2d Then
                Dim polyUtils As New BELVETECPolylineUtils(False)
                Dim resultP As point
                Dim success As Boolean
                polyUtils.returnPolyLineFromHandle(referencePolylineHandle, True, success)
                If success = True Then
                    resultP = polyUtils.returnPoint(Nothing, chainage, offset)
                End If
                ' Closed whether or not the lookup succeeded, so each call leaves no transaction
                ' open.
                polyUtils.closeTransaction(False)
                Return resultP
            Else
                If positionType = BELVETECEnums.positionReferenceType.fromPolyline3d Then
                    Dim polyUtils As New BELVETECPolylineUtils(False)
                    Dim resultP As point
                    Dim success As Boolean
                    polyUtils.returnPolyLine3DFromHandle(referencePolylineHandle, True, success)
                    If success = True Then
                        ' offset is not used for 3D polylines; only chainage counts.
                        resultP = polyUtils.returnPoint3DPoly(Nothing, chainage)
                    End If
                    polyUtils.closeTransaction(False)
                    Return resultP
                Else

                End If
            End If

        Else
            Dim rPoint As New point
            LANTERIXApi.Alignments.returnPoint(referenceAlignment, chainage, offset, rPoint)
            Return rPoint
        End If

    End Function

    ''' <summary>
    ''' Polyline chainages start at 0, and alignment starts come from the alignment API. With
    ''' neither an alignment nor a handle the function ends without a Return and yields the Double
    ''' default, 0.
    ''' </summary>
    Public Function returnStartChainage() As Double

        If referenceAlignment = "" Then
            If referencePolylineHandle <> "" Then
                Return 0

            Else

            End If

        Else
            Return LANTERIXApi.Alignments.returnStartChainage(referenceAlignment)
        End If
    End Function
    ''' <summary>
    ''' For polylines the end chainage is the polyline length, read as 2D or 3D according to
    ''' positionType. A failed handle lookup or any exception falls through to Return 0, so callers
    ''' cannot tell a failure from a zero-length polyline.
    ''' </summary>
    Public Function returnEndChainage() As Double
        If referenceAlignment = "" Then
            If referencePolylineHandle <> "" Then

                Try
                    Dim polyUtils As New BELVETECPolylineUtils(False)
                    If positionType = BELVETECEnums.positionReferenceType.fromPolyline2d Then
                        Dim success As Boolean
                        Try
                            polyUtils.returnPolyLineFromHandle(referencePolylineHandle, True, success)
                            If success = True Then
                                Dim endChain As Double = polyUtils.returnPolyLineLength(Nothing)
                                polyUtils.closeTransaction(False)
                                Return endChain
                            End If
                        Catch ex As Exception
                            ' Closes the transaction if reading the polyline throws.
                            polyUtils.closeTransaction(False)
                        End Try

                    End If
                    If positionType = BELVETECEnums.positionReferenceType.fromPolyline3d Then
                        Dim success As Boolean
                        Try
                            polyUtils.returnPolyLine3DFromHandle(referencePolylineHandle, True, success)
                            If success = True Then
                                Dim endChain As Double = polyUtils.returnPolyLine3DLength(Nothing)
                                polyUtils.closeTransaction(False)
                                Return endChain
                            End If
                        Catch ex As Exception
                            polyUtils.closeTransaction(False)
                        End Try

                    End If
                Catch ex As Exception

                End Try
                Return 0
            Else

            End If

        Else
            Return LANTERIXApi.Alignments.returnEndChainage(referenceAlignment)
        End If
    End Function

    ''' <summary>
    ''' Recomputes pointLocation and rotation from the current state of the referenced objects. The
    ''' If blocks all test positionType, so at most one of them runs per call.
    ''' </summary>
    Public Sub update()
        ' Declared outside the Try so the Catch can close a transaction opened before an error.
        Dim polyUtils As BELVETECPolylineUtils = Nothing
        Try
            If positionType = BELVETECEnums.positionReferenceType.fromCOGOPoint Then
                Dim cogopoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(referenceCogoPointGUID)
                ' When no point matches the GUID, the previous location and rotation are kept.
                If Not cogopoint Is Nothing Then
                    pointLocation = New point(cogopoint.pointDetails.X, cogopoint.pointDetails.Y, cogopoint.pointDetails.Z)
                    If useAlignmentRotation = True Then
                        ' Multiplies the COGO point's currentRotation by 57.2958, the number of
                        ' degrees in a radian, then adds addedRotation.
                        rotation = cogopoint.currentRotation * 57.2958 + addedRotation
                    End If

                End If
            End If
            If positionType = BELVETECEnums.positionReferenceType.fromPolyline3d Then
                polyUtils = New BELVETECPolylineUtils(False)
                Dim result As Boolean = False
                polyUtils.returnPolyLine3DFromHandle(referencePolylineHandle, True, result)
                If result = True Then
                    ' A vertex that is not found leaves the previous location in place.
                    If IsNumeric(vertex) = True Then
                        Dim resultP As point
                        Dim vertexFound As Boolean

                        resultP = polyUtils.returnPointAtVertex3DPoly(Nothing, vertex, vertexFound)

                        If vertexFound = True Then
                            pointLocation = resultP
                        End If
                    Else
                        pointLocation = polyUtils.returnPoint3DPoly(Nothing, chainage)
                    End If
                End If

                ' No direction is taken from the 3D polyline, so rotation becomes addedRotation
                ' alone.
                If useAlignmentRotation = True Then
                    rotation = addedRotation
                End If
                polyUtils.closeTransaction(False)
            End If
            If positionType = BELVETECEnums.positionReferenceType.fromPolyline2d Then
                polyUtils = New BELVETECPolylineUtils(False)
                Dim result As Boolean = False
                polyUtils.returnPolyLineFromHandle(referencePolylineHandle, True, result)
                If result = True Then
                    If IsNumeric(vertex) = True Then
                        Dim resultP As point
                        Dim vertexFound As Boolean

                        resultP = polyUtils.returnPointAtVertex(Nothing, vertex, vertexFound)


                        If vertexFound = True Then
                            pointLocation = resultP
                        End If
                    Else
                        pointLocation = polyUtils.returnPoint(Nothing, chainage, offset)
                        ' The points at offset 0 and offset 1000 at the same chainage lie on the
                        ' cross-section line, so the angle between them follows the polyline's
                        ' direction there. A vertex-based position does not recompute rotation.
                        Dim refPoint1 As point = polyUtils.returnPoint(Nothing, chainage, 0)
                        Dim refPoint2 As point = polyUtils.returnPoint(Nothing, chainage, 1000)
                        If useAlignmentRotation = True Then
                            rotation = BELVETECUtilities.returnAngleBetweenPoints(refPoint1, refPoint2) + addedRotation
                        End If
                    End If

                End If
                polyUtils.closeTransaction(False)
            End If
            If positionType = BELVETECEnums.positionReferenceType.staticXY Then
                ' The fixed XY is projected onto referenceAlignment to get its chainage; only
                ' rotation changes, and pointLocation stays as stored.
                Dim currentChainage As Double = BELVETECUtilities.returnChainage(referenceAlignment, pointLocation.X, pointLocation.Y)
                Dim refPoint1 As point
                Dim refPoint2 As point
                BELVETECUtilities.returnPoint(referenceAlignment, currentChainage, 0, refPoint1)
                BELVETECUtilities.returnPoint(referenceAlignment, currentChainage, 1000, refPoint2)
                If useAlignmentRotation = True Then
                    rotation = BELVETECUtilities.returnAngleBetweenPoints(refPoint1, refPoint2) + addedRotation
                End If

            End If
            If positionType = BELVETECEnums.positionReferenceType.fromAlignment Then
                ' Example: chainage 100, addedChainage 5, offset 2 and addedOffset 1 place the
                ' point at chainage 105, offset 3; the rotation is also taken at chainage 105.
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, offset + addedOffset, pointLocation)
                Dim refPoint1 As point
                Dim refPoint2 As point
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, 0, refPoint1)
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, 1000, refPoint2)
                If useAlignmentRotation = True Then
                    rotation = BELVETECUtilities.returnAngleBetweenPoints(refPoint1, refPoint2) + addedRotation
                End If
            End If
            If positionType = BELVETECEnums.positionReferenceType.fromTwoAlignments Then
                Dim refPoint1 As point
                Dim refPoint2 As point
                ' Projecting refPoint1 onto the second alignment gives the chainage there and
                ' refPoint2, so the segment between them spans the gap between the two alignments.
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, 0, refPoint1)
                Dim referenceChainage2 As Double = BELVETECUtilities.returnChainage(referenceAlignment2, refPoint1.X, refPoint1.Y)
                BELVETECUtilities.returnPoint(referenceAlignment2, referenceChainage2, 0, refPoint2)

                Dim refAlignRefSegment As New Segment2D(New Point2D(refPoint1.X, refPoint1.Y), New Point2D(refPoint2.X, refPoint2.Y))
                Dim addedOffsetAlign As Double = addedOffset
                ' The sign of refPoint2's offset from the first alignment tells which side the
                ' second alignment lies on.
                Dim alignOffset As Double = BELVETECUtilities.returnOffset(referenceAlignment, refPoint2.X, refPoint2.Y)
                If alignOffset < 0 Then
                    addedOffsetAlign = -addedOffset
                End If
                ' Example: gap 10 and addedOffset 2. With the second alignment on the positive
                ' side the offset is 5 + 2 = 7. On the negative side addedOffsetAlign becomes -2,
                ' giving 5 - 2 = 3, which is then negated to -3.
                Dim chainageOffsetAlign As Double = refAlignRefSegment.Length / 2 + addedOffsetAlign
                If alignOffset < 0 Then
                    chainageOffsetAlign = -chainageOffsetAlign
                End If
                ' The result is evaluated on the first alignment at its own chainage, not on the
                ' second.
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, chainageOffsetAlign, pointLocation)
                If useAlignmentRotation = True Then
                    rotation = BELVETECUtilities.returnAngleBetweenPoints(refPoint1, refPoint2) + addedRotation
                End If
            End If
            If positionType = BELVETECEnums.positionReferenceType.fromStringCode Then
                ' This local offset hides the field, so the stored offset is neither used nor
                ' changed in this mode.
                Dim offset As Double = BELVETECUtilities.returnCodeOffset(referenceString, referenceCode, chainage + addedChainage) + addedOffset
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, offset, pointLocation)
                Dim refPoint1 As point
                Dim refPoint2 As point
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, 0, refPoint1)
                BELVETECUtilities.returnPoint(referenceAlignment, chainage + addedChainage, 1000, refPoint2)
                If useAlignmentRotation = True Then
                    rotation = BELVETECUtilities.returnAngleBetweenPoints(refPoint1, refPoint2) + addedRotation
                End If
            End If
            If positionType = BELVETECEnums.positionReferenceType.fromTwoStringCodes Then
                Dim offsetOrig As Double = BELVETECUtilities.returnCodeOffset(referenceString, referenceCode, chainage + addedChainage)
                Dim offset2 As Double = BELVETECUtilities.returnCodeOffset(referenceString, referenceCode2, chainage + addedChainage)
                Dim offsetFinal As Double
                ' After the swap offsetOrig holds the code with the smaller absolute offset and
                ' offset2 the larger.
                If Math.Abs(offsetOrig) > Math.Abs(offset2) Then
                    offsetFinal = offsetOrig
                    offsetOrig = offset2
                    offset2 = offsetFinal
                End If

                Dim refPoint1 As point
                Dim refPoint2 As point
                BELVETECUtilities.returnPoint(referenceString, chainage + addedChainage, offsetOrig, refPoint1)
                BELVETECUtilities.returnPoint(referenceString, chainage + addedChainage, offset2, refPoint2)

                Dim refAlignRefSegment As New Segment2D(New Point2D(refPoint1.X, refPoint1.Y), New Point2D(refPoint2.X, refPoint2.Y))
                Dim addedOffsetAlign As Double = addedOffset
                ' A Nothing code makes StartsWith throw, which the Catch below logs.
                If referenceCode2.StartsWith("L") Then
                    addedOffsetAlign = -addedOffset
                End If
                Dim polySearchLength As Double = refAlignRefSegment.Length / 2
                ' Example: code offsets 3 and 7 give refPoints 4 apart, so 2 + 3 + addedOffset 1
                ' puts the point at offset 6. If referenceCode2 starts with "L", addedOffsetAlign
                ' is -1, giving 4, negated to -4. If only referenceCode starts with "L", the 6 is
                ' negated to -6.
                Dim chainageOffsetAlign As Double = polySearchLength + Math.Abs(offsetOrig) + addedOffsetAlign
                If referenceCode2.StartsWith("L") Or referenceCode.StartsWith("L") Then
                    chainageOffsetAlign = -chainageOffsetAlign
                End If
                ' The point is evaluated on referenceString, the same line the code offsets were
                ' read from.
                BELVETECUtilities.returnPoint(referenceString, chainage + addedChainage, chainageOffsetAlign, pointLocation)
                If useAlignmentRotation = True Then
                    rotation = BELVETECUtilities.returnAngleBetweenPoints(refPoint1, refPoint2) + addedRotation
                End If
            End If

        Catch ex As Exception
            ' On any error a Nothing location becomes the origin, errorsFound is set and the
            ' message is added to refreshLog; the exception is not rethrown.
            If pointLocation Is Nothing Then
                pointLocation = New point
                pointLocation.X = 0
                pointLocation.Y = 0
            End If
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Dynamic horizontal position error: " & ex.Message)
            ' Only set when a polyline branch created the helper, so other modes skip the close.
            If polyUtils IsNot Nothing Then
                polyUtils.closeTransaction(False)
            End If
        End Try

        ' Also guards paths that finished without an error but left pointLocation as Nothing after
        ' a lookup above.
        If pointLocation Is Nothing Then
            pointLocation = New point
            pointLocation.X = 0
            pointLocation.Y = 0
        End If

        If IsNumeric(pointLocation.X) = False Then
            pointLocation.X = 0
        End If
        If IsNumeric(pointLocation.Y) = False Then
            pointLocation.Y = 0
        End If
    End Sub

End Class
