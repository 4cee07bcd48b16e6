' Holds the ground sub-regions of one cross section at a chainage on a parent string and turns
' them into viewer geometry. Update synchronises SubRegionList with the section layer pairs, marks
' the deepest region of each code pair as the bottom and, on a first load, seeds breakline
' omission flags from the sub-model's section style. The bottom-region methods read those regions,
' split them into left and right sides by code prefix, order them by first X and link groups of
' end regions, and the point methods collect bottom points from them. The surface draw methods
' fetch profiles through LANTERIXApi and shift them by the shared viewer manager's transform,
' which SegmentIntersectSectionalBreakline adds back when it tests breaklines.
Imports devDept.Eyeshot.Entities
Imports ardLibraries
Imports devDept.Geometry
Imports ardLibraries.BELVETECGeom

''' <summary>
''' The four private fields are persisted, while the NonSerialized public fields come back at their
''' default values, Nothing or False, after deserialisation and must be reassigned before use.
''' </summary>
<Serializable>
Public Class BELVETECSubSection
    Private _stringName As String
    Private _chainage As Double
    ''' <summary>
    ''' Update removes, reuses and appends entries in this list in place, and the lookup,
    ''' bottom-region and breakline methods scan it in order.
    ''' </summary>
    Private _subRegionList As New List(Of BELVETECSubRegion)
    Private _surfaceResolveIntersectsDesign As Boolean = False
    ''' <summary>
    ''' SegmentIntersectSectionalBreakline sets this to the certificate Guid of the first breakline
    ''' it hits, and a miss leaves the previous value in place.
    ''' </summary>
    Private _sectionIntersectGUID As String
    Private _guid As String

    'Non Serializable properties
    <NonSerialized>
    Public ALocation As Point3D
    <NonSerialized>
    Public ALocationSet As Boolean = False
    ''' <summary>
    ''' Update and the draw methods read the string name, the imperial-kerb flag and the sub-model's
    ''' section style through this reference, so it must be set again after deserialisation before
    ''' they run.
    ''' </summary>
    <NonSerialized>
    Public ParentString As BELVETECSubString
    <NonSerialized>
    Public LANTERIXSection As ardLibraries.clsSection2

    ''' <summary>
    ''' The chainage argument is a String that is converted implicitly to the Double field, and
    ''' every new section gets a fresh Guid, which later tags its surface draw entities.
    ''' </summary>
    Public Sub New(stringName As String, chainage As String, parentSubString As BELVETECSubString)
        _stringName = stringName
        _chainage = chainage
        ParentString = parentSubString
        Guid = BELVETECUtilities.GenerateGuid
    End Sub

#Region "Properties"
    Public Property StringName As String
        Get
            Return _stringName
        End Get
        Set(value As String)
            _stringName = value
        End Set
    End Property

    Public Property Chainage As Double
        Get
            Return _chainage
        End Get
        Set(value As Double)
            _chainage = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the caller's list object itself, so later Update calls edit that same list
    ''' in place.
    ''' </summary>
    Public Property SubRegionList As List(Of BELVETECSubRegion)
        Get
            Return _subRegionList
        End Get
        Set(value As List(Of BELVETECSubRegion))
            _subRegionList = value
        End Set
    End Property

    Public Property Guid As String
        Get
            Return _guid
        End Get
        Set(value As String)
            _guid = value
        End Set
    End Property

    Public Property SurfaceResolveIntersectsDesign As Boolean
        Get
            Return _surfaceResolveIntersectsDesign
        End Get
        Set(value As Boolean)
            _surfaceResolveIntersectsDesign = value
        End Set
    End Property

    Public Property SectionIntersectGUID As String
        Get
            Return _sectionIntersectGUID
        End Get
        Set(value As String)
            _sectionIntersectGUID = value
        End Set
    End Property

    ''' <summary>
    ''' This scans in list order and returns the first region whose GUID matches, or Nothing; with
    ''' duplicate GUIDs the earliest region wins.
    ''' </summary>
    Public Function GetSubRegionGUID(GUID As String) As BELVETECSubRegion
        For Each subReg As BELVETECSubRegion In SubRegionList
            If subReg.GUID = GUID Then
                Return subReg
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Update uses this same first-match scan on ID to decide whether a layer pair maps to an
    ''' existing region, and it searches only SubRegionList, so regions created earlier in the same
    ''' Update call are not found.
    ''' </summary>
    Public Function GetSubRegion(ID As String) As BELVETECSubRegion
        For Each subReg As BELVETECSubRegion In SubRegionList
            If subReg.ID = ID Then
                Return subReg
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Each pair's region ID is derived with BELVETECSubUtils.GetRegionID, the same derivation
    ''' Update uses when it creates regions, so a region survives Update only if some pair still
    ''' yields its ID; an empty pair list returns False for every ID.
    ''' </summary>
    Public Function IsExistsIDInLayerPairs(ID As String, sectionLayerPairs As List(Of BELVETECSectionLayer)) As Boolean
        For Each layerPair In sectionLayerPairs
            Dim regionID As String = BELVETECSubUtils.GetRegionID(layerPair)
            If regionID = ID Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' One region is kept per Code1|Code2 pair, the one with the highest LayerIndex, so L1|L2 at
    ''' layers 1, 2 and 3 reduces to the layer-3 region, and on equal LayerIndex the first one met
    ''' stays. A pair goes left if either code starts with L, which is checked before R, so L1|R1 is
    ''' left, and a pair with neither prefix, such as C.L. on both sides, is dropped.
    ''' </summary>
    Public Function GetBottomRegions() As List(Of BELVETECSubRegion)
        Dim regionDict As New Dictionary(Of String, BELVETECSubRegion)
        For Each curRegion As BELVETECSubRegion In SubRegionList
            Dim regionKey As String = curRegion.Code1 & "|" & curRegion.Code2
            If regionDict.ContainsKey(regionKey) Then
                Dim existingRegion As BELVETECSubRegion = regionDict.Item(regionKey)
                If curRegion.LayerIndex > existingRegion.LayerIndex Then
                    regionDict.Item(regionKey) = curRegion
                End If
            Else
                regionDict.Add(regionKey, curRegion)
            End If
        Next

        'Create list
        Dim leftRegionList As New List(Of BELVETECSubRegion)
        Dim rightRegionList As New List(Of BELVETECSubRegion)
        For Each subRegion As BELVETECSubRegion In regionDict.Values
            If subRegion.Code1.StartsWith("L") Or subRegion.Code2.StartsWith("L") Then
                leftRegionList.Add(subRegion)
            ElseIf subRegion.Code1.StartsWith("R") Or subRegion.Code2.StartsWith("R") Then
                rightRegionList.Add(subRegion)
            End If
        Next


        ' Only the left list is reversed, so left regions come out in the opposite of the
        ' dictionary's enumeration order before the right ones are appended unchanged, with no
        ' X-based sort as in GetBottomRegionsWithDefinedEnds.
        leftRegionList.Reverse()

        Dim regionList As New List(Of BELVETECSubRegion)
        regionList.AddRange(leftRegionList)
        regionList.AddRange(rightRegionList)

        Return regionList
    End Function

    ''' <summary>
    ''' A first X of -9999 returns False before any range test, and otherwise the test is strictly
    ''' inside the open interval; with extents -5 and 5, a first X of -5 fails and -4.9 passes.
    ''' </summary>
    Private Function IsRegionWithinExtents(curRegion As BELVETECSubRegion, leftExtent As Double, rightExtent As Double)
        Dim firstX As Double = curRegion.GetFirstX
        If firstX = -9999 Then
            Return False
        End If
        If firstX > leftExtent And firstX < rightExtent Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' This applies the same highest-LayerIndex-per-code-pair reduction as GetBottomRegions, but
    ''' only to regions inside the extents, and then orders each side by first X. Left sorts
    ''' descending, so first X values -1, -6 and -3 become -1, -3, -6, while right sorts ascending,
    ''' so 4 and 2 become 2, 4. SetEndRegions changes the region objects themselves, so the end
    ''' flags stay on the SubRegionList entries after the RegionLists is returned.
    ''' </summary>
    Public Function GetBottomRegionsWithDefinedEnds(leftExtent As Double, rightExtent As Double) As RegionLists
        Dim regionDict As New Dictionary(Of String, BELVETECSubRegion)
        Dim leftRegionList As New List(Of BELVETECSubRegion)
        Dim rightRegionList As New List(Of BELVETECSubRegion)

        Dim RegionLists As RegionLists

        'Gather the regions whose geometry lies within the extents of the pavement mask
        '-->It's possible to have two top cap regions, one Left and one Right.  Only the outermost of each should become a top cap region 

        For Each curRegion As BELVETECSubRegion In SubRegionList
            If IsRegionWithinExtents(curRegion, leftExtent, rightExtent) Then
                Dim regionKey As String = curRegion.Code1 & "|" & curRegion.Code2
                If regionDict.ContainsKey(regionKey) Then
                    Dim existingRegion As BELVETECSubRegion = regionDict.Item(regionKey)
                    If curRegion.LayerIndex > existingRegion.LayerIndex Then
                        regionDict.Item(regionKey) = curRegion
                    End If
                Else
                    regionDict.Add(regionKey, curRegion)
                End If
            End If
        Next

        'Create list

        For Each subRegion As BELVETECSubRegion In regionDict.Values
            If subRegion.Code1.StartsWith("L") OrElse subRegion.Code2.StartsWith("L") Then
                leftRegionList.Add(subRegion)
            ElseIf subRegion.Code1.StartsWith("R") OrElse subRegion.Code2.StartsWith("R") Then
                rightRegionList.Add(subRegion)
            End If
        Next

        'Sort by distance from the surface centreline in both directions
        leftRegionList = leftRegionList.OrderByDescending(Function(region) region.GetFirstX()).ToList
        rightRegionList = rightRegionList.OrderBy(Function(region) region.GetFirstX()).ToList

        'Set end regions
        RegionLists = New RegionLists
        RegionLists.LeftRegions = leftRegionList
        RegionLists.RightRegions = rightRegionList
        ' Grouping runs on the sorted order, so which region is last in a group, and is therefore
        ' flagged as the end, depends on the X sort above.
        SetEndRegions(RegionLists.LeftRegions)
        SetEndRegions(RegionLists.RightRegions)

        Return RegionLists


    End Function

    ''' <summary>
    ''' With extents of -10000 and 10000, any region whose first X lies strictly between them
    ''' counts, apart from the -9999 case. The points of all left and right bottom regions are
    ''' merged and sorted by ascending X, and OrderBy keeps the original order for equal X.
    ''' </summary>
    Public Function GetBottomRegionPoints() As List(Of BELVETECGeom.point)
        Dim leftRegionPoints As New List(Of BELVETECGeom.point)
        Dim rightRegionPoints As New List(Of BELVETECGeom.point)
        Dim RegionLists As RegionLists = GetBottomRegionsWithDefinedEnds(-10000, 10000)

        'Get the region point in sequence from left to right

        Dim prevPrevPoint As BELVETECGeom.point = Nothing
        Dim prevPoint As BELVETECGeom.point = Nothing

        Dim cumDist As Double = 0
        For Each region In RegionLists.LeftRegions
            Dim tmpPoints As List(Of BELVETECGeom.point) = region.GetBottomSectionPoints
            leftRegionPoints.AddRange(tmpPoints)
        Next

        cumDist = 0
        For Each region In RegionLists.RightRegions
            Dim tmpPoints As List(Of BELVETECGeom.point) = region.GetBottomSectionPoints
            rightRegionPoints.AddRange(tmpPoints)
        Next

        Dim finalPoints As New List(Of BELVETECGeom.point)
        finalPoints.AddRange(leftRegionPoints)
        finalPoints.AddRange(rightRegionPoints)

        'Sort Points
        Return finalPoints.OrderBy(Function(point) point.X).ToList

    End Function

    ''' <summary>
    ''' In this variant each region shapes its bottom points against the whole side list, a design
    ''' line and a side-specific end flag. Each side runs in three passes, CopyXCoords on all its
    ''' regions, point generation in sorted order and ResetXCoords on all, so every point call on a
    ''' side happens after all of that side's copies and before any of its resets.
    ''' </summary>
    Public Function GetBottomRegionPoints(designLine As NetTopologySuite.Geometries.LineString, isSubbaseRegionEndLeft As Boolean, isSubbaseRegionEndRight As Boolean, leftExtent As Double, rightExtent As Double) As List(Of BELVETECGeom.point)
        Dim leftRegionPoints As New List(Of BELVETECGeom.point)
        Dim rightRegionPoints As New List(Of BELVETECGeom.point)
        Dim RegionLists As RegionLists = GetBottomRegionsWithDefinedEnds(leftExtent, rightExtent)

        'Get the region point in sequence from left to right

        Dim prevPrevPoint As BELVETECGeom.point = Nothing
        Dim prevPoint As BELVETECGeom.point = Nothing

        Dim cumDist As Double = 0
        For Each region In RegionLists.LeftRegions
            region.CopyXCoords()
        Next

        For Each region In RegionLists.LeftRegions
            ' The previous-point values and cumDist are handed to each successive call on this
            ' side; cumDist is set back to 0 before the right side, but prevPoint and
            ' prevPrevPoint are passed into the right-side calls as they stand.
            Dim tmpPoints As List(Of BELVETECGeom.point) = region.GetBottomSectionPoints(RegionLists.LeftRegions, designLine, isSubbaseRegionEndLeft, prevPoint, prevPrevPoint, cumDist)
            leftRegionPoints.AddRange(tmpPoints)
        Next

        For Each region In RegionLists.LeftRegions
            region.ResetXCoords()
        Next


        cumDist = 0
        For Each region In RegionLists.RightRegions
            region.CopyXCoords()
        Next

        For Each region In RegionLists.RightRegions
            Dim tmpPoints As List(Of BELVETECGeom.point) = region.GetBottomSectionPoints(RegionLists.RightRegions, designLine, isSubbaseRegionEndRight, prevPoint, prevPrevPoint, cumDist)
            rightRegionPoints.AddRange(tmpPoints)
        Next

        For Each region In RegionLists.RightRegions
            region.ResetXCoords()
        Next

        ' The merged left and right points are sorted again by X, so the result runs left to right
        ' whatever order the per-region calls produced.
        Dim finalPoints As New List(Of BELVETECGeom.point)
        finalPoints.AddRange(leftRegionPoints)
        finalPoints.AddRange(rightRegionPoints)

        'Sort Points
        Return finalPoints.OrderBy(Function(point) point.X).ToList

    End Function


    ''' <summary>
    ''' The list is passed on unchanged, and only the regions inside it are modified.
    ''' </summary>
    Public Sub SetEndRegions(ByRef subRegions As List(Of BELVETECSubRegion))
        DetermineEndRegionsForGroup(subRegions)

    End Sub
    ''' <summary>
    ''' Groups are built in list order: a region joins the first existing group holding any region
    ''' that shares a code with it in either position, and otherwise it starts a new group, and
    ''' groups are never merged afterwards. For A (L1|L2), B (L2|L3) and C (L5|L6) in that order, A
    ''' and B form one group and C another, so B and C get IsEndRegion and B.NextRegionID becomes
    ''' C's ID. Flags are only set here, never cleared, and the last group's end region gets no
    ''' NextRegionID.
    ''' </summary>
    Private Sub DetermineEndRegionsForGroup(ByRef regions As List(Of BELVETECSubRegion))
        Dim regionGroups As New List(Of List(Of BELVETECSubRegion))

        For Each region As BELVETECSubRegion In regions
            Dim added As Boolean = False

            For Each group In regionGroups
                If group.Any(Function(compareRegion) region.Code1 = compareRegion.Code1 OrElse
                                                     region.Code2 = compareRegion.Code2 OrElse
                                                     region.Code1 = compareRegion.Code2 OrElse
                                                     region.Code2 = compareRegion.Code1) Then
                    group.Add(region)
                    added = True
                    Exit For
                End If
            Next

            If Not added Then
                regionGroups.Add(New List(Of BELVETECSubRegion) From {region})
            End If
        Next

        ' Process each group to set IsEndRegion and NextRegionID
        For i As Integer = 0 To regionGroups.Count - 1
            Dim group = regionGroups(i)
            Dim lastRegion = group.Last()
            lastRegion.IsEndRegion = True

            If i < regionGroups.Count - 1 Then
                lastRegion.NextRegionID = regionGroups(i + 1)(0).ID
            End If
        Next
    End Sub

    ''' <summary>
    ''' When setupInitialDatum is True, this also seeds breakline omission flags from the
    ''' sub-model's section style. Any exception is caught and discarded, so steps already applied
    ''' stay in effect and the caller gets no indication.
    ''' </summary>
    Public Sub Update(sectionLayerPairs As List(Of BELVETECSectionLayer), Optional setupInitialDatum As Boolean = False)
        Try

            Dim dualSubbaseChecks As New Dictionary(Of String, BELVETECDualSubbaseCheck)

            Dim newSubRegionList As New List(Of BELVETECSubRegion)
            Dim isImperialKerb As Boolean = False

            ' The parent's imperial-kerb flag is set only when the default kerb direction is CW
            ' and the parent string's type is 4, and this block never sets it back to False.
            If modPublics.zdat.myDefaults.mDefaultKerbDirection = "CW" And LANTERIXApi.Strings.returnStringType(ParentString.StringName) = "4" Then
                isImperialKerb = True
                ParentString.IsImperialKerb = isImperialKerb
            End If

            'Create list of sub regions
            For Each sublayerPair As BELVETECSectionLayer In sectionLayerPairs
                Dim id As String = BELVETECSubUtils.GetRegionID(sublayerPair)
                Dim subRegion As BELVETECSubRegion = GetSubRegion(id)
                ' A pair whose ID has no region yet creates one, which waits in newSubRegionList
                ' until stale regions are removed. An existing region is instead rebound to the
                ' new pair data and to this section and keeps its other state.
                If subRegion Is Nothing Then
                    subRegion = New BELVETECSubRegion(id, sublayerPair, Me)
                    newSubRegionList.Add(subRegion)
                Else
                    subRegion.SectionSubGradeData = sublayerPair
                    subRegion.ParentSection = Me
                End If


                ' Only layer-1 regions feed dualSubbaseChecks, with one check keyed by each code,
                ' and each later region touching the same code updates that check with its
                ' opposite code. C.L. never gets its own check, though it can be passed in as the
                ' partner code.
                If subRegion.LayerIndex = 1 Then
                    'Count up which subbase regions are connected to what subgarde/foundation regions
                    Dim curCheck As BELVETECDualSubbaseCheck
                    If dualSubbaseChecks.TryGetValue(subRegion.Code1, curCheck) Then
                        curCheck.Update(subRegion.Code2)
                    Else
                        If Not subRegion.Code1 = "C.L." Then
                            Dim newSubbaseCheck As New BELVETECDualSubbaseCheck(subRegion.Code1, subRegion.Code2)
                            dualSubbaseChecks.Add(subRegion.Code1, newSubbaseCheck)
                        End If
                    End If


                    If dualSubbaseChecks.TryGetValue(subRegion.Code2, curCheck) Then
                        curCheck.Update(subRegion.Code1)
                    Else
                        If Not subRegion.Code2 = "C.L." Then
                            Dim newSubbaseCheck As New BELVETECDualSubbaseCheck(subRegion.Code2, subRegion.Code1)
                            dualSubbaseChecks.Add(subRegion.Code2, newSubbaseCheck)
                        End If
                    End If
                End If
            Next

            ' An empty pair list leaves LANTERIXSection at its previous value.
            If sectionLayerPairs.Count > 0 Then
                LANTERIXSection = sectionLayerPairs.First.layerData.section
            End If

            'Identify and remove all unused sub regions
            Dim unusedSubregionList As New List(Of BELVETECSubRegion)
            ' Removal goes through a separate list because removing from SubRegionList during its
            ' own For Each would throw, and new regions are appended only afterwards, so they are
            ' never tested for removal.
            For Each subRegion As BELVETECSubRegion In SubRegionList
                If Not IsExistsIDInLayerPairs(subRegion.ID, sectionLayerPairs) Then
                    unusedSubregionList.Add(subRegion)
                End If
            Next

            For Each subRegion As BELVETECSubRegion In unusedSubregionList
                SubRegionList.Remove(subRegion)
            Next

            SubRegionList.AddRange(newSubRegionList)

            'Identify the subgrade sections at the base of the stack for visualisation
            Dim subbaseRegionDict As New Dictionary(Of String, BELVETECSubRegion)
            Dim topLayerRegions As New List(Of BELVETECSubRegion) '--> used for adding a top code if there are mutiple disconnected regions.

            ' Every region's IsBottom is cleared first, the dictionary then keeps the
            ' highest-LayerIndex region per Code1|Code2 pair, and only those regions are set back
            ' to True in the loop below.
            For Each subRegion As BELVETECSubRegion In SubRegionList
                If subRegion.LayerIndex = 1 Then
                    topLayerRegions.Add(subRegion)

                End If
                Dim regionKey As String = subRegion.Code1 & "|" & subRegion.Code2
                subRegion.IsBottom = False
                Dim existingRegion As BELVETECSubRegion
                If subbaseRegionDict.TryGetValue(regionKey, existingRegion) Then
                    If subRegion.LayerIndex > existingRegion.LayerIndex Then
                        subbaseRegionDict.Remove(regionKey)
                        subbaseRegionDict.Add(regionKey, subRegion)
                    End If
                Else
                    subbaseRegionDict.Add(regionKey, subRegion)
                End If


                'Set the inital codes
                If setupInitialDatum And ParentString.ParentSubModel.getSectionStyle.IncludeBottomOnlyOnFirstLoad = False Then

                    ' This branch runs on a first load whose style is not restricted to
                    ' bottom-only, and it copies every region's top and bottom omission flags from
                    ' its code-pair style defaults; when no style is found, the flags keep their
                    ' previous values.
                    Dim c1 As String = subRegion.Code1
                    Dim c2 As String = subRegion.Code2
                    Dim isDefaultStyle As Boolean = False

                    Dim curStyle As BELVETECSubCodePairStyle = ParentString.ParentSubModel.getSectionStyle().getCodePairStyle(c1, c2, subRegion.LayerIndex, isDefaultStyle)
                    If Not curStyle Is Nothing Then
                        If curStyle.DefaultOmittedBottom = True Then
                            subRegion.IsBottomBreaklineOmitted = True
                        Else
                            subRegion.IsBottomBreaklineOmitted = False
                        End If

                        If curStyle.DefaultOmittedTop = True Then
                            subRegion.IsTopBreaklineOmitted = True
                        Else
                            subRegion.IsTopBreaklineOmitted = False
                        End If
                    End If

                End If

            Next

            For Each kvp As KeyValuePair(Of String, BELVETECSubRegion) In subbaseRegionDict

                kvp.Value.IsBottom = True

                ' On a first load with bottom-only styling, only bottom regions get flags. With a
                ' listed non-default style that includes breaklines, OnlyProcessListedCodePairs
                ' omits both lines, and otherwise the bottom is shown and the top follows the
                ' style default. A default style whose Code1 is DEFAULT supplies both defaults,
                ' any other default style shows the bottom and omits the top, a style that
                ' excludes breaklines omits both, and with no style the bottom is shown only when
                ' unlisted pairs are processed.
                If setupInitialDatum And ParentString.ParentSubModel.getSectionStyle.IncludeBottomOnlyOnFirstLoad = True Then
                    Dim c1 As String = kvp.Value.Code1
                    Dim c2 As String = kvp.Value.Code2
                    Dim isDefaultStyle As Boolean = False
                    Dim curStyle As BELVETECSubCodePairStyle = ParentString.ParentSubModel.getSectionStyle().getCodePairStyle(c1, c2, kvp.Value.LayerIndex, isDefaultStyle)
                    If Not curStyle Is Nothing Then
                        If curStyle.IncludeSectionBreakline Then
                            If Not isDefaultStyle Then
                                If ParentString.ParentSubModel.getSectionStyle.OnlyProcessListedCodePairs = True Then
                                    kvp.Value.IsBottomBreaklineOmitted = True
                                    kvp.Value.IsTopBreaklineOmitted = True
                                Else
                                    If ParentString.ParentSubModel.getSectionStyle.IncludeBottomOnlyOnFirstLoad = True Then
                                        kvp.Value.IsBottomBreaklineOmitted = False
                                        kvp.Value.IsTopBreaklineOmitted = curStyle.DefaultOmittedTop
                                    Else
                                        kvp.Value.IsBottomBreaklineOmitted = True
                                        kvp.Value.IsTopBreaklineOmitted = True
                                    End If
                                End If
                            Else
                                If curStyle.Code1 = "DEFAULT" Then
                                    kvp.Value.IsBottomBreaklineOmitted = curStyle.DefaultOmittedBottom
                                    kvp.Value.IsTopBreaklineOmitted = curStyle.DefaultOmittedTop
                                Else
                                    kvp.Value.IsBottomBreaklineOmitted = False
                                    kvp.Value.IsTopBreaklineOmitted = True
                                End If
                            End If
                        Else
                            kvp.Value.IsBottomBreaklineOmitted = True
                            kvp.Value.IsTopBreaklineOmitted = True
                        End If
                    Else
                        If ParentString.ParentSubModel.getSectionStyle.OnlyProcessListedCodePairs = False Then
                            kvp.Value.IsBottomBreaklineOmitted = False
                            kvp.Value.IsTopBreaklineOmitted = True
                        Else
                            kvp.Value.IsBottomBreaklineOmitted = True
                            kvp.Value.IsTopBreaklineOmitted = True
                        End If
                    End If
                End If
            Next

            'This is how you hide or show the other lines
            If ParentString.ParentSubModel.getSectionStyle.AddTopBreaklinesForDisconnectedSections And setupInitialDatum = True Then
                ' Top breaklines are re-enabled only on a first load with
                ' AddTopBreaklinesForDisconnectedSections set and for parent string types 1, 4, 5
                ' or 7, and regions that do not qualify keep the flags set above.
                If LANTERIXApi.Strings.returnStringType(ParentString.StringName) = 1 Or LANTERIXApi.Strings.returnStringType(ParentString.StringName) = 4 Or LANTERIXApi.Strings.returnStringType(ParentString.StringName) = 5 Or LANTERIXApi.Strings.returnStringType(ParentString.StringName) = 7 Then

                    'Obtain a list of the top sub regions based on their current connectivitty (this wont evalutate whether it can be an input once all buildups are considered but gets a rough idea).
                    Dim topSubRegionCodeList As New List(Of String)
                    For Each sdCheck As KeyValuePair(Of String, BELVETECDualSubbaseCheck) In dualSubbaseChecks
                        If Not sdCheck.Value.isDual Then
                            topSubRegionCodeList.Add(sdCheck.Value.mainCode)
                        End If
                    Next

                    ' A layer-1 region has its top breakline shown only when both of its codes
                    ' appear among the mainCode values of checks whose isDual is False; a top
                    ' region L1|L2 qualifies only if L1 and L2 are both in that list.
                    For Each curTopRegion As BELVETECSubRegion In topLayerRegions
                        If topSubRegionCodeList.Contains(curTopRegion.Code1) And topSubRegionCodeList.Contains(curTopRegion.Code2) Then
                            curTopRegion.IsTopBreaklineOmitted = False
                        End If
                    Next
                End If
            End If


        Catch ex As Exception
        End Try
    End Sub

    Public Sub ProcessModelBuilderEdits()

    End Sub

    ''' <summary>
    ''' One draw entity is collected per region in SubRegionList order, and regions that return
    ''' Nothing are skipped.
    ''' </summary>
    Public Function GetRegionDrawEntities() As List(Of Entity)
        Dim regionDrawEntities As New List(Of Entity)

        For Each region As BELVETECSubRegion In SubRegionList
            Dim entity As Entity = region.GetRegionDrawEntity
            If Not entity Is Nothing Then
                regionDrawEntities.Add(entity)
            End If
        Next

        Return regionDrawEntities
    End Function

    ''' <summary>
    ''' The segment and every included breakline are projected with GetProjectedPoint for this
    ''' string, and the method returns True at the first crossing found, in region and then
    ''' breakline order. On a hit it writes the world intersection to intPoint and the breakline's
    ''' certificate Guid to SectionIntersectGUID; with no crossing it returns False and leaves
    ''' intPoint untouched.
    ''' </summary>
    Public Function SegmentIntersectSectionalBreakline(curSegment As segment, ByRef intPoint As BELVETECGeom.point, isEnd As Boolean) As Boolean
        Dim xTransoffset As Double = 0.001
        If isEnd = True Then
            xTransoffset = 0
        End If
        Dim breaklineEntities As New List(Of Entity)
        For Each subRegion As BELVETECSubRegion In SubRegionList
            Dim subRegionBreaklines As List(Of Entity) = subRegion.GetSectionalBreaklines(True)
            If Not subRegionBreaklines Is Nothing Then
                breaklineEntities.AddRange(subRegionBreaklines)
            End If

        Next
        ' P0 and P1 of curSegment are overwritten with projected points, and only their X and Y
        ' enter the 2D intersection test.
        curSegment.P0 = BELVETECSubUtils.GetProjectedPoint(StringName, New ardLibraries.BELVETECGeom.point(curSegment.P0.X, curSegment.P0.Y, curSegment.P0.Z))
        curSegment.P1 = BELVETECSubUtils.GetProjectedPoint(StringName, New ardLibraries.BELVETECGeom.point(curSegment.P1.X, curSegment.P1.Y, curSegment.P1.Z))

        Dim refSegment As New Segment2D(New Point2D(curSegment.P0.X, curSegment.P0.Y), New Point2D(curSegment.P1.X, curSegment.P1.Y))
        For Each entity As LinearPath In breaklineEntities
            ' Only two-vertex breaklines are tested, and XTransform and YTransform are added back
            ' to their vertex X and Y before projecting, which undoes the shift the surface draw
            ' methods subtract.
            If entity.Vertices.Count = 2 Then
                Dim E0 As ardLibraries.BELVETECGeom.point = BELVETECSubUtils.GetProjectedPoint(StringName, New ardLibraries.BELVETECGeom.point(entity.Vertices(0).X + BELVETECViewerSession.curViewerManager.XTransform, entity.Vertices(0).Y + BELVETECViewerSession.curViewerManager.YTransform, entity.Vertices(0).Z))
                Dim E1 As ardLibraries.BELVETECGeom.point = BELVETECSubUtils.GetProjectedPoint(StringName, New ardLibraries.BELVETECGeom.point(entity.Vertices(1).X + BELVETECViewerSession.curViewerManager.XTransform, entity.Vertices(1).Y + BELVETECViewerSession.curViewerManager.YTransform, entity.Vertices(1).Z))

                Dim curSeg As New Segment2D(New Point2D(E0.X, E0.Y), New Point2D(E1.X, E1.Y))
                Dim extersectPoint As Point2D
                If Segment2D.Intersection(refSegment, curSeg, extersectPoint) = True Then

                    ' The projected intersection has no height, so Z is passed as 0. The world
                    ' point is resolved against LANTERIXSection, which only Update sets.
                    Dim worldPoint As ardLibraries.BELVETECGeom.point = BELVETECSubUtils.GetWorldPointFromProjected(LANTERIXSection, New ardLibraries.BELVETECGeom.point(extersectPoint.X, extersectPoint.Y, 0))

                    intPoint = New ardLibraries.BELVETECGeom.point(worldPoint.X, worldPoint.Y, worldPoint.Z)
                    ' The breakline is expected to carry a BELVETECEntityCertificate in
                    ' EntityData, and its Guid is recorded.
                    Dim entCert As BELVETECEntityCertificate = entity.EntityData
                    SectionIntersectGUID = entCert.Guid
                    Return True
                End If
            End If

        Next
        Return False
    End Function

    ''' <summary>
    ''' Each region's breaklines are gathered with the same True argument the intersection test
    ''' uses, so callers get the same set that SegmentIntersectSectionalBreakline checks, in the
    ''' same order.
    ''' </summary>
    Public Function GetIncludedSectionalBreakline() As List(Of Entity)
        Dim breaklineEntities As New List(Of Entity)
        For Each subRegion As BELVETECSubRegion In SubRegionList
            Dim subRegionBreaklines As List(Of Entity) = subRegion.GetSectionalBreaklines(True)
            If Not subRegionBreaklines Is Nothing Then
                breaklineEntities.AddRange(subRegionBreaklines)
            End If
        Next

        Return breaklineEntities
    End Function

    ''' <summary>
    ''' Breaklines are gathered the same way with False, and regions returning Nothing add nothing.
    ''' </summary>
    Public Function GetSectionalBreaklinesDrawEntities() As List(Of Entity)
        Dim breaklineEntities As New List(Of Entity)
        For Each subRegion As BELVETECSubRegion In SubRegionList
            Dim subRegionBreaklines As List(Of Entity) = subRegion.GetSectionalBreaklines(False)
            If Not subRegionBreaklines Is Nothing Then
                breaklineEntities.AddRange(subRegionBreaklines)
            End If
        Next

        Return breaklineEntities
    End Function

    ''' <summary>
    ''' The point source is chosen by name: the sub-model's sampled surface and TOTALMODEL go to
    ''' returnSectionSurfacePoints with False and True respectively, and any other name goes to
    ''' returnSurfaceSectionPoints. The sampled-surface test runs first, so it wins if that name is
    ''' TOTALMODEL.
    ''' </summary>
    Public Function GetExistingSurfaceDrawEntityProjected(surfaceName As String) As Entity
        Dim surfaceDrawEntititys As New List(Of Entity)

        Dim surfacePointList As List(Of BELVETECGeom.point)
        If surfaceName = ParentString.ParentSubModel.SampledSurface Then
            surfacePointList = LANTERIXApi.Strings.returnSectionSurfacePoints(StringName, Chainage, False)

        ElseIf surfaceName = "TOTALMODEL" Then
            surfacePointList = LANTERIXApi.Strings.returnSectionSurfacePoints(StringName, Chainage, True)
        Else
            surfacePointList = LANTERIXApi.Strings.returnSurfaceSectionPoints(surfaceName, StringName, Chainage)
        End If


        If Not surfacePointList Is Nothing Then
            If surfacePointList.Count > 0 Then
                ' Points with X or Y equal to 0 are skipped, the rest are packed to the front of
                ' the array and Take(i) trims the unused tail, so 5 points with one at Y = 0 give
                ' a 4-vertex path. No transform shift, exaggeration or style is applied here, and
                ' if every point is filtered out the result is a path with no vertices rather than
                ' Nothing.
                Dim ColoursArray(surfacePointList.Count - 1) As Point3D
                Dim i As Integer = 0
                For Each point As BELVETECGeom.point In surfacePointList
                    If Not point.X = 0 Then
                        If Not point.Y = 0 Then
                            ColoursArray(i) = New Point3D(point.X, point.Y, point.Z)
                            i += 1
                        End If
                    End If
                Next
                Dim curVect As List(Of Point3D) = ColoursArray.Take(i).ToList

                Dim curSurfaceEntity As New LinearPath(curVect)
                curSurfaceEntity.Selectable = False


                Return curSurfaceEntity
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' This fetches the design surface profile at this chainage, and a Nothing or empty list
    ''' returns Nothing.
    ''' </summary>
    Public Function GetDesignSurfaceDrawEntity() As Entity
        Dim surfaceDrawEntititys As New List(Of Entity)
        Dim surfacePointList As List(Of BELVETECGeom.point)

        surfacePointList = LANTERIXApi.Strings.returnDesignSurfacePoints(StringName, Chainage, False, False)

        If Not surfacePointList Is Nothing Then
            If surfacePointList.Count > 0 Then
                ' SetTransform on the shared viewer manager gets the first returned point, even if
                ' that point is later filtered out for a zero X or Y. XTransform and YTransform
                ' are read only afterwards to shift each kept point, and Z goes through
                ' GetExaggeratedZ instead of being shifted.
                BELVETECViewerSession.curViewerManager.SetTransform(surfacePointList.First.X, surfacePointList.First.Y, surfacePointList.First.Z)

                Dim ColoursArray As New List(Of Point3D)
                For Each point As BELVETECGeom.point In surfacePointList
                    If Not point.X = 0 Then
                        If Not point.Y = 0 Then
                            ColoursArray.Add(New Point3D(point.X - BELVETECViewerSession.curViewerManager.XTransform, point.Y - BELVETECViewerSession.curViewerManager.YTransform, BELVETECViewerSession.curViewerManager.GetExaggeratedZ(point.Z)))
                        End If
                    End If
                Next

                ' The profile is styled with the design surface line style, tagged with this
                ' section's Guid and the parent string name, placed on the designSurface layer and
                ' made unselectable.
                Dim curDSurface As New LinearPath(ColoursArray)
                Dim curStyle As BELVETECSubLineStyle = BELVETECViewerSession.curSubStyles.GetLineStyle(BELVETECViewerSession.curSubStyles.DesignSurfaceLineStyleName)
                curStyle.StyleLinearPath(curDSurface)
                curDSurface.EntityData = New BELVETECEntityCertificate(Guid, BELVETECSubEnums.entityType.designSurfaceProfile, ParentString.StringName)
                curDSurface.LayerName = "designSurface"
                curDSurface.Selectable = False

                Return curDSurface
            End If

        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' This follows GetDesignSurfaceDrawEntity for the existing surface, with the same SetTransform
    ''' call on the first point, zero X or Y filtering and Z exaggeration, but it uses the sampled
    ''' surface line style, the existingSurfaceProfile type and the existingSurface layer.
    ''' </summary>
    Public Function GetExistingSurfaceDrawEntity() As Entity
        Dim surfaceDrawEntitites As New List(Of Entity)

        Dim surfacePointList As List(Of BELVETECGeom.point)
        surfacePointList = LANTERIXApi.Strings.returnExistingSurfacePoints(StringName, Chainage, False)

        If Not surfacePointList Is Nothing Then
            If surfacePointList.Count > 0 Then
                BELVETECViewerSession.curViewerManager.SetTransform(surfacePointList.First.X, surfacePointList.First.Y, surfacePointList.First.Z)

                Dim ColoursArray As New List(Of Point3D)
                For Each point As BELVETECGeom.point In surfacePointList
                    If Not point.X = 0 Then
                        If Not point.Y = 0 Then
                            ColoursArray.Add(New Point3D(point.X - BELVETECViewerSession.curViewerManager.XTransform, point.Y - BELVETECViewerSession.curViewerManager.YTransform, BELVETECViewerSession.curViewerManager.GetExaggeratedZ(point.Z)))
                        End If
                    End If
                Next

                Dim curDSurface As New LinearPath(ColoursArray)
                Dim curStyle As BELVETECSubLineStyle = BELVETECViewerSession.curSubStyles.GetLineStyle(BELVETECViewerSession.curSubStyles.SampledSurfaceLineStyleName)
                curStyle.StyleLinearPath(curDSurface)
                curDSurface.EntityData = New BELVETECEntityCertificate(Guid, BELVETECSubEnums.entityType.existingSurfaceProfile, ParentString.StringName)
                curDSurface.LayerName = "existingSurface"
                curDSurface.Selectable = False

                Return curDSurface
            End If
        End If

        Return Nothing
    End Function

#End Region
End Class
