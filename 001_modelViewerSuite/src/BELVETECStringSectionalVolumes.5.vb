' Part of a sectional-volume class that draws section annotations, runs the volume calculation,
' reports cut, fill, area and stripping totals, and exports feature lines, a surface and COGO
' points. The drawing helpers share one mapping: section X plus baseX, section Y times
' verticalExaggeration plus baseY, and Z set to 0. Each helper returns its own entity list for the
' caller to merge. The export paths pass each point's section X and its section chainage to
' LANTERIXApi.Alignments.returnPoint under StringName, and move the section Y into Z. Calculate
' works in a fixed order: it updates sections one by one, then averages centroids if asked, then
' computes volumes, then materials, then stripping, and finally restores the sections.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports Accord
Imports ArdLibraries.AJEBCADManager
Imports ardLibraries.BELVETECSubdivision
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports LANTERIXApi

Imports modelViewerSuite.clsSurfaceStyle

Imports ArdLibraries
Imports ArdLibraries.BELVETECGeom
Imports ArdLibraries.modPublics
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Operation.Union
Imports point = ArdLibraries.BELVETECGeom.point

Partial Public Class BELVETECStringSectionalVolumes


    ''' <summary>
    ''' Circles go only on the interior points, indices 1 to Count-2, so both end points are
    ''' skipped; with exactly two points the loop runs from 1 to 0 and draws nothing. With five
    ''' points, circles land on indices 1, 2 and 3. When showCodes is set, code labels are drawn for
    ''' every coded point, including the ends. Fewer than two points returns an empty list.
    ''' </summary>
    Private Function DrawCirclesOnDesignPoints(designPoints As List(Of point), verticalExaggeration As Double, color As Color, showCodes As Boolean,
                                               Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0) As List(Of Entity)
        Dim ents As New List(Of Entity)

        If designPoints.Count >= 2 Then
            For i = 1 To designPoints.Count - 2
                ents.AddRange(DrawCircle(designPoints(i), verticalExaggeration, color, baseX, baseY))
            Next
            If showCodes Then
                For i = 0 To designPoints.Count - 1

                    ' The 0.1 lift is added before exaggeration, so on screen the label sits 0.1
                    ' times verticalExaggeration above the point.
                    Dim pt As New point(designPoints(i).X, designPoints(i).Y + 0.1, designPoints(i).Z)
                    If designPoints(i).code <> "" Then
                        ' Labels are drawn in white at height 0.1 and rotated 45 degrees, which
                        ' keeps neighbouring codes from overlapping.
                        ents.AddRange(DrawText(pt, verticalExaggeration, designPoints(i).code.ToString(), Color.White, 0.1, 45, baseX, baseY))
                    End If
                Next
            End If

        End If

        Return ents
    End Function
    ''' <summary>
    ''' Labels the slopes at both ends of the working profile. Each end is classed as cut or fill
    ''' against the base line, and that choice decides which slope pair of the left or right resolve
    ''' details applies. The left side uses points 0, 1 and 2; the right side mirrors this with the
    ''' last three points. Nothing is drawn unless there are more than two points.
    ''' </summary>
    Private Function DrawExtensionPointsAndGrades(sectionData As BELVETECVolumeSection, verticalExaggeration As Double, useSubgradePoints As Boolean,
                                                  Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0, Optional ByVal showText As Boolean = True) As List(Of Entity)
        Dim ents As New List(Of Entity)

        If IsSectionDataValid(sectionData) = False Then
            Return ents
        End If


        Dim designPoints As List(Of point) = sectionData.DesignPoints
        Dim basePoints As List(Of point) = sectionData.BasePoints
        Dim subbasePoints As List(Of point) = sectionData.SubbaseBaseMergePoints

        ' When useSubgradePoints is set, SubbaseBaseMergePoints replaces the design points as the
        ' profile being labelled.
        Dim workingPoints = If(useSubgradePoints, subbasePoints, designPoints)
        Dim leftResolveDatum As BELVETECVolumeSectionResolveDetails = sectionData.LeftResolveDatum
        Dim rightResolveDatum As BELVETECVolumeSectionResolveDetails = sectionData.RightResolveDatum


        Dim factory As New GeometryFactory()
        Dim baseLine As LineString = factory.CreateLineString(VolumeCalculator.ConvertToCoordinateList(basePoints, 0).ToArray())

        ' An end that falls outside the X range of the base line cannot be interpolated, so
        ' IsPointInCut returns False and that end is treated as fill.
        Dim firstPointInCut As Boolean = workingPoints.Count > 1 AndAlso IsPointInCut(workingPoints(0), baseLine)
        Dim lastPointInCut As Boolean = workingPoints.Count > 1 AndAlso IsPointInCut(workingPoints(workingPoints.Count - 1), baseLine)

        If workingPoints.Count > 2 Then
            If firstPointInCut Then

                ' If a resolve slope is set, the resolve segment runs from point 1 to point 0 with
                ' its circle on point 0, and the extension moves inward to run from point 1 to
                ' point 2 with its circle on point 2. With only an extension slope, the extension
                ' takes the outer segment from point 0 to point 1 instead.
                If leftResolveDatum.ResolveSlopeCut <> 0 Then
                    ents.AddRange(DrawResolvePoint(workingPoints(1), workingPoints(0), leftResolveDatum, verticalExaggeration, baseLine, baseX, baseY, showText))
                    If leftResolveDatum.ExtensionSlopeCut <> 0 Then
                        ents.AddRange(DrawExtensionPoint(workingPoints(1), workingPoints(2), leftResolveDatum, verticalExaggeration, True, baseX, baseY, showText))
                    End If

                ElseIf leftResolveDatum.ExtensionSlopeCut <> 0 Then
                    ents.AddRange(DrawExtensionPoint(workingPoints(0), workingPoints(1), leftResolveDatum, verticalExaggeration, True, baseX, baseY, showText))
                End If


            Else
                ' This mirrors the cut branch but tests the fill slopes and passes isCut as False,
                ' so DrawExtensionPoint reads the fill settings.
                If leftResolveDatum.ResolveSlopeFill <> 0 Then
                    ents.AddRange(DrawResolvePoint(workingPoints(1), workingPoints(0), leftResolveDatum, verticalExaggeration, baseLine, baseX, baseY, showText))
                    If leftResolveDatum.ExtensionSlopeFill <> 0 Then
                        ents.AddRange(DrawExtensionPoint(workingPoints(1), workingPoints(2), leftResolveDatum, verticalExaggeration, False, baseX, baseY, showText))
                    End If

                ElseIf leftResolveDatum.ExtensionSlopeFill <> 0 Then
                    ents.AddRange(DrawExtensionPoint(workingPoints(0), workingPoints(1), leftResolveDatum, verticalExaggeration, False, baseX, baseY, showText))
                End If

            End If

        End If

        If workingPoints.Count > 2 Then
            If lastPointInCut Then

                ' On the right the segment direction is reversed, from Count-2 toward Count-1, so
                ' each circle still lands on the outer point of its segment.
                If rightResolveDatum.ResolveSlopeCut <> 0 Then
                    ents.AddRange(DrawResolvePoint(workingPoints(workingPoints.Count - 2), workingPoints(workingPoints.Count - 1), rightResolveDatum, verticalExaggeration, baseLine, baseX, baseY, showText))

                    If rightResolveDatum.ExtensionSlopeCut <> 0 Then
                        ents.AddRange(DrawExtensionPoint(workingPoints(workingPoints.Count - 2), workingPoints(workingPoints.Count - 3), rightResolveDatum, verticalExaggeration, True, baseX, baseY, showText))
                    End If
                ElseIf rightResolveDatum.ExtensionSlopeCut <> 0 Then
                    ents.AddRange(DrawExtensionPoint(workingPoints(workingPoints.Count - 1), workingPoints(workingPoints.Count - 2), rightResolveDatum, verticalExaggeration, True, baseX, baseY, showText))
                End If

            Else
                If rightResolveDatum.ResolveSlopeFill <> 0 Then
                    ents.AddRange(DrawResolvePoint(workingPoints(workingPoints.Count - 2), workingPoints(workingPoints.Count - 1), rightResolveDatum, verticalExaggeration, baseLine, baseX, baseY, showText))

                    If rightResolveDatum.ExtensionSlopeFill <> 0 Then
                        ents.AddRange(DrawExtensionPoint(workingPoints(workingPoints.Count - 2), workingPoints(workingPoints.Count - 3), rightResolveDatum, verticalExaggeration, False, baseX, baseY, showText))
                    End If
                ElseIf rightResolveDatum.ExtensionSlopeFill <> 0 Then
                    ents.AddRange(DrawExtensionPoint(workingPoints(workingPoints.Count - 1), workingPoints(workingPoints.Count - 2), rightResolveDatum, verticalExaggeration, False, baseX, baseY, showText))
                End If

            End If

        End If

        Return ents

    End Function

    ''' <summary>
    ''' A point is in cut when it lies strictly below the base line at the same X. For example, with
    ''' the base line at Y 100 where X is 5, a point at (5, 99.5) is cut. A point exactly on the
    ''' line, or beyond the line's ends, counts as fill.
    ''' </summary>
    Private Function IsPointInCut(designPoint As point, baseLine As LineString) As Boolean
        Dim baseY As Double? = InterpolateYOnLine(baseLine, designPoint.X)

        If baseY.HasValue Then
            Return designPoint.Y < baseY.Value
        End If

        Return False
    End Function
    ''' <summary>
    ''' Draws a yellow circle on point2 and, when text is on, a percentage label at the midpoint of
    ''' the segment. If the matching UseCurrentSlope flag is set, the figure is the measured slope
    ''' from point1 to point2; otherwise it is the configured extension slope. For example, from (0,
    ''' 100) to (4, 99) the measured slope is -25.00%.
    ''' </summary>
    Private Function DrawExtensionPoint(point1 As point, point2 As point, resolveDetails As BELVETECVolumeSectionResolveDetails, verticalExaggeration As Double, isCut As Boolean,
                                        Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0, Optional ByVal showText As Boolean = True) As List(Of Entity)
        Dim ents As New List(Of Entity)
        Dim slopeToUse As Double
        If isCut Then
            slopeToUse = If(resolveDetails.UseCurrentSlopeCut, CalculateCurrentSlope(point1, point2), resolveDetails.ExtensionSlopeCut)
        Else
            slopeToUse = If(resolveDetails.UseCurrentSlopeFill, CalculateCurrentSlope(point1, point2), resolveDetails.ExtensionSlopeFill)
        End If

        ents.AddRange(DrawCircle(point2, verticalExaggeration, Color.Yellow, baseX, baseY))
        If showText = True Then
            ' The label needs a nonzero configured extension slope for the active side, even when
            ' the measured slope is the one displayed.
            If (isCut AndAlso resolveDetails.ExtensionSlopeCut <> 0) OrElse (Not isCut AndAlso resolveDetails.ExtensionSlopeFill <> 0) Then
                Dim labelX As Double = (point1.X + point2.X) / 2
                Dim labelY As Double = (point1.Y + point2.Y) / 2
                ents.AddRange(DrawText(New point(labelX, labelY), verticalExaggeration, String.Format("{0:F2}%", slopeToUse), Color.White, 0.1, 0, baseX, baseY))
            End If
        End If


        Return ents
    End Function

    ''' <summary>
    ''' The label always shows the measured slope from point1 to point2, never a value from
    ''' resolveDetails. Direction sets the sign: going from (2, 100) to (0, 101) gives a deltaY of 1
    ''' over a deltaX of -2, which prints -50.00%.
    ''' </summary>
    Private Function DrawResolvePoint(point1 As point, point2 As point, resolveDetails As BELVETECVolumeSectionResolveDetails,
                                      verticalExaggeration As Double, baseLine As LineString,
                                      Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0, Optional ByVal showText As Boolean = True) As List(Of Entity)

        Dim ents As New List(Of Entity)
        Dim deltaY As Double = point2.Y - point1.Y
        Dim deltaX As Double = point2.X - point1.X
        Dim slopeToUse As Double = deltaY / deltaX * 100

        ents.AddRange(DrawCircle(point2, verticalExaggeration, Color.Yellow, baseX, baseY))
        If showText Then
            Dim labelX As Double = (point1.X + point2.X) / 2
            Dim labelY As Double = (point1.Y + point2.Y) / 2
            ents.AddRange(DrawText(New point(labelX, labelY), verticalExaggeration, String.Format("{0:F2}%", slopeToUse), Color.White, 0.1, 0, baseX, baseY))
        End If


        Return ents
    End Function

    Private Function DrawCircle(point As point, verticalExaggeration As Double, color As Color,
                                Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0) As List(Of Entity)
        Dim ents As New List(Of Entity)

        ' Only Y is exaggerated, and the circle radius of 0.05 is in drawing units, so markers
        ' keep the same size whatever the exaggeration.
        Dim p1 As New Point3D(point.X + baseX, point.Y * verticalExaggeration + baseY, 0)
        Dim c1 As New Circle(p1, 0.05)
        c1.Color = color
        c1.ColorMethod = colorMethodType.byLayer
        c1.LineWeight = 2
        c1.LineWeightMethod = colorMethodType.byLayer
        ents.Add(c1)

        Return ents
    End Function

    Private Function DrawText(point As point, verticalExaggeration As Double, text As String, color As Color, Optional textHeight As Double = 0.1, Optional ByVal angleInDegrees As Double = 0,
                              Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0) As List(Of Entity)
        Dim ents As New List(Of Entity)

        Dim p1 As New Point3D(point.X + baseX, point.Y * verticalExaggeration + baseY, 0)
        Dim t1 As New Text(p1, text, textHeight)
        t1.Color = color
        t1.ColorMethod = colorMethodType.byLayer

        Try
            ' Degrees are converted to radians, so 45 becomes about 0.7854, and the text is
            ' rotated about the Z axis through its own insertion point. If the rotation throws,
            ' the exception is swallowed and the text is still added, just unrotated.
            Dim angleInRadians As Double = angleInDegrees * Math.PI / 180.0
            t1.Rotate(angleInRadians, Vector3D.AxisZ, p1)
        Catch ex As Exception

        End Try

        ents.Add(t1)

        Return ents
    End Function

    ''' <summary>
    ''' Returns the grade as a percentage of rise over run. For example, (0, 10) to (5, 11) gives
    ''' 20. A vertical segment returns 0 instead of dividing by zero.
    ''' </summary>
    Private Function CalculateCurrentSlope(point1 As point, point2 As point) As Double
        If point1.X = point2.X Then
            Return 0
        Else
            Return (point2.Y - point1.Y) / (point2.X - point1.X) * 100
        End If
    End Function


    ''' <summary>
    ''' Adds up each section's StrippingVolume. If sections is Nothing, the result is 0.
    ''' </summary>
    Public Function GetStrippingVolume() As Double
        If sections IsNot Nothing Then
            Dim total As Double = 0.0
            For Each sect In sections
                total = total + sect.StrippingVolume
            Next
            Return total
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the stored total as it stands; nothing is recomputed here.
    ''' </summary>
    Public Function GetTotalCutVolume() As Double
        Return totalCutVolume
    End Function

    Public Function GetTotalFillVolume() As Double
        Return totalFillVolume
    End Function
    ''' <summary>
    ''' The first section whose Chainage exactly equals the argument is used. Because this is an
    ''' exact Double comparison, the chainage must match the stored value precisely. When no section
    ''' matches, the result is 0.
    ''' </summary>
    Public Function GetSectionTotaLCutVolume(chainage As Double) As Double
        Dim volumeSect As BELVETECVolumeSection = (From sect As BELVETECVolumeSection In sections
                                                  Where sect.Chainage = chainage).FirstOrDefault()
        If volumeSect IsNot Nothing Then
            Return volumeSect.TotalCutVolume
        Else
            Return 0.0
        End If
    End Function

    ''' <summary>
    ''' This uses the same exact-chainage lookup as the cut query and also returns 0 when no section
    ''' matches.
    ''' </summary>
    Public Function GetSectionTotalFillVolume(chainage As Double) As Double
        Dim volumeSect As BELVETECVolumeSection = (From sect As BELVETECVolumeSection In sections
                                                  Where sect.Chainage = chainage).FirstOrDefault()
        If volumeSect IsNot Nothing Then
            Return volumeSect.TotalFillVolume
        Else
            Return 0.0
        End If
    End Function
    ''' <summary>
    ''' The lookup matches the other per-section queries, but this returns the section's cut area
    ''' rather than its volume.
    ''' </summary>
    Public Function GetSectionTotalCutArea(chainage As Double) As Double
        Dim volumeSect As BELVETECVolumeSection = (From sect As BELVETECVolumeSection In sections
                                                  Where sect.Chainage = chainage).FirstOrDefault()
        If volumeSect IsNot Nothing Then
            Return volumeSect.TotalCutArea
        Else
            Return 0.0
        End If
    End Function
    ''' <summary>
    ''' The lookup matches the other per-section queries, but this returns the section's fill area
    ''' rather than its volume.
    ''' </summary>
    Public Function GetSectionTotalFillArea(chainage As Double) As Double
        Dim volumeSect As BELVETECVolumeSection = (From sect As BELVETECVolumeSection In sections
                                                  Where sect.Chainage = chainage).FirstOrDefault()
        If volumeSect IsNot Nothing Then
            Return volumeSect.TotalFillArea
        Else
            Return 0.0
        End If
    End Function

    Public Sub Calculate(Optional ByVal onlyThatRequireUpdate As Boolean = True)
        ' IsSubgradeRegionEnd is set whenever any surface resolve ranges exist.
        If SurfaceResolveRanges.Count > 0 Then
            IsSubgradeRegionEnd = True
        Else
            IsSubgradeRegionEnd = False
        End If

        ' The calculator is created on first use. DrawExtensionPointsAndGrades also calls
        ' VolumeCalculator to build its base line.
        If VolumeCalculator Is Nothing Then
            VolumeCalculator = New BELVETECSectionalVolumesCalculator
        End If

        ' Declared once outside the loop, so the same variable is passed to every section's
        ' resolve and subgrade volume calls.
        Dim subSection As BELVETECSubSection = Nothing
        For secInd = 0 To sections.Count - 1
            Dim sect = sections(secInd)
            ' By default only sections flagged RequiresUpdate are recomputed; passing False
            ' recomputes every section.
            If (onlyThatRequireUpdate = False OrElse sect.RequiresUpdate = True) Then
                CalculateSectionPointsAndResolve(sect, subSection)
                If sect.IsValid Then
                    If isSubgradeCalculation = True Then
                        If sect.ContainsStripping Then
                            ' The stripping polygon spans the original base points and the base
                            ' points. It is then clipped to an extents polygon built from the
                            ' design points and the subbase merge points.
                            sect.StrippingPolygon = CreateClosedPolygon(sect.OgBasePoints, sect.BasePoints)
                            Dim extentsPoly = CreateExtentsPolygonFromPoints(sect.DesignPoints, sect.SubbaseBaseMergePoints)
                            ClipPolygonToExtents(sect.StrippingPolygon, extentsPoly)
                        End If
                        CalculateSubgradeVolumes(sect, subSection)
                    Else
                        CalculateStandardVolumes(sect)
                    End If
                    ' The flag is cleared only for valid sections, so an invalid section is
                    ' attempted again on the next default run.
                    sect.RequiresUpdate = False
                End If
            End If
        Next

        ' Centroids are averaged before the volume pass, which receives ApplyCurvatureCorrection
        ' as its first argument.
        If ApplyCurvatureCorrection = True Then
            CalculateAverageCentroids()
        End If

        ' Any CalculationMethod other than these two skips this volume step, while materials and
        ' stripping still run.
        If CalculationMethod = BELVETECSectionVolumeMethod.averageEndArea Then
            CalculateVolumesAverageEndArea(ApplyCurvatureCorrection, True)
        ElseIf CalculationMethod = BELVETECSectionVolumeMethod.prismoidal Then
            CalculateVolumesPrismoidal(ApplyCurvatureCorrection, False)
        End If
        CalculateMaterialVolumes()
        CalculateStrippingVolumes()
        ' RestoreSections runs last, after all totals have been computed from the section data.
        RestoreSections()


    End Sub


    ''' <summary>
    ''' Old polylines tagged "AJEBSUBPOLYSECT|" plus the point type are deleted first, then the
    ''' shared entititesToCreate list is cleared and refilled with one polyline per non-empty
    ''' feature line. Layers are created before drawEntites runs, and both are skipped when no lines
    ''' were built.
    ''' </summary>
    Public Sub OutputPolylines(pointType As BELVETECSectionPointType, flatten As Boolean, prefix As String)
        Dim lineList As List(Of featureLine) = GetFeatureLines(pointType)
        Dim layerNames As New List(Of String)

        deleteEntities("AJEBSUBPOLYSECT|" & pointType.ToString())
        entititesToCreate.Clear()

        If lineList IsNot Nothing Then
            For Each ln In lineList
                If ln IsNot Nothing AndAlso ln.pointList.Count > 0 Then
                    Dim pointList As New List(Of point)
                    For Each pt In ln.pointList
                        ' Flattening keeps plan X and Y and zeroes Z. Otherwise the elevation set
                        ' by GetFeatureLines is kept in Z.
                        If flatten Then
                            pointList.Add(New point(pt.X, pt.Y, 0))
                        Else
                            pointList.Add(New point(pt.X, pt.Y, pt.Z))
                        End If
                    Next
                    ' Named lines get their own layer. For example, prefix "SUB", line "EP_0" and
                    ' flatten give "2D-SUB-EP_0". A line with no name goes on layer "0".
                    Dim layerName As String = "0"
                    Dim bsName = ln.name
                    If String.IsNullOrEmpty(bsName) = False Then
                        If flatten Then
                            layerName = "2D-" & prefix & "-" & ln.name
                        Else
                            layerName = "3D-" & prefix & "-" & ln.name
                        End If
                    End If
                    If Not layerNames.Contains(layerName) Then
                        layerNames.Add(layerName)
                    End If

                    Dim pline As New ardLibraries.AJEBCADEntity_Polyline3D(pointList, layerName, "AJEBSUBPOLYSECT|" & pointType.ToString())
                    entititesToCreate.Add(pline)
                End If

            Next
        End If


        If entititesToCreate.Count > 0 Then
            AJEBCADUtilities.createLayers(layerNames)
            drawEntites()
        End If
    End Sub


    ''' <summary>
    ''' Takes the substring's subsection at the chainage and asks each subregion for a 2D draw
    ''' entity using the extents polygon of the volume section at that chainage. Subregions that
    ''' return Nothing are skipped. A Nothing substring yields an empty list.
    ''' </summary>
    Private Function GetSubgradeEntities(curSubString As BELVETECSubString, chainage As Double, verticalExaggeration As Double,
                                         Optional ByVal baseX As Double = 0, Optional ByVal baseY As Double = 0) As List(Of Entity)
        Dim ents As New List(Of Entity)

        If curSubString IsNot Nothing Then
            Dim subSection As BELVETECSubSection = curSubString.GetSubSection(chainage)
            Dim volumeSection As BELVETECVolumeSection = GetSection(chainage)

            For Each subreg In subSection.SubRegionList
                Dim ent = subreg.GetRegion2DDrawEntity(verticalExaggeration, volumeSection.ExtentsPolygon, baseX, baseY)
                If ent IsNot Nothing Then
                    ents.Add(ent)
                End If
            Next
        End If

        Return ents

    End Function

    ''' <summary>
    ''' Chains coded points across consecutive sections into feature lines keyed by code. A line
    ''' closes at the first section that lacks its code. If the code reappears later, a new line
    ''' starts with the next suffix. For example, "EP" present in sections 0 to 2, absent in 3 and
    ''' present in 4 to 5 gives "EP_0" with three points and "EP_1" with two. Any point type other
    ''' than design reads SubbaseBaseMergePoints.
    ''' </summary>
    Private Function GetFeatureLines(pointType As BELVETECSectionPointType) As List(Of featureLine)
        Dim activeLines As New Dictionary(Of String, featureLine)()
        Dim duplicateCheck As New Dictionary(Of String, Integer)()
        Dim completedLines As New List(Of featureLine)()

        For secIndex = 0 To sections.Count - 1 Step 1
            Dim sect = sections(secIndex)
            Dim allPoints As New List(Of point)

            If pointType = BELVETECSectionPointType.design Then
                For Each pt In sect.DesignPoints
                    allPoints.Add(pt.clone)
                Next
            Else
                For Each pt In sect.SubbaseBaseMergePoints
                    allPoints.Add(pt.clone)
                Next
            End If

            Dim sectionCodes As New HashSet(Of String)()

            For Each pt In allPoints
                ' The section's chainage is stamped on each point so the final plan conversion
                ' knows where along the string it lies.
                pt.chainage = sect.Chainage
                Dim pointCode As String = pt.code

                ' Uncoded points are never added to any line. Two points with the same code in one
                ' section both join the same line.
                If pt.code <> "" Then
                    sectionCodes.Add(pointCode)

                    If Not activeLines.ContainsKey(pointCode) Then
                        Dim duplicateIndex As Integer
                        If duplicateCheck.ContainsKey(pointCode) Then
                            duplicateIndex = duplicateCheck(pointCode)
                            duplicateCheck(pointCode) += 1
                        Else
                            duplicateIndex = 0
                            duplicateCheck(pointCode) = 1
                        End If
                        Dim newLine As New featureLine(pointCode & "_" & duplicateIndex.ToString()) With {
                        .name = pointCode & "_" & duplicateIndex.ToString()
                    }
                        activeLines(pointCode) = newLine
                    End If

                    activeLines(pointCode).pointList.Add(pt)
                End If


            Next

            ' Keys are collected first and removed afterwards, because removing from a Dictionary
            ' while enumerating its Keys would throw.
            Dim linesToRemove As New List(Of String)

            For Each codeInd As String In activeLines.Keys
                If sectionCodes.Contains(codeInd) = False Then
                    completedLines.Add(activeLines(codeInd))
                    linesToRemove.Add(codeInd)
                End If
            Next


            For Each codeInd As String In linesToRemove
                activeLines.Remove(codeInd)
            Next

        Next

        ' Lines that are still open after the last section are closed here.
        For Each codeInd As String In activeLines.Keys
            completedLines.Add(activeLines(codeInd))
        Next

        For Each featLine In completedLines
            For Each pt In featLine.pointList
                Dim ptObj As point
                ' The elevation is moved into Z before Y is overwritten with the plan Y; reversing
                ' these two assignments would lose the elevation.
                LANTERIXApi.Alignments.returnPoint(Me.StringName, pt.chainage, pt.X, ptObj)
                pt.X = ptObj.X
                pt.Z = pt.Y
                pt.Y = ptObj.Y
            Next
        Next

        Return completedLines
    End Function

    Public Sub OutputSurface(applyBdyRetraction As Boolean, triLength As Double)
        ' The surface style comes from the saved defaults and falls back to "Standard" when it is
        ' empty.
        Dim surfstyle As String = zdat.myDefaults.cboSurfaceStyleAUTOCADBM
        If surfstyle = "" Then
            surfstyle = "Standard"
        End If

        Dim surfName = Me.StringName
        ' The surface is named after StringName and built from GetSurfacePoints. Boundary
        ' retraction with triLength is applied afterwards only when it is requested.
        LANTERIXApi.Utilities.CreateLANTERIXSurface("SUBSECT-", surfName, GetSurfacePoints, True, False, Nothing, surfstyle, Nothing, Nothing, Nothing)

        If applyBdyRetraction = True Then
            Dim bdyClean As New BELVETECSurfaceBoundaryCleanup(surfName, triLength, True, "")
            bdyClean.ApplyBoundaryRetraction(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Always uses SubbaseBaseMergePoints, converted to plan position with the section elevation in
    ''' Z and the point code kept.
    ''' </summary>
    Public Function GetSurfacePoints() As List(Of point)
        Dim surfPts As New List(Of point)

        For Each sect In sections
            Dim basePts = sect.SubbaseBaseMergePoints
            For Each pt In basePts
                Dim ptObj As point
                LANTERIXApi.Alignments.returnPoint(Me.StringName, sect.Chainage, pt.X, ptObj)
                ptObj.Z = pt.Y
                ptObj.code = pt.code


                surfPts.Add(ptObj)

            Next
        Next


        Return surfPts
    End Function

    Public Sub OutputCogoPoints(pointType As BELVETECSectionPointType)
        Dim tempPoints As New List(Of point)

        For Each sect In sections

            Dim allPoints As List(Of point) = Nothing
            ' Only the design and subbase point types select a point list.
            If pointType = BELVETECSectionPointType.design Then
                allPoints = sect.DesignPoints
            ElseIf pointType = BELVETECSectionPointType.subbase Then
                allPoints = sect.SubbaseBaseMergePoints
            End If

            For Each pt In allPoints
                Dim ptObj As point
                LANTERIXApi.Alignments.returnPoint(Me.StringName, sect.Chainage, pt.X, ptObj)
                ptObj.Z = pt.Y
                ptObj.code = pt.code


                tempPoints.Add(ptObj)
            Next

        Next

        Dim frmAddCogoPoints As New AJEBfrmSubExportCogoPoints(tempPoints)
        If pointType = BELVETECSectionPointType.design Then
            ' Design points get "SO" as the default point code in the dialog. The dialog is shown
            ' modally through AutoCAD.
            frmAddCogoPoints.txtPointCode.Text = "SO"
        End If
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmAddCogoPoints)

    End Sub

    ''' <summary>
    ''' Returns the material's total as a boxed Double when MaterialTotals holds the name, and
    ''' Nothing otherwise, so callers can tell a missing material from a zero total.
    ''' </summary>
    Private Function GetTotalMaterial(materialName As String) As Object
        Dim nT
        Dim matVol As Double
        If MaterialTotals.TryGetValue(materialName, matVol) Then
            nT = matVol
        End If


        Return nT
    End Function


End Class
