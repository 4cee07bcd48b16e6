' Editing commands for survey strings, each acting on one clicked cogo point. Every command first
' takes the first point group that holds survey strings, finds the string containing the point,
' and applies one change to it: a point parameter such as arc, line, rectangle, closed or surface
' exclude, the AI solver, a reorder or a segment delete. It then refreshes either the Civil 3D
' side or the plain CAD side, chosen by the point's isCivil3D flag. Both refresh helpers re-run
' the manager's survey string update and rewrite cogoPoints.dat in the data folder, so every
' command persists its change to that file.
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports LANTERIXApi
Imports LANTERIXApi.Alignments

Public Class BELVETECStringTheoryCommands

    ''' <summary>
    ''' Runs the string solver in start-point mode on only the one string holding the point, seeded
    ''' with that point's pointDetails. The group and point checks come before the lookup because
    ''' getStringContainingPoint needs both.
    ''' </summary>
    Public Shared Sub AISolver(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup

        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curSS IsNot Nothing Then
            Dim ssList As New List(Of BELVETECSurveyString)
            ssList.Add(curSS)
            StringCalc.runAISolver(ssList, Enums.AISolveType.startPoint, curCogoPoint.pointDetails)
        End If

        ' Passing the string's own PointList sends the refresh down the edited-points branch
        ' (True). Only that string's points are then re-evaluated, not every point in the manager.
        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If


    End Sub
    ''' <summary>
    ''' Deletes a segment from the string that holds the clicked point; selectedPoint is what
    ''' StringCalc.deleteSegment uses to pick the segment.
    ''' </summary>
    Public Shared Sub DeleteSegment(curCogoPoint As BELVETECCogoPoint, selectedPoint As point)
        Dim curPointGroup As BELVETECCogoPointGroup

        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub

        ' Of these commands, only this one publishes the chosen group to
        ' SurveyStringManager.curPointGroup. It does so before the null-point check, so the
        ' assignment happens even when the command then exits.
        SurveyStringManager.curPointGroup = curPointGroup
        If curCogoPoint Is Nothing Then Exit Sub
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If Not curSS Is Nothing Then
            StringCalc.deleteSegment(curSS, selectedPoint)
        End If

        ' Here the refresh gets no edited list, so the manager's whole point list goes through
        ' updateSurveyStrings with False rather than just this string's points.
        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup)
        Else
            UpdateSurveyCADPlatforms()
        End If

    End Sub
    ''' <summary>
    ''' Reorders the string containing the clicked point by distance to next, with the clicked point
    ''' passed along to StringCalc.orderByDistanceToNext.
    ''' </summary>
    Public Shared Sub OrderDistanceToNext(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curSS IsNot Nothing Then
            StringCalc.orderByDistanceToNext(curSS, curCogoPoint)
        End If
        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If
    End Sub
    Public Shared Sub SetArc3pt(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        ' The parameter is attached before the string lookup and the refresh. updateSurveyStrings
        ' therefore sees the new arc tag when it re-evaluates the string's points.
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.arc)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If

    End Sub
    Public Shared Sub SetArc2pt(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        ' Same flow as SetArc3pt, but the point is tagged arcByDirection instead of arc.
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.arcByDirection)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If

    End Sub
    Public Shared Sub SetClose(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup

        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub

        If curCogoPoint Is Nothing Then Exit Sub
        ' Tags the point as closing its string; the refresh that follows re-evaluates the string
        ' with that tag in place.
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.closedString)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)
        If curCogoPoint.isCivil3D Then

            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If
    End Sub
    Public Shared Sub SetRectangle(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        ' Same flow as the other setters, with the rectangle parameter.
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.rectangle)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If
    End Sub
    Public Shared Sub RemoveParameter(curCogoPoint As BELVETECCogoPoint)

        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        ' clearPointParameter removes the point's parameter instead of adding one. The refresh
        ' then re-evaluates the string without it.
        BELVETECCogoPointManager.pointParameters.clearPointParameter(curCogoPoint)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If


    End Sub
    Public Shared Sub SetSurfaceExclude(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        ' Marks the point with surfaceExclude and refreshes its string like the other setters.
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.surfaceExclude)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)

        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If

    End Sub
    Public Shared Sub SetLine(curCogoPoint As BELVETECCogoPoint)
        Dim curPointGroup As BELVETECCogoPointGroup
        curPointGroup = GetPointGroupContainingStrings()
        If curPointGroup Is Nothing Then Exit Sub
        If curCogoPoint Is Nothing Then Exit Sub
        ' Line parameter, same tag-then-refresh order as the arc setters.
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.line)
        Dim curSS As BELVETECSurveyString = SurveyStringUtilities.getStringContainingPoint(curPointGroup, curCogoPoint)
        If curCogoPoint.isCivil3D Then
            UpdateSurveyC3DPlatform(curPointGroup, curSS.PointList)
        Else
            UpdateSurveyCADPlatforms(curSS.PointList)
        End If
    End Sub

    ''' <summary>
    ''' Scans pointGroupList in order and returns the first group with at least one survey string,
    ''' so later groups with strings are never reached by these commands. It returns Nothing when no
    ''' group has strings, and every command then exits without change.
    ''' </summary>
    Public Shared Function GetPointGroupContainingStrings() As BELVETECCogoPointGroup
        For Each pointGroup In BELVETECCogoPointManager.pointGroupList
            If pointGroup.surveyStringsList.Count > 0 Then
                Return pointGroup
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' With no edited list, every point in the manager's pointList goes to updateSurveyStrings
    ''' with False, so the strings are audited from the points' codes. With a list, only those points go, with True. Both branches push the
    ''' whole group's point list to Civil 3D and rewrite the same cogoPoints.dat.
    ''' </summary>
    Public Shared Sub UpdateSurveyC3DPlatform(curPointGroup As BELVETECCogoPointGroup, Optional editedPoints As List(Of BELVETECCogoPoint) = Nothing)
        If editedPoints Is Nothing Then
            editedPoints = BELVETECCogoPointManager.pointList
            BELVETECCogoPointUtilities.updatePointsToCivil3D(curPointGroup.pointList)
            BELVETECCogoPointManager.updateSurveyStrings(editedPoints, False)
            ' The file path is built by plain concatenation, so datafolder must already end with a
            ' path separator.
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat")
        Else
            BELVETECCogoPointUtilities.updatePointsToCivil3D(curPointGroup.pointList)
            BELVETECCogoPointManager.updateSurveyStrings(editedPoints, True)
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat")
        End If



    End Sub
    ''' <summary>
    ''' CAD counterpart of UpdateSurveyC3DPlatform. Instead of pushing the whole group to Civil 3D,
    ''' it calls updatePointAttributes on the edited points, or on every manager point when none are
    ''' given. The strings are then re-evaluated and cogoPoints.dat is rewritten.
    ''' </summary>
    Public Shared Sub UpdateSurveyCADPlatforms(Optional editedPoints As List(Of BELVETECCogoPoint) = Nothing)

        If editedPoints Is Nothing Then
            editedPoints = BELVETECCogoPointManager.pointList
            BELVETECCogoPointManager.updatePointAttributes(editedPoints)
            BELVETECCogoPointManager.updateSurveyStrings(editedPoints, False)
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat")
        Else
            BELVETECCogoPointManager.updatePointAttributes(editedPoints)
            BELVETECCogoPointManager.updateSurveyStrings(editedPoints, True)
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat")
        End If

    End Sub

End Class
