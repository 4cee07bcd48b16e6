' Coordinates the survey strings of a point group: pushing edits to CAD, looking strings up, and
' rebuilding the offset strings that templates derive from parent strings. The shared state is
' curPointGroup and Settings. Several methods use curPointGroup without a null check, so it must
' be assigned first, and reset clears it. updateAllDrawPoints recomputes draw points and then
' calls setupOffsetSurveyStrings. That method calls getOffsetStrings once per template side, and
' getOffsetStrings shifts geometry through offsetDrawPoints.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports LANTERIX_CAD
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries.modPublics.zdat
Imports ardLibraries.BELVETECGeom
Imports System.Windows.Forms
Public Class SurveyStringManager
    Public Shared curPointGroup As BELVETECCogoPointGroup
    ''' <summary>
    ''' Replaced by Launcher.initSettings with whatever SettingsIO.Read returns, either the saved
    ''' settings or defaults.
    ''' </summary>
    Public Shared Settings As StringTheorySettings

    ''' <summary>
    ''' Sets both viewer transform values to -9999 and drops the point group. Calls that need
    ''' curPointGroup fail until a group is assigned again.
    ''' </summary>
    Public Shared Sub reset()
        viewerSettings.xTransform = -9999
        viewerSettings.yTransform = -9999
        curPointGroup = Nothing
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: the group is updated first (unless dontAuditStrings is set),
    ''' then the survey strings are refreshed, then the points are optionally saved to
    ''' cogoPoints.dat in datafolder.
    ''' </summary>
    Public Shared Sub CADUpdate(writePoints As Boolean, editedPoints As List(Of BELVETECCogoPoint), dontAuditStrings As Boolean _
                                )
        If dontAuditStrings <> True Then
            curPointGroup.update(Nothing, False)
        End If


        ' Nothing and an empty list both mean every string, and both pass False instead of
        ' dontAuditStrings. Only a non-empty list passes the caller's flag through.
        If editedPoints IsNot Nothing Then
            If editedPoints.Count = 0 Then
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, False) 'No points specified - update all
            Else
                BELVETECCogoPointManager.updateSurveyStrings(editedPoints, dontAuditStrings) 'Points specified
            End If
        Else
            BELVETECCogoPointManager.updateSurveyStrings(Nothing, False) 'No points specified - update all
        End If

        If writePoints = True Then
            Dim datPath As String = filePaths.datafolder & "cogoPoints.dat"
            BELVETECCogoPointManager.writePoints(datPath, Nothing, False)
        End If


    End Sub

    ''' <summary>
    ''' Follows the same convention as CADUpdate: Nothing or an empty list refreshes the attributes
    ''' of all points, otherwise only the listed points.
    ''' </summary>
    Public Shared Sub updateCADPointAttributes(editedPoints As List(Of BELVETECCogoPoint))


        If editedPoints IsNot Nothing Then
            If editedPoints.Count = 0 Then
                BELVETECCogoPointManager.updatePointAttributes() 'No points specified - update all
            Else
                BELVETECCogoPointManager.updatePointAttributes(editedPoints) 'Points specified
            End If
        Else
            BELVETECCogoPointManager.updatePointAttributes() 'No points specified - update all
        End If


    End Sub

    ''' <summary>
    ''' Returns the first string whose Code equals name, offset strings included. Returns Nothing
    ''' when nothing matches or the list is Nothing.
    ''' </summary>
    Public Shared Function returnStringByName(name As String) As BELVETECSurveyString
        If curPointGroup.surveyStringsList IsNot Nothing Then
            For Each curString In curPointGroup.surveyStringsList
                If curString.Code = name Then
                    Return curString
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike returnStringByName, this skips offset strings, so only a parent string can match the
    ''' GUID.
    ''' </summary>
    Public Shared Function returnString(guid As String) As BELVETECSurveyString
        If curPointGroup.surveyStringsList IsNot Nothing Then
            For Each curString In curPointGroup.surveyStringsList
                If curString.IsOffsetString = False Then
                    If curString.GUID = guid Then
                        Return curString
                    End If
                End If

            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the points into a LinearPath, closes it by repeating the first point if it isn't
    ''' already closed, and tests orientation in the XY plane, ignoring Z. Example: (0,0), (0,1),
    ''' (1,1), (1,0) closes back to (0,0), runs clockwise and gives True.
    ''' </summary>
    Public Shared Function isStringClockwise(curString As BELVETECSurveyString) As Boolean
        Try
            Dim curPoint3DList As New List(Of devDept.Geometry.Point3D)
            For Each curPoint As BELVETECCogoPoint In curString.PointList
                curPoint3DList.Add(New devDept.Geometry.Point3D(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z))
            Next
            Dim curPath As New LinearPath(curPoint3DList)
            If curPath IsNot Nothing Then
                If curPath.IsClosed = False Then
                    curPoint3DList.Add(New devDept.Geometry.Point3D(curPoint3DList(0).X, curPoint3DList(0).Y, curPoint3DList(0).Z))
                    curPath = New LinearPath(curPoint3DList)
                End If

                Return curPath.IsOrientedClockwise(devDept.Geometry.Plane.XY)
            End If
        Catch ex As Exception

        End Try


        ' Reached only after an exception, for example when indexing the first point of an empty
        ' list, so a failure reports clockwise.
        Return True
    End Function

    ''' <summary>
    ''' Builds one offset string per template code on one side of curString. codeTotalOffset sums
    ''' each code's right offset and is later added to Z. curveOffset sums the absolute right
    ''' fractions into a plan distance. Both totals carry from code to code, so the order of
    ''' codeList decides the result.
    ''' </summary>
    Public Shared Function getOffsetStrings(curString As BELVETECSurveyString, codeList As List(Of String), templateName As String) As List(Of BELVETECSurveyString)
        Dim outputSurveyStrings As New List(Of BELVETECSurveyString)
        Dim rightDirection As Boolean = False
        If codeList Is Nothing Then

        Else
            Dim codeTotalOffset As Double = 0
            Dim curveOffset As Double = 0
            For Each curCode In codeList

                Dim returnPointEnable As Boolean = True
                ' C.L. restarts both running totals. C.L., LBAT, RBAT, RDUM and LDUM produce no
                ' string.
                If curCode = "C.L." Then
                    codeTotalOffset = 0
                    curveOffset = 0
                End If
                If curCode = "C.L." Or curCode = "LBAT" Or curCode = "RBAT" Or curCode = "RDUM" Or curCode = "LDUM" Then
                    returnPointEnable = False
                End If

                If returnPointEnable = True Then

                    'Return details for current code
                    Dim curOffsetLeft As Double
                    Dim curOffsetRight As Double
                    Dim curLeftFraction As Double
                    Dim curRightFraction As Double
                    LANTERIXApi.Strings.returnTemplateCodeDetails(templateName, curCode, curOffsetLeft, curOffsetRight, curRightFraction, curLeftFraction)
                    ' A right offset below -100 with a left value above -100 is replaced by a
                    ' percentage of the fraction. Example: a left value of 2 and a fraction of -3
                    ' give 2 / 100 * 3 = 0.06.
                    If curOffsetRight < -100 And curOffsetLeft > -100 Then
                        curOffsetRight = ((curOffsetLeft / 100) * Math.Abs(curRightFraction))
                    End If
                    ' Example: right offsets of 0.1 then -0.2 with fractions of 2 then 1.5 give Z
                    ' shifts of 0.1 then -0.1 and distances of 2 then 3.5.
                    codeTotalOffset = codeTotalOffset + curOffsetRight
                    curveOffset = Math.Abs(curveOffset) + Math.Abs(curRightFraction)

                    '----Determine Orientation of Offset-----

                    If curCode.First() = "L" Then
                        curveOffset = curveOffset * -1
                    End If
                    If rightDirection = True Then
                        curveOffset = curveOffset * -1
                    End If
                    '---- Create the offset string-----
                    Dim curOffsetSurveyString As BELVETECSurveyString = curString.createOffsetString(curRightFraction, curCode)
                    Dim curOffsetDrawPoints As List(Of BELVETECGeom.point) = offsetDrawPoints(curString.DrawPoints, curveOffset)
                    If curOffsetDrawPoints IsNot Nothing Then
                        curOffsetSurveyString.DrawPoints = New List(Of BELVETECGeom.point)
                        For Each curPoint In curOffsetDrawPoints
                            ' offsetDrawPoints returns new point objects, so raising Z here leaves
                            ' the parent's DrawPoints untouched. Each point also takes the current
                            ' template code.
                            curPoint.Z = curPoint.Z + codeTotalOffset
                            curPoint.code = curCode
                            curOffsetSurveyString.DrawPoints.Add(curPoint)
                        Next
                        outputSurveyStrings.Add(curOffsetSurveyString)
                    End If


                End If

            Next


        End If
        Return outputSurveyStrings
    End Function

    ''' <summary>
    ''' Empties existing offset strings and flags them for redraw. Then each parent that has a
    ''' style, draw points and a non-empty template gets new offset strings from template sides 0
    ''' and 1.
    ''' </summary>
    Public Shared Sub setupOffsetSurveyStrings(ByRef pointGroup As BELVETECCogoPointGroup)


        If pointGroup IsNot Nothing Then
            Dim offsetStringList As New List(Of BELVETECSurveyString)
            Dim oldOffsetCount As Integer = 0
            Dim activeStringCount As Integer = 0
            Dim offsetStringCount As Integer = 0
            'perform housekeeping
            For Each curString In pointGroup.surveyStringsList
                If curString.IsOffsetString = True Then
                    curString.DrawPoints.Clear()
                    curString.RequiresRedraw = True
                    oldOffsetCount += 1
                End If
            Next
            Dim newOffsetStringList As New List(Of BELVETECSurveyString)
            For Each curString In pointGroup.surveyStringsList
                ' A failure on one parent skips only that parent's offsets.
                Try
                    If curString.IsOffsetString = False Then
                        If curString.SurveyStringStyle IsNot Nothing And curString.DrawPoints.Count > 0 Then
                            activeStringCount += 1
                            Dim stringTemplate As String = SurveyStringUtilities.returnStringTemplate(curString)
                            If stringTemplate <> "" Then
                                offsetStringCount += 1
                                Dim leftCodeList As List(Of String) = LANTERIXApi.Strings.returnTemplateCodes(stringTemplate, 0)
                                Dim rightCodeList As List(Of String) = LANTERIXApi.Strings.returnTemplateCodes(stringTemplate, 1)
                                ' Reversed before the walk. Because offsets accumulate code by
                                ' code, this order changes every height and distance produced.
                                leftCodeList.Reverse()
                                newOffsetStringList.AddRange(getOffsetStrings(curString, leftCodeList, stringTemplate))
                                newOffsetStringList.AddRange(getOffsetStrings(curString, rightCodeList, stringTemplate))
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
            ' Added after the loop because changing surveyStringsList while For Each walks it
            ' would throw InvalidOperationException.
            pointGroup.surveyStringsList.AddRange(newOffsetStringList)
        End If

    End Sub

    ''' <summary>
    ''' Offsets the path in the XY plane with Eyeshot's QuickOffset and takes the vertices of the
    ''' first resulting curve. Each vertex gets the Z of the input point at the same index, and
    ''' extra vertices reuse the last input Z. Example: three inputs and four vertices give the
    ''' fourth vertex the third point's Z.
    ''' </summary>
    Public Shared Function offsetDrawPoints(drawPoints As List(Of ardLibraries.BELVETECGeom.point), offset As Double) As List(Of ardLibraries.BELVETECGeom.point)
        Dim curOffsetPoints As New List(Of BELVETECGeom.point)
        Dim curPointList As New List(Of devDept.Geometry.Point3D)
        For Each curDrawpoint In drawPoints
            curPointList.Add(New devDept.Geometry.Point3D(curDrawpoint.X, curDrawpoint.Y, curDrawpoint.Z))
        Next
        Dim curPath As New LinearPath(curPointList.ToArray)

        Dim plane As devDept.Geometry.Plane = Plane.XY

        Dim primitiveArray() As ICurve = curPath.QuickOffset(offset, plane)
        Dim primitiveVertices As New List(Of devDept.Geometry.Point3D)
        primitiveVertices.AddRange(CType(primitiveArray(0), Entity).Vertices)
        Dim counter As Integer = 0
        For Each curPoint In primitiveVertices
            Try
                If counter >= drawPoints.Count Then
                    curOffsetPoints.Add(New BELVETECGeom.point(curPoint.X, curPoint.Y, drawPoints.Last.Z))
                Else
                    curOffsetPoints.Add(New BELVETECGeom.point(curPoint.X, curPoint.Y, drawPoints(counter).Z))
                End If
                counter += 1
            Catch ex As Exception

            End Try

        Next

        Return curOffsetPoints
    End Function

    ''' <summary>
    ''' Redraws only strings flagged RequiresRedraw. Parents get fresh draw points from
    ''' draw.getPointsSingleString, offset strings lose their style and points, and a failure leaves
    ''' that string empty.
    ''' </summary>
    Public Shared Sub updateAllDrawPoints()

        For Each curString In curPointGroup.surveyStringsList
            If curString.RequiresRedraw = True Then
                Try
                    If curString.IsOffsetString = False Then
                        Dim offsetError As Boolean = False
                        curString.DrawPoints = draw.getPointsSingleString(curString)
                    Else
                        curString.SurveyStringStyle = Nothing
                        curString.DrawPoints.Clear()
                    End If
                Catch ex As Exception
                    curString.DrawPoints.Clear()
                End Try
            End If
        Next


        ' Must run after the loop, because offsets are rebuilt from the parents' freshly computed
        ' DrawPoints.
        setupOffsetSurveyStrings(curPointGroup)

    End Sub

    ''' <summary>
    ''' Acts only when both arguments are non-null. The audit runs on the shared curPointGroup and
    ''' its own stringSurveyTable. With drawStrings, the shared group's strings are flagged for
    ''' redraw and the argument group's strings are drawn into Model1.
    ''' </summary>
    Public Shared Sub computeAllStrings(curPointGroup As BELVETECCogoPointGroup, curStringSurveyTable As BELVETECSurveyStringSetTable, Optional drawStrings As Boolean = True)
        If curPointGroup IsNot Nothing And curStringSurveyTable IsNot Nothing Then

            SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, False)
            If drawStrings = True Then
                SurveyStringUtilities.SetSurveyStringRedrawON(SurveyStringManager.curPointGroup.surveyStringsList)
                draw.drawSurveyStrings(curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, True)
            End If

        End If
    End Sub

    Public Shared Sub AddPointToSurveyString(curPoint As BELVETECCogoPoint, Optional createNewStringIfNoneExist As Boolean = True)

    End Sub


End Class
