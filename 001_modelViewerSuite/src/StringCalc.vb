Imports DotSpatial.Projections.Transforms
Imports Microsoft.VisualBasic.Logging
Imports Accord.Math.Comparers

Public Class StringCalc

    ''' <summary>
    ''' Splits the string at startingCurPoint by GUID, so callers can reorder only the tail.
    ''' </summary>
    Public Shared Sub prepareLists(ByVal curString As BELVETECSurveyString, ByRef untouchedList As List(Of BELVETECCogoPoint), ByRef editList As List(Of BELVETECCogoPoint), ByVal startingCurPoint As BELVETECCogoPoint)
        Dim targetFound As Boolean = False
        For i = 0 To curString.PointList.Count - 1
            Dim curPoint As BELVETECCogoPoint = curString.PointList(i)
            If targetFound = True Then
                editList.Add(curPoint)
            Else
                untouchedList.Add(curPoint)
            End If
            ' The check runs after the add, so the start point stays in untouchedList and only the
            ' points after it reach editList. If no GUID matches, every point goes to
            ' untouchedList. Both lists are appended to, not cleared.
            If curPoint.GUID = startingCurPoint.GUID Then
                targetFound = True
            End If
        Next
    End Sub

    Public Shared Sub prepareLists(ByVal curString As BELVETECSurveyString, ByRef revisedList As List(Of BELVETECCogoPoint), ByVal startingCurPoint As BELVETECCogoPoint)
        ' The start point is always placed first, even if its GUID is not in the string. Every
        ' point with that GUID is skipped below, so it is never listed twice.
        revisedList.Add(startingCurPoint)
        Dim targetFound As Boolean = False
        For i = 0 To curString.PointList.Count - 1
            Dim curPoint As BELVETECCogoPoint = curString.PointList(i)
            If curPoint.GUID <> startingCurPoint.GUID Then
                revisedList.Add(curPoint)
            End If
        Next
    End Sub

    Public Shared Sub reverse(ByRef curString As BELVETECSurveyString)
        curString.PointList.Reverse()
    End Sub

    Public Shared Sub orderByPointDGV(ByRef curString As BELVETECSurveyString, ByVal curDGV As DataGridView)
        Dim tempList As New List(Of BELVETECCogoPoint)
        For Each curRow As DataGridViewRow In curDGV.Rows
            Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPoint(curRow.Cells(0).Value)
            If curPoint IsNot Nothing Then
                tempList.Add(curPoint)
            End If
        Next
        ' The old list instance is emptied before being replaced, so anything still holding it
        ' sees no points. Rows whose first cell does not resolve to a point are dropped.
        curString.PointList.Clear()
        curString.PointList = tempList
    End Sub
    Public Shared Sub orderByPointNumber(ByRef curString As BELVETECSurveyString, ByVal startingCurPoint As BELVETECCogoPoint)
        '//create two lists
        Dim list1 As New List(Of BELVETECCogoPoint)
        Dim list2 As New List(Of BELVETECCogoPoint)

        '//prepare the two lists
        prepareLists(curString, list1, list2, startingCurPoint)

        '//sort list two
        list2 = list2.OrderBy(Function(x) x.pointNumber).ToList

        curString.PointList.Clear()
        curString.PointList.AddRange(list1)
        curString.PointList.AddRange(list2)
    End Sub
    Public Shared Sub orderByPointNumberReset(ByRef curString As BELVETECSurveyString, ByVal startingCurPoint As BELVETECCogoPoint)
        ' Sorts the whole string, start point included. OrderBy is stable for equal point numbers.
        curString.PointList = curString.PointList.OrderBy(Function(x) x.pointNumber).ToList
    End Sub

    Public Shared Function returnNextClosestPoint(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal pointList As List(Of BELVETECCogoPoint)) As BELVETECCogoPoint
        ' A point 1000000 or more away is never returned. An empty list returns Nothing. Because
        ' the comparison is strict, the earlier of two equal distances wins.
        Dim smallestDistance As Double = 1000000
        Dim closestPoint As BELVETECCogoPoint = Nothing
        For Each curPoint As BELVETECCogoPoint In pointList
            Dim curSegment As New ardLibraries.BELVETECGeom.segment(startPoint, curPoint.pointDetails)
            Dim curDistance As Double = curSegment.getLength
            If curDistance < smallestDistance Then
                smallestDistance = curDistance
                closestPoint = curPoint
            End If
        Next
        Return closestPoint
    End Function

    Public Shared Function returnNextClosestPoint(ByVal startPoint As BELVETECCogoPoint, ByVal currentList As List(Of BELVETECCogoPoint), ByVal finalList As List(Of BELVETECCogoPoint)) As BELVETECCogoPoint
        Dim smallestDistance As Double = 1000000
        Dim closestPoint As BELVETECCogoPoint = Nothing
        For Each curPoint As BELVETECCogoPoint In currentList
            ' Points already placed are skipped, as is the start point by GUID. Contains scans
            ' finalList on each call, so ordering a whole string is quadratic in its point count.
            If finalList.Contains(curPoint) = False And curPoint.GUID <> startPoint.GUID Then


                Dim curSegment As New ardLibraries.BELVETECGeom.segment(startPoint.pointDetails, curPoint.pointDetails)
                Dim curDistance As Double = curSegment.getLength
                If curDistance < smallestDistance Then
                    smallestDistance = curDistance
                    closestPoint = curPoint
                End If
            End If
        Next
        Return closestPoint
    End Function

    ''' <summary>
    ''' Greedy nearest-neighbour ordering that starts at startingCurPoint.
    ''' </summary>
    Public Shared Sub orderByDistanceToNext(ByRef curString As BELVETECSurveyString, ByVal startingCurPoint As BELVETECCogoPoint)
        '//prepare the list with the starting point first
        Dim revisedList As New List(Of BELVETECCogoPoint)
        Dim finalList As New List(Of BELVETECCogoPoint)
        prepareLists(curString, revisedList, startingCurPoint)

        '//always move on to the closest point not yet used
        Dim curPoint As BELVETECCogoPoint = revisedList.First
        finalList.Add(curPoint)
        ' Each pass adds at most one point, so Count passes are enough. Once no point is left, the
        ' closest search returns Nothing and the remaining passes do nothing. A point with no
        ' candidate closer than 1000000 is left out of the rebuilt list.
        For i = 0 To revisedList.Count - 1
            Dim nextPoint As BELVETECCogoPoint = returnNextClosestPoint(curPoint, revisedList, finalList)
            If nextPoint IsNot Nothing Then
                curPoint = nextPoint
                finalList.Add(curPoint)
            End If
        Next

        curString.PointList.Clear()
        curString.PointList.AddRange(finalList)
    End Sub

    ''' <summary>
    ''' Points before curPoint are untouched. curPoint gets newCode as its second code, and every
    ''' later point has existingCode replaced by newCode.
    ''' </summary>
    Public Shared Sub splitString(ByRef curString As BELVETECSurveyString, ByVal curPoint As BELVETECCogoPoint, ByVal newCode As String)
        '//return existing code with symbol parameter
        Dim existingCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curString.Code)
        Dim editStarted As Boolean = False
        Dim firstEditedPointDone As Boolean = True

        '//make the edits
        For Each tempPoint In curString.PointList
            '//start editing
            If tempPoint.GUID = curPoint.GUID Then
                editStarted = True
            End If

            If editStarted = True Then
                If firstEditedPointDone = True Then
                    '//edit the first code to the new code
                    CodeEdits.replaceSecondCode(tempPoint, newCode)
                    ' The flag starts True and is cleared here, so only curPoint gets
                    ' replaceSecondCode.
                    firstEditedPointDone = False
                Else
                    '//replace strings with symbol parameter with new code
                    CodeEdits.replaceCode(tempPoint, existingCode, newCode)
                End If
            End If
        Next
    End Sub

    Public Shared Sub splitBySymbolParameter(ByRef curString As BELVETECSurveyString)
        '//create a list of codes from the existing code
        Dim codeIndex As Integer = 0
        Dim codeList As List(Of Integer) = SurveyStringUtilities.returnNext100AvailableStringNumber(curString.SurveyStringStyle.Code)

        '//check for split points having existing code with radius
        Dim prepoint As BELVETECCogoPoint = Nothing
        Dim postPoint As BELVETECCogoPoint = Nothing

        Dim tempPointList As New List(Of BELVETECCogoPoint)
        ' The loop walks this snapshot while points are re-fetched by GUID, so edits land on the
        ' manager's instances.
        tempPointList.AddRange(curString.PointList)

        '//look through the point list at each point and complete the necessary edits for splitting the string into the appropriate number of strings based on the symbol parameter
        '//this needs to be done only on code lines and not beginning or ending lines
        For i = 1 To tempPointList.Count - 2
            '//set the pre-split point and post-split point to the current point and next point
            prepoint = BELVETECCogoPointManager.returnPointGUID(tempPointList(i).GUID)
            postPoint = BELVETECCogoPointManager.returnPointGUID(tempPointList(i + 1).GUID)

            ' The marker is the point Symbol written twice.
            Dim symbolParameter As String = BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.Symbol
            If prepoint.codeString.Contains(symbolParameter) Then

                '//edit the first point to remove the symbol parameter (or multiply defined double symbol)
                If prepoint.codeFormat IsNot Nothing Then
                    prepoint.codeString = prepoint.codeString.Replace(symbolParameter, "")
                    prepoint.firstCode = prepoint.firstCode.Replace(symbolParameter, "")

                    '//get the code from all of the codes
                    prepoint.pointDetails.code = prepoint.firstCode
                    ' The code is rebuilt as the first code plus each non-empty second, third and
                    ' fourth code, joined by single spaces, for example "A B" when third and
                    ' fourth are empty.
                    If prepoint.secondCode <> "" Then
                        prepoint.pointDetails.code = prepoint.pointDetails.code & " " & prepoint.secondCode
                    End If
                    If prepoint.thirdCode <> "" Then
                        prepoint.pointDetails.code = prepoint.pointDetails.code & " " & prepoint.thirdCode
                    End If
                    If prepoint.fourthCode <> "" Then
                        prepoint.pointDetails.code = prepoint.pointDetails.code & " " & prepoint.fourthCode
                    End If

                    '//update all of the parameters from the code
                    prepoint.codeFormat.setPropertyValuesFromCode(prepoint.pointDetails.code, prepoint)

                Else

                    '//update all the raw parameters
                    prepoint.codeString = prepoint.codeString.Replace(symbolParameter, "")
                    prepoint.firstCode = prepoint.firstCode.Replace(symbolParameter, "")

                    '//get the code from all of the codes
                    prepoint.pointDetails.code = prepoint.firstCode
                    If prepoint.secondCode <> "" Then
                        prepoint.pointDetails.code = prepoint.pointDetails.code & " " & prepoint.secondCode
                    End If
                    If prepoint.thirdCode <> "" Then
                        prepoint.pointDetails.code = prepoint.pointDetails.code & " " & prepoint.thirdCode
                    End If
                    If prepoint.fourthCode <> "" Then
                        prepoint.pointDetails.code = prepoint.pointDetails.code & " " & prepoint.fourthCode
                    End If
                    prepoint.pointDetails.code.Replace(symbolParameter, "")
                End If

                '//edit the point to refer to the original survey string style with the next string number
                Dim newCode As String = curString.SurveyStringStyle.Code.Replace("*", "") & codeList(codeIndex)
                ' Later points that still carry the double symbol keep it on their new code, so
                ' they still trigger a split in later iterations. Each split uses one entry of
                ' codeList, and running past its count throws ArgumentOutOfRangeException.
                StringCalc.updateSurveyStringCodeFromPoint(curString, prepoint, newCode, True)
                codeIndex = codeIndex + 1

            End If
        Next
    End Sub

    Public Shared Sub splitByDistance(ByRef curString As BELVETECSurveyString, ByVal distance As Double)
        '//create a list of codes from the existing code
        Dim codeIndex As Integer = 0
        Dim codeList As List(Of Integer) = SurveyStringUtilities.returnNext100AvailableStringNumber(curString.SurveyStringStyle.Code)

        '//check for split points having existing code with radius
        Dim prePoint As BELVETECCogoPoint
        Dim postPoint As BELVETECCogoPoint

        '//create a temporary cogo point list to look at
        Dim tempPointList As New List(Of BELVETECCogoPoint)
        tempPointList.AddRange(curString.PointList)

        '//look through the point list at each point and complete the necessary edits for splitting the string into the appropriate number of strings based on the distance
        For i = 0 To tempPointList.Count - 2
            '//set the prePoint and postPoint to the original point at the current point.GUID and the original point at the next point.GUID
            prePoint = BELVETECCogoPointManager.returnPointGUID(tempPointList(i).GUID)
            postPoint = BELVETECCogoPointManager.returnPointGUID(tempPointList(i + 1).GUID)

            '//make all of the changes
            Dim curSegment As New ardLibraries.BELVETECGeom.segment(prePoint.pointDetails, postPoint.pointDetails)
            ' A gap at least as long as distance starts a new string at postPoint, and every later
            ' point takes the new code until a later split overrides it. For example, with
            ' distance 10 and points at 0, 5 and 20 along a line, only the 5 to 20 gap splits. A
            ' distance of zero or less splits at every gap.
            If curSegment.getLength >= distance Then
                '//adjust the post point to contain the new code
                Dim standardCode As String = curString.SurveyStringStyle.Code.Replace("*", "")
                Dim newCode As String = standardCode & SurveyStringUtilities.getFormattedNumericStringNumber(standardCode, codeList(codeIndex))
                ' checkForDotDot is False here, so no double symbol is carried onto the new code.
                StringCalc.updateSurveyStringCodeFromPoint(curString, postPoint, newCode, False)
                codeIndex = codeIndex + 1 '//increase this after a string is split by distance
            End If
        Next
    End Sub

    Public Shared Sub updateSurveyStringCodeFromPoint(ByRef curString As BELVETECSurveyString, ByRef curPoint As BELVETECCogoPoint, ByVal newCode As String, Optional checkForDotDot As Boolean = False)
        '//determine from which point on the codes of curString are changed
        Dim pointFound As Boolean = False
        For i = 0 To curString.PointList.Count - 1 '//this needs to be changed to eliminate the GUID check
            '//original cogopoint
            Dim refPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curString.PointList(i).GUID)
            If refPoint.GUID = curPoint.GUID Then
                pointFound = True
            End If

            '//if the validation overwrite code is set to do so, use '..' as the extension to the code for the enhanced erasing feature
            Dim addDot2Dot As Boolean = False
            Dim dot2DotCode As String = BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.Symbol

            '//determination to see if the point contains a double dot
            If checkForDotDot = True Then
                '//this needs to be externally checked
                If refPoint.pointDetails.code.Contains(BELVETECCogoPointManager.pointParameters.Symbol & BELVETECCogoPointManager.pointParameters.Symbol) Then
                    addDot2Dot = True
                End If
            End If

            '//reset dot2dot code to null if it is not true
            If addDot2Dot = False Then
                dot2DotCode = ""
            End If
            If pointFound = True Then
                '//important! set edit done.
                refPoint.pointDetails.code = newCode & dot2DotCode '1st code
                refPoint.codeString = newCode & dot2DotCode

                '//change format codes, or existing format codes to accomodate the change to original code

                If refPoint.codeFormat IsNot Nothing Then
                    '//this must happen once prepoint has already been turned into a split point
                    refPoint.codeFormat.setPropertyValuesFromCode(refPoint.pointDetails.code, refPoint)
                End If
                ' Because this runs on every point from the match onward, curPoint ends up as the
                ' last point of the string rather than the point passed in, and the caller sees
                ' that through ByRef.
                curPoint = refPoint
            End If
        Next

    End Sub

    Public Shared Sub renameString(ByRef curString As BELVETECSurveyString, ByVal newCode As String)
        For Each curPoint As BELVETECCogoPoint In curString.PointList
            CodeEdits.replaceCode(curPoint, curString.Code, newCode)
        Next
    End Sub

    ''' <summary>
    ''' Points before curPoint are untouched. curPoint gets the new numbered code as its second
    ''' code. The next point gets the fresh original-style code first and the new code second, and
    ''' every later point only gets the fresh original-style first code.
    ''' </summary>
    Public Shared Sub embedNewCode(ByRef curString As BELVETECSurveyString, ByVal curPoint As BELVETECCogoPoint, ByVal newCode As String)
        '//eliminate potential for first point and auto name according to use code association

        Dim newStringNumber As Integer = SurveyStringUtilities.returnNextAvailableStringNumber(newCode, Nothing)
        ' This is the next free number for the original code, so the points after curPoint move to
        ' a fresh string of the original style.
        Dim existingStringNumber As Integer = SurveyStringUtilities.returnNextAvailableStringNumber(curString.Code, Nothing)

        '//based on the new code determine string number
        Dim newString1Code As String = curString.SurveyStringStyle.Code.Replace("*", "") & SurveyStringUtilities.getFormattedNumericStringNumber(newCode, existingStringNumber)
        newCode = newCode & SurveyStringUtilities.getFormattedNumericStringNumber(newCode, newStringNumber)

        '//logic because first edit is different from second edit
        Dim firstEdit As Boolean = True
        Dim secondEdit As Boolean = False
        Dim startEdit As Boolean = False

        For Each tempPnt As BELVETECCogoPoint In curString.PointList
            '//set startEdit first
            If tempPnt.GUID = curPoint.GUID Then
                startEdit = True
            End If
            If startEdit = True Then
                '//should stop after secondEdit = true.
                If secondEdit = True Then
                    CodeEdits.replaceFirstCode(tempPnt, newString1Code)
                    CodeEdits.replaceSecondCode(tempPnt, newCode)

                    secondEdit = False
                Else
                    If firstEdit = True Then
                        CodeEdits.replaceSecondCode(tempPnt, newCode)
                        firstEdit = False
                        secondEdit = True
                    Else
                        CodeEdits.replaceFirstCode(tempPnt, newString1Code)
                    End If
                End If
            End If
        Next

    End Sub

    Public Shared Sub joinStringsCreate(ByRef curString As BELVETECSurveyString, ByRef curCogoPoint As BELVETECCogoPoint)
        Dim curForm As New frmEnterCode
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(curForm)

        '//code is created here for creation of assigning code to join everything to, with the exception of the curCogoPoint
        Dim joinCode As String = curForm.txtCode1.Text

        '// create a new data item from the information above to alter the points
        Dim joinNumber As Integer = SurveyStringUtilities.returnNextAvailableStringNumber(joinCode, Nothing)
        Dim newCode As String = joinCode & SurveyStringUtilities.getFormattedNumericStringNumber(joinCode, joinNumber)

        '//determine if the pointGUID is part of the list and proceed only if it isn't.
        Dim startPointFound As Boolean = False
        ' The loop does not stop at a match, so it checks the whole list.
        For Each tempPoint As BELVETECCogoPoint In curString.PointList
            If tempPoint.GUID = curCogoPoint.GUID Then
                startPointFound = True
            End If
        Next

        '//there is no validation except for end point.
        If Not (curString.PointList.Count <= 0) Then
            '//only adjust the last point if the string count is greater than zero and the startpoint is not found
            If startPointFound = False Then
                Dim lastPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curString.PointList.Last.GUID)
                lastPoint.secondCode = newCode
                lastPoint.pointDetails.code = lastPoint.firstCode & " " & newCode
                lastPoint.codeString = lastPoint.pointDetails.code
                lastPoint.codeFormat.setPropertyValuesFromCode(lastPoint.pointDetails.code, lastPoint)

                '//this will alter current point's codes to maintain consistency between current point's codes and string codes
                curCogoPoint = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID)
                curCogoPoint.secondCode = newCode
                curCogoPoint.pointDetails.code = curCogoPoint.firstCode & " " & newCode
                curCogoPoint.codeString = curCogoPoint.pointDetails.code
                curCogoPoint.codeFormat.setPropertyValuesFromCode(curCogoPoint.pointDetails.code, curCogoPoint)
            End If
        End If
    End Sub

    Public Shared Sub joinStringsIntoOne(ByRef string1 As BELVETECSurveyString, ByRef string2 As BELVETECSurveyString, ByRef editedList As List(Of BELVETECCogoPoint))

        ' Every point of string2 takes string1's code as its whole code with the second code
        ' cleared. The points are collected in editedList for the caller and are not added to
        ' string1 here.
        Dim newCode As String = string1.Code

        For Each curPoint As BELVETECCogoPoint In string2.PointList
            '//set second code to null for erasure
            curPoint.secondCode = ""
            '//reset the entire code for this.
            '//make the changes here
            curPoint.pointDetails.code = newCode
            curPoint.codeString = newCode
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
            editedList.Add(curPoint)
        Next

        '//clear the second list and replace in its entirety: this must happen at te global preparation level
        string2.PointList.Clear()
        string2.RequiresRedraw = True

    End Sub

    Public Shared Function UpdateMultiCodedCogoPoint(ByRef curPoint As BELVETECCogoPoint, ByVal existingCode As String, ByVal newCode As String)
        '//update pointdetail.code
        With curPoint
            ' This is a plain substring Replace, so existingCode also matches inside any longer
            ' code that contains it.
            .pointDetails.code = .pointDetails.code.Replace(existingCode, newCode)
            .codeString = .pointDetails.code
        End With
    End Function

    ''' <summary>
    ''' Nothing is removed from the string. The point nearest userSelection is found, and every
    ''' point after it moves to the next available string number of the same style. If no point is
    ''' found, nothing changes.
    ''' </summary>
    Public Shared Sub deleteSegment(ByRef curString As BELVETECSurveyString, ByVal userSelection As ardLibraries.BELVETECGeom.point)
        Dim deleteSelection As Boolean = True
        Dim nextAvailableStringNumber = SurveyStringUtilities.returnNextAvailableStringNumber(curString.SurveyStringStyle.Code, Nothing)
        Dim newStandardString = curString.SurveyStringStyle.Code.Replace("*", "")
        Dim postNewCode As String = newStandardString & SurveyStringUtilities.getFormattedNumericStringNumber(newStandardString, nextAvailableStringNumber)
        Dim curCogoPoint As BELVETECCogoPoint = SurveyStringUtilities.returnCogoPointFromSurveyString(curString, userSelection)
        If curCogoPoint IsNot Nothing Then
            For i = 0 To curString.PointList.Count - 1
                If deleteSelection = False Then
                    '//refactor code for return the dot2dot
                    Dim refCogoPoint = curString.PointList(i)

                    '//replace existing old codes with either old code and/or new code based on overwrite logic.
                    UpdateMultiCodedCogoPoint(refCogoPoint, curString.Code, postNewCode)

                    '//replace code properties
                    If refCogoPoint.codeFormat IsNot Nothing Then
                        refCogoPoint.codeFormat.setPropertyValuesFromCode(refCogoPoint.pointDetails.code, refCogoPoint)
                    End If
                Else
                    '//performing the delete action
                    '//select the postCogoPoint which has the user's selection
                    If curCogoPoint IsNot Nothing Then
                        ' The selected point itself keeps its code, because the flag flips in the
                        ' branch that does not edit. Only the points after it are recoded, which
                        ' separates the segment between the selection and the next point.
                        If curString.PointList(i).GUID = curCogoPoint.GUID Then
                            deleteSelection = False
                        End If
                    End If

                End If
            Next
        End If
    End Sub

    Public Shared Sub runAISolver(ByVal stringList As List(Of BELVETECSurveyString), ByVal calcType As Enums.AISolveType, Optional ByVal startPoint As ardLibraries.BELVETECGeom.point = Nothing)
        '//this sub is used to set the solver's search type
        Dim startIndex As Integer

        '//cycle through all of the strings and run the calculation type solver on the strings
        For Each curString In stringList
            '//set the stopping flag to false
            stringSolution.needToStop = False
            '//set the target string to the curString
            stringSolution.curString = curString

            '//if the calculation type is to run the start point, start at the string point with the lowest point number
            '//if the calculation type is to run the added point, do the same, but look for the point number of the point at the start, but reset it back to the startindex
            Dim newStartIndex As Integer
            ' startIndex is declared outside the loop, so if no closest point is found for a
            ' string, the solver starts at the index left from the previous string, or 0 for the
            ' first string.
            If calcType = Enums.AISolveType.startPoint Then
                startIndex = SurveyStringUtilities.returnLowestPointNumberIndex(curString)
            Else
                '//code for logic to find the appropriate point GUID and startIndex.
                Dim curStartPoint As BELVETECCogoPoint = StringCalc.returnNextClosestPoint(startPoint, curString.PointList)
                If curStartPoint IsNot Nothing Then
                    newStartIndex = SurveyStringUtilities.returnPointIndex(curString, curStartPoint)
                    startIndex = newStartIndex
                End If
            End If
            '//run the solver for the string
            stringSolution.SearchSolution(startIndex)
        Next
    End Sub
End Class
