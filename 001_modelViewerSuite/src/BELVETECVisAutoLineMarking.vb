''' <summary>
''' Derives line-marking ranges for one lane line from its two sight tables, with all work done in
''' the constructor. Results are left in lineMarkingRanges and autoLineMarkingRegions. The step log
''' kept in BELVETECPlanarSightCheck.writeData is written to AutoLineMarkingLog.txt.
''' </summary>
Public Class BELVETECVisAutoLineMarking

    ''' <summary>
    ''' Output of the constructor. Each region of one of the five handled types whose start is below
    ''' its end gives one BELVETECLineMarkingRange for each non-empty F or R style, so a single
    ''' region can yield zero, one or two ranges. Each range carries the lane line's guid.
    ''' </summary>
    Public lineMarkingRanges As List(Of BELVETECLineMarkingRange)
    ''' <summary>
    ''' Working and final region list. regionCreate fills it with the surviving table-1 regions,
    ''' then the surviving table-2 regions, then the split pieces, and finaliseRegions appends the
    ''' unobstructed gap regions after those. The list is therefore grouped by origin rather than
    ''' ordered by chainage. Methods that scan it stop at the first match in this list order.
    ''' </summary>
    Public autoLineMarkingRegions As List(Of AJEBautoLineMarkingRegion)
    ''' <summary>
    ''' Lane line whose two sight tables, chainage limits, styles, offsets and position drive every
    ''' step. The constructor replaces the placeholder instance with the caller's object, so the
    ''' region work reads the caller's data directly.
    ''' </summary>
    Public curLaneLine As BELVETECVisLaneLine
    ''' <summary>
    ''' Chainages from both sight tables merged into one list, each carrying an obstructed flag and
    ''' a found flag per table. After the constructor's sort it is ascending, and rounding, gap
    ''' filling and the obstruction scans all rely on that order.
    ''' </summary>
    Private chainageList As List(Of AJEBautoLineMarkingChainage)
    ''' <summary>
    ''' Scratch value overwritten on each speed lookup through
    ''' BELVETECVisLaneStyleManager.returnLengths. It only holds the minimum length for the chainage
    ''' looked up most recently.
    ''' </summary>
    Private minimumBarrierLength As Double
    ''' <summary>
    ''' Scratch value set from minimumLengthBetween in
    ''' resolveOverlappingBarrierRegionsAndCheckMinBarrier. It stays zero until that method has done
    ''' a lookup, and calculateBarrierRegions only writes it to the log.
    ''' </summary>
    Private minimumLengthBetweenBarrier As Double

    ''' <summary>
    ''' Runs the whole derivation in a fixed order. It builds the chainage list, finds barrier
    ''' regions per table, tidies each list and merges the two into typed regions. It then snaps
    ''' bounds to real chainages, fills the gaps as unobstructed, optionally trims ends to whole
    ''' dash patterns and builds the marking ranges. Any exception in these steps silently ends
    ''' them, leaving whatever was built so far, and the log file is still written afterwards.
    ''' </summary>
    Public Sub New(ByVal curLaneLine As BELVETECVisLaneLine, Optional updateSightDistanceAnalysis As Boolean = False)

        lineMarkingRanges = New List(Of BELVETECLineMarkingRange)
        autoLineMarkingRegions = New List(Of AJEBautoLineMarkingRegion)
        ' Placeholder so the field is not Nothing before the Try; the caller's lane line replaces
        ' it as soon as the Try starts.
        Me.curLaneLine = New BELVETECVisLaneLine
        chainageList = New List(Of AJEBautoLineMarkingChainage)
        minimumBarrierLength = 0
        minimumLengthBetweenBarrier = 0

        Try

            lineMarkingRanges.Clear
            autoLineMarkingRegions.Clear
            chainageList.Clear
            ' writeData is shared through BELVETECPlanarSightCheck, so clearing it here means the
            ' log file only holds the steps of the most recent construction.
            BELVETECPlanarSightCheck.writeData.Clear
            Me.curLaneLine = curLaneLine
            ' When requested, both tables are re-analysed with
            ' BELVETECVisualisation.visform.eyeVisualisation before their obstruction flags are
            ' read. Table 1 is passed False and table 2 True, and a table that is Nothing is
            ' skipped here.
            If updateSightDistanceAnalysis Then
                If curLaneLine.sightTable1 IsNot Nothing Then
                    curLaneLine.sightTable1.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
                End If
                If curLaneLine.sightTable2 IsNot Nothing Then
                    curLaneLine.sightTable2.analyse(BELVETECVisualisation.visform.eyeVisualisation, True)
                End If
            End If
            chainageList.Clear
            ' Table 1 is merged first. A chainage present in both tables is therefore created from
            ' table 1's sightline, and the second call only sets its table-2 flag.
            setupChainages(curLaneLine.sightTable1, True)
            setupChainages(curLaneLine.sightTable2, False)
            ' The merge appends table-2-only chainages at the end, so the list is re-sorted
            ' ascending. Every later scan that stops at the first chainage at or past a value
            ' depends on this order.
            Me.chainageList = (From x In Me.chainageList Order By x.chainage).ToList
            ' Must run after the sort and before the region scans. A chainage found in only one
            ' table would otherwise leave the other table's flag at its default.
            Me.ensureAllObstructionsSet
            ' Each table is scanned on its own into barrier regions. The overlap pass then adjusts
            ' that list in place before the two lists are merged.
            Dim regions1 As List(Of AJEBautoLineMarkingRegion) = Me.calculateBarrierRegions(True)
            resolveOverlappingBarrierRegionsAndCheckMinBarrier(regions1)
            Dim regions2 As List(Of AJEBautoLineMarkingRegion) = Me.calculateBarrierRegions(False)
            resolveOverlappingBarrierRegionsAndCheckMinBarrier(regions2)
            ' regionCreate removes the split regions from regions1 and regions2 and adds the
            ' surviving region objects themselves to autoLineMarkingRegions. Both lists therefore
            ' share those objects with the final list.
            regionCreate(regions1, regions2)
            BELVETECPlanarSightCheck.writeData.Add("=================================================" & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("After Region Create" & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("=================================================" & vbCrLf)
            For Each curRegion In autoLineMarkingRegions
                BELVETECPlanarSightCheck.writeData.Add(curRegion.startChainage & " - " & curRegion.endChainage & vbCrLf)
            Next
            'Apply end chainage rounding
            roundRegionChainages(regions1)
            roundRegionChainages(regions2)
            roundRegionChainages(autoLineMarkingRegions)
            ' Runs after snapping because its containment test compares list chainages with region
            ' bounds. Snapped bounds sit exactly on list chainages, so the gaps begin and end on
            ' them.
            finaliseRegions()

            BELVETECPlanarSightCheck.writeData.Add("=================================================" & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("Before Resolve" & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("=================================================" & vbCrLf)
            For Each curregion In autoLineMarkingRegions
                BELVETECPlanarSightCheck.writeData.Add(curregion.startChainage & " - " & curregion.endChainage & vbCrLf)
            Next

            'Apply start region adjustment
            if BELVETECVisLaneStyleManager.automaticRegionAdjustment then
                BELVETECPlanarSightCheck.writeData.Add("Applying automatic region adjustment" & vbCrLf)
                resolveStartChainages()
            end if

            BELVETECPlanarSightCheck.writeData.Add("=================================================" & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("Final Regions" & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("=================================================" & vbCrLf)
            For Each curregion In autoLineMarkingRegions
                BELVETECPlanarSightCheck.writeData.Add(curregion.startChainage & " - " & curregion.endChainage & " - " & curregion.type & vbCrLf)
            Next

            ' Builds lineMarkingRanges from the final region list. If an earlier step threw, this
            ' step never runs and the ranges stay empty.
            createLineMarkingRegions()

        Catch ex As Exception

        End Try

        ' The log is written outside the Try, so it is produced even when a step failed. A
        ' StreamWriter opened with only a path creates or overwrites the file. An exception while
        ' opening it leaves the constructor rather than being caught.
        Dim LogFilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "AutoLineMarkingLog.txt"
        Dim objWriter As New System.IO.StreamWriter(LogFilePath)
        for each lnvar as string in BELVETECPlanarSightCheck.writeData
            objWriter.WriteLine(lnvar)
        next
        objWriter.Close()

    End Sub

    ''' <summary>
    ''' Snaps both bounds of every region in the list to a chainage from chainageList using
    ''' returnRoundedChainage. The region objects are changed in place.
    ''' </summary>
    Private Sub roundRegionChainages(ByRef curRegion As List(Of AJEBautoLineMarkingRegion))
        For Each region In curRegion
            region.startChainage = returnRoundedChainage(region.startChainage)
            region.endChainage = returnRoundedChainage(region.endChainage)
        Next
    End Sub

    ''' <summary>
    ''' Moves every region that starts exactly at curChainage to newChainage, so a neighbour that
    ''' started where a trimmed region ended still abuts it. The test is exact Double equality,
    ''' which holds because all bounds were snapped to the same chainage values.
    ''' </summary>
    Private Sub updateStartChainage(byRef regions as List(Of AJEBautoLineMarkingRegion), curChainage as Double, newChainage as Double)
        for each region In regions
            if region.startChainage = curChainage then
                region.startChainage = newChainage
            end if
        Next
    End Sub

    Private Function returnLastSegmentChainage(startChainage As Double, endChainage As Double, LMStyle As ARDLineMarkingStyle) As Double
        'This returns the start chainage of the last line marking segment
        Dim segmentLength As Double = LMStyle.GapLength + LMStyle.LineLength
        endChainage = endChainage
        ' CInt rounds to the nearest whole number, so the loop can run once more than fits, which
        ' is why each pass still tests against endChainage. For example, 35/12 is 2.92 and gives 3
        ' passes. A region shorter than half a segment gives a count of 0, and endChainage comes
        ' back.
        Dim numberOfSegments As Integer = CInt((endChainage - startChainage)/segmentLength)
        ' Sentinel meaning no complete pattern has been found yet. It is only compared and never
        ' returned.
        Dim isMarkingAdded As Double = -9999
        startChainage = startChainage + LMStyle.GapLength
        For i As Integer = 0 To numberOfSegments - 1
            Dim curStartChainage As double
            if i = 0 then
                curStartChainage = startChainage
            Else
                curStartChainage = startChainage + i * segmentLength
            end if
            ' A pattern counts only if its full gap plus line ends at or before endChainage; the
            ' first pattern that overruns ends the search.
            if (curStartChainage + segmentLength) <= endChainage then
                isMarkingAdded = curStartChainage + segmentLength
            Else
                'End chainage is less than the start chainage of the current segment and the current segment is part of the final marking.
                if isMarkingAdded = -9999 then
                    return(endChainage)
                Else
                    return (isMarkingAdded)
                end if
            end if
        Next
        if isMarkingAdded = -9999 then
            return(endChainage)
        end if
        return (isMarkingAdded)
    End Function

    ''' <summary>
    ''' For each final region, looks up the F and R styles for its type. When either style has a gap
    ''' over 0.1, it trims the region's end back to the end of its last complete pattern, using
    ''' whichever style has the larger gap; ties go to R. The neighbour that started at the old end
    ''' is moved with it. Regions are visited in list order, and an exception stops the remaining
    ''' regions.
    ''' </summary>
    Private Sub resolveStartChainages()

        Try
            For Each curRegion In Me.autoLineMarkingRegions
                ' The five type blocks below differ only in which F and R style names they read
                ' and in the log label, Type 1 to Type 5.
                If curRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed Then
                    Dim fStartChainageAddition As Double = 0
                    Dim rStartChainageAddition As Double = 0
                    Dim fStyle As ARDLineMarkingStyle = Nothing
                    Dim rStyle As ARDLineMarkingStyle = Nothing
                    If curLaneLine.laneStyle.bothDirectionsObstructedFStyle <> "" Then
                        ' GapLength is read only after LoadStyle has run on the named style.
                        fStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsObstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        fStyle.LoadStyle
                        fStartChainageAddition = fStyle.GapLength
                    End If
                    If curLaneLine.laneStyle.bothDirectionsObstructedRStyle <> "" Then
                        rStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsObstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        rStyle.LoadStyle
                        rStartChainageAddition = rStyle.GapLength
                    End If
                    ' A style that is not set leaves its gap at 0, so the larger-gap choice below
                    ' never picks a style that is Nothing. If only F is set, F's gap is the larger
                    ' one. If R's gap is larger or equal, it is above 0.1 and R is set.
                    If fStartChainageAddition > 0.1 Or rStartChainageAddition > 0.1 Then
                        Dim maxGapLength As Double
                        If fStartChainageAddition > rStartChainageAddition Then
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,fStyle)
                        Else
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,rStyle)
                        End If
                        ' Regions whose start is not below their end are left alone. Otherwise the
                        ' log records the new end against the old one before the neighbour and the
                        ' region are moved.
                        If curRegion.startChainage < curRegion.endChainage Then
                            BELVETECPlanarSightCheck.writeData.Add("Type 1: " & maxGapLength & " was " & curRegion.endChainage & vbCrLf)
                            ' Neighbours are moved before curRegion.endChainage changes, because
                            ' updateStartChainage matches on the old end value.
                            updateStartChainage(autoLineMarkingRegions,curRegion.endChainage,maxGapLength)
                            curRegion.endChainage = maxGapLength
                        End If
                    End If
                End If
                If curRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsUnObstructed Then
                    Dim fStartChainageAddition As Double = 0
                    Dim rStartChainageAddition As Double = 0
                    Dim fStyle As ARDLineMarkingStyle = Nothing
                    Dim rStyle As ARDLineMarkingStyle = Nothing
                    If curLaneLine.laneStyle.bothDirectionsUnobstructedFStyle <> "" Then
                        fStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsUnobstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        fStyle.LoadStyle
                        fStartChainageAddition = fStyle.GapLength
                    End If
                    If curLaneLine.laneStyle.bothDirectionsUnobstructedRStyle <> "" Then
                        rStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsUnobstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        rStyle.LoadStyle
                        rStartChainageAddition = rStyle.GapLength
                    End If
                    If fStartChainageAddition > 0.1 Or rStartChainageAddition > 0.1 Then
                        Dim maxGapLength As Double
                        If fStartChainageAddition > rStartChainageAddition Then
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,fStyle)
                        Else
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,rStyle)
                        End If
                        If curRegion.startChainage < curRegion.endChainage Then
                            BELVETECPlanarSightCheck.writeData.Add("Type 2: " & maxGapLength & " was " & curRegion.endChainage & vbCrLf)
                            updateStartChainage(autoLineMarkingRegions,curRegion.endChainage,maxGapLength)
                            curRegion.endChainage = maxGapLength
                        End If
                    End If
                End If
                If curRegion.type = BELVETECEnums.laneMarkingType.forwardObstructedReverseUnobstructed Then
                    Dim fStartChainageAddition As Double = 0
                    Dim rStartChainageAddition As Double = 0
                    Dim fStyle As ARDLineMarkingStyle = Nothing
                    Dim rStyle As ARDLineMarkingStyle = Nothing
                    If curLaneLine.laneStyle.forwardObstructedReverseUnobstructedFStyle <> "" Then
                        fStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardObstructedReverseUnobstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        fStyle.LoadStyle
                        fStartChainageAddition = fStyle.GapLength
                    End If
                    If curLaneLine.laneStyle.forwardObstructedReverseUnobstructedRStyle <> "" Then
                        rStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardObstructedReverseUnobstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        rStyle.LoadStyle
                        rStartChainageAddition = rStyle.GapLength
                    End If
                    If fStartChainageAddition > 0.1 Or rStartChainageAddition > 0.1 Then
                        Dim maxGapLength As Double
                        If fStartChainageAddition > rStartChainageAddition Then
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,fStyle)
                        Else
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,rStyle)
                        End If
                        If curRegion.startChainage < curRegion.endChainage Then
                            BELVETECPlanarSightCheck.writeData.Add("Type 3: " & maxGapLength & " was " & curRegion.endChainage & vbCrLf)
                            updateStartChainage(autoLineMarkingRegions,curRegion.endChainage,maxGapLength)
                            curRegion.endChainage = maxGapLength
                        End If
                    End If
                End If
                If curRegion.type = BELVETECEnums.laneMarkingType.forwardUnobstructedReverseObstructed Then
                    Dim fStartChainageAddition As Double = 0
                    Dim rStartChainageAddition As Double = 0
                    Dim fStyle As ARDLineMarkingStyle = Nothing
                    Dim rStyle As ARDLineMarkingStyle = Nothing
                    If curLaneLine.laneStyle.forwardUnobstructedReverseObstructedFStyle <> "" Then
                        fStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardUnobstructedReverseObstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        fStyle.LoadStyle
                        fStartChainageAddition = fStyle.GapLength
                    End If
                    If curLaneLine.laneStyle.forwardUnobstructedReverseObstructedRStyle <> "" Then
                        rStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardUnobstructedReverseObstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        rStyle.LoadStyle
                        rStartChainageAddition = rStyle.GapLength
                    End If
                    If fStartChainageAddition > 0.1 Or rStartChainageAddition > 0.1 Then
                        Dim maxGapLength As Double
                        If fStartChainageAddition > rStartChainageAddition Then
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,fStyle)
                        Else
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,rStyle)
                        End If
                        If curRegion.startChainage < curRegion.endChainage Then
                            BELVETECPlanarSightCheck.writeData.Add("Type 4: " & maxGapLength & " was " & curRegion.endChainage & vbCrLf)
                            updateStartChainage(autoLineMarkingRegions,curRegion.endChainage,maxGapLength)
                            curRegion.endChainage = maxGapLength
                        End If
                    End If
                End If

                If curRegion.type = BELVETECEnums.laneMarkingType.noSightDistanceApplied Then
                    Dim fStartChainageAddition As Double = 0
                    Dim rStartChainageAddition As Double = 0
                    Dim fStyle As ARDLineMarkingStyle = Nothing
                    Dim rStyle As ARDLineMarkingStyle = Nothing
                    If curLaneLine.laneStyle.noSightDistanceFStyle <> "" Then
                        fStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.noSightDistanceFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        fStyle.LoadStyle
                        fStartChainageAddition = fStyle.GapLength
                    End If
                    If curLaneLine.laneStyle.noSightDistanceRStyle <> "" Then
                        rStyle = New ARDLineMarkingStyle(curLaneLine.laneStyle.noSightDistanceRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                        rStyle.LoadStyle
                        rStartChainageAddition = rStyle.GapLength
                    End If
                    If fStartChainageAddition > 0.1 Or rStartChainageAddition > 0.1 Then
                        Dim maxGapLength As Double
                        If fStartChainageAddition > rStartChainageAddition Then
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,fStyle)
                        Else
                            maxGapLength = returnLastSegmentChainage(curRegion.startChainage,curRegion.endChainage,rStyle)
                        End If
                        If curRegion.startChainage < curRegion.endChainage Then
                            BELVETECPlanarSightCheck.writeData.Add("Type 5: " & maxGapLength & " was " & curRegion.endChainage & vbCrLf)
                            updateStartChainage(autoLineMarkingRegions,curRegion.endChainage,maxGapLength)
                            curRegion.endChainage = maxGapLength
                        End If
                    End If
                End If

            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Turns each final region into marking ranges. Zero-length regions are skipped. For a region
    ''' of one of the five handled types, each non-empty F and R style becomes a range on the lane
    ''' line's reference alignment and surface, using that style's own offset. Ranges are built for
    ''' reversed regions too, but only those whose start is below their end are added. An exception
    ''' stops the remaining regions.
    ''' </summary>
    Private Sub createLineMarkingRegions()
        Try
            BELVETECPlanarSightCheck.writeData.Add("Create regions" & vbCrLf)
            For Each curRegion In Me.autoLineMarkingRegions
                ' Zero-length regions, such as one whose bounds snapping put on the same chainage,
                ' produce nothing.
                If curRegion.startChainage = curRegion.endChainage Then
                Else
                    ' Each type block follows the same pattern with its own F and R style names
                    ' and offsets. A type outside these five produces no range.
                    If curRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed Then
                        If curLaneLine.laneStyle.bothDirectionsObstructedFStyle <> "" Then
                            Dim fStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsObstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            fStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.bothDirectionsObstructedFOffset
                            ' Both ranges of a region share its chainages and differ only in style
                            ' and offset. "Alignment" and True are passed to every range built
                            ' here.
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, fStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                        If curLaneLine.laneStyle.bothDirectionsObstructedRStyle <> "" Then
                            Dim rStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsObstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            rStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.bothDirectionsObstructedROffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, rStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                    End If
                    If curRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsUnObstructed Then
                        If curLaneLine.laneStyle.bothDirectionsUnobstructedFStyle <> "" Then
                            Dim fStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsUnobstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            fStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.bothDirectionsUnobstructedFOffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, fStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                        If curLaneLine.laneStyle.bothDirectionsUnobstructedRStyle <> "" Then
                            Dim rStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.bothDirectionsUnobstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            rStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.bothDirectionsUnobstructedROffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, rStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                    End If
                    If curRegion.type = BELVETECEnums.laneMarkingType.forwardObstructedReverseUnobstructed Then
                        If curLaneLine.laneStyle.forwardObstructedReverseUnobstructedFStyle <> "" Then
                            Dim fStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardObstructedReverseUnobstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            fStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.forwardObstructedReverseUnobstructedFOffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, fStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                        If curLaneLine.laneStyle.forwardObstructedReverseUnobstructedRStyle <> "" Then
                            Dim rStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardObstructedReverseUnobstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            rStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.forwardObstructedReverseUnobstructedROffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, rStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                    End If
                    If curRegion.type = BELVETECEnums.laneMarkingType.forwardUnobstructedReverseObstructed Then
                        If curLaneLine.laneStyle.forwardUnobstructedReverseObstructedFStyle <> "" Then
                            Dim fStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardUnobstructedReverseObstructedFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            fStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.forwardUnobstructedReverseObstructedFOffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, fStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                        If curLaneLine.laneStyle.forwardUnobstructedReverseObstructedRStyle <> "" Then
                            Dim rStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.forwardUnobstructedReverseObstructedRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            rStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.forwardUnobstructedReverseObstructedROffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, rStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                    End If
                    If curRegion.type = BELVETECEnums.laneMarkingType.noSightDistanceApplied Then
                        If curLaneLine.laneStyle.noSightDistanceFStyle <> "" Then
                            Dim fStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.noSightDistanceFStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            fStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.noSightDistanceFOffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, fStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                        If curLaneLine.laneStyle.noSightDistanceRStyle <> "" Then
                            Dim rStyle As New ARDLineMarkingStyle(curLaneLine.laneStyle.noSightDistanceRStyle, False, 3, 9, 0.1, "White", 0.3, 0.15)
                            rStyle.LoadStyle
                            Dim offset As Double = curLaneLine.laneStyle.noSightDistanceROffset
                            Dim lmRange = New BELVETECLineMarkingRange("Alignment", curLaneLine.linePosition.horizontal.referenceAlignment, curLaneLine.linePosition.vertical.referenceSurface, curRegion.startChainage, _
                                                 curRegion.endChainage, offset, rStyle, true, curLaneLine.linePosition)
                            lmRange.LaneLineGUID = curLaneLine.guid
                            If curRegion.startChainage < curRegion.endChainage Then
                                lineMarkingRanges.Add(lmRange)
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills the stretches not covered by any region with bothDirectionsUnObstructed regions by
    ''' walking the sorted chainages. A chainage outside every region opens a gap, and the first
    ''' later chainage inside a region closes it at that region's start. Region ends are exclusive,
    ''' so a chainage equal to an end reopens a gap. Example with chainages 0 to 100 every 10 and
    ''' regions 20-40 and 60-80: gaps 0-20, 40-60 and 80-100 are added.
    ''' </summary>
    Private Sub finaliseRegions()

        Dim unObstructedStartChainage As Double
        Dim unObstructedEndChainage As Double
        Dim StartChainageAssigned As Boolean = False
        Dim EndChainageAssigned As Boolean = False
        Dim createNewRegion As Boolean = False
        BELVETECPlanarSightCheck.writeData.Add("Finalise regions" & vbCrLf)
        ' New gap regions are appended to the region list during this walk. Each ends at or before
        ' the current chainage, so they never contain the later chainages still to be tested.
        For Each chainage In Me.chainageList
            Dim retstartChainage As Double
            Dim retEndChainage As Double
            ' A chainage inside a region while no gap is open, such as one at the very start of
            ' the list, is ignored.
            If Me.isChainageInARegion(chainage, retstartChainage, retEndChainage) Then
                If StartChainageAssigned Then
                    unObstructedEndChainage = retstartChainage
                    StartChainageAssigned = False
                    createNewRegion = True
                    EndChainageAssigned = True
                End If
            Else
                If Not StartChainageAssigned Then
                    unObstructedStartChainage = chainage.chainage
                    StartChainageAssigned = True
                End If
            End If
            If createNewRegion Then
                Dim newRegion As New AJEBautoLineMarkingRegion
                newRegion.startChainage = unObstructedStartChainage
                newRegion.endChainage = unObstructedEndChainage
                newRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsUnObstructed
                BELVETECPlanarSightCheck.writeData.Add(newRegion.startChainage & " - " & newRegion.endChainage & " both unobstructed" & vbCrLf)
                Me.autoLineMarkingRegions.Add(newRegion)
                createNewRegion = False
            End If
            If EndChainageAssigned Then
                unObstructedStartChainage = retEndChainage
                EndChainageAssigned = False
            End If
        Next
        ' A gap still open when the list runs out is closed at the last chainage. The open flag is
        ' only set after at least one chainage, so Last is never called on an empty list here.
        ' With no regions at all, this yields one region from the first to the last chainage.
        If StartChainageAssigned Then
            'A final chainage needs to be added
            Dim newRegion As New AJEBautoLineMarkingRegion
            newRegion.startChainage = unObstructedStartChainage
            newRegion.endChainage = Me.chainageList.Last.chainage
            newRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsUnObstructed
            BELVETECPlanarSightCheck.writeData.Add(newRegion.startChainage & " - " & newRegion.endChainage & " both unobstructed" & vbCrLf)
            Me.autoLineMarkingRegions.Add(newRegion)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first chainage in the sorted list at or above the value. Bounds therefore never
    ''' move down, except past the last chainage, where they clamp to it. Last throws on an empty
    ''' list, and the constructor's Try catches that.
    ''' </summary>
    Private Function returnRoundedChainage(curChainage As Double) As Double
        For Each lchainage In Me.chainageList
            If lchainage.chainage >= curChainage Then
                Return(lchainage.chainage)

            End If
        Next
        Dim ret As Double = Me.chainageList.Last.chainage
        return(ret)
    End Function

    ''' <summary>
    ''' Tests the chainage against the regions in list order and reports the bounds of the first
    ''' region that holds it. The output arguments are left unchanged when no region does.
    ''' </summary>
    Private Function isChainageInARegion(curChainage As AJEBautoLineMarkingChainage, ByRef retStartChainage As Double, ByRef retEndChainage As Double) As Boolean

        For Each region In Me.autoLineMarkingRegions
            ' Start-inclusive and end-exclusive, so of two regions that share a bound, only the
            ' one starting there holds the chainage at that bound.
            If curChainage.chainage >= region.startChainage And curChainage.chainage < region.endChainage Then
                retStartChainage = region.startChainage
                retEndChainage = region.endChainage
                Return (True)
            End If
        Next
        Return (False)

    End Function

    Private Sub extendRegionToMeetStandard(curRegionIndex As Integer, ByRef regions As list(Of AJEBautoLineMarkingRegion), extendDistance As Double)

        Dim prevRegion As AJEBautoLineMarkingRegion
        Dim curRegion As AJEBautoLineMarkingRegion = regions(curRegionIndex)
        Dim nextRegion As AJEBautoLineMarkingRegion
        Dim extendBackwards As Boolean = True
        Dim extendForwards As Boolean = True

        If curRegionIndex = 0 Then
            extendbackwards = False
        Else
            prevRegion = regions(curRegionIndex - 1)
            Dim requiredExtendBackwards As Double = Math.Abs(prevRegion.endChainage - curRegion.startChainage)
            If extendDistance < requiredExtendBackwards Then
                curRegion.startChainage = curRegion.startChainage - extendDistance
            Else
                'Extending backwards will fall into the previous region
            End If
        End If

        If curRegionIndex = regions.Count - 1 Then
            extendForwards = False
        Else
            nextRegion = regions(curRegionIndex + 1)
            Dim requiredExtendForwards As Double = Math.Abs(nextRegion.startChainage - curRegion.endChainage)
        End If

    End Sub

    Private Sub applyLengthTable(ByRef regions As List(Of AJEBautoLineMarkingRegion))

        Dim sightTable1Obstruction As Double = -10000
        Dim sightTable2Obstruction As Double = -10000
        For regionCount = 0 To regions.Count - 1
            Dim isLastRegion = False
            If regionCount = regions.Count - 1 Then
                isLastRegion = True
            End If
            Dim curRegion As AJEBautoLineMarkingRegion = regions(regionCount)

            'Ensure meets min barrier length
            Dim speed As Double = curLaneLine.sightTable1.returnSpeed(curRegion.startChainage)
            Dim curLengths As AJEBbarrierMinLengthEntry = BELVETECVisLaneStyleManager.returnLengths(speed)
            minimumBarrierLength = curLengths.mininumLength
            If CInt(curRegion.type) <> 0 And Not curRegion.type = BELVETECEnums.laneMarkingType.NothingAssigned Then
                Dim regionLength As Double = Math.Abs(curRegion.endChainage - curRegion.startChainage)
                If regionLength <= minimumBarrierLength Then
                    Dim lengthDifference As Double = Math.Abs(minimumBarrierLength - regionLength) / 2
                    If curRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed Then
                    Else
                    End If
                End If
                If curRegion.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed Then
                    sightTable1Obstruction = curRegion.endChainage
                    sightTable2Obstruction = curRegion.endChainage
                End If
                If curRegion.type = BELVETECEnums.laneMarkingType.forwardObstructedReverseUnobstructed Then
                    sightTable1Obstruction = curRegion.endChainage
                End If
                If curRegion.type = BELVETECEnums.laneMarkingType.forwardUnobstructedReverseObstructed Then
                    sightTable2Obstruction = curRegion.endChainage
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Merges the two region lists by comparing every live table-2 region with every live table-1
    ''' region. For a recognised overlap, the shared stretch becomes a bothDirectionsObstructed
    ''' piece, and the one-sided stretch before it gets the type for the table obstructed there. One
    ''' region is flagged for removal and the other is shortened to start after the shared stretch.
    ''' Pieces, survivors and leftovers all end up in autoLineMarkingRegions.
    ''' </summary>
    Private Sub regionCreate(ByRef sightTable1 As List(Of AJEBautoLineMarkingRegion), ByRef sightTable2 As List(Of AJEBautoLineMarkingRegion))

        Dim mainListRegionsToDelete As New List(Of AJEBautoLineMarkingRegion)
        Dim compareListRegionsToDelete As New List(Of AJEBautoLineMarkingRegion)
        Dim newRegions As New List(Of AJEBautoLineMarkingRegion)
        BELVETECPlanarSightCheck.writeData.Add("=================================================================================" & vbCrLf)
        BELVETECPlanarSightCheck.writeData.Add("Region Create" & vbCrLf)
        BELVETECPlanarSightCheck.writeData.Add("=================================================================================" & vbCrLf)
        ' The table-2 region's deleted flag is only checked before the inner loop. A table-2
        ' region flagged during that loop is still compared with the remaining table-1 regions.
        For Each regionMain In sightTable2
            Dim speed As Double = curLaneLine.sightTable1.returnSpeed(regionMain.startChainage)
            Dim curLengths As AJEBbarrierMinLengthEntry = BELVETECVisLaneStyleManager.returnLengths(speed)
            minimumBarrierLength = curLengths.mininumLength

            BELVETECPlanarSightCheck.writeData.Add("Sight Table 2: Start: " & regionMain.startChainage & vbCrLf)
            BELVETECPlanarSightCheck.writeData.Add("Sight Table 2: End: " & regionMain.endChainage & vbCrLf)
            If regionMain.tobeDeleted Then
            Else
                For Each regionSub In sightTable1
                    ' Declared inside the loop, so it is reset for each table-1 region. It only
                    ' stops later cases from also firing for the same pair.
                    Dim obstructionWasAccounted As Boolean = False
                    If regionSub.tobeDeleted Then
                    Else
                        BELVETECPlanarSightCheck.writeData.Add("=================================================================================" & vbCrLf)
                        BELVETECPlanarSightCheck.writeData.Add("Sight Table 1: Start: " & regionSub.startChainage & vbCrLf)
                        BELVETECPlanarSightCheck.writeData.Add("Sight Table 1: End: " & regionSub.endChainage & vbCrLf)

                        ' isRegionContained gets the table-1 region first, so its cases describe
                        ' where the table-2 region lies relative to the table-1 region. Each test
                        ' re-classifies the pair using bounds an earlier case may already have
                        ' changed. Example for this branch: table-1 100-200 with table-2 130-160
                        ' adds 100-130 as forward obstructed only and 130-160 as both. It flags
                        ' the table-2 region and shortens the table-1 region to 160-200.
                        If Me.isRegionContained(regionSub, regionMain) = BELVETECEnums.regionContainType.containedObstruction And Not obstructionWasAccounted Then
                            BELVETECPlanarSightCheck.writeData.Add("Contained Obstruction" & vbCrLf)
                            ' This case does not set obstructionWasAccounted, so the following
                            ' tests still run against the shortened table-1 region.
                            regionMain.tobeDeleted = True
                            Dim create1 As New AJEBautoLineMarkingRegion
                            create1.startChainage = regionSub.startChainage
                            create1.endChainage = regionMain.startChainage
                            create1.type = BELVETECEnums.laneMarkingType.forwardObstructedReverseUnobstructed
                            newRegions.Add(create1)
                            Dim create2 As New AJEBautoLineMarkingRegion
                            create2.startChainage = regionMain.startChainage
                            create2.endChainage = regionMain.endChainage
                            create2.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed
                            newRegions.Add(create2)
                            regionSub.startChainage = regionMain.endChainage
                        End If
                        ' Covering case: table-2 80-200 over table-1 100-150 adds 80-100 as
                        ' reverse obstructed only and 100-150 as both. It flags the table-1 region
                        ' and leaves the table-2 region as 150-200.
                        If Me.isRegionContained(regionSub, regionMain) = BELVETECEnums.regionContainType.forwardPlusNegativeObstruction And Not obstructionWasAccounted Then
                            BELVETECPlanarSightCheck.writeData.Add("Forward and Negative Obstruction" & vbCrLf)
                            regionSub.tobeDeleted = True
                            Dim create1 As New AJEBautoLineMarkingRegion
                            create1.startChainage = regionMain.startChainage
                            create1.endChainage = regionSub.startChainage
                            create1.type = BELVETECEnums.laneMarkingType.forwardUnobstructedReverseObstructed
                            newRegions.Add(create1)
                            Dim create2 As New AJEBautoLineMarkingRegion
                            create2.startChainage = regionSub.startChainage
                            create2.endChainage = regionSub.endChainage
                            create2.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed
                            newRegions.Add(create2)
                            BELVETECPlanarSightCheck.writeData.Add(create2.startChainage & " - " & create2.endChainage & " - BothObs" & vbCrLf)
                            regionMain.startChainage = regionSub.endChainage
                            obstructionWasAccounted = True
                        End If
                        If Me.isRegionContained(regionSub, regionMain) = BELVETECEnums.regionContainType.forwardPlusObstruction And Not obstructionWasAccounted Then
                            BELVETECPlanarSightCheck.writeData.Add("Forward Plus Obstruction" & vbCrLf)
                            regionSub.tobeDeleted = True

                            Dim Region1 As New AJEBautoLineMarkingRegion
                            Region1.startChainage = regionSub.startChainage
                            Region1.endChainage = regionMain.startChainage
                            Region1.type = BELVETECEnums.laneMarkingType.forwardObstructedReverseUnobstructed
                            newRegions.Add(Region1)
                            Dim Region2 As New AJEBautoLineMarkingRegion
                            Region2.startChainage = regionMain.startChainage
                            Region2.endChainage = regionSub.endChainage
                            Region2.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed
                            newRegions.Add(Region2)
                            BELVETECPlanarSightCheck.writeData.Add("Region 1: " & Region1.startChainage & " - " & Region1.endChainage & vbCrLf)
                            BELVETECPlanarSightCheck.writeData.Add("Region 2: " & Region1.startChainage & " - " & Region2.endChainage & vbCrLf)
                            BELVETECPlanarSightCheck.writeData.Add("Adjust region: " & regionMain.startChainage & " - " & regionMain.endChainage & vbCrLf)
                            regionMain.startChainage = regionSub.endChainage
                            obstructionWasAccounted = True
                        End If
                        ' Case where table-2 starts before table-1 and ends inside it: table-2
                        ' 80-150 with table-1 100-200 adds 80-100 as reverse obstructed only and
                        ' 100-150 as both. It flags the table-2 region and leaves the table-1
                        ' region as 150-200.
                        If Me.isRegionContained(regionSub, regionMain) = BELVETECEnums.regionContainType.forwardNegativeObstruction And Not obstructionWasAccounted Then
                            BELVETECPlanarSightCheck.writeData.Add("Forward Negative Obstruction" & vbCrLf)
                            regionMain.tobeDeleted = True

                            BELVETECPlanarSightCheck.writeData.Add("New region type 13" & vbCrLf)
                            Dim create1 As New AJEBautoLineMarkingRegion
                            create1.startChainage = regionMain.startChainage
                            create1.endChainage = regionSub.startChainage
                            create1.type = BELVETECEnums.laneMarkingType.forwardUnobstructedReverseObstructed
                            newRegions.Add(create1)
                            Dim create2 As New AJEBautoLineMarkingRegion
                            create2.startChainage = regionSub.startChainage
                            create2.endChainage = regionMain.endChainage
                            create2.type = BELVETECEnums.laneMarkingType.bothDirectionsObstructed
                            newRegions.Add(create2)
                            regionSub.startChainage = regionMain.endChainage
                            obstructionWasAccounted = True
                        End If


                    End If
                Next
            End If
        Next
        ' Flagged regions are gathered first and removed afterwards, because removing from a list
        ' inside a For Each over that list throws.
        For Each region In sightTable1
            If region.tobeDeleted Then
                mainListRegionsToDelete.Add(region)
            End If
        Next
        For Each region In sightTable2
            If region.tobeDeleted Then
                compareListRegionsToDelete.Add(region)
            End If
        Next
        For Each region In mainListRegionsToDelete
            sightTable1.Remove(region)
        Next
        For Each region In compareListRegionsToDelete
            sightTable2.Remove(region)
        Next
        ' Survivors without a type take the one-sided type of their table. Table-1 regions become
        ' forward obstructed reverse unobstructed, and table-2 regions become forward unobstructed
        ' reverse obstructed.
        For Each newReg In sightTable1
            If newReg.type = BELVETECEnums.laneMarkingType.NothingAssigned Then
                newReg.type = BELVETECEnums.laneMarkingType.forwardObstructedReverseUnobstructed
                BELVETECPlanarSightCheck.writeData.Add(newReg.startChainage & " - " & newReg.endChainage & " forward obstructed reverse unobstructed" & vbCrLf)
            End If
            Me.autoLineMarkingRegions.Add(newReg)
        Next
        For Each newReg In sightTable2
            If newReg.type = BELVETECEnums.laneMarkingType.NothingAssigned Then
                newReg.type = BELVETECEnums.laneMarkingType.forwardUnobstructedReverseObstructed
                BELVETECPlanarSightCheck.writeData.Add(newReg.startChainage & " - " & newReg.endChainage & " forward unobstructed reverse obstructed" & vbCrLf)
            End If
            Me.autoLineMarkingRegions.Add(newReg)
        Next

        BELVETECPlanarSightCheck.writeData.Add("Regions added: " & newRegions.Count & vbCrLf)
        ' Split pieces go after the survivors, so the final list is grouped by origin rather than
        ' ordered by chainage.
        Me.autoLineMarkingRegions.AddRange(newRegions)
        BELVETECPlanarSightCheck.writeData.Add("Total Regions" & vbCrLf)
        For Each reg In Me.autoLineMarkingRegions
            BELVETECPlanarSightCheck.writeData.Add("**New Region** " & reg.startChainage & " - " & reg.endChainage & vbCrLf)
        Next
        BELVETECPlanarSightCheck.writeData.Add("End Region Create" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Classifies comparingRegion against mainRegion with inclusive bounds, and the first matching
    ''' test wins. Identical regions therefore count as covering. A region that starts inside and
    ''' ends past the end, or that does not touch at all, is NotAnything.
    ''' </summary>
    Private Function isRegionContained(mainRegion As AJEBautoLineMarkingRegion, comparingRegion As AJEBautoLineMarkingRegion) As BELVETECEnums.regionContainType

        If comparingRegion.startChainage <= mainRegion.startChainage And comparingRegion.endChainage >= mainRegion.endChainage Then
            Return (BELVETECEnums.regionContainType.forwardPlusNegativeObstruction)
        End If
        If comparingRegion.startChainage >= mainRegion.startChainage And comparingRegion.endChainage <= mainRegion.endChainage Then
            Return (BELVETECEnums.regionContainType.containedObstruction)
        End If
        If comparingRegion.startChainage >= mainRegion.startChainage And comparingRegion.startChainage <= mainRegion.endChainage And comparingRegion.endChainage <= mainRegion.endChainage Then
            Return (BELVETECEnums.regionContainType.forwardPlusObstruction)
        End If
        If comparingRegion.startChainage <= mainRegion.startChainage And comparingRegion.endChainage <= mainRegion.endChainage And comparingRegion.endChainage >= mainRegion.startChainage Then
            Return (BELVETECEnums.regionContainType.forwardNegativeObstruction)
        End If
        Return (BELVETECEnums.regionContainType.NotAnything)

    End Function

    ''' <summary>
    ''' Walks adjacent pairs in list order. A region that starts before the previous one ends is
    ''' pulled forward to that end, and a gap shorter than the minimum length between barriers is
    ''' closed the same way. Limits come from the speed on sightTable1 at the later region's start.
    ''' Changes cascade, because the next pass reads the already adjusted region. Example: previous
    ''' end 250, next start 270, minimum between 30, so the next start becomes 250.
    ''' </summary>
    Public Sub resolveOverlappingBarrierRegionsAndCheckMinBarrier(ByRef regions As List(Of AJEBautoLineMarkingRegion))
        Try
            For i As Integer = 1 To regions.Count - 1
                Dim curRegion As AJEBautoLineMarkingRegion = regions(i - 1)
                Dim nextRegion As AJEBautoLineMarkingRegion = regions(i)

                Dim speed As Double = curLaneLine.sightTable1.returnSpeed(nextRegion.startChainage)
                Dim curLengths As AJEBbarrierMinLengthEntry = BELVETECVisLaneStyleManager.returnLengths(speed)
                minimumBarrierLength = curLengths.mininumLength
                minimumLengthBetweenBarrier = curLengths.minimumLengthBetween

                ' Only the later region's start is moved; neither region's end changes.
                If nextRegion.startChainage < curRegion.endChainage Then
                'if the start chainage is less than the previous (or current) barrier region end chainage
                '              Then set the start chainage equal to the previous (or current) barrier region end chainage
                    nextRegion.startChainage = curRegion.endChainage
                Else

                End If

                ' After an overlap is pulled forward the gap here is 0, which is below any
                ' positive minimum and leaves the start where it is.
                Dim length As Double = Math.Abs(curRegion.endChainage - nextRegion.startChainage)
                If length < minimumLengthBetweenBarrier Then
                    nextRegion.startChainage = curRegion.endChainage
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Scans the sorted chainages for points where the chosen table is obstructed. It emits one
    ''' barrier region per such point at or past the previous region's end before lead-in. A region
    ''' runs from the obstruction start less the lead-in distance to the later of the obstruction
    ''' end and the start plus the minimum barrier length, plus the lead-in distance. Speed-based
    ''' lengths come from sightTable1 for both tables. An empty chainage list throws at the first
    ''' index, is logged and gives an empty list.
    ''' </summary>
    Private Function calculateBarrierRegions(ByVal isSightTable1 As Boolean) As List(Of AJEBautoLineMarkingRegion)
        Dim isInObstruction As Boolean = False
        Dim retList As New List(Of AJEBautoLineMarkingRegion)
        Dim hasAnObstruction As Boolean
        Dim availableAdvanceChaiange As Double
        Dim requiredEndChainage As Double

        Try
            If isSightTable1 Then
                BELVETECPlanarSightCheck.writeData.Add("Calculate Obstructed Regions for Sight Table 1" & vbCrLf)
            Else
                BELVETECPlanarSightCheck.writeData.Add("Calculate Obstructed Regions for Sight Table 2" & vbCrLf)
            End If

            Dim stepLineStartChainage As Double = 0
            ' Starting at the first chainage lets the very first obstructed chainage pass the
            ' at-or-past test.
            Dim prevEndChainage As Double = chainageList.Item(0).chainage
            'Going through all chainages
            For j As Integer = 0 To chainageList.Count - 1
                hasAnObstruction = False
                ' Each chainage has its own Try, so a failure at one chainage skips only that
                ' chainage and the scan carries on.
                Try
                    Dim curChainage As AJEBautoLineMarkingChainage = chainageList.Item(j)

                    Dim speed As Double = curLaneLine.sightTable1.returnSpeed(curChainage.chainage)
                    Dim curLengths As AJEBbarrierMinLengthEntry = BELVETECVisLaneStyleManager.returnLengths(speed)
                    minimumBarrierLength = curLengths.mininumLength
                    availableAdvanceChaiange = curLengths.leadInDistance

                    Dim hasNegativeObstruction As Boolean = False

                    Dim hasObstruction As Boolean = False
                    ' Only the chosen table's flag is read in this scan; the other table's flag is
                    ' ignored.
                    If isSightTable1 Then
                        If curChainage.sightTable1Obstructed Then
                            hasObstruction = True
                            BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " is obstructed." & vbCrLf)
                        End If
                    Else
                        If curChainage.sightTable2Obstructed Then
                            hasObstruction = True
                            BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " is obstructed." & vbCrLf)
                        End If
                    End If

                    'if chainage is next to an obstruction
                    If hasObstruction And curChainage.chainage >= prevEndChainage Then
                        Dim hasNegitiveLengthAlreadyBeenApplied As Boolean = False
                        If Not isInObstruction Then
                            BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " in obstructed region is false" & vbCrLf)
                            ' For a table whose forwardDirection is False, the region starts at
                            ' the previous chainage, except at index 0, where there is none.
                            If isSightTable1 And curLaneLine.sightTable1.forwardDirection = False Then
                                If j = 0 Then
                                    stepLineStartChainage = chainageList.Item(j).chainage
                                Else
                                    stepLineStartChainage = chainageList.Item(j - 1).chainage
                                End If
                                hasNegitiveLengthAlreadyBeenApplied = True
                                BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " region start negative check length" & vbCrLf)
                            End If
                            If Not isSightTable1 And curLaneLine.sightTable2.forwardDirection = False Then
                                If j = 0 Then
                                    stepLineStartChainage = chainageList.Item(j).chainage
                                Else
                                    stepLineStartChainage = chainageList.Item(j - 1).chainage
                                End If
                                hasNegitiveLengthAlreadyBeenApplied = True
                                BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " region start negative check length" & vbCrLf)
                            End If

                            If Not hasNegitiveLengthAlreadyBeenApplied Then
                                stepLineStartChainage = curChainage.chainage
                            End If
                            isInObstruction = True
                            hasAnObstruction = True
                            BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " in obtructed region" & vbCrLf)
                        End If

                        ' Worked example for a forward table: chainages every 10, obstructed at
                        ' 30, 40 and 50, minimum length 40, lead-in 15. The start is 30, the
                        ' obstruction end 60 and the minimum end 70, so the end is 70 and the
                        ' region is 15 to 85. For a reverse table the start is 20 and the
                        ' obstruction end 50, giving end 60 and region 5 to 75.
                        Dim minimumEndChainage As Double = stepLineStartChainage + minimumBarrierLength
                        ' When the table stays obstructed to the last chainage, no end is found
                        ' and 0 comes back, so the minimum end decides.
                        requiredEndChainage = returnObstructionEndChainage(curChainage.chainage, isSightTable1)

                        If isSightTable1 And curLaneLine.sightTable1.forwardDirection Then
                            requiredEndChainage = requiredEndChainage
                        End If
                        If Not isSightTable1 And curLaneLine.sightTable2.forwardDirection Then
                            requiredEndChainage = requiredEndChainage
                        End If

                        Dim endChainage As Double
                        ' The longer of the two wins, so a short obstruction still gets a barrier
                        ' of at least the minimum length.
                        If requiredEndChainage > minimumEndChainage Then
                            endChainage = requiredEndChainage
                        Else
                            endChainage = minimumEndChainage
                        End If

                        ' Returns 0 when no later obstructed chainage exists, which only affects
                        ' the logged transition value.
                        Dim nextObstructedChainage As Double = returnNextObstructedChainage(endChainage, isSightTable1)
                        Dim availableTransition As Double = nextObstructedChainage -  endChainage
                        prevEndChainage = nextObstructedChainage
                        BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " " & availableTransition & " " & minimumLengthBetweenBarrier & " " & nextObstructedChainage & " " & endChainage & " " & prevEndChainage & vbCrLf)
                        ' The region is opened in this same pass, so hasAnObstruction is True and
                        ' prevEndChainage normally becomes endChainage. Obstructed chainages
                        ' before that end are then skipped, which is why 40 and 50 in the example
                        ' add nothing.
                        If nextObstructedChainage > 0 And Not hasAnObstruction Then
                            hasNegativeObstruction = True
                            prevEndChainage = nextObstructedChainage
                        Else
                            hasNegativeObstruction = True
                            prevEndChainage = endChainage
                        End If

                        If hasNegativeObstruction Then
                            Dim retRegion As New AJEBautoLineMarkingRegion

                            ' The lead-in before a region may not reach back past the previous
                            ' region. When the gap to the previous stored end is no more than the
                            ' lead-in, the new region starts exactly at that end. Example:
                            ' previous end 85, new start 95, lead-in 15, gap 10, so the region
                            ' starts at 85.
                            If retList.Count > 0 Then
                                Dim negCheckDistance As double = Math.Abs(stepLineStartChainage - retList.Last.endChainage)
                                If curLengths.leadInDistance < negCheckDistance Then
                                    BELVETECPlanarSightCheck.writeData.Add("Max. lead in distance: " & negCheckDistance & vbCrLf)
                                    retRegion.startChainage = stepLineStartChainage - curLengths.leadInDistance
                                Else
                                    retRegion.startChainage = retList.Last.endChainage
                                    BELVETECPlanarSightCheck.writeData.Add("Setting new regions start chainage to: " & retList.Last.endChainage & vbCrLf)
                                End If
                            Else
                                ' The first region's lead-in can fall before the first chainage;
                                ' rounding later snaps that start up to the first chainage.
                                retRegion.startChainage = stepLineStartChainage - curLengths.leadInDistance
                                BELVETECPlanarSightCheck.writeData.Add("Setting new regions start chainage to: " & stepLineStartChainage & vbCrLf)
                            End If

                            ' The lead-in is added after prevEndChainage was set. An obstructed
                            ' chainage between the two ends, such as 80 in the example, is
                            ' therefore scanned again, and its region starts at this region's
                            ' stored end by the lead-in rule.
                            retRegion.endChainage = endChainage + curLengths.leadInDistance

                            retList.Add(retRegion)
                            isInObstruction = False
                            BELVETECPlanarSightCheck.writeData.Add(curChainage.chainage & " add region start: " & retRegion.startChainage & " end: " & retRegion.endChainage & vbCrLf)
                            BELVETECPlanarSightCheck.writeData.Add("Last obstruction chainage: " & requiredEndChainage & vbCrLf)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next j

            ' A region still open when the scan ends is closed at the last chainage. Its start is
            ' moved back by the lead-in looked up at the last chainage scanned.
            If isInObstruction Then
                Dim retRegion As New AJEBautoLineMarkingRegion
                retRegion.startChainage = stepLineStartChainage - availableAdvanceChaiange
                retRegion.endChainage = Me.chainageList.Last.chainage
                retList.Add(retRegion)
                BELVETECPlanarSightCheck.writeData.Add("Add region end add region start: " & retRegion.startChainage & " end: " & retRegion.endChainage & vbCrLf)
                BELVETECPlanarSightCheck.writeData.Add("Last obstruction chainage: " & requiredEndChainage & vbCrLf)
            End If
        Catch ex As Exception
            BELVETECPlanarSightCheck.writeData.Add(ex.Message & vbCrLf)
        End Try
        Return (retList)
    End Function

    '*************************************************************************************************
    ' Gets the next chainage from the given chainage at which the relevent sight table is obstructed
    ' *************************************************************************************************
    Private Function returnNextObstructedChainage(chainage As Double, useSightTable1 As Boolean) As Double
        ' Relies on the ascending order of chainageList and returns the first later chainage
        ' flagged obstructed in the chosen table. When none exists, the function ends without a
        ' Return, which gives 0.
        For Each chn In chainageList
            If chn.chainage > chainage Then
                If useSightTable1 Then
                    If chn.sightTable1Obstructed Then
                        Return (chn.chainage)
                    End If
                Else
                    If chn.sightTable2Obstructed Then
                        Return (chn.chainage)
                    End If
                End If
            End If
        Next

    End Function

    '*****************************************************************************************
    'Gets the last chainage for which the relevant sight table is obstructed
    '*****************************************************************************************
    Private Function returnObstructionEndChainage(chainage As Double, useSightTable1 As Boolean) As Double
        ' Starting at index 1 keeps the previous-item lookup in range. From the given chainage
        ' onward, the first unobstructed chainage ends the obstruction: forward tables return that
        ' chainage, other tables the one before it, the last obstructed. When none is found, the
        ' function ends without a Return and gives 0.
        For i As Integer = 1 To chainageList.Count - 1
            Try
                Dim chn As AJEBautoLineMarkingChainage = chainageList.Item(i)
                If chn.chainage >= chainage Then
                    If useSightTable1 Then
                        If Not chn.sightTable1Obstructed Then
                            If curLaneLine.sightTable1.forwardDirection Then
                                Return (chn.chainage)
                            Else
                                Return (chainageList.Item(i - 1).chainage)
                            End If
                        End If
                    Else
                        If Not chn.sightTable2Obstructed Then
                            If curLaneLine.sightTable2.forwardDirection Then
                                Return (chn.chainage)
                            Else
                                Return (chainageList.Item(i - 1).chainage)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        Next

    End Function

    Private Sub createObstructedRegions()

        Dim curRegion As New AJEBautoLineMarkingRegion
        Dim addingToObstruction As Boolean = False
        For Each chainage In chainageList
            If chainage.sightTable1Obstructed And chainage.sightTable2Obstructed Then
                If addingToObstruction Then
                    curRegion.chainages.Add(chainage)
                Else
                    'new Obstruction event created.
                    addingToObstruction = True
                    curRegion = New AJEBautoLineMarkingRegion
                    curRegion.chainages.Add(chainage)
                    Me.autoLineMarkingRegions.Add(curRegion)
                End If
            Else
                addingToObstruction = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Merges the table's sightlines that lie within the lane line's start and end chainages,
    ''' inclusive, into chainageList, matching on exact chainage equality. A new chainage is created
    ''' with the sightline's ActualCheckDistance, while an existing one only gets this table's flag.
    ''' A later sightline at the same chainage overwrites the flag. A table that is Nothing throws
    ''' at sightCheck, which is caught, and adds nothing.
    ''' </summary>
    Private Sub setupChainages(sightTable As AJEBsightTable, addToTable1 As Boolean)

        'This function initialises the Barrier graph for that sightline table.

        Dim checkChainage As AJEBautoLineMarkingChainage
        Try
            For Each sightline In sightTable.sightCheck
                If sightline.Chainage >= curLaneLine.startChainage And sightline.Chainage <= curLaneLine.endChainage Then
                    'if the current chainage is within the start and end chainage regions
                    If Not chainageExists(sightline.Chainage, checkChainage) Then
                        'if this chainage has already been found continue
                        'Otherwise set up the chainage and add it to the list.
                        Dim newChainage As New AJEBautoLineMarkingChainage(sightline.Chainage, sightline.ActualCheckDistance)
                        ' The flag for the other table is left unset here;
                        ' ensureAllObstructionsSet fills it later from that table's sightlines.
                        If addToTable1 Then
                            newChainage.sightTable1Obstructed = sightline.Obstructed
                            newChainage.sightTable1Found = True
                            BELVETECPlanarSightCheck.writeData.Add(newChainage.chainage & " obstructed = " & sightline.Obstructed & vbCrLf)
                        Else
                            newChainage.sightTable2Obstructed = sightline.Obstructed
                            newChainage.sightTable2Found = True
                            BELVETECPlanarSightCheck.writeData.Add(newChainage.chainage & " obstructed = " & sightline.Obstructed & vbCrLf)
                        End If
                        chainageList.Add(newChainage)
                    Else
                        If addToTable1 Then
                            checkChainage.sightTable1Obstructed = sightline.Obstructed
                            checkChainage.sightTable1Found = True
                            BELVETECPlanarSightCheck.writeData.Add(checkChainage.chainage & " obstructed = " & sightline.Obstructed & vbCrLf)
                        Else
                            checkChainage.sightTable2Obstructed = sightline.Obstructed
                            checkChainage.sightTable2Found = True
                            BELVETECPlanarSightCheck.writeData.Add(checkChainage.chainage & " obstructed = " & sightline.Obstructed & vbCrLf)
                        End If

                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Gives each chainage a flag for any table that had no sightline there, so the region scans
    ''' can read both flags at every chainage. Chainages that both tables supplied are left as set.
    ''' </summary>
    Private Sub ensureAllObstructionsSet()

        'This is required if one sight table has a smaller gap length in its analysis.

        For Each chainage In chainageList

            If Not chainage.sightTable1Found Then
                ' A sight table that is Nothing throws here. Nothing in this method catches it, so
                ' the constructor's Try ends the run.
                chainage.sightTable1Obstructed = returnObstruction(chainage.chainage, curLaneLine.sightTable1)
                chainage.sightTable1Found = True
            End If
            If Not chainage.sightTable2Found Then
                chainage.sightTable2Obstructed = returnObstruction(chainage.chainage, curLaneLine.sightTable2)
                chainage.sightTable2Found = True
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns the Obstructed flag of the first sightline, in the table's own order, whose chainage
    ''' is below the given one. When no sightline is below it, the function ends without a Return
    ''' and gives False.
    ''' </summary>
    Private Function returnObstruction(chainage As Double, sightTable As AJEBsightTable) As Boolean
        Dim obstruction As Boolean = False
        For Each sightline In sightTable.sightCheck
            If sightline.Obstructed Then
                obstruction = True
            Else
                obstruction = False
            End If
            If chainage > sightline.Chainage Then
                Return (obstruction)
            End If
        Next
    End Function

    ''' <summary>
    ''' Linear scan for a chainage equal to the given one, using exact Double equality. The first
    ''' match is returned, and retChainage is only set on a match.
    ''' </summary>
    Private Function chainageExists(chainage As Double, ByRef retChainage As AJEBautoLineMarkingChainage) As Boolean
        For Each curChainage In Me.chainageList
            If curChainage.chainage = chainage Then
                'if current chainage is equal to the given chainage
                retChainage = curChainage
                Return (True)
            End If
        Next
        Return (False)
    End Function


End Class
