' Holds the shared, in-memory state for COGO points in the drawing: live points, a "cemetery" of
' removed points kept on disk for recovery, point groups with their survey strings, and code set
' tables. checkDataFolder notices when the project data folder changes, clears this state and
' reloads it from that folder's .dat files in a fixed order. readPoints then chooses a
' version-specific reader from the file's first line. After edits, updateSurveyStrings redraws
' survey strings group by group. A restartable timer queues AutoCAD commands after a burst of
' changes. Point-number helpers pick the lowest free number.
Imports System.Timers

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput

Imports LANTERIXCommon
Imports ardLibraries

Partial Public Class BELVETECCogoPointManager

#Region "Declarations"

    Private Const CODESET_HEADER_PREFIX As String = "CST|"
    Private Const CODESET_VERSION_V1 As Integer = 1
    Private Const CODESET_VERSION_V2 As Integer = 2

    'Main lists
    Public Shared StringerConnect_newDataFolder As Boolean = False
    Public Shared pointParameters As New BELVETECPointParameters
    ''' <summary>
    ''' Live points. returnFileFormatVersion clears this list whenever an existing points file is
    ''' read without a target list.
    ''' </summary>
    Public Shared pointList As New List(Of BELVETECCogoPoint)
    ''' <summary>
    ''' Removed points, persisted to cogoPointCemetery.dat, so they can be drawn again by
    ''' recoverPointsFromCemetery.
    ''' </summary>
    Public Shared pointCemetery As New List(Of BELVETECCogoPoint)
    ''' <summary>
    ''' Staging list for drawCOGOPoints. recoverPointsFromCemetery clears and refills it just before
    ''' drawing.
    ''' </summary>
    Public Shared pointsToBeCreated As New List(Of BELVETECCogoPoint)
    Public Shared pointsToBeUpdated As New List(Of BELVETECCogoPoint)
    Public Shared pointsToBeDeleted As New List(Of BELVETECCogoPoint)
    Public Shared pointGroupList As New List(Of BELVETECCogoPointGroup)
    Public Shared codeSetTableList As New List(Of BELVETECCodeSetTable)
    Public Shared blockReferenceLibrary As New List(Of BlockReference)

    ''' <summary>
    ''' Compared with zdat.filePaths.datafolder on every checkDataFolder call. It starts empty, so
    ''' the first call that sees a different folder path triggers a full load.
    ''' </summary>
    Public Shared currentDataFolder As String = ""

    Public Shared layersChecked As Boolean = False
    Public Shared blocksChecked As Boolean = False
    ''' <summary>
    ''' While True, the timer handler queues no commands. checkDataFolder holds it True for most of
    ''' a reload.
    ''' </summary>
    Public Shared loading As Boolean = False
    Public Shared userNotifiedOfErrorsCount As Integer = 0
    Public Shared errorList As New List(Of String)
    Public Shared editedPointsList As New List(Of BELVETECCogoPoint)
    Public Shared editPointErase As Boolean = False

    ''' <summary>
    ''' A System.Timers timer raises Elapsed on a thread-pool thread. The handler therefore only
    ''' queues commands to the active document and does no drawing work itself.
    ''' </summary>
    Public Shared dynamicUpdateTimer As New System.Timers.Timer
    Public Shared dynamicTimerOn As Boolean = False
    ''' <summary>
    ''' Ensures the Elapsed handler is attached only once, however often checkDynamicTimer runs.
    ''' </summary>
    Public Shared dynamicTimerInitialised As Boolean = False

    Public Shared applyAutoCogoPointScale As Boolean = True
    Public Shared applyAutoCogoPointRotation As Boolean = True

#End Region

#Region "Cemetery"
    ''' <summary>
    ''' Linear scan by GUID. The first match is returned, and Nothing if no cemetery point matches.
    ''' </summary>
    Public Shared Function returnPointFromCemetery(GUID As String) As BELVETECCogoPoint
        For Each cogoPoint As BELVETECCogoPoint In pointCemetery
            If cogoPoint.GUID = GUID Then
                Return cogoPoint
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The order matters: the points are staged and drawn first, then taken out of the cemetery,
    ''' then both files are rewritten. This keeps the cemetery file and the points file in step with
    ''' the lists.
    ''' </summary>
    Public Shared Sub recoverPointsFromCemetery(recoveredPoints As List(Of BELVETECCogoPoint))
        pointsToBeCreated.Clear()
        pointsToBeCreated.AddRange(recoveredPoints)
        Call drawCOGOPoints()

        For Each cogoPoint As BELVETECCogoPoint In recoveredPoints
            Try
                ' List.Remove does not throw for an absent item; it returns False, so points not
                ' in the cemetery are simply passed over.
                pointCemetery.Remove(cogoPoint)
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        Next


        Call writePointCemetery()
        ' Unlike the cemetery call, no list is passed here, and the flag is False.
        Call writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
    End Sub

    ''' <summary>
    ''' Nothing happens for a Nothing argument. The cemetery is re-read from disk first, so the
    ''' appended points join the stored contents. Duplicates are not checked.
    ''' </summary>
    Public Shared Sub updatePointCemetery(addedPoints As List(Of BELVETECCogoPoint))
        If addedPoints IsNot Nothing Then
            Call readPointCemetery()
            pointCemetery.AddRange(addedPoints)
            Call writePointCemetery()
        End If
    End Sub

    ''' <summary>
    ''' The target-list flag is True, so a cemetery file with a v1.00–v3.00 header is not read at
    ''' all, and the list stays empty. pointList is also left alone, because returnFileFormatVersion
    ''' only clears it when the flag is False.
    ''' </summary>
    Public Shared Sub readPointCemetery()
        pointCemetery.Clear()
        Call readPoints(zdat.filePaths.datafolder & "cogoPointCemetery.dat", pointCemetery, True)
    End Sub

    Public Shared Sub writePointCemetery()
        Call writePoints(zdat.filePaths.datafolder & "cogoPointCemetery.dat", pointCemetery, True)
    End Sub
