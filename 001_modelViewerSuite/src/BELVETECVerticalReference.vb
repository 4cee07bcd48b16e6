''' <summary>
''' Holds a plan position plus a rule, chosen by elevationType, for deriving its elevation from a
''' fixed Z, a surface (with an optional second surface), a COGO point, a 2D or 3D polyline, a
''' string, a coded line on a string, or a design cross-section. The constructors fill only the
''' fields that type needs. update then recomputes elevation from the referenced object, and
''' getVerticalPosition returns the reference point itself. Polylines are read through a
''' BELVETECPolylineUtils instance whose transaction is closed before leaving. With a non-zero
''' slope, elevation also changes with distance from the reference point.
''' </summary>
Public Class BELVETECVerticalReference


    ''' <summary>
    ''' Plan position the elevation is derived for. Each dynamic lookup locates the reference from
    ''' its X and Y, and slope distances end here.
    ''' </summary>
    Public pointLocation As New ardLibraries.BELVETECGeom.point
    ''' <summary>
    ''' Reference point found by the last update, for COGO references and for sloped polyline,
    ''' string, code and cross-section references. Other cases leave it unchanged.
    ''' </summary>
    Public verticalPointLocation As New ardLibraries.BELVETECGeom.point

    ''' <summary>
    ''' For staticZ this is the level itself. For the other types it is the result of the last
    ''' update.
    ''' </summary>
    Public elevation As Double
    Public elevationType As BELVETECEnums.elevationReferenceType = BELVETECEnums.elevationReferenceType.staticZ
    ''' <summary>
    ''' Constant added to the reference level for every type except staticZ.
    ''' </summary>
    Public addedElevation As Double
    Public referenceSurface As String
    Public referenceSurface2 As String
    Public referenceString As String
    Public referenceCode As String
    ''' <summary>
    ''' chainage is overwritten by the string, code and cross-section branches of update and
    ''' getVerticalPosition. offset is overwritten only by the cross-section branches.
    ''' </summary>
    Public chainage As Double
    Public offset As Double

    Public rotationObjectFromTriangle As Boolean = False
    Public dynamicReference As Boolean = True

    Public referencePolylineHandle As String
    Public referencePolylineLayerName As String
    Public referenceCogoPointGUID As String
    Public referenceFeatureLineID As String

    ''' <summary>
    ''' Grade in percent. update adds the distance from the reference point to pointLocation times
    ''' slope/100, so zero gives a flat level and a negative value lowers it.
    ''' </summary>
    Public slope As Double = 0.0

    ''' <summary>
    ''' Rebuilds a reference from its AJEBVerticalPositionWrapper form, copying position, elevation
    ''' settings, string references, chainage, offset and slope.
    ''' </summary>
    Public Sub New(wData As AJEBVerticalPositionWrapper)

        pointLocation = New ardLibraries.BELVETECGeom.point(wData.X, wData.Y, wData.Z)

        elevation = wData.Elevation
        elevationType = wData.ElevationType
        addedElevation = wData.AddedElevation

        referenceSurface = wData.ReferenceSurface
        referenceSurface2 = wData.ReferenceSurface2
        referenceString = wData.ReferenceString
        referenceCode = wData.ReferenceCode
        chainage = wData.Chainage
        offset = wData.Offset


        rotationObjectFromTriangle = wData.RotationObjectFromTriangle
        dynamicReference = wData.DynamicReference

        slope = wData.Slope

    End Sub
    ''' <summary>
    ''' For staticZ the elevation argument is the level itself. For every other type it becomes
    ''' addedElevation, and reference goes to the surface name, COGO GUID, polyline handle or string
    ''' name that type reads. slope is kept for all types except staticZ and fromSurface, and code
    ''' only for fromStringCode. A refType matching no branch keeps the staticZ default with zero
    ''' elevation.
    ''' </summary>
    Public Sub New(refType As BELVETECEnums.elevationReferenceType, elevation As Double, reference As String, code As String, slope As Double)

        If refType = BELVETECEnums.elevationReferenceType.staticZ Then
            Me.elevation = elevation
            Me.elevationType = BELVETECEnums.elevationReferenceType.staticZ
        End If

        If refType = BELVETECEnums.elevationReferenceType.fromSurface Then
            referenceSurface = reference
            addedElevation = elevation
            Me.elevationType = BELVETECEnums.elevationReferenceType.fromSurface
        End If
        If refType = BELVETECEnums.elevationReferenceType.fromCOGOPoint Then
            Me.elevationType = refType
            referenceCogoPointGUID = reference
            addedElevation = elevation
            Me.slope = slope
        End If
        If refType = BELVETECEnums.elevationReferenceType.fromDesignXSect Then
            referenceString = reference
            addedElevation = elevation
            Me.elevationType = BELVETECEnums.elevationReferenceType.fromDesignXSect
            Me.slope = slope
        End If
        If refType = BELVETECEnums.elevationReferenceType.fromPolyline2d Then
            Me.elevationType = BELVETECEnums.elevationReferenceType.fromPolyline2d
            referencePolylineHandle = reference
            addedElevation = elevation
            Me.slope = slope
        End If

        If refType = BELVETECEnums.elevationReferenceType.fromPolyline3d Then
            Me.elevationType = BELVETECEnums.elevationReferenceType.fromPolyline3d
            referencePolylineHandle = reference
            addedElevation = elevation
            Me.slope = slope
        End If

        If refType = BELVETECEnums.elevationReferenceType.fromString Then
            referenceString = reference
            addedElevation = elevation
            Me.elevationType = refType
            Me.slope = slope
        End If

        If refType = BELVETECEnums.elevationReferenceType.fromStringCode Then
            referenceString = reference
            referenceCode = code
            addedElevation = elevation
            Me.elevationType = BELVETECEnums.elevationReferenceType.fromStringCode
            Me.slope = slope
        End If

    End Sub

    Public Sub New()
        elevation = 0.0
        elevationType = BELVETECEnums.elevationReferenceType.staticZ
    End Sub

    ''' <summary>
    ''' Returns the point the elevation is measured from: the COGO point, or a point on a polyline
    ''' or string at zero offset (at the code's offset for fromStringCode). It returns Nothing for
    ''' staticZ, fromSurface, an unresolved polyline handle or any exception.
    ''' </summary>
    Public Function getVerticalPosition() As ardLibraries.BELVETECGeom.point

        Dim utils As BELVETECPolylineUtils = Nothing

        Try

            If elevationType = BELVETECEnums.elevationReferenceType.fromCOGOPoint Then
                Dim point As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(referenceCogoPointGUID)
                Return point.pointDetails
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromPolyline3d Then
                utils = New BELVETECPolylineUtils(False)
                Dim foundEnt As Boolean = False
                ' foundEnt reports whether the handle resolved. Only then is a point read, and
                ' closeTransaction(False) runs on both paths.
                utils.returnPolyLine3DFromHandle(Me.referencePolylineHandle, True, foundEnt)
                If foundEnt = True Then
                    Dim chainage As Double
                    utils.returnChainage3DPolyline(Nothing, Me.pointLocation, chainage, 3)
                    Dim point As ardLibraries.BELVETECGeom.point = utils.returnPoint(Nothing, chainage, 0.0)
                    utils.closeTransaction(False)
                    Return point
                Else
                    utils.closeTransaction(False)
                End If
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromPolyline2d Then
                utils = New BELVETECPolylineUtils(False)
                Dim foundEnt As Boolean = False
                utils.returnPolyLineFromHandle(Me.referencePolylineHandle, True, foundEnt)
                If foundEnt = True Then
                    Dim point As ardLibraries.BELVETECGeom.point = utils.returnPoint(Nothing, chainage, 0.0)
                    utils.closeTransaction(False)
                    Return point
                Else
                    utils.closeTransaction(False)
                End If
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromString Then
                chainage = BELVETECUtilities.returnChainage(referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                Dim point As ardLibraries.BELVETECGeom.point
                BELVETECUtilities.returnPoint(referenceString, chainage, 0.0, point)
                Return point
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromStringCode Then
                chainage = BELVETECUtilities.returnChainage(referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                Dim offset As Double = BELVETECUtilities.returnCodeOffset(referenceString, Me.referenceCode, chainage)
                Dim point As ardLibraries.BELVETECGeom.point
                BELVETECUtilities.returnPoint(referenceString, chainage, offset, point)
                Return point
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromDesignXSect Then
                chainage = BELVETECUtilities.returnChainage(referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                ' The offset is stored in the field, but the returned point is taken on the string
                ' itself at zero offset.
                offset = BELVETECUtilities.returnOffset(referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                Dim point As ardLibraries.BELVETECGeom.point
                BELVETECUtilities.returnPoint(referenceString, chainage, 0.0, point)
                Return point
            End If

        Catch ex As Exception

            ' Closes any polyline transaction opened by the failing branch before returning
            ' Nothing.
            If utils IsNot Nothing Then utils.closeTransaction(False)
            Return Nothing
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Recomputes elevation from the current state of the referenced object and leaves staticZ
    ''' untouched. Each type takes a base level from its reference and adds addedElevation. A
    ''' non-zero slope adds the distance term: a base of 10.0, addedElevation 0.5, a 20-unit
    ''' distance and slope 2 give 10.5 + 20 × 0.02 = 10.9.
    ''' </summary>
    Public Sub update()

        Dim utils As BELVETECPolylineUtils = Nothing

        Try

            If elevationType = BELVETECEnums.elevationReferenceType.fromCOGOPoint Then
                Dim point As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(referenceCogoPointGUID)
                ' A GUID that no longer resolves leaves elevation and verticalPointLocation as
                ' they were.
                If point IsNot Nothing Then
                    verticalPointLocation = point.pointDetails
                    If slope = 0.0 Then
                        Dim pointElevation As Double = point.pointDetails.Z
                        elevation = pointElevation + addedElevation
                    Else
                        Dim seg As New ardLibraries.BELVETECGeom.segment(point.pointDetails, Me.pointLocation)
                        Dim zBase As Double = point.pointDetails.Z + addedElevation
                        Dim zSlope As Double = seg.getLength * (slope / 100.0)
                        elevation = zBase + zSlope
                    End If
                End If
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromPolyline3d Then
                utils = New BELVETECPolylineUtils(False)
                Dim foundEnt As Boolean = False
                utils.returnPolyLine3DFromHandle(Me.referencePolylineHandle, True, foundEnt)
                If foundEnt = True Then
                    If slope = 0.0 Then
                        Dim chainage As Double
                        ' Chainage of pointLocation along the 3D polyline. The polyline's own
                        ' level at that chainage is the base.
                        utils.returnChainage3DPolyline(Nothing, Me.pointLocation, chainage, 3)
                        Dim polyElevation As Double = utils.returnElevation(Nothing, chainage)

                        elevation = polyElevation + addedElevation
                    Else
                        Dim chainage As Double
                        utils.returnChainage3DPolyline(Nothing, Me.pointLocation, chainage, 3)
                        Dim point As ardLibraries.BELVETECGeom.point = utils.returnPoint3DPoly(Nothing, chainage)
                        Me.verticalPointLocation = point
                        Dim seg As New ardLibraries.BELVETECGeom.segment(point, Me.pointLocation)
                        Dim zBase As Double = utils.returnElevation(Nothing, chainage) + addedElevation
                        Dim zSlope As Double = seg.getLength * (slope / 100.0)
                        elevation = zBase + zSlope
                    End If
                End If
                ' Closed whether or not the handle resolved. An unresolved handle leaves elevation
                ' unchanged.
                utils.closeTransaction(False)
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromPolyline2d Then
                utils = New BELVETECPolylineUtils(False)
                Dim foundEnt As Boolean = False
                utils.returnPolyLineFromHandle(Me.referencePolylineHandle, True, foundEnt)
                If foundEnt = True Then
                    If slope = 0.0 Then
                        ' The level is read without any position along the polyline, so the flat
                        ' case needs no chainage.
                        Dim polyElevation As Double = utils.returnElevation2DPoly(Nothing)

                        elevation = polyElevation + addedElevation
                    Else

                        Dim chainage As Double
                        Dim offset As Double
                        ' The chainage here only places the foot point, at zero offset, for the
                        ' slope distance.
                        utils.returnChainageOffset(Nothing, Me.pointLocation, chainage, offset, 3)
                        Dim point As ardLibraries.BELVETECGeom.point = utils.returnPoint(Nothing, chainage, 0.0)
                        Me.verticalPointLocation = point
                        Dim seg As New ardLibraries.BELVETECGeom.segment(point, Me.pointLocation)
                        Dim zBase As Double = utils.returnElevation2DPoly(Nothing) + addedElevation
                        Dim zSlope As Double = seg.getLength * (slope / 100.0)
                        elevation = zBase + zSlope
                    End If
                End If
                utils.closeTransaction(False)
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromSurface Then
                Dim tempVal As Double = BELVETECUtilities.returnElevation(Me.referenceSurface, Me.pointLocation.X, Me.pointLocation.Y)
                ' When the first surface returns -5000 and a second surface name is set, the
                ' second surface is queried at the same X and Y. Slope plays no part for surfaces.
                If tempVal = -5000 And referenceSurface2 <> "" Then
                    tempVal = BELVETECUtilities.returnElevation(Me.referenceSurface2, Me.pointLocation.X, Me.pointLocation.Y)
                End If
                elevation = tempVal + addedElevation
            End If


            If elevationType = BELVETECEnums.elevationReferenceType.fromString Then
                If slope = 0.0 Then
                    ' Writes the chainage field, not a local.
                    chainage = BELVETECUtilities.returnChainage(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    Dim stringValue As Double = BELVETECUtilities.returnStringElevation(Me.referenceString, chainage)
                    elevation = stringValue + addedElevation
                Else
                    chainage = BELVETECUtilities.returnChainage(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    Dim point As ardLibraries.BELVETECGeom.point
                    BELVETECUtilities.returnPoint(Me.referenceString, chainage, 0.0, point)
                    Me.verticalPointLocation = point
                    Dim zBase As Double = BELVETECUtilities.returnStringElevation(Me.referenceString, chainage) + addedElevation
                    Dim seg As New ardLibraries.BELVETECGeom.segment(point, Me.pointLocation)
                    Dim zSlope As Double = seg.getLength * (slope / 100.0)
                    elevation = zBase + zSlope
                End If
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromStringCode Then
                If slope = 0.0 Then
                    chainage = BELVETECUtilities.returnChainage(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    Dim tempdata As Double
                    ' returnCodeDetails is handed the elevation field itself, and the next line
                    ' treats it as the code's level by adding addedElevation.
                    BELVETECUtilities.returnCodeDetails(Me.referenceString, Me.referenceCode, chainage, elevation, tempdata)
                    elevation += addedElevation
                Else
                    chainage = BELVETECUtilities.returnChainage(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    Dim offset As Double = BELVETECUtilities.returnCodeOffset(Me.referenceString, Me.referenceCode, chainage)
                    Dim point As ardLibraries.BELVETECGeom.point
                    ' The foot point sits at the code's offset from the string, so the slope
                    ' distance is measured from the coded line.
                    BELVETECUtilities.returnPoint(Me.referenceString, chainage, offset, point)
                    Me.verticalPointLocation = point
                    Dim tempData As Double
                    ' Same lookup as the flat case; zBase is built from the level it leaves in
                    ' elevation.
                    BELVETECUtilities.returnCodeDetails(Me.referenceString, Me.referenceCode, chainage, elevation, tempData)
                    Dim zBase As Double = elevation + addedElevation
                    Dim seg As New ardLibraries.BELVETECGeom.segment(point, Me.pointLocation)
                    Dim zSlope As Double = seg.getLength * (slope / 100.0)
                    elevation = zBase + zSlope
                End If
            End If

            If elevationType = BELVETECEnums.elevationReferenceType.fromDesignXSect Then
                If slope = 0.0 Then
                    chainage = BELVETECUtilities.returnChainage(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    offset = BELVETECUtilities.returnOffset(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    ' Level on the design cross-section at the chainage and offset of
                    ' pointLocation.
                    Dim xsectValue As Double = BELVETECUtilities.returnLevelonXSect(Me.referenceString, chainage, offset)
                    elevation = xsectValue + addedElevation
                Else
                    chainage = BELVETECUtilities.returnChainage(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)
                    offset = BELVETECUtilities.returnOffset(Me.referenceString, Me.pointLocation.X, Me.pointLocation.Y)

                    Dim point As ardLibraries.BELVETECGeom.point
                    ' The base level uses the real offset, but the foot point for the slope
                    ' distance is taken on the string at zero offset.
                    BELVETECUtilities.returnPoint(Me.referenceString, chainage, 0.0, point)
                    Me.verticalPointLocation = point
                    Dim zBase As Double = BELVETECUtilities.returnLevelonXSect(Me.referenceString, chainage, offset) + addedElevation
                    Dim seg As New ardLibraries.BELVETECGeom.segment(point, Me.pointLocation)
                    Dim zSlope As Double = seg.getLength * (slope / 100.0)
                    elevation = zBase + zSlope
                End If
            End If

        Catch ex As Exception

            If IsNumeric(elevation) = False Then elevation = 0.0
            ' Failures are not rethrown. They set the shared errorsFound flag and add a message to
            ' refreshLog, leaving elevation at whatever value it held when the failure occurred.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Dynamic vertical position error: " + ex.Message)
            If Not utils Is Nothing Then utils.closeTransaction(False)
        End Try

        If IsNumeric(elevation) = False Then elevation = 0.0

    End Sub

End Class
