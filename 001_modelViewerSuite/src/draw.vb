' Turns survey data into Eyeshot viewport content and manages it afterwards: survey strings become
' LinearPath entities, cogo points become circle markers and text labels, surfaces become contour
' and triangle paths, and warnings and string ends become image labels. Entities carry a GUID or a
' fixed tag in EntityData, and point labels carry their point GUID in LabelData. Most of the
' clear, visibility and redraw methods find their targets only through those keys. String geometry
' starts in getPointsSingleString, which expands point codes into line, arc, tangent and rectangle
' vertices in world coordinates. A conversion then subtracts viewerSettings.xTransform and
' yTransform, and getLinearPathForDraw turns the result into a styled path. The drawing entry
' points clear before drawing, which is what keeps repeated calls from stacking duplicate
' entities.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control.Labels
Imports devDept.Geometry
Imports ardLibraries.BELVETECGeom

''' <summary>
''' All members are Shared and act on the Design control passed in, so the class keeps no
''' per-viewport state beyond the two shared lists.
''' </summary>
Public Class draw

    ''' <summary>
    ''' Class-level shared lists; their contents last as long as the application domain and are seen
    ''' by every caller.
    ''' </summary>
    Public Shared layerNames As New List(Of String)
    Public Shared layerColours As New List(Of Color)

    ''' <summary>
    ''' Puts the start icon on the first point and the end icon on the last point, both at Z 0 after
    ''' the viewport shift. A string with zero or one point gets nothing. Earlier badges are not
    ''' removed here. Both badges are ImageOnly labels, so clearWarningLabels removes them along
    ''' with the warning icons.
    ''' </summary>
    Public Shared Sub addStartOfStringBadge(curString As BELVETECSurveyString, ByRef myVP As devDept.Eyeshot.Control.Design)
        If curString.PointList.Count > 1 Then
            Dim curPoint As BELVETECCogoPoint
            curPoint = curString.PointList.First
            Dim startOfStringLabel As ImageOnly = New ImageOnly(New Point3D(curPoint.pointDetails.X - viewerSettings.xTransform, curPoint.pointDetails.Y - viewerSettings.yTransform, 0), My.Resources.StartOfString)
            startOfStringLabel.Alignment = ContentAlignment.MiddleCenter
            myVP.ActiveViewport.Labels.Add(startOfStringLabel)
            curPoint = curString.PointList.Last
            Dim endOfStringLabel As ImageOnly = New ImageOnly(New Point3D(curPoint.pointDetails.X - viewerSettings.xTransform, curPoint.pointDetails.Y - viewerSettings.yTransform, 0), My.Resources.EndOfString)
            endOfStringLabel.Alignment = ContentAlignment.MiddleCenter
            myVP.ActiveViewport.Labels.Add(endOfStringLabel)
            myVP.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' By default this first wipes every ImageOnly label, so passing False is the only way to add a
    ''' second batch on top of the first. Each location keeps its own Z while X and Y are shifted. A
    ''' style other than the two handled ones adds no labels, but it still clears and refreshes.
    ''' </summary>
    Public Shared Sub addWarningLabels(locations As List(Of ardLibraries.BELVETECGeom.point), ByRef myVP As devDept.Eyeshot.Control.Design, style As Enums.warningSymbolStyle, Optional clearExistingWarningLabels As Boolean = True)
        If clearExistingWarningLabels = True Then clearWarningLabels(myVP)
        Dim labelList As New List(Of devDept.Eyeshot.Control.Labels.ImageOnly)
        For Each pt In locations
            If style = Enums.warningSymbolStyle.singleStringCross Then
                Dim myLabel As ImageOnly
                myLabel = New ImageOnly(New Point3D(pt.X - viewerSettings.xTransform, pt.Y - viewerSettings.yTransform, pt.Z), My.Resources.SelfIntersect)
                labelList.Add(myLabel)
            End If
            If style = Enums.warningSymbolStyle.AllStringCross Then
                Dim myLabel As ImageOnly
                myLabel = New ImageOnly(New Point3D(pt.X - viewerSettings.xTransform, pt.Y - viewerSettings.yTransform, pt.Z), My.Resources.Intersect)
                labelList.Add(myLabel)
            End If
        Next
        ' Labels are collected and added with one AddRange. Invalidate marks the control for
        ' repaint and Refresh then repaints it at once.
        myVP.ActiveViewport.Labels.AddRange(labelList)
        myVP.Invalidate()
        myVP.Refresh()
    End Sub

    ''' <summary>
    ''' Removes every ImageOnly label, whichever method created it, start and end badges included;
    ''' point text labels stay. The labels are gathered into a separate list first, because changing
    ''' the Labels collection while enumerating it would throw.
    ''' </summary>
    Public Shared Sub clearWarningLabels(ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim myList As New List(Of devDept.Eyeshot.Control.Labels.Label)
        For Each imageLabel As devDept.Eyeshot.Control.Labels.Label In myVP.ActiveViewport.Labels
            If TypeOf imageLabel Is devDept.Eyeshot.Control.Labels.ImageOnly Then
                myList.Add(imageLabel)
            End If
        Next
        For Each tmpLabel In myList
            myVP.ActiveViewport.Labels.Remove(tmpLabel)
        Next
        myVP.Invalidate()
        myVP.Refresh()
    End Sub

    ''' <summary>
    ''' Shows or hides each entity whose EntityData is in guids. Offset string paths carry their
    ''' parent's GUID, so toggling a string GUID toggles its offsets as well. Regen rebuilds entity
    ''' graphics before the repaint, which the single-GUID overload does not do.
    ''' </summary>
    Public Shared Sub setObjectVisibilty(guids As List(Of String), turnOn As Boolean, ByRef myVP As devDept.Eyeshot.Control.Design)
        For Each ent In myVP.Entities
            ' Entities tagged aerialImage are left as they are, even when that tag is in the list.
            If guids.Contains(ent.EntityData) And ent.EntityData <> "aerialImage" Then
                If turnOn = True Then
                    ent.Visible = True
                Else
                    ent.Visible = False
                End If
            End If
        Next
        myVP.Entities.Regen()
        myVP.Invalidate()
        myVP.Refresh()
    End Sub

    ''' <summary>
    ''' The single-GUID version matches EntityData exactly, aerialImage included. It only
    ''' invalidates, so the change shows on the next paint.
    ''' </summary>
    Public Shared Sub setObjectVisibilty(guid As String, turnOn As Boolean, ByRef myVP As devDept.Eyeshot.Control.Design)
        For Each ent In myVP.Entities
            If ent.EntityData = guid Then
                If turnOn = True Then
                    ent.Visible = True
                Else
                    ent.Visible = False
                End If
            End If
        Next
        myVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Hides every entity except those tagged aerialImage, so the background image stays visible.
    ''' </summary>
    Public Shared Sub turnOffAllEntities(ByRef myVP As devDept.Eyeshot.Control.Design)
        For Each ent In myVP.Entities
            If ent.EntityData <> "aerialImage" Then ent.Visible = False
        Next
        myVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Shows every entity, aerialImage included.
    ''' </summary>
    Public Shared Sub turnOnAllEntities(ByRef myVP As devDept.Eyeshot.Control.Design)
        For Each ent In myVP.Entities
            ent.Visible = True
        Next
        myVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Hides everything, then shows again only the string entity whose GUID matches, together with
    ''' each entity keyed by one of that string's point GUIDs, such as marker circles. If no
    ''' string-type entity carries exceptGUIDString, the list stays empty and only the aerial image
    ''' remains visible.
    ''' </summary>
    Public Shared Sub turnOffAllStringsExcept(exceptGUIDString As String, ByRef myVP As devDept.Eyeshot.Control.Design)
        turnOffAllEntities(myVP)
        Dim stringGUIDs As New List(Of String)
        For Each ent In myVP.Entities
            If viewerUtils.returnEntityType(ent, myVP) = Enums.entityType.StringObject Then
                If ent.EntityData = exceptGUIDString Then
                    stringGUIDs.Add(ent.EntityData)
                    Dim myString As BELVETECSurveyString
                    ' The point GUIDs come from the string as SurveyStringManager holds it now,
                    ' not from the entity.
                    myString = SurveyStringManager.returnString(ent.EntityData)
                    For Each myPoint In myString.PointList
                        stringGUIDs.Add(myPoint.GUID)
                    Next
                End If
            End If
        Next
        ' The list overload is used so the shown entities are regenerated and repainted in one
        ' pass.
        setObjectVisibilty(stringGUIDs, True, myVP)
    End Sub

    ''' <summary>
    ''' Removes point entities whose EntityData resolves to a known point whose GUID is in
    ''' pointsList. An entity whose GUID no longer resolves through BELVETECCogoPointManager is
    ''' kept. Each entity is compared with every list entry, so the cost grows with entities times
    ''' points. No repaint is requested, so the caller must invalidate.
    ''' </summary>
    Public Shared Sub clearCogoPoints(pointsList As List(Of BELVETECCogoPoint), ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim entList As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent In myVP.Entities
            If viewerUtils.returnEntityType(ent, myVP) = Enums.entityType.pointObject Then
                Dim curPoint As BELVETECCogoPoint
                curPoint = BELVETECCogoPointManager.returnPointGUID(ent.EntityData)
                If curPoint Is Nothing = False Then
                    Dim matchExists As Boolean
                    matchExists = False
                    For Each existingPoint In pointsList
                        If existingPoint.GUID = curPoint.GUID Then
                            matchExists = True
                        End If
                    Next
                    If matchExists = True Then
                        entList.Add(ent)
                    End If
                End If
            End If
        Next

        ' Removal waits until the scan is done because the entity collection cannot change while
        ' it is being enumerated.
        For Each ent In entList
            myVP.Entities.Remove(ent)
        Next
    End Sub

    ''' <summary>
    ''' Removes string entities in two cases. The first is a GUID belonging to a string in
    ''' stringList that is flagged RequiresRedraw. The second applies when a current point group
    ''' exists and either cannot resolve the GUID or resolves it to a string with no points. So
    ''' strings deleted from the group are cleared even if they are not in stringList. Unflagged
    ''' strings keep their entities, which lets drawSurveyStrings rebuild only the flagged ones.
    ''' </summary>
    Public Shared Sub clearSurveyStrings(ByRef myVP As devDept.Eyeshot.Control.Design, stringList As List(Of BELVETECSurveyString))
        Dim surveyStringList As New List(Of String)
        For Each curString In stringList
            If curString.RequiresRedraw = True Then surveyStringList.Add(curString.GUID)
        Next

        Dim entList As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent In myVP.Entities
            If viewerUtils.returnEntityType(ent, myVP) = Enums.entityType.StringObject Then
                If surveyStringList.Contains(ent.EntityData) Then
                    entList.Add(ent)
                End If
                ' With no current point group this orphan check is skipped, and only flagged
                ' strings are removed.
                If SurveyStringManager.curPointGroup Is Nothing = False Then
                    Dim myString As BELVETECSurveyString
                    myString = SurveyStringManager.curPointGroup.returnSurveyStringGUID(ent.EntityData)
                    If myString Is Nothing = True Then
                        entList.Add(ent)
                    Else
                        If myString.PointList.Count = 0 Then entList.Add(ent)
                    End If
                End If
            End If
        Next

        For Each ent In entList
            myVP.Entities.Remove(ent)
        Next

        myVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Removes every entity tagged SURFACE, which covers the contour and triangle paths built by
    ''' updateSurfaceDisplay.
    ''' </summary>
    Public Shared Sub clearSurfaceData(ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim entList As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent In myVP.Entities
            If ent.EntityData = "SURFACE" Then
                entList.Add(ent)
            End If
        Next

        For Each ent In entList
            myVP.Entities.Remove(ent)
        Next

        myVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Removes every entity whose EntityData equals guid. For a string that means its own path and
    ''' the offset paths tagged with it as parent; for a point it means its marker circle. It does
    ''' not repaint: redrawString relies on drawSingleString to invalidate.
    ''' </summary>
    Public Shared Sub clearObject(guid As String, ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim entList As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent In myVP.Entities
            If ent.EntityData = guid Then
                entList.Add(ent)
            End If
        Next

        For Each ent In entList
            myVP.Entities.Remove(ent)
        Next
    End Sub

    ''' <summary>
    ''' If SurveyStringManager no longer knows the GUID nothing happens, and the old path stays
    ''' until some other clear removes it. Clearing before drawing keeps drawSingleString from
    ''' adding a second copy of the path.
    ''' </summary>
    Public Shared Sub redrawString(guid As String, ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim myString As BELVETECSurveyString
        myString = SurveyStringManager.returnString(guid)
        If myString Is Nothing = False Then
            clearObject(guid, myVP)
            drawSingleString(myString, myVP)
        End If
    End Sub

    ''' <summary>
    ''' Only Circle entities keyed by one of the given point GUIDs are removed; other entity types
    ''' with the same key stay.
    ''' </summary>
    Public Shared Sub clearMarkers(ByRef myVP As devDept.Eyeshot.Control.Design, points As List(Of BELVETECCogoPoint))
        Dim guidList As New List(Of String)
        For Each cogoPoint In points
            guidList.Add(cogoPoint.GUID)
        Next

        Dim circleList As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent In myVP.Entities
            If TypeOf ent Is devDept.Eyeshot.Entities.Circle Then
                If guidList.Contains(ent.EntityData) Then circleList.Add(ent)
            End If
        Next

        For Each ent In circleList
            myVP.Entities.Remove(ent)
        Next
    End Sub

    ''' <summary>
    ''' Passing Nothing redraws markers for every point of the current group, which needs
    ''' SurveyStringManager.curPointGroup to be set. Old markers are cleared before ShowMarker is
    ''' tested, so with markers switched off a call simply removes them. Each marker is a circle of
    ''' radius MarkerSize on the shifted point at Z 0, keyed by the point GUID so clearMarkers can
    ''' find it later.
    ''' </summary>
    Public Shared Sub drawCogoPointMarkers(ByRef myVP As devDept.Eyeshot.Control.Design, points As List(Of BELVETECCogoPoint))
        If points Is Nothing = True Then
            points = SurveyStringManager.curPointGroup.pointList
        End If
        clearMarkers(myVP, points)
        If SurveyStringManager.Settings.ShowMarker = True Then
            Dim circleList As New List(Of devDept.Eyeshot.Entities.Entity)
            For Each pt In points
                Dim circle As devDept.Eyeshot.Entities.Circle
                circle = New devDept.Eyeshot.Entities.Circle(pt.pointDetails.X - viewerSettings.xTransform, pt.pointDetails.Y - viewerSettings.yTransform, 0, SurveyStringManager.Settings.MarkerSize)
                circle.ColorMethod = colorMethodType.byLayer
                circle.Color = SurveyStringManager.Settings.MarkerColour
                circle.EntityData = pt.GUID
                circleList.Add(circle)
            Next
            ' No Invalidate here, so the circles appear on the caller's next repaint.
            myVP.Entities.AddRange(circleList)
        End If
    End Sub

    ''' <summary>
    ''' Removes labels in the active viewport whose LabelData no longer resolves to a point in
    ''' BELVETECCogoPointManager, such as labels of deleted points. Entities are not touched.
    ''' </summary>
    Public Shared Sub clearOrphanedPoints(ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim entList As New List(Of devDept.Eyeshot.Entities.Entity)
        Dim labelList As New List(Of devDept.Eyeshot.Control.Labels.Label)
        For Each lbl As devDept.Eyeshot.Control.Labels.Label In myVP.ActiveViewport.Labels
            Dim curPoint As BELVETECCogoPoint
            curPoint = BELVETECCogoPointManager.returnPointGUID(lbl.LabelData)
            If curPoint Is Nothing = True Then
                labelList.Add(lbl)
            End If
        Next
        For Each lbl In labelList
            myVP.ActiveViewport.Labels.Remove(lbl)
        Next
    End Sub

    ''' <summary>
    ''' With Nothing, every label in the active viewport is cleared, badges and warning icons
    ''' included, and labels are rebuilt for every point of the current group. With a list, only
    ''' labels whose LabelData matches one of those point GUIDs are removed, so labels of other
    ''' points stay. The private overload, which takes its parameters in the opposite order, builds
    ''' the new labels.
    ''' </summary>
    Public Shared Sub drawCogoPointLabels(ByRef myVP As devDept.Eyeshot.Control.Design, points As List(Of BELVETECCogoPoint))
        Dim clearLabels As Boolean = True
        If points Is Nothing Then
            points = SurveyStringManager.curPointGroup.pointList
            myVP.ActiveViewport.Labels.Clear()
            clearLabels = False
        End If

        If clearLabels = True Then
            Dim labelList As New List(Of devDept.Eyeshot.Control.Labels.Label)
            For Each lbl In myVP.ActiveViewport.Labels
                For Each pt In points
                    If pt.GUID = lbl.LabelData Then labelList.Add(lbl)
                Next
            Next
            For Each lbl In labelList
                myVP.ActiveViewport.Labels.Remove(lbl)
            Next
        End If

        ' This resolves to the private overload because the arguments come as list first, then
        ' viewport.
        drawCogoPointLabels(points, myVP)

    End Sub

    ''' <summary>
    ''' Builds label text from the display settings in a fixed order: number, then formatted
    ''' elevation, then code. Example: with number and code on and elevation off, point 101 coded
    ''' FENCE gives 101, a CR LF, then FENCE. With all three settings off the text is empty, and the
    ''' private drawCogoPointLabels skips that point.
    ''' </summary>
    Public Shared Function returnPointContents(curPoint As modelViewerSuite.BELVETECCogoPoint) As String
        Dim myString As String = ""
        If SurveyStringManager.Settings.ShowPointNumber = True Then myString = curPoint.pointNumber & vbCrLf
        If SurveyStringManager.Settings.ShowPointElevation = True Then myString &= curPoint.style.returnFormattedString("Elevation", True) & vbCrLf
        If SurveyStringManager.Settings.ShowPointCode = True Then myString &= curPoint.codeString
        Return myString
    End Function

#Region "Private"

    ''' <summary>
    ''' Creates one cogoPointLabel for each point whose text is not empty and adds them all at once.
    ''' Nothing is removed here, so callers clear first.
    ''' </summary>
    Private Shared Sub drawCogoPointLabels(pointList As List(Of BELVETECCogoPoint), ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim myLabelList As New List(Of devDept.Eyeshot.Control.Labels.Label)
        For Each pt In pointList
            Dim textcolor As Color
            Dim backColor As Color
            ' The layer is the point's override layer when overrideLayer is set, otherwise its
            ' style's layer. A black layer colour is swapped for white.
            If SurveyStringManager.Settings.UseLayerColourForLabel = True Then
                Dim myLayerName As String
                If pt.overrideLayer = True Then
                    myLayerName = pt.overrideLayerName
                Else
                    myLayerName = pt.style.layerName
                End If
                textcolor = cadUtilities.returnLayerColour(myLayerName)
                If textcolor = Color.Black Then textcolor = Color.White
            Else
                textcolor = SurveyStringManager.Settings.LabelTextColor
            End If
            Dim text As String = returnPointContents(pt)
            If text <> "" Then
                Dim myLabel As New cogoPointLabel(pt.pointDetails.X - viewerSettings.xTransform, pt.pointDetails.Y - viewerSettings.yTransform, 0, text, New Font("Segoe UI", SurveyStringManager.Settings.PointFontSize, FontStyle.Regular), _
                textcolor, New devDept.Geometry.Vector2D(0, 0))
                ' The transparency percentage becomes an alpha value. 0 gives 255 (opaque), 100
                ' gives 0, and 25 gives 191.25, which is passed to Color.FromArgb as 191. A value
                ' outside 0–100 gives an alpha outside 0–255, which FromArgb rejects with an
                ' exception.
                Dim alpha As Double = 255 - 255 * (SurveyStringManager.Settings.LabelBackColorTransparency / 100)
                backColor = Color.FromArgb(alpha, SurveyStringManager.Settings.LabelBackColor.R, SurveyStringManager.Settings.LabelBackColor.G, SurveyStringManager.Settings.LabelBackColor.B)
                myLabel.FillColor = backColor
                myLabel.ColorForSelection = SurveyStringManager.Settings.LabelSelectionColor
                myLabel.Selectable = True
                ' LabelData holds the point GUID, the key that drawCogoPointLabels and
                ' clearOrphanedPoints use to find this label again.
                myLabel.LabelData = pt.GUID
                myLabelList.Add(myLabel)
            End If
        Next
        myVP.ActiveViewport.Labels.AddRange(myLabelList)
    End Sub

    ''' <summary>
    ''' Completes a parallelogram from three corners in order: the fourth corner is twice the
    ''' midpoint of p1–p3 minus p2, that is p1 + p3 − p2. Example: p1 (0,0,0), p2 (4,0,0) and p3
    ''' (4,3,0) give the midpoint (2,1.5,0) and the fourth corner (0,3,0). The result stays in world
    ''' coordinates.
    ''' </summary>
    Public Shared Function getFourthPointOfParallelogram(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, p3 As BELVETECCogoPoint) As ardLibraries.BELVETECGeom.point
        Dim mySegment As segment
        mySegment = New segment(p1.pointDetails, p3.pointDetails)
        Dim tmpPoint As BELVETECGeom.point
        tmpPoint = mySegment.getMidPoint
        Dim X As Double = (tmpPoint.X * 2) - p2.pointDetails.X
        Dim Y As Double = (tmpPoint.Y * 2) - p2.pointDetails.Y
        Dim Z As Double = (tmpPoint.Z * 2) - p2.pointDetails.Z
        Return New BELVETECGeom.point(X, Y, Z, "RECTANGLE")
    End Function

    ''' <summary>
    ''' Samples the tangent segment between two points through cadUtilities, shifting X and Y into
    ''' viewport coordinates and keeping Z. Any exception is swallowed and the points converted so
    ''' far are returned. A failure therefore gives an empty or partial list, not Nothing.
    ''' </summary>
    Public Shared Function getTangentPointsBELVETEC(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, sampleRate As Double) As List(Of devDept.Geometry.Point3D)
        Dim myPointList As New List(Of devDept.Geometry.Point3D)
        Dim belvetecPointList As List(Of BELVETECGeom.point)
        Try
            belvetecPointList = cadUtilities.returnTangentSegments3d(p1, p2, sampleRate)
            For Each pt In belvetecPointList
                myPointList.Add(New devDept.Geometry.Point3D(pt.X - viewerSettings.xTransform, pt.Y - viewerSettings.yTransform, pt.Z))
            Next
        Catch ex As Exception

        End Try

        Return myPointList
    End Function

    ''' <summary>
    ''' Same sampling as getTangentPointsBELVETEC, but the points stay in world coordinates and each
    ''' is tagged TANGENT; getPointsSingleString uses this one and shifts later.
    ''' </summary>
    Public Shared Function getTangentPointsBELVETECGeom(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, sampleRate As Double) As List(Of ardLibraries.BELVETECGeom.point)
        Dim myPointList As New List(Of BELVETECGeom.point)
        Dim belvetecPointList As List(Of BELVETECGeom.point)
        Try
            belvetecPointList = cadUtilities.returnTangentSegments3d(p1, p2, sampleRate)
            For Each pt In belvetecPointList
                myPointList.Add(New BELVETECGeom.point(pt.X, pt.Y, pt.Z, "TANGENT"))
            Next
        Catch ex As Exception

        End Try

        Return myPointList
    End Function

    ''' <summary>
    ''' Samples the arc through three points with returnArcSegments3D and arcFactor, tagging each
    ''' point ARC and keeping world coordinates. On an exception the points copied so far are
    ''' returned.
    ''' </summary>
    Public Shared Function getArcPointsBELVETECGeom(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, p3 As BELVETECCogoPoint, arcFactor As Double) As List(Of ardLibraries.BELVETECGeom.point)
        Dim myPointList As New List(Of BELVETECGeom.point)
        Dim belvetecPointList As List(Of BELVETECGeom.point)
        Try
            belvetecPointList = cadUtilities.returnArcSegments3D(p1, p2, p3, arcFactor)
            For Each pt In belvetecPointList
                myPointList.Add(New BELVETECGeom.point(pt.X, pt.Y, pt.Z, "ARC"))
            Next
        Catch ex As Exception

        End Try

        Return myPointList
    End Function
    ''' <summary>
    ''' Display version of the arc sampling. X and Y are shifted, rounded to four decimals through
    ''' FormatNumber and converted back to Double, and Z is set to 0. Unlike the other samplers, an
    ''' exception here makes it return Nothing.
    ''' </summary>
    Public Shared Function getArcPoints(p1 As BELVETECCogoPoint, p2 As BELVETECCogoPoint, p3 As BELVETECCogoPoint, arcFactor As Double) As List(Of devDept.Geometry.Point3D)
        Try
            Dim myPointList As New List(Of devDept.Geometry.Point3D)
            Dim belvetecPointList As List(Of ardLibraries.BELVETECGeom.point)
            belvetecPointList = cadUtilities.returnArcSegments3D(p1, p2, p3, arcFactor)

            For Each pt In belvetecPointList
                myPointList.Add(New devDept.Geometry.Point3D(FormatNumber((pt.X - viewerSettings.xTransform), 4), FormatNumber((pt.Y - viewerSettings.yTransform), 4), 0))
            Next
            Return myPointList
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Plan distance only; Z is ignored. Example: (0,0) to (3,4) gives 5 whatever the elevations.
    ''' </summary>
    Public Shared Function distanceBetweenPoints(ByRef vstartpt As BELVETECCogoPoint, ByRef VEndPoint As BELVETECCogoPoint) As Double
        distanceBetweenPoints = Math.Sqrt((vstartpt.pointDetails.X - VEndPoint.pointDetails.X) ^ 2 + (vstartpt.pointDetails.Y - VEndPoint.pointDetails.Y) ^ 2)
    End Function

    ''' <summary>
    ''' Gives the bulge of an arc from ARCPT1 to ARCPT2 that leaves ARCPT1 along lastDirection. It
    ''' also updates lastDirection by reference to the heading at ARCPT2, so successive calls chain
    ''' along a string. dir is the angle between the incoming heading and the chord, folded into
    ''' 0..π, and negative holds the turn side. Radius is half-chord / sin(dir), and the bulge is
    ''' ±(Radius − √(Radius² − half²)) / half. Example: (0,0) to (2,0) with lastDirection π/2 gives
    ''' dir π/2, negative −1, Radius 1, bulge −1 and a new lastDirection of 3π/2.
    ''' </summary>
    Public Shared Function get2ptArcBulge(ARCPT1 As BELVETECCogoPoint, ARCPT2 As BELVETECCogoPoint, ByRef lastDirection As Double) As Double
        Dim angle1 As Double
        angle1 = getAngleFromXyAxis(ARCPT1, ARCPT2)
        Dim dist As Double
        Dim dir As Double
        Dim Bulge As Double
        Dim Radius As Double
        Dim negative As Double
        negative = 1
        dist = distanceBetweenPoints(ARCPT1, ARCPT2)

        dist = dist / 2

        dir = lastDirection - angle1
        ' A difference between 0 and π means the chord lies clockwise of the incoming heading, so
        ' the bulge sign becomes negative.
        If dir > 0 And dir < Math.PI Then
            negative = -1
        End If

        ' A negative difference is first moved into 0..2π. If it then exceeds π it is folded to 2π
        ' − dir and the sign stays positive; otherwise the sign is set negative.
        If dir < 0 Then
            dir = 2 * Math.PI + dir
            If dir > Math.PI Then
                dir = 2 * Math.PI - dir
            Else
                negative = -1
            End If
        End If

        ' Folds a positive difference above π to 2π − dir so Math.Sin gets an angle in 0..π. A dir
        ' of 0, meaning the chord runs along the incoming heading, divides by zero and makes
        ' Radius infinite.
        If dir > Math.PI Then dir = 2 * Math.PI - dir

        Radius = dist / Math.Sin(dir)
        Bulge = negative * (Radius - Math.Sqrt(Radius * Radius - dist * dist)) / dist
        ' The heading at ARCPT2 is the chord direction turned by dir towards the arc's side. The
        ' next two lines wrap it into 0..2π.
        lastDirection = angle1 + negative * dir
        If lastDirection > 2 * Math.PI Then lastDirection = lastDirection - 2 * Math.PI
        If lastDirection < 0 Then lastDirection = 2 * Math.PI + lastDirection

        get2ptArcBulge = Bulge
    End Function

    ''' <summary>
    ''' Computes a heading at ARCPT3 for the arc through the three points, which
    ''' getPointsSingleString stores for a following arc by direction. teth is the turn between
    ''' chords ARCPT1–ARCPT2 and ARCPT2–ARCPT3, folded into 0..π with its side kept in negative.
    ''' radius is chord ARCPT1–ARCPT3 over 2·sin(teth). The result is the ARCPT1–ARCPT3 direction
    ''' turned by deg1. Example: (0,0), (1,1), (2,0) give teth π/2, negative −1, radius 1, deg1 π/2
    ''' and a result of −π/2, which is not wrapped into 0..2π.
    ''' </summary>
    Public Shared Function get3ptArcDirection(ByRef ARCPT1 As BELVETECCogoPoint, ByRef ARCPT2 As BELVETECCogoPoint, ByRef ARCPT3 As BELVETECCogoPoint) As Double
        Dim dir1 As Double, dir2 As Double, dir3 As Double, dist1 As Double
        Dim teth As Double, negative As Double, radius As Double, dist2 As Double, dist3 As Double, deg1 As Double, r1 As Double, angle As Double
        dir1 = getAngleFromXyAxis(ARCPT1, ARCPT2)
        dir2 = getAngleFromXyAxis(ARCPT2, ARCPT3)
        dir3 = getAngleFromXyAxis(ARCPT1, ARCPT3)
        dist1 = distanceBetweenPoints(ARCPT1, ARCPT3)
        teth = dir1 - dir2
        negative = 1
        If teth > 0 And teth < Math.PI Then negative = -1
        If teth < 0 Then
            teth = 2 * Math.PI + teth
            If teth > Math.PI Then teth = 2 * Math.PI - teth Else negative = -1
        End If
        If teth > Math.PI Then teth = 2 * Math.PI - teth
        radius = dist1 / (2 * Math.Sin(teth))
        Dim angle1 As Double
        Dim angle2 As Double
        dist2 = distanceBetweenPoints(ARCPT1, ARCPT2) / 2
        dist3 = distanceBetweenPoints(ARCPT2, ARCPT3) / 2
        r1 = dist1 / 2
        angle1 = negative * (radius - Math.Sqrt(radius * radius - dist2 * dist2)) / dist2
        angle2 = negative * (radius - Math.Sqrt(radius * radius - dist3 * dist3)) / dist3
        ' atan(r1 / √(radius² − r1²)) equals asin(r1 / radius). When r1 equals the radius, as for
        ' a semicircle, the division gives infinity and Math.Atan returns π/2.
        deg1 = Math.Atan((r1 / Math.Sqrt(radius * radius - r1 * r1)))
        angle = dir3 + negative * deg1
        get3ptArcDirection = angle

    End Function

    ''' <summary>
    ''' Direction from vstartpt to VEndPoint in radians, anticlockwise from +X, using only X and Y.
    ''' Math.Atan covers −π/2..π/2, so the quadrant corrections move results into 0..2π. Example:
    ''' (−1,−1) gives π/4 + π = 5π/4, and (1,−1) gives −π/4 + 2π = 7π/4. Straight down returns −π/2,
    ''' the one result outside that range. Coincident points take the Y_Dist = 0 branch and return
    ''' π.
    ''' </summary>
    Public Shared Function getAngleFromXyAxis(ByRef vstartpt As BELVETECCogoPoint, ByRef VEndPoint As BELVETECCogoPoint) As Double
        Dim X_Dist As Double
        Dim Y_Dist As Double
        X_Dist = (VEndPoint.pointDetails.X - vstartpt.pointDetails.X)

        Y_Dist = (VEndPoint.pointDetails.Y - vstartpt.pointDetails.Y)

        If Y_Dist = 0 Then
            If X_Dist > 0 Then
                getAngleFromXyAxis = 0
            Else
                getAngleFromXyAxis = Math.PI
            End If

        Else
            If X_Dist = 0 Then
                If Y_Dist > 0 Then
                    getAngleFromXyAxis = Math.PI / 2
                Else
                    getAngleFromXyAxis = -Math.PI / 2
                End If
            Else
                getAngleFromXyAxis = Math.Atan(Y_Dist / X_Dist)
                If X_Dist < 0 And Y_Dist > 0 Then
                    getAngleFromXyAxis = getAngleFromXyAxis + Math.PI
                ElseIf X_Dist > 0 And Y_Dist < 0 Then
                    getAngleFromXyAxis = 2 * Math.PI + getAngleFromXyAxis
                ElseIf X_Dist < 0 And Y_Dist < 0 Then
                    getAngleFromXyAxis = getAngleFromXyAxis + Math.PI
                End If
            End If

        End If
    End Function

    ''' <summary>
    ''' Shifts world points into viewport coordinates and keeps Z; getSurveyLineLinearPaths passes
    ''' zero offsets to keep world coordinates. A Nothing list, or any other exception, makes it
    ''' return Nothing.
    ''' </summary>
    Public Shared Function convertBELVETECPoint3DToEyeshotPoint(pointsList As List(Of ardLibraries.BELVETECGeom.point), xTransform As Double, yTransform As Double) As List(Of devDept.Geometry.Point3D)
        Try
            Dim myList As New List(Of devDept.Geometry.Point3D)
            For Each curPoint In pointsList
                myList.Add(New devDept.Geometry.Point3D(curPoint.X - xTransform, curPoint.Y - yTransform, curPoint.Z))
            Next
            Return myList
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Same conversion, but Z is set to 0 unless addZ is True, which is why drawn strings lie flat
    ''' in the viewport. A Nothing list or any other exception makes it return Nothing.
    ''' </summary>
    Public Shared Function convertBELVETECPointToEyeshotPoint(pointsList As List(Of ardLibraries.BELVETECGeom.point), xTransform As Double, yTransform As Double, Optional addZ As Boolean = False) As List(Of devDept.Geometry.Point3D)
        Try
            Dim myList As New List(Of devDept.Geometry.Point3D)

            For Each curPoint In pointsList

                If addZ = True Then
                    myList.Add(New devDept.Geometry.Point3D(curPoint.X - xTransform, curPoint.Y - yTransform, curPoint.Z))
                Else
                    myList.Add(New devDept.Geometry.Point3D(curPoint.X - xTransform, curPoint.Y - yTransform, 0))
                End If
            Next
            Return myList
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns True as soon as any point has any of its four codes mapping to the rectangle
    ''' parameter. A point whose code lookup throws is skipped rather than ending the scan, and an
    ''' empty string returns False.
    ''' </summary>
    Private Shared Function isSurveyLineRectangle(curString As BELVETECSurveyString) As Boolean
        For Each pt In curString.PointList

            Try
                Dim parameter1 As BELVETECEnums.cogoPointParameter
                Dim parameter2 As BELVETECEnums.cogoPointParameter
                Dim parameter3 As BELVETECEnums.cogoPointParameter
                Dim parameter4 As BELVETECEnums.cogoPointParameter

                parameter1 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.firstCode)
                parameter2 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.secondCode)
                parameter3 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.thirdCode)
                parameter4 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.fourthCode)

                If parameter1 = BELVETECEnums.cogoPointParameter.rectangle Or parameter2 = BELVETECEnums.cogoPointParameter.rectangle Or parameter3 = BELVETECEnums.cogoPointParameter.rectangle Or parameter4 = BELVETECEnums.cogoPointParameter.rectangle Then Return True

            Catch ex As Exception

            End Try
        Next

        Return False

    End Function

    ''' <summary>
    ''' Same scan as isSurveyLineRectangle, but for the closedString parameter.
    ''' </summary>
    Private Shared Function isSurveyLineClosed(curString As BELVETECSurveyString) As Boolean

        For Each pt In curString.PointList

            Try
                Dim parameter1 As BELVETECEnums.cogoPointParameter
                Dim parameter2 As BELVETECEnums.cogoPointParameter
                Dim parameter3 As BELVETECEnums.cogoPointParameter
                Dim parameter4 As BELVETECEnums.cogoPointParameter

                parameter1 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.firstCode)
                parameter2 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.secondCode)
                parameter3 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.thirdCode)
                parameter4 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(pt.fourthCode)

                If parameter1 = BELVETECEnums.cogoPointParameter.closedString Or parameter2 = BELVETECEnums.cogoPointParameter.closedString Or parameter3 = BELVETECEnums.cogoPointParameter.closedString Or parameter4 = BELVETECEnums.cogoPointParameter.closedString Then
                    Return True
                End If
            Catch ex As Exception

            End Try
        Next

        Return False

    End Function

    ''' <summary>
    ''' Expands a string's points into its drawing vertices in world coordinates, storing them in
    ''' curString.DrawPoints as well as returning them. Each point is added tagged with its GUID.
    ''' Then, depending on the parameter chosen from its codes, the method adds sampled arc points,
    ''' arc-by-direction points, tangent samples or nothing. After the loop a three-point rectangle
    ''' gets its fourth corner and a closing vertex. As side effects it resets and may set
    ''' curString.IsClosed and writes pointParameter1..4 onto each point; any exception makes it
    ''' return Nothing.
    ''' </summary>
    Public Shared Function getPointsSingleString(ByRef curString As modelViewerSuite.BELVETECSurveyString) As List(Of ardLibraries.BELVETECGeom.point)
        Try
            Dim curGeom As New List(Of ardLibraries.BELVETECGeom.point)

            ' curDoingArc carries across points until a line parameter ends it. curDoingRect, once
            ' set, stays set for the rest of the string.
            Dim curDoingArc As Boolean = False
            Dim curDoingRect As Boolean = False
            ' These flags record that the previous point was handled in the arc branch. Either one
            ' stops the next iteration from replacing arcFreeDirection with a straight-chord
            ' heading.
            Dim prevPointArc As Boolean = False
            Dim prevPointRect As Boolean = False
            ' arcFreeDirection is the incoming heading used for arcs by direction. It starts at −1
            ' until a chord, get2ptArcBulge or get3ptArcDirection sets it.
            Dim arcFreeDirection As Double = -1

            Dim tmpList As New List(Of BELVETECCogoPoint)

            ' Declared outside the loop, so a point with no code matching the string keeps the
            ' previous point's parameter.
            Dim curParameter As BELVETECEnums.cogoPointParameter

            curString.IsClosed = False

            tmpList.AddRange(curString.PointList)

            ' A closed string that is not a rectangle gets its first point appended, so the loop
            ' draws the closing segment. Rectangles are closed after the loop instead.
            If isSurveyLineClosed(curString) = True And isSurveyLineRectangle(curString) = False Then tmpList.Add(tmpList.First)

            For pCtr = 0 To tmpList.Count - 1
                Dim curPt As BELVETECCogoPoint
                ' Points are re-read by GUID so their current coordinates and codes are used. A
                ' GUID that does not resolve skips that point, but neighbours are still taken from
                ' tmpList as stored.
                curPt = BELVETECCogoPointManager.returnPointGUID(tmpList.Item(pCtr).GUID)
                If curPt Is Nothing = False Then
                    ' From the second point on, unless the previous point went through the arc
                    ' branch, the heading is set to the chord arriving at this point. An arc by
                    ' direction therefore starts along the preceding straight segment.
                    If pCtr >= 1 Then
                        Dim an As BELVETECCogoPoint
                        an = tmpList.Item(pCtr - 1)
                        If curPt Is Nothing = False And an Is Nothing = False Then
                            Dim done As Boolean = False
                            If prevPointArc = True Then done = True
                            If prevPointRect = True Then done = True
                            If done = False Then
                                arcFreeDirection = getAngleFromXyAxis(an, curPt)
                                done = True
                            End If
                        End If
                    End If

                    ' Parsed parameters are written onto curPt, so drawing changes them as a side
                    ' effect.
                    curPt.pointParameter1 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPt.firstCode)
                    curPt.pointParameter2 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPt.secondCode)
                    curPt.pointParameter3 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPt.thirdCode)
                    curPt.pointParameter4 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPt.fourthCode)

                    'Set String Functionality

                    If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPt.firstCode) Then curParameter = curPt.pointParameter1
                    ' The string's code is compared with each code as returned by
                    ' returnRemovedPointParameterFromCode, and the last matching slot wins. The
                    ' first slot is checked even when empty, while the others are checked only
                    ' when not empty.
                    If curPt.secondCode <> "" Then
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPt.secondCode) Then curParameter = curPt.pointParameter2
                    End If
                    If curPt.thirdCode <> "" Then
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPt.thirdCode) Then curParameter = curPt.pointParameter3
                    End If
                    If curPt.fourthCode <> "" Then
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPt.fourthCode) Then curParameter = curPt.pointParameter4
                    End If


                    ' The point itself is added before any sampled points, tagged with its GUID
                    ' rather than a geometry tag.
                    curGeom.Add(New BELVETECGeom.point(curPt.pointDetails.X, curPt.pointDetails.Y, curPt.pointDetails.Z, curPt.GUID))
                    ' arc and arcByDirection turn arc mode on and line turns it off. Any other
                    ' parameter leaves the mode as it was.
                    If curParameter = BELVETECEnums.cogoPointParameter.arc Then curDoingArc = True
                    If curParameter = BELVETECEnums.cogoPointParameter.arcByDirection Then curDoingArc = True
                    If curParameter = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                    If curParameter = BELVETECEnums.cogoPointParameter.closedString Then curString.IsClosed = True

                    If curParameter = BELVETECEnums.cogoPointParameter.rectangle Then
                        curDoingRect = True
                    End If

                    ' With an arc and two points ahead, codes on the next two points that match
                    ' this string reassign curParameter. The slot number of the matching code on
                    ' the neighbour selects which of curPt's own parameters is used, and if that
                    ' parameter is line, arc mode ends. Later checks override earlier ones, so the
                    ' point two ahead has the final say.
                    If pCtr + 2 <= tmpList.Count - 1 And curParameter = BELVETECEnums.cogoPointParameter.arc Then
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 1).firstCode) Then
                            curParameter = curPt.pointParameter1
                            If curPt.pointParameter1 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 1).secondCode) Then
                            curParameter = curPt.pointParameter2
                            If curPt.pointParameter2 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 1).thirdCode) Then
                            curParameter = curPt.pointParameter3
                            If curPt.pointParameter3 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 1).fourthCode) Then
                            curParameter = curPt.pointParameter4
                            If curPt.pointParameter4 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 2).firstCode) Then
                            curParameter = curPt.pointParameter1
                            If curPt.pointParameter1 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 2).secondCode) Then
                            curParameter = curPt.pointParameter2
                            If curPt.pointParameter2 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 2).thirdCode) Then
                            curParameter = curPt.pointParameter3
                            If curPt.pointParameter3 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                        If curString.Code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(tmpList.Item(pCtr + 2).fourthCode) Then
                            curParameter = curPt.pointParameter4
                            If curPt.pointParameter4 = BELVETECEnums.cogoPointParameter.line Then curDoingArc = False
                        End If
                    End If

                    If curDoingArc = True Then
                        ' A three-point arc uses the current point and the next two. The sampled
                        ' arc is appended and the heading at the third point is stored. pCtr += 1,
                        ' plus the loop's own step, moves straight to the third point, so the
                        ' middle point is not added by this code. Setting curParameter to
                        ' arcByDirection makes the flag block below keep that heading.
                        If curParameter = BELVETECEnums.cogoPointParameter.arc Then
                            If pCtr + 2 <= tmpList.Count - 1 Then
                                Dim pt2 As BELVETECCogoPoint = tmpList(pCtr + 1)
                                Dim pt3 As BELVETECCogoPoint = tmpList(pCtr + 2)
                                Dim arcList As List(Of BELVETECGeom.point)
                                arcList = getArcPointsBELVETECGeom(curPt, pt2, pt3, curString.ArcSampleRate)
                                If arcList Is Nothing = False Then
                                    If arcList.Count > 0 Then
                                        curGeom.AddRange(arcList)
                                    End If
                                End If
                                arcFreeDirection = get3ptArcDirection(curPt, pt2, pt3)
                                pCtr += 1
                                curParameter = BELVETECEnums.cogoPointParameter.arcByDirection
                            Else
                                ' With fewer than two points left no arc can be formed, so arc
                                ' mode ends and nothing more is added for this point.
                                curDoingArc = False

                            End If
                        Else
                            'Do a arc by direction
                            If pCtr + 1 <= tmpList.Count - 1 Then
                                ' Arc by direction: the bulge from the current heading fixes the
                                ' arc to the next point, and get2ptArcBulge moves arcFreeDirection
                                ' on to the heading at that point. The arc is sampled through
                                ' curPt, a point built from returnCenterPointArc's result with the
                                ' two points' average Z, and pt2. pCtr is not advanced, so pt2 is
                                ' visited and added next.
                                Dim pt2 As BELVETECCogoPoint = tmpList(pCtr + 1)
                                Dim bulge As Double = get2ptArcBulge(curPt, pt2, arcFreeDirection)
                                Dim centerX As Double = -1
                                Dim centerPoint As BELVETECGeom.point
                                centerPoint = cadUtilities.returnCenterPointArc(curPt, pt2, bulge, centerX)
                                Dim zZ As Double = (curPt.pointDetails.Z + pt2.pointDetails.Z) / 2
                                Dim midPoint As BELVETECCogoPoint
                                midPoint = New BELVETECCogoPoint(centerPoint.X, centerPoint.Y, zZ, Nothing, False)
                                Dim arcList As List(Of BELVETECGeom.point)
                                arcList = getArcPointsBELVETECGeom(curPt, midPoint, pt2, curString.ArcSampleRate)
                                If arcList Is Nothing = False Then
                                    If arcList.Count > 0 Then
                                        curGeom.AddRange(arcList)
                                    End If
                                End If

                            Else
                                curDoingArc = False
                            End If
                        End If

                        ' Either flag stops the next point from replacing arcFreeDirection with a
                        ' chord heading, so each point reaching this block passes its arc heading
                        ' on.
                        If curParameter = BELVETECEnums.cogoPointParameter.arc Then
                            prevPointArc = True
                            prevPointRect = False
                        Else
                            prevPointRect = True
                            prevPointArc = False
                        End If

                    Else
                        ' Straight segments get extra tangent samples only when the string asks
                        ' for them and no rectangle parameter has been seen. The last point has no
                        ' following point and adds nothing.
                        If curString.UseTangentSampleRate = True And curDoingRect = False Then
                            If pCtr + 1 <= tmpList.Count - 1 Then
                                Dim nextPoint As BELVETECCogoPoint = tmpList(pCtr + 1)
                                Dim tanList As List(Of BELVETECGeom.point)
                                tanList = getTangentPointsBELVETECGeom(curPt, nextPoint, curString.TangentSampleRate)
                                If tanList Is Nothing = False Then
                                    If tanList.Count > 0 Then
                                        curGeom.AddRange(tanList)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Only a rectangle of exactly three points is completed, with the parallelogram's
            ' fourth corner and a copy of the first point to close it. Other counts are left as
            ' they are.
            If curDoingRect = True Then
                'add the fourth point for rectangle geometry after loop is finished for all points in the list
                If tmpList.Count = 3 Then
                    Dim fourthPt As BELVETECGeom.point
                    fourthPt = getFourthPointOfParallelogram(tmpList.Item(0), tmpList.Item(1), tmpList.Item(2))
                    curGeom.Add(New BELVETECGeom.point(fourthPt.X, fourthPt.Y, fourthPt.Z, "RECTANGLE"))
                    curGeom.Add(New BELVETECGeom.point(tmpList.Item(0).pointDetails.X, tmpList.Item(0).pointDetails.Y, tmpList.Item(0).pointDetails.Z, "RECTANGLE"))
                End If
            End If

            ' Stored on the string as well as returned, so the last computed geometry stays
            ' available without recomputing.
            curString.DrawPoints = curGeom


            Return curGeom

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds display-ready vertices directly: X and Y are shifted and rounded to four decimals,
    ''' and Z is 0. Only the first two codes are read, and the string code is compared with
    ''' secondCode as stored, without returnRemovedPointParameterFromCode. closeString is set True
    ''' by closedString and False by rectangle and is otherwise left alone, so the caller must
    ''' initialise it.
    ''' </summary>
    Public Shared Function getPointsSingleStringForDraw(curString As BELVETECSurveyString, ByRef closeString As Boolean) As List(Of devDept.Geometry.Point3D)
        Dim geomList As New List(Of devDept.Geometry.Point3D)
        Dim doingArc As Boolean = False
        Dim doingRect As Boolean = False
        For pCtr = 0 To curString.PointList.Count - 1
            If curString.PointList(pCtr) Is Nothing = False Then
                Dim curPt As BELVETECCogoPoint
                curPt = BELVETECCogoPointManager.returnPointGUID(curString.PointList(pCtr).GUID)
                If curPt Is Nothing = False Then
                    curPt.pointParameter1 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPt.firstCode)
                    curPt.pointParameter2 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPt.secondCode)
                    Dim curParameter As BELVETECEnums.cogoPointParameter
                    If curString.Code = curPt.secondCode Then
                        curParameter = curPt.pointParameter2
                    Else
                        curParameter = curPt.pointParameter1
                    End If
                    geomList.Add(New devDept.Geometry.Point3D(FormatNumber((curPt.pointDetails.X - viewerSettings.xTransform), 4), FormatNumber((curPt.pointDetails.Y - viewerSettings.yTransform), 4), 0))
                    If curParameter = BELVETECEnums.cogoPointParameter.arc Then doingArc = True
                    If curParameter = BELVETECEnums.cogoPointParameter.line Then doingArc = False
                    If curParameter = BELVETECEnums.cogoPointParameter.closedString Then closeString = True
                    If curParameter = BELVETECEnums.cogoPointParameter.rectangle Then
                        doingRect = True
                        closeString = False
                    End If
                    ' Look-ahead that can end arc mode: the slot matching the string on each of
                    ' the next two points selects which of curPt's parameters is tested for line.
                    If pCtr + 2 <= curString.PointList.Count - 1 Then
                        If curString.PointList(pCtr + 1).secondCode = curString.Code Then
                            If curPt.pointParameter2 = BELVETECEnums.cogoPointParameter.line Then doingArc = False
                        Else
                            If curPt.pointParameter1 = BELVETECEnums.cogoPointParameter.line Then doingArc = False
                        End If
                        If curString.PointList(pCtr + 2).secondCode = curString.Code Then
                            If curPt.pointParameter2 = BELVETECEnums.cogoPointParameter.line Then doingArc = False
                        Else
                            If curPt.pointParameter1 = BELVETECEnums.cogoPointParameter.line Then doingArc = False
                        End If
                    End If

                    ' In arc mode with two points ahead, the arc through the current point and the
                    ' next two is sampled, and pCtr skips the middle point. Near the end of the
                    ' string, arc mode just switches off.
                    If doingArc = True Then
                        If pCtr + 2 <= curString.PointList.Count - 1 Then
                            Dim pt2 As BELVETECCogoPoint = curString.PointList(pCtr + 1)
                            Dim pt3 As BELVETECCogoPoint = curString.PointList(pCtr + 2)
                            geomList.AddRange(getArcPoints(curPt, pt2, pt3, curString.ArcSampleRate))
                            pCtr = pCtr + 1
                        Else
                            doingArc = False
                        End If
                    End If
                End If
            End If
        Next

        ' A three-point rectangle gets its fourth corner and the first point again to close it.
        If doingRect = True Then
            If curString.PointList.Count = 3 Then
                Dim thirdPoint As BELVETECGeom.point
                thirdPoint = getFourthPointOfParallelogram(curString.PointList.Item(0), curString.PointList.Item(1), curString.PointList.Item(2))
                geomList.Add(New devDept.Geometry.Point3D(thirdPoint.X - viewerSettings.xTransform, thirdPoint.Y - viewerSettings.yTransform, thirdPoint.Z))
                geomList.Add(New devDept.Geometry.Point3D((curString.PointList(0).pointDetails.X - viewerSettings.xTransform), (curString.PointList(0).pointDetails.Y - viewerSettings.yTransform), curString.PointList(0).pointDetails.Z))
            End If
        End If

        Return geomList
    End Function

    ''' <summary>
    ''' Shifts points into viewport coordinates and sets Z to 0; the new points are built without a
    ''' tag.
    ''' </summary>
    Public Shared Function transformToVCoords(pointList As List(Of ardLibraries.BELVETECGeom.point)) As List(Of ardLibraries.BELVETECGeom.point)
        Dim tmpList As New List(Of BELVETECGeom.point)
        For Each pt In pointList
            tmpList.Add(New BELVETECGeom.point(pt.X - viewerSettings.xTransform, pt.Y - viewerSettings.yTransform, 0))
        Next
        Return tmpList
    End Function

    ''' <summary>
    ''' Rebuilds the surface graphics for a point group. Existing SURFACE entities are cleared
    ''' first. Then, only while the string display is allOn, contours and triangle edges are added
    ''' as viewerSettings asks, provided the group has a surface name and createSurface is set. A
    ''' Nothing group, or one with isCivil3D set, skips everything, the clear included.
    ''' </summary>
    Public Shared Sub updateSurfaceDisplay(curPointGroup As BELVETECCogoPointGroup, ByRef myVP As devDept.Eyeshot.Control.Design)
        If curPointGroup Is Nothing = False Then
            If curPointGroup.isCivil3D = False Then
                clearSurfaceData(myVP)
                ' This test depends on the string display state, which needs
                ' formManager.frmStringTheory to exist.
                If curPointGroup Is Nothing = False And formManager.frmStringTheory.stringDisplay = Enums.stringDisplayStatus.allOn Then

                    If viewerSettings.showContours = True And curPointGroup.surfaceName <> "" And curPointGroup.createSurface = True Then
                        Dim minorContours As New List(Of ardLibraries.BELVETECGeom.point)
                        Dim majorContours As New List(Of ardLibraries.BELVETECGeom.point)
                        Dim spotElevationList As New List(Of ardLibraries.BELVETECGeom.point)
                        ' Minor contour, major contour and spot elevation points come back by
                        ' reference in world coordinates and are then shifted to viewport
                        ' coordinates.
                        ardLibraries.modPublics.zdat.mysurface.AJEBreturnContoursOverRule(curPointGroup.surfaceName, minorContours, majorContours, spotElevationList)
                        minorContours = transformToVCoords(minorContours)
                        majorContours = transformToVCoords(majorContours)
                        spotElevationList = transformToVCoords(spotElevationList)

                        Dim minorContourLayer As String = Nothing
                        Dim majorContourLayer As String = Nothing
                        Dim spotElevationLayer As String = Nothing

                        ' The three layer names are filled in by reference and used only to look
                        ' up colours.
                        ardLibraries.modPublics.zdat.mysurface.BELVETEC_surfaceStyleLayers(curPointGroup.surfaceName, minorContourLayer, majorContourLayer, spotElevationLayer)

                        Dim minorContourList As New List(Of devDept.Geometry.Point3D)
                        Dim majorContourList As New List(Of devDept.Geometry.Point3D)
                        Dim spotElevationPointList As New List(Of devDept.Geometry.Point3D)

                        For Each pt In minorContours
                            minorContourList.Add(New Point3D(pt.X, pt.Y, 0))
                        Next

                        For Each pt In majorContours
                            majorContourList.Add(New Point3D(pt.X, pt.Y, 0))
                        Next

                        For Each pt In spotElevationList
                            spotElevationPointList.Add(New Point3D(pt.X, pt.Y, 0))
                        Next

                        ' Each of the three kinds becomes one LinearPath through all its points.
                        ' It is tagged SURFACE so clearSurfaceData finds it, made unselectable,
                        ' wrapped in clsMyLinearPatheyeshot11 and added with its layer's colour.
                        Dim minorContourDisplay As devDept.Eyeshot.Entities.LinearPath
                        minorContourDisplay = New devDept.Eyeshot.Entities.LinearPath(minorContourList.ToArray)
                        minorContourDisplay.EntityData = "SURFACE"
                        minorContourDisplay.Selectable = False
                        Dim myLp As clsMyLinearPatheyeshot11
                        myLp = New clsMyLinearPatheyeshot11(minorContourDisplay)
                        myLp.LineWeightMethod = colorMethodType.byLayer
                        myVP.Entities.Add(myLp, 0, cadUtilities.returnLayerColour(minorContourLayer))

                        Dim majorContourDisplay As devDept.Eyeshot.Entities.LinearPath
                        majorContourDisplay = New devDept.Eyeshot.Entities.LinearPath(majorContourList.ToArray)
                        majorContourDisplay.EntityData = "SURFACE"
                        majorContourDisplay.Selectable = False
                        Dim myLp2 As clsMyLinearPatheyeshot11
                        myLp2 = New clsMyLinearPatheyeshot11(majorContourDisplay)
                        myLp2.LineWeightMethod = colorMethodType.byLayer
                        myVP.Entities.Add(myLp2, 0, cadUtilities.returnLayerColour(majorContourLayer))

                        Dim spotElevDisplay As devDept.Eyeshot.Entities.LinearPath
                        spotElevDisplay = New devDept.Eyeshot.Entities.LinearPath(spotElevationPointList.ToArray)
                        spotElevDisplay.EntityData = "SURFACE"
                        spotElevDisplay.Selectable = False
                        Dim myLp3 As clsMyLinearPatheyeshot11
                        myLp3 = New clsMyLinearPatheyeshot11(spotElevDisplay)
                        myLp3.LineWeightMethod = colorMethodType.byLayer
                        myVP.Entities.Add(myLp3, 0, cadUtilities.returnLayerColour(spotElevationLayer))

                        myVP.Invalidate()
                    End If

                    ' Triangles arrive as vertex indices into pList, and each triangle adds its
                    ' three edges as point pairs V1–V2, V1–V3, V2–V3. Example: triangle (0,1,2)
                    ' adds pList entries 0, 1, 0, 2, 1, 2 in that order, six points per triangle.
                    If viewerSettings.showTriangles = True And curPointGroup.surfaceName <> "" And curPointGroup.createSurface = True Then
                        Dim tList As New List(Of ardLibraries.BELVETECGeom.triangle)
                        Dim pList As New List(Of ardLibraries.BELVETECGeom.point)
                        LANTERIXApi.Surfaces.returnSurfaceData(curPointGroup.surfaceName, tList, pList)
                        If tList Is Nothing = False And pList Is Nothing = False Then
                            Dim points As New List(Of devDept.Geometry.Point3D)
                            For Each t In tList
                                Dim P1 As ardLibraries.BELVETECGeom.point
                                Dim p2 As ardLibraries.BELVETECGeom.point
                                Dim p3 As ardLibraries.BELVETECGeom.point
                                P1 = pList(t.V1)
                                p2 = pList(t.V2)
                                p3 = pList(t.V3)
                                points.Add(New Point3D(P1.X - viewerSettings.xTransform, P1.Y - viewerSettings.yTransform, 0)) : points.Add(New Point3D(p2.X - viewerSettings.xTransform, p2.Y - viewerSettings.yTransform, 0))
                                points.Add(New Point3D(P1.X - viewerSettings.xTransform, P1.Y - viewerSettings.yTransform, 0)) : points.Add(New Point3D(p3.X - viewerSettings.xTransform, p3.Y - viewerSettings.yTransform, 0))
                                points.Add(New Point3D(p2.X - viewerSettings.xTransform, p2.Y - viewerSettings.yTransform, 0)) : points.Add(New Point3D(p3.X - viewerSettings.xTransform, p3.Y - viewerSettings.yTransform, 0))
                            Next
                            Dim myllll As devDept.Eyeshot.Entities.LinearPath
                            myllll = New devDept.Eyeshot.Entities.LinearPath(points.ToArray)
                            ' All triangle edges go into a single tan, unselectable path tagged
                            ' SURFACE.
                            myllll.Color = Color.Tan
                            myllll.ColorMethod = colorMethodType.byLayer
                            myllll.Selectable = False
                            myllll.EntityData = "SURFACE"
                            Dim myLp As clsMyLinearPatheyeshot11
                            myLp = New clsMyLinearPatheyeshot11(myllll)
                            myVP.Entities.Add(myLp)
                            myVP.Invalidate()
                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the display path for a string or offset string, coloured from the style's 2D layer
    ''' with black swapped for white. Line weight follows viewerSettings.stringThickness: thin 0.5,
    ''' standard 1, thick 2, and any other value keeps the default. Offset strings take their
    ''' parent's GUID as EntityData, so clearing or hiding the parent affects them too.
    ''' </summary>
    Private Shared Function getLinearPathForDraw(pointList As List(Of devDept.Geometry.Point3D), curString As BELVETECSurveyString) As devDept.Eyeshot.Entities.LinearPath
        Dim lp As devDept.Eyeshot.Entities.LinearPath
        lp = New devDept.Eyeshot.Entities.LinearPath(pointList)
        lp.ColorMethod = colorMethodType.byLayer
        lp.Color = cadUtilities.returnLayerColour(curString.SurveyStringStyle.Layer2D)
        lp.LineWeightMethod = colorMethodType.byLayer
        If lp.Color = Color.Black Then lp.Color = Color.White
        If viewerSettings.stringThickness = Enums.stringThickness.standard Then lp.LineWeight = 1
        If viewerSettings.stringThickness = Enums.stringThickness.thin Then lp.LineWeight = 0.5
        If viewerSettings.stringThickness = Enums.stringThickness.thick Then lp.LineWeight = 2
        If curString.IsOffsetString = True Then
            lp.EntityData = curString.ParentGUID
        Else
            lp.EntityData = curString.GUID
        End If
        Return lp
    End Function

    ''' <summary>
    ''' Builds string paths without touching the viewport, using the same style filter as
    ''' drawSurveyStrings but ignoring RequiresRedraw. Zero offsets keep the points in world
    ''' coordinates, and the main path keeps Z. Each string's offset paths follow its main path.
    ''' getPointsSingleString still updates each string's DrawPoints and IsClosed as a side effect.
    ''' </summary>
    Public Shared Function getSurveyLineLinearPaths(stringList As List(Of BELVETECSurveyString)) As List(Of devDept.Eyeshot.Entities.LinearPath)
        Dim lpList As New List(Of devDept.Eyeshot.Entities.LinearPath)
        For Each curString As BELVETECSurveyString In stringList
            ' Offset strings are skipped here because they are produced from their parent below.
            If curString.IsOffsetString = False Then
                If curString.SurveyStringStyle Is Nothing = False Then
                    ' A string is included only if its style adds it as a breakline or creates 2D
                    ' or 3D linework.
                    If curString.SurveyStringStyle.AddAsBreakline = True Or curString.SurveyStringStyle.Create2DLinework = True Or curString.SurveyStringStyle.Create3DLinework = True Then
                        Dim pList As List(Of devDept.Geometry.Point3D)
                        pList = convertBELVETECPoint3DToEyeshotPoint(getPointsSingleString(curString), 0, 0)
                        If pList Is Nothing = False Then
                            If pList.Count > 0 Then
                                Dim curLp As devDept.Eyeshot.Entities.LinearPath
                                curLp = getLinearPathForDraw(pList, curString)
                                If curLp Is Nothing = False Then
                                    lpList.Add(curLp)
                                End If
                                Dim curOffsetStringList As New List(Of BELVETECSurveyString)
                                Dim curStringTemplate As String
                                ' An empty template means no offsets. Template codes fetched with
                                ' 0 are reversed before their offsets are requested; those fetched
                                ' with 1 keep their order.
                                curStringTemplate = SurveyStringUtilities.returnStringTemplate(curString)
                                If curStringTemplate <> "" Then
                                    Dim leftCodeList As List(Of String)
                                    Dim rightCodeList As List(Of String)
                                    leftCodeList = LANTERIXApi.Strings.returnTemplateCodes(curStringTemplate, 0)
                                    rightCodeList = LANTERIXApi.Strings.returnTemplateCodes(curStringTemplate, 1)
                                    leftCodeList.Reverse()
                                    curOffsetStringList.AddRange(SurveyStringManager.getOffsetStrings(curString, leftCodeList, curStringTemplate))
                                    curOffsetStringList.AddRange(SurveyStringManager.getOffsetStrings(curString, rightCodeList, curStringTemplate))
                                End If
                                For Each myOffsetString In curOffsetStringList
                                    ' An offset with no DrawPoints produces no path.
                                    If myOffsetString.DrawPoints.Count > 0 Then
                                        Dim offsetLp As devDept.Eyeshot.Entities.LinearPath
                                        offsetLp = getLinearPathForDraw(convertBELVETECPointToEyeshotPoint(myOffsetString.DrawPoints, 0, 0, True), myOffsetString)
                                        If offsetLp Is Nothing = False Then
                                            lpList.Add(offsetLp)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            End If
        Next
        Return lpList
    End Function

    ''' <summary>
    ''' Rebuilds only strings flagged RequiresRedraw. clearSurveyStrings removes their old paths and
    ''' any orphans, the new main and offset paths are added with one AddRange, and the viewport is
    ''' invalidated and optionally zoomed to fit. Every string in the list is unflagged at the end,
    ''' even when showStrings is off or its drawing failed, so it is not drawn again until flagged
    ''' again.
    ''' </summary>
    Public Shared Sub drawSurveyStrings(stringList As List(Of BELVETECSurveyString), myVP As devDept.Eyeshot.Control.Design, Optional zoomFit As Boolean = True)
        clearSurveyStrings(myVP, stringList)
        If viewerSettings.showStrings = True Then
            Dim entList As New List(Of devDept.Eyeshot.Entities.Entity)
            For Each curString As BELVETECSurveyString In stringList
                If curString.RequiresRedraw = True Then
                    ' A failure while building one string is swallowed, so the rest of the batch
                    ' is still drawn.
                    Try
                        If curString.IsOffsetString = False Then
                            If curString.SurveyStringStyle Is Nothing = False Then
                                If curString.SurveyStringStyle.AddAsBreakline = True Or curString.SurveyStringStyle.Create2DLinework = True Or curString.SurveyStringStyle.Create3DLinework = True Then
                                    Dim pList As List(Of devDept.Geometry.Point3D)
                                    ' Main paths are shifted and set to Z 0. A Nothing result from
                                    ' getPointsSingleString makes pList Nothing, and the Count
                                    ' test then throws into the Catch.
                                    pList = convertBELVETECPointToEyeshotPoint(getPointsSingleString(curString), viewerSettings.xTransform, viewerSettings.yTransform)
                                    If pList.Count > 0 Then
                                        Dim curLp As devDept.Eyeshot.Entities.LinearPath
                                        curLp = getLinearPathForDraw(pList, curString)
                                        If curLp Is Nothing = False Then
                                            entList.Add(curLp)
                                        End If
                                        Dim curOffsetStringList As New List(Of BELVETECSurveyString)
                                        Dim curStringTemplate As String
                                        curStringTemplate = SurveyStringUtilities.returnStringTemplate(curString)
                                        If curStringTemplate <> "" Then
                                            Dim leftCodeList As List(Of String)
                                            Dim rightCodeList As List(Of String)
                                            leftCodeList = LANTERIXApi.Strings.returnTemplateCodes(curStringTemplate, 0)
                                            rightCodeList = LANTERIXApi.Strings.returnTemplateCodes(curStringTemplate, 1)
                                            leftCodeList.Reverse()
                                            curOffsetStringList.AddRange(SurveyStringManager.getOffsetStrings(curString, leftCodeList, curStringTemplate))
                                            curOffsetStringList.AddRange(SurveyStringManager.getOffsetStrings(curString, rightCodeList, curStringTemplate))
                                        End If
                                        For Each myOffsetString In curOffsetStringList
                                            If myOffsetString.DrawPoints.Count > 0 Then
                                                Dim offsetLp As devDept.Eyeshot.Entities.LinearPath
                                                offsetLp = getLinearPathForDraw(convertBELVETECPointToEyeshotPoint(myOffsetString.DrawPoints, viewerSettings.xTransform, viewerSettings.yTransform), myOffsetString)
                                                If offsetLp Is Nothing = False Then
                                                    entList.Add(offsetLp)
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
            myVP.Entities.AddRange(entList)
        End If
        myVP.Invalidate()
        If zoomFit = True Then myVP.ZoomFit()
        ' The string filter display is refreshed after each batch redraw whenever that form
        ' exists.
        If formManager.frmStringTheory Is Nothing = False Then formManager.frmStringTheory.updateStringFilterDisplay()
        For Each curString In stringList
            curString.RequiresRedraw = False
        Next
    End Sub

    ''' <summary>
    ''' Draws one string and its offsets without clearing anything, so callers such as redrawString
    ''' must remove the old paths first. Nothing is added when showStrings is off, the string is
    ''' Nothing or it has fewer than two points. Unlike drawSurveyStrings it ignores the style's
    ''' breakline and linework switches and RequiresRedraw. All exceptions are swallowed.
    ''' </summary>
    Public Shared Sub drawSingleString(ByRef curSurveyString As BELVETECSurveyString, myVP As devDept.Eyeshot.Control.Design)
        Try
            If viewerSettings.showStrings = True Then
                If curSurveyString Is Nothing = False Then
                    Dim entLst As New List(Of devDept.Eyeshot.Entities.Entity)
                    If curSurveyString.PointList.Count > 1 Then
                        Dim pList As New List(Of devDept.Geometry.Point3D)
                        pList = convertBELVETECPointToEyeshotPoint(getPointsSingleString(curSurveyString), viewerSettings.xTransform, viewerSettings.yTransform)
                        If pList.Count > 0 Then
                            Dim curLp As devDept.Eyeshot.Entities.LinearPath
                            curLp = getLinearPathForDraw(pList, curSurveyString)
                            If curLp Is Nothing = False Then
                                entLst.Add(curLp)
                            End If
                            Dim curOffsetStringList As New List(Of BELVETECSurveyString)
                            Dim curStringTemplate As String
                            curStringTemplate = SurveyStringUtilities.returnStringTemplate(curSurveyString)
                            If curStringTemplate <> "" Then
                                Dim leftCodeList As List(Of String)
                                Dim rightCodeList As List(Of String)
                                leftCodeList = LANTERIXApi.Strings.returnTemplateCodes(curStringTemplate, 0)
                                rightCodeList = LANTERIXApi.Strings.returnTemplateCodes(curStringTemplate, 1)
                                leftCodeList.Reverse()
                                curOffsetStringList.AddRange(SurveyStringManager.getOffsetStrings(curSurveyString, leftCodeList, curStringTemplate))
                                curOffsetStringList.AddRange(SurveyStringManager.getOffsetStrings(curSurveyString, rightCodeList, curStringTemplate))
                            End If
                            For Each myOffsetString In curOffsetStringList
                                If myOffsetString.DrawPoints.Count > 0 Then
                                    Dim offsetLp As devDept.Eyeshot.Entities.LinearPath
                                    offsetLp = getLinearPathForDraw(convertBELVETECPointToEyeshotPoint(myOffsetString.DrawPoints, viewerSettings.xTransform, viewerSettings.yTransform), myOffsetString)
                                    If offsetLp Is Nothing = False Then
                                        entLst.Add(offsetLp)
                                    End If
                                End If
                            Next
                        End If

                        myVP.Entities.AddRange(entLst)
                        myVP.Invalidate()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