#End Region

#Region "Dynamic Timer"
    ''' <summary>
    ''' Debounce: every call stops and restarts the one-shot timer, so a burst of calls produces a
    ''' single Elapsed. Example: calls at 0 ms and 600 ms with the default 1000 ms give one Elapsed
    ''' at about 1600 ms.
    ''' </summary>
    Public Shared Sub checkDynamicTimer(Optional interval As Integer = 1000)
        If dynamicTimerInitialised = False Then
            dynamicTimerInitialised = True
            AddHandler dynamicUpdateTimer.Elapsed, AddressOf dynamicUpdateTimerElapsed
            ' One-shot, so Elapsed fires once per Start rather than repeating.
            dynamicUpdateTimer.AutoReset = False
        End If

        dynamicUpdateTimer.Stop()
        dynamicUpdateTimer.Interval = interval

        dynamicUpdateTimer.Start()
        dynamicTimerOn = True
    End Sub

    ''' <summary>
    ''' True as soon as any string's style is marked AddAsBreakline. Strings with no style are
    ''' skipped.
    ''' </summary>
    Public Shared Function areBreakLinesInPointGroupSurveyLines(curPointGroup As BELVETECCogoPointGroup) As Boolean
        For Each line As BELVETECSurveyString In curPointGroup.surveyStringsList
            If line.SurveyStringStyle IsNot Nothing Then
                If line.SurveyStringStyle.AddAsBreakline = True Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Each string's flag is reset first, so afterwards only strings holding an edited point are
    ''' marked. This narrows the blanket True that updateSurveyStrings sets just before calling
    ''' here.
    ''' </summary>
    Public Shared Sub setStringsToRedraw(editedPoints As List(Of BELVETECCogoPoint), ByRef curPointGroup As BELVETECCogoPointGroup)
        For Each stringer In curPointGroup.surveyStringsList
            stringer.RequiresRedraw = False
            If stringer.PointList.Count = 0 Then
                stringer.RequiresRedraw = True
                Exit For
            End If
            For Each point In stringer.PointList
                ' This Exit For leaves only the point loop, so scanning moves on to the next
                ' string.
                If editedPoints.Contains(point) Then stringer.RequiresRedraw = True : Exit For
            Next
        Next
    End Sub

    Public Shared Sub updateAllCivil3DPointGroups()
        For Each pointGroup In pointGroupList
            ' Both flags must be set. A group used only for display is not updated here.
            If pointGroup.isCivil3D And pointGroup.isUsedForCivil3DStringing Then
                pointGroup.update(Nothing, True)
            End If
        Next
    End Sub

    Public Shared Sub updateSurveyLineManagerDisplay(editedPoints As List(Of BELVETECCogoPoint))
        If editedPoints IsNot Nothing Then
            If formManager.frmStringTheory IsNot Nothing Then
                If formManager.frmStringTheory.Visible = True Then
                    Call formManager.frmStringTheory.updateDisplay(editedPoints)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' managerIsshown ends up False only when editedPoints is non-empty and the string form is
    ''' missing or hidden. In that case drawing uses the NoDocLock variant. Example: two edited
    ''' points with the form hidden give False; Nothing, or an empty list, leaves it True.
    ''' </summary>
    Public Shared Sub updateSurveyStrings(Optional editedPoints As List(Of BELVETECCogoPoint) = Nothing, Optional pointMovedOnly As Boolean = True)
        Dim managerIsshown As Boolean = True
        If editedPoints IsNot Nothing Then
            If editedPoints.Count > 0 Then
                For Each pt As BELVETECCogoPoint In editedPoints
                    ' The edited point numbers are also recorded in
                    ' AJEBC3DCogoPointUtils.editedPointsList, which is cleared again at the end of
                    ' this method.
                    AJEBC3DCogoPointUtils.editedPointsList.Add(pt.pointNumber)
                Next
                managerIsshown = False
            End If

            If formManager.frmStringTheory IsNot Nothing Then
                If formManager.frmStringTheory.Visible = True Then
                    managerIsshown = True

                End If
            End If
        End If


        ' The current group is remembered by GUID, because the loop below overwrites
        ' SurveyStringManager.curPointGroup with each group in turn.
        Dim savedPointGroupGUID As String = ""
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            savedPointGroupGUID = SurveyStringManager.curPointGroup.GUID
        End If
        For Each group In pointGroupList
            If group.surveyStringsList.Count > 0 Then
                For Each survey In group.surveyStringsList
                    survey.RequiresRedraw = True
                Next
                ' updateAllDrawPoints takes no group argument, so each group is made
                ' SurveyStringManager.curPointGroup before it is called.
                SurveyStringManager.curPointGroup = group
                SurveyStringManager.curPointGroup.stringSurveyTable = group.stringSurveyTable
                If group IsNot Nothing And group.stringSurveyTable IsNot Nothing Then
                    ' The full audit runs only when more than point positions changed.
                    ' checkDataFolder passes False, so a reload audits every group.
                    If pointMovedOnly = False Then
                        Call group.auditSurveyStrings(group.stringSurveyTable, False)
                    End If

                    If editedPoints IsNot Nothing Then Call setStringsToRedraw(editedPoints, group)

                    'Redraw Points
                    Call SurveyStringManager.updateAllDrawPoints()

                    If managerIsshown Then
                        Call AJEBCADUtilities.drawUpdateSurveyStrings(group.surveyStringsList, pointMovedOnly)
                    Else
                        Call AJEBCADUtilities.drawUpdateSurveyStringsNoDocLock(group.surveyStringsList, pointMovedOnly)
                    End If

                    If areBreakLinesInPointGroupSurveyLines(group) Then
                        ' For groups with breaklines, edited points lead only to a surface
                        ' rebuild; a call without edited points does the full group update
                        ' instead.
                        If editedPoints IsNot Nothing Then group.buildSurface(False) Else group.update(Nothing, True)
                    End If
                End If
            End If
        Next

        editedPointsList.Clear()
        AJEBC3DCogoPointUtils.editedPointsList.Clear()

        If savedPointGroupGUID <> "" Then
            ' The group is restored by looking up its GUID in the current group list, rather than
            ' leaving the last group from the loop.
            SurveyStringManager.curPointGroup = returnPointGroupGUID(savedPointGroupGUID)
        Else
            SurveyStringManager.curPointGroup = Nothing
        End If
        If BELVETECVisualisation.visform IsNot Nothing Then
            If BELVETECVisualisation.visform.Visible Then
                Call BELVETECVisualisation.visform.Refresh(True)
            End If
        End If
        LANTERIXApi.Utilities.updateToolspaces()

        'Save PointGroups so we don't lose all the work form for auditing for sharedPoints
        writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
    End Sub

    ''' <summary>
    ''' The active document is captured before anything else. Both commands are queued on it, and
    ''' each ends with a trailing space that submits it.
    ''' </summary>
    Private Shared Sub dynamicUpdateTimerElapsed(sender As Object, e As ElapsedEventArgs)
        Dim thisDrawing As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        dynamicTimerOn = False
        dynamicUpdateTimer.Stop()
        dynamicUpdateTimer.Enabled = False

        Dim frmIsShown As Boolean = True
        If BELVETECVisualisation.visform IsNot Nothing Then
            If BELVETECVisualisation.visform.Visible Then
                ' frmIsShown is False exactly when the visualisation form is visible. In that case
                ' only the group-update command is queued.
                frmIsShown = False
            End If
        End If

        ' Nothing is queued during a load. The timer has already stopped by this point, so those
        ' changes get no later retry from this Elapsed.
        If loading = False Then
            thisDrawing.SendStringToExecute("arduv7BELVETECUpdateCOGOPointGroups ", True, False, True)
            If frmIsShown Then
                thisDrawing.SendStringToExecute("arduv7BELVETECUpdatePointAttributes ", True, False, True)
            End If
        End If
    End Sub
#End Region

#Region "Number Management"
    ''' <summary>
    ''' Passing -9999 means no number is requested. Numbers are gathered from pointList plus any
    ''' extra list. The sort is descending and is then reversed, giving ascending order. A requested
    ''' number that is free is returned as is; otherwise the scan looks for the first gap above it.
    ''' </summary>
    Public Shared Function returnNextAvailablePointNumber(Optional tryPoint As Long = -9999, Optional additionalPointList As List(Of BELVETECCogoPoint) = Nothing) As Long

        Dim allPoints As New List(Of BELVETECCogoPoint)
        Dim foundNextPoint As Boolean = False
        Dim nextPoint As Long = 1


        Dim takenPointsList As New List(Of Long)

        allPoints.AddRange(pointList)
        If additionalPointList IsNot Nothing Then allPoints.AddRange(additionalPointList)
        For Each point In allPoints
            takenPointsList.Add(point.pointNumber)
        Next
        takenPointsList.Sort(Function(valueA As Long, valueB As Long) valueB.CompareTo(valueA))
        takenPointsList.Reverse()

        'If we really do want a specific point use that instead
        If Not tryPoint = -9999 Then
            ' Example: with taken {1,2,3,5}, asking for 7 returns 7 at once.
            If Not takenPointsList.Contains(tryPoint) Then Return tryPoint
        End If

        Dim lastFoundNumber As Long
        ' Without a requested number, nextPoint stays at 1 and lastFoundNumber at its default of
        ' 0. An empty list therefore returns 1.
        If Not tryPoint = -9999 Then
            nextPoint = tryPoint + 1
            lastFoundNumber = tryPoint
        End If

        For Each number As Long In takenPointsList
            ' Numbers at or below the starting point, and numbers already passed (including
            ' duplicates), are skipped. Example: with taken {1,2,3,5} and 2 requested, the scan
            ' starts at 3, matches 3, then sees 5 ≠ 4 and returns 4.
            If Not number <= tryPoint Then
                If Not number < nextPoint Then
                    If Not nextPoint = number Then 'Gap in number course
                        Return nextPoint
                    Else 'nextPoint = number so we are in a contiguous sequence
                        lastFoundNumber = number
                        nextPoint = nextPoint + 1
                    End If
                End If
            End If
        Next

        'Return the next point up as that is the only one left
        Return lastFoundNumber + 1

    End Function

    ''' <summary>
    ''' Here 0 means no number is requested. Each fn from 1 to the point count is checked against
    ''' every point, and the first fn not taken is returned. When all of 1..Count are taken, the
    ''' result is Count+1. Example: taken {1,2,4} gives 3.
    ''' </summary>
    Public Shared Function returnNextAvailablePointNumberOld(Optional tryPoint As Integer = 0, Optional additionalPointList As List(Of BELVETECCogoPoint) = Nothing) As Long
        Dim allPoints As New List(Of BELVETECCogoPoint)
        Dim foundPoint As Boolean = False
        Dim nextPoint As Long = 1

        allPoints.AddRange(pointList)
        If additionalPointList IsNot Nothing Then allPoints.AddRange(additionalPointList)
        Dim superBreakout As Boolean = False
        Dim fnLimit As Long = allPoints.Count
        For fn As Long = 1 To fnLimit

            For Each point As BELVETECCogoPoint In allPoints
                If point.pointNumber = fn Then foundPoint = True
                ' Every pass scans every point, so a requested number that is taken is caught
                ' whichever fn the loop stops at.
                If tryPoint = point.pointNumber Then superBreakout = True
            Next

            If foundPoint = False Then
                nextPoint = fn
                foundPoint = True
                Exit For
            End If
            foundPoint = False
        Next

        If foundPoint = False Then nextPoint = allPoints.Count + 1

        ' A requested number overrides the search only when no point uses it. With an empty list
        ' the loop never runs, so a non-zero request is always returned.
        If Not tryPoint = 0 And superBreakout = False Then nextPoint = tryPoint

        Return nextPoint

    End Function
#End Region

#Region "List Access"


    ''' <summary>
    ''' Check to see if the point GUID currently exists in our point list.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>True if COGO point GUID already exists?</returns>
    Public Shared Function IsIDCogoPoint(id As String)
        ' Only live points are searched; cemetery GUIDs are not.
        For Each cogoPoint In pointList
            If cogoPoint.GUID = id Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Check to see if the survey string GUID currently exists in our point list.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>True if surveyString GUID already exists?</returns>
    Public Shared Function IsIDSurveyString(id As String)
        ' Every string in every group is searched, and the search stops at the first match.
        For Each pointGroup In pointGroupList
            For Each surveyString In pointGroup.surveyStringsList
                If surveyString.GUID = id Then Return True
            Next
        Next
        Return False
    End Function

#End Region

    ''' <summary>
    ''' When filePaths is Nothing, nothing happens and allGood keeps the value the caller passed. If
    ''' the folder is unchanged, allGood is True. After a reload it is False, so the caller can tell
    ''' that everything was reloaded.
    ''' </summary>
    Public Shared Sub checkDataFolder(Optional ByRef allGood As Boolean = True)
        If zdat.filePaths IsNot Nothing Then
            If Not zdat.filePaths.datafolder = currentDataFolder Then

                currentDataFolder = zdat.filePaths.datafolder
                loading = True
                allGood = False

                pointList.Clear()
                pointsToBeCreated.Clear()
                pointsToBeUpdated.Clear()
                pointGroupList.Clear()
                codeSetTableList.Clear()
                layersChecked = False
                blocksChecked = False
                StringerConnect_newDataFolder = True

                Try
                    ' Read order: file formats, point styles, parameters, string set tables, code
                    ' list, points, then groups. Groups are read after points.
                    Call BELVETECPointFileFormatManager.read()
                    Call BELVETECCogoPointStyleManager.read(False)

                    'Load Point parameters
                    pointParameters = pointParamIO.read()

                    Call BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder & "surveyStringsSets.dat")

                    'Load Codelist
                    Call readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")
                    Call readPoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
                    readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)

                    Call SurveyStringManager.reset()

                    Call StringerAttributeManager.LoadProjectSettings()

                    Try
                        ' loading is False only while initialiseCOGOPoints runs. It is raised
                        ' again below, so timer commands are suppressed during the group updates
                        ' that follow.
                        loading = False
                        Call initialiseCOGOPoints()
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        Call debugPrintException(ex)
                    End Try

                    'Add Point to Dynamic Source
                    For Each point In pointList
                        If point.useDynamicPosition = True Then
                            ' Points with a dynamic position have their reference refreshed after
                            ' initialisation.
                            point.dynamicPosition.updateReference()
                        End If
                    Next


                    loading = True
                    Try
                        Call updateAllCivil3DPointGroups()

                        ' Groups that are not flagged isCivil3D and do have strings update with
                        ' False. Those without strings then update with True. Both passes run
                        ' before the final string redraw.
                        For Each pointGroup In pointGroupList
                            If pointGroup.surveyStringsList.Count > 0 And Not pointGroup.isCivil3D Then
                                pointGroup.update(Nothing, False)
                            End If
                        Next
                        For Each pointGroup In pointGroupList
                            If pointGroup.surveyStringsList.Count = 0 And Not pointGroup.isCivil3D Then
                                pointGroup.update(Nothing, True)
                            End If
                        Next

                        ' pointMovedOnly is False, so every group with a string table is audited
                        ' and redrawn.
                        Call updateSurveyStrings(Nothing, False)
                    Catch ex2 As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                Catch ex3 As Autodesk.AutoCAD.Runtime.Exception
                    Call debugPrintException(ex3)
                End Try

                Call displayErrors()
                loading = False
            Else
                allGood = True
            End If
        End If
    End Sub

    Public Shared Function returnPoint(objID As ObjectId) As BELVETECCogoPoint
        For Each point As BELVETECCogoPoint In pointList
            ' Matching compares handle strings. If no point matches, the function ends without a
            ' Return, so VB gives Nothing; the same holds for the two lookups below.
            If point.objectIDBlock.Handle.ToString = objID.Handle.ToString Then
                Return point
            End If
        Next
    End Function

    Public Shared Function returnPoint(pointNumber As Long) As BELVETECCogoPoint
        For Each point As BELVETECCogoPoint In pointList
            If point.pointNumber = pointNumber Then
                Return point
            End If
        Next
    End Function

    Public Shared Function returnPointGUID(GUID As String) As BELVETECCogoPoint
        For Each point As BELVETECCogoPoint In pointList
            If point.GUID = GUID Then
                Return point
            End If
        Next
    End Function

    ''' <summary>
    ''' filePath is ByRef. If the file is missing, the caller's variable is switched to
    ''' cogoPointGroups.dat in the common folder, so the caller goes on to use the same fallback
    ''' file. The first line is returned, or an empty string when neither file exists.
    ''' </summary>
    Public Shared Function returnFileFormatVersionPointGroup(ByRef filePath As String) As String
        Try
            If System.IO.File.Exists(filePath) = False Then
                filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"
            End If

            If System.IO.File.Exists(filePath) Then
                Dim reader As New System.IO.StreamReader(filePath)
                Dim line As String = reader.ReadLine
                reader.Close()
                Return line
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Besides returning the first line, this clears pointList when no target list is used and the
    ''' file exists. A missing file leaves pointList untouched.
    ''' </summary>
    Public Shared Function returnFileFormatVersion(filePath As String, Optional usePointsToReadList As Boolean = False) As String


        Try
            If System.IO.File.Exists(filePath) Then

                If Not usePointsToReadList Then pointList.Clear()
                Dim reader As New System.IO.StreamReader(filePath)
                Dim line As String = reader.ReadLine
                reader.Close()
                Return line
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Return ""
    End Function

    Public Shared Sub readPoints(filePath As String, Optional ByRef pointsToRead As List(Of BELVETECCogoPoint) = Nothing, Optional usePointsToReadList As Boolean = False)

        Dim newVerDialog As Boolean = False
        Dim newVerMissgType As String = "The COGO Points have been updated to the current version of Civil Site Design and will be incompatible with previous versions of Civil Site Design." & vbCrLf & vbCrLf &
            "Using a previous version of Civil Site Design with this data will disable COGO Point functionality while using the previous version. "

        ' v1.00–v3.00 readers take only the file path, so these formats can be read only into
        ' pointList. A call that names a target list for them returns without reading. An unknown
        ' header, or a missing file, reads nothing and shows no dialog.
        Select Case returnFileFormatVersion(filePath, usePointsToReadList)
            Case "v1.00"
                If usePointsToReadList Then
                    Exit Sub
                Else
                    newVerDialog = True
                    readPointsV1(filePath)
                End If
            Case "v2.00"
                If usePointsToReadList Then
                    Exit Sub
                Else
                    newVerDialog = True
                    readPointsV2(filePath)
                End If
            Case "v3.00"
                If usePointsToReadList Then
                    Exit Sub
                Else
                    newVerDialog = True
                    readPointsV3(filePath)
                End If
            Case "v4.00"
                ' v1.00–v4.00 files are read into the current model, and this flags the notice
                ' that the points were upgraded.
                newVerDialog = True
                readPointsV4(filePath, pointsToRead, usePointsToReadList)
            Case "v5.00"
                readPointsV5(filePath, pointsToRead, usePointsToReadList)
            Case "v6.00"
                readPointsV6(filePath, pointsToRead, usePointsToReadList)
            Case "v7.00"
                readPointsV7(filePath, pointsToRead, usePointsToReadList)
        End Select

        ' Show new version dialog if required.
        If newVerDialog Then
            ' The notice is shown only when pointList has points, even when the file was read into
            ' another list.
            If pointList IsNot Nothing Then
                If pointList.Count > 0 Then System.Windows.Forms.MessageBox.Show(newVerMissgType, "COGO Points Database Updated", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        End If

    End Sub

#Region "Code Set Table Stuff"

#End Region

End Class
