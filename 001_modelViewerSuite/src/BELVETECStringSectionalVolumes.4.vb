' Builds Eyeshot CAD entities for a cross-section: cut, fill, stripping and subgrade polygons, the
' design, ground and subgrade lines, design-point markers, extension points, tables and a chainage
' label. DrawSectionForGrid returns the entities for one section offset to a grid cell at
' baseX/baseY. DrawSection looks up a section by chainage in the class-level sections list, fills
' a Design control, then zoom-fits and refreshes it. Both paths use the same private helpers,
' which add baseX to X and multiply Y by the vertical exaggeration before adding baseY. The
' class-level isSubgradeCalculation flag decides whether difference polygons and subgrade
' extension points are drawn and whether fill polygons are skipped.
Imports devDept

Partial Public Class BELVETECStringSectionalVolumes

#Region "PROPERTIES"


#End Region 'PROPERTIES

#Region "PUBLIC: METHODS"
    ''' <summary>
    ''' Returns an empty list for Nothing. A section that is not valid but has more than two base
    ''' points gets only its green ground line. A valid section first gets all its geometry. The
    ''' bounding box of that geometry then positions the tables and the chainage label, so those
    ''' items never enlarge the box they are placed around.
    ''' </summary>
    Public Function DrawSectionForGrid(curString As BELVETECSubString, sectionData As BELVETECVolumeSection, settings As BELVETECSectionalVolumesGridViewSettings, baseX As Double, baseY As Double) As List(Of Eyeshot.Entities.Entity)
        Dim entitiesList As New List(Of Eyeshot.Entities.Entity)

        If sectionData IsNot Nothing AndAlso sectionData.IsValid Then
            If settings.ShowPolygons Then entitiesList.AddRange(DrawPolygons(sectionData, settings.PolygonCutColor, settings.PolygonFillColor, settings.StrippingColor, settings.VerticalExaggeration, baseX, baseY))
            If isSubgradeCalculation AndAlso settings.ShowPolygons Then entitiesList.AddRange(DrawDifferencePolygons(sectionData, settings.VerticalExaggeration, baseX, baseY))
            If settings.ShowDesignLine Then entitiesList.AddRange(DrawSectionLine(sectionData.DesignPoints, settings.DesignLineColor, settings.VerticalExaggeration, baseX, baseY))

            ' When original base points exist, the current BasePoints line is drawn light green
            ' and the original line green. Otherwise BasePoints alone is drawn green.
            If sectionData.OgBasePoints.Count > 0 Then
                entitiesList.AddRange(DrawSectionLine(sectionData.BasePoints, Drawing.Color.LightGreen, settings.VerticalExaggeration, baseX, baseY))
                entitiesList.AddRange(DrawSectionLine(sectionData.OgBasePoints, Drawing.Color.Green, settings.VerticalExaggeration, baseX, baseY))
            Else
                entitiesList.AddRange(DrawSectionLine(sectionData.BasePoints, Drawing.Color.Green, settings.VerticalExaggeration, baseX, baseY))
            End If

            If settings.ShowSubgradeLine Then entitiesList.AddRange(DrawSectionLine(sectionData.SubbaseBaseMergePoints, settings.SubgradeLineColor, settings.VerticalExaggeration, baseX, baseY))
            entitiesList.AddRange(DrawCirclesOnDesignPoints(sectionData.DesignPoints, settings.VerticalExaggeration, Drawing.Color.LightBlue, settings.ShowDesignCodes, baseX, baseY))
            entitiesList.AddRange(DrawExtensionPointsAndGrades(sectionData, settings.VerticalExaggeration, False, baseX, baseY, False))
            ' In a subgrade calculation this adds extension points with the subgrade flag set to
            ' True. The last argument is False here, whereas DrawSection passes True.
            If (isSubgradeCalculation) Then entitiesList.AddRange(DrawExtensionPointsAndGrades(sectionData, settings.VerticalExaggeration, True, baseX, baseY, False)) Else entitiesList.AddRange(DrawExtensionPointsAndGrades(sectionData, settings.VerticalExaggeration, False, baseX, baseY, False))
            ' Material entities are looked up for this sub-string at the section's chainage and
            ' offset into the same grid cell.
            If settings.ShowMaterials Then entitiesList.AddRange(GetSubgradeEntities(curString, sectionData.Chainage, settings.VerticalExaggeration, baseX, baseY))

            ' The box covers only the entities gathered so far, so it must be computed before
            ' tables and label are added.
            Dim boundingBox As (minX As Double, minY As Double, maxX As Double, maxY As Double) = CalculateBoundingBox(entitiesList)
            Dim minX As Double = boundingBox.minX
            Dim minY As Double = boundingBox.minY
            Dim maxX As Double = boundingBox.maxX
            Dim maxY As Double = boundingBox.maxY

            ' Both tables take their anchor from the box edges plus offsets in settings. The
            ' materials table sits to the right of maxX, and the cut/fill table starts at minX.
            ' Both sit relative to maxY.
            If settings.ShowMaterialsTable Then entitiesList.AddRange(DrawMaterialsTable(sectionData, baseX, baseY, minX, minY, maxX, maxY, settings))
            If settings.ShowCutFillTable Then entitiesList.AddRange(DrawCutFillTable(sectionData, baseX, baseY, minX, minY, maxX, maxY, settings))

            ' The label is centred horizontally under the geometry. For example, with minX 10,
            ' maxX 50, minY -5 and padding 2, the TopCenter anchor is at (30, -7), so the text
            ' hangs below the section.
            Dim chainageCenterX As Double = (minX + maxX) / 2.0
            Dim chainageTextY As Double = minY - settings.ChainagePadding
            ' Chainage is always shown with three decimals, for example 1234.5 becomes "1234.500",
            ' wrapped in the configured prefix and suffix.
            Dim chainageText As String = $"{settings.ChainagePrefix}{sectionData.Chainage.ToString("0.000")}{settings.ChainageSuffix}"

            Dim chainageTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(chainageCenterX, chainageTextY, 0), chainageText, settings.ChainageTextSize) With {
                .Alignment = Eyeshot.Entities.Text.alignmentType.TopCenter,
                .Color = Drawing.Color.White,
                .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
            }
            entitiesList.Add(chainageTextEntity)

        ElseIf sectionData IsNot Nothing AndAlso sectionData.BasePoints.Count > 2 Then
            entitiesList.AddRange(DrawSectionLine(sectionData.BasePoints, Drawing.Color.Green, settings.VerticalExaggeration, baseX, baseY))

        End If

        Return entitiesList
    End Function
    ''' <summary>
    ''' Returns the extremes over every vertex of every entity whose Vertices is not Nothing. If no
    ''' entity supplies a vertex, the tuple keeps its starting values: Double.MaxValue for the
    ''' minima and Double.MinValue for the maxima.
    ''' </summary>
    Private Function CalculateBoundingBox(entities As List(Of Eyeshot.Entities.Entity)) As (minX As Double, minY As Double, maxX As Double, maxY As Double)
        Dim minX As Double = Double.MaxValue
        Dim minY As Double = Double.MaxValue
        Dim maxX As Double = Double.MinValue
        Dim maxY As Double = Double.MinValue

        For Each entity As Eyeshot.Entities.Entity In entities
            If entity.Vertices IsNot Nothing Then
                Dim vertices As List(Of Geometry.Point3D) = entity.Vertices.ToList()
                For Each vertex As Geometry.Point3D In vertices
                    minX = Math.Min(minX, vertex.X)
                    minY = Math.Min(minY, vertex.Y)
                    maxX = Math.Max(maxX, vertex.X)
                    maxY = Math.Max(maxY, vertex.Y)
                Next
            End If
        Next

        Return (minX, minY, maxX, maxY)
    End Function
    ''' <summary>
    ''' Lists each material whose area rounds above zero at three decimals. Rows are top-left
    ''' aligned, starting at (maxX + X offset, maxY + Y offset) and moving down. Entries are listed
    ''' in the dictionary's enumeration order.
    ''' </summary>
    Private Function DrawMaterialsTable(sectionData As BELVETECVolumeSection, baseX As Double, baseY As Double, minX As Double, minY As Double, maxX As Double, maxY As Double, settings As BELVETECSectionalVolumesGridViewSettings) As List(Of Eyeshot.Entities.Entity)
        Dim tableEntities As New List(Of Eyeshot.Entities.Entity)
        Dim startX As Double = maxX + settings.MaterialsTableXOffset
        Dim startY As Double = maxY + settings.MaterialsTableYOffset
        Dim yOffset As Double = 0
        ' Rows advance by 1.5 × rowHeight, which is 1.65 × text size. With text size 2, successive
        ' rows sit at startY, startY - 3.3, startY - 6.6, and so on.
        Dim rowHeight As Double = settings.MaterialsTableTextSize * 1.1

        For Each kvp As KeyValuePair(Of String, Double) In sectionData.MaterialAreas
            ' An area such as 0.0004 rounds to 0 and is omitted. Because yOffset grows only for
            ' written rows, omitted materials leave no gaps.
            If Math.Round(kvp.Value, 3) > 0 Then
                Dim materialText As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY - yOffset, 0), $"{kvp.Key}: {kvp.Value:F3} m²", settings.MaterialsTableTextSize) With {
                .Alignment = Eyeshot.Entities.Text.alignmentType.TopLeft,
                .Color = settings.TablesColor,
                .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
            }
                tableEntities.Add(materialText)
                yOffset += rowHeight * 1.5
            End If
        Next

        Return tableEntities
    End Function
    ''' <summary>
    ''' Writes six fixed rows: cut and fill area, cut and fill volume, and stripping area and
    ''' volume. Each value has two decimals. The rows are baseline-left aligned from (minX + X
    ''' offset, maxY + Y offset). They step down by 1.5 × rowHeight, so with text size 1 the rows
    ''' fall at startY minus 0, 1.65, 3.3, 4.95, 6.6 and 8.25.
    ''' </summary>
    Private Function DrawCutFillTable(sectionData As BELVETECVolumeSection, baseX As Double, baseY As Double, minX As Double, minY As Double, maxX As Double, maxY As Double, settings As BELVETECSectionalVolumesGridViewSettings) As List(Of Eyeshot.Entities.Entity)
        Dim tableEntities As New List(Of Eyeshot.Entities.Entity)
        Dim startX As Double = minX + settings.CutFillTableXOffset
        Dim startY As Double = maxY + settings.CutFillTableYOffset

        Dim cutAreaText As String = $"Cut Area: {sectionData.TotalCutArea:F2} m²"
        Dim fillAreaText As String = $"Fill Area: {sectionData.TotalFillArea:F2} m²"
        Dim cutVolumeText As String = $"Cut Volume: {sectionData.TotalCutVolume:F2} m³"
        Dim fillVolumeText As String = $"Fill Volume: {sectionData.TotalFillVolume:F2} m³"
        Dim strippingAreaText As String = $"Stripping Area: {sectionData.StrippingArea:F2} m²"
        Dim strippingVolumeText As String = $"Stripping Volume: {sectionData.StrippingVolume:F2} m³"

        Dim rowHeight As Double = settings.CutFillTableTextSize * 1.1

        Dim cutAreaTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY, 0), cutAreaText, settings.CutFillTableTextSize) With {
            .Alignment = Eyeshot.Entities.Text.alignmentType.BaselineLeft,
            .Color = settings.TablesColor,
            .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        }
        tableEntities.Add(cutAreaTextEntity)

        Dim fillAreaTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY - (rowHeight * 1.5), 0), fillAreaText, settings.CutFillTableTextSize) With {
            .Alignment = Eyeshot.Entities.Text.alignmentType.BaselineLeft,
            .Color = settings.TablesColor,
            .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        }
        tableEntities.Add(fillAreaTextEntity)

        Dim cutVolumeTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY - (rowHeight * 3), 0), cutVolumeText, settings.CutFillTableTextSize) With {
            .Alignment = Eyeshot.Entities.Text.alignmentType.BaselineLeft,
            .Color = settings.TablesColor,
            .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        }
        tableEntities.Add(cutVolumeTextEntity)

        Dim fillVolumeTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY - (rowHeight * 4.5), 0), fillVolumeText, settings.CutFillTableTextSize) With {
            .Alignment = Eyeshot.Entities.Text.alignmentType.BaselineLeft,
            .Color = settings.TablesColor,
            .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        }
        tableEntities.Add(fillVolumeTextEntity)

        Dim strippingAreaTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY - (rowHeight * 6), 0), strippingAreaText, settings.CutFillTableTextSize) With {
                  .Alignment = Eyeshot.Entities.Text.alignmentType.BaselineLeft,
                  .Color = settings.TablesColor,
                  .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        }
        tableEntities.Add(strippingAreaTextEntity)

        Dim strippingVolumeTextEntity As New Eyeshot.Entities.Text(New Geometry.Point3D(startX, startY - (rowHeight * 7.5), 0), strippingVolumeText, settings.CutFillTableTextSize) With {
                  .Alignment = Eyeshot.Entities.Text.alignmentType.BaselineLeft,
                  .Color = settings.TablesColor,
                  .ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        }
        tableEntities.Add(strippingVolumeTextEntity)


        Return tableEntities
    End Function
    ''' <summary>
    ''' Clears the control, then draws the section whose chainage matches. Two lists are kept.
    ''' drawingEntitiesList holds everything shown. cadEntitiesList drives ZoomFit, and it leaves
    ''' out the ground lines and the centre marker, so the view frames the design geometry rather
    ''' than the full terrain line.
    ''' </summary>
    Public Sub DrawSection(design1 As Eyeshot.Control.Design, showPolygons As Boolean, showSubgradeLine As Boolean, showDesignLine As Boolean, showDesignCodes As Boolean, chainage As Double, Optional verticalExaggeration As Double = 1, Optional subgradeData As List(Of Eyeshot.Entities.Entity) = Nothing)
        ' The clear happens before the lookup, so an unknown chainage leaves the control emptied.
        design1.Entities.Clear()

        Dim cadEntitiesList As New List(Of Eyeshot.Entities.Entity)
        Dim drawingEntitiesList As New List(Of Eyeshot.Entities.Entity)

        ' Chainages are doubles, so the match uses a tolerance, and the first section within it is
        ' taken.
        Dim curSection As BELVETECVolumeSection = sections.Where(Function(s) Math.Abs(s.Chainage - chainage) < ardLibraries.constants.epsilonService).FirstOrDefault()
        If curSection Is Nothing Then Return

        ' An invalid section shows only its ground line, and only when it has more than two
        ' points. In that case the zoom is fitted to that line itself. Otherwise the method
        ' returns without adding, zooming or refreshing.
        If curSection.IsValid = False Then
            If curSection.BasePoints.Count > 2 Then
                drawingEntitiesList.AddRange(DrawSectionLine(curSection.BasePoints, Drawing.Color.Green, verticalExaggeration))

                design1.Entities.AddRange(drawingEntitiesList)
                If drawingEntitiesList.Count > 0 Then design1.ZoomFit(drawingEntitiesList, False, 50)
                design1.Invalidate()
                ' Update design for change in vertical exaggeration
                design1.Update()
            End If
            Return
        End If

        If showPolygons Then
            ' The single-section view uses fixed colours: red for cut, blue for fill and sandy
            ' brown for stripping. The grid path takes these from settings.
            Dim polyEntities As List(Of Eyeshot.Entities.Entity) = DrawPolygons(curSection, Drawing.Color.Red, Drawing.Color.Blue, Drawing.Color.SandyBrown, verticalExaggeration)
            drawingEntitiesList.AddRange(polyEntities)
            cadEntitiesList.AddRange(polyEntities)
        End If

        If isSubgradeCalculation And showPolygons Then
            Dim subPolyEntities As List(Of Eyeshot.Entities.Entity) = DrawDifferencePolygons(curSection, verticalExaggeration)
            drawingEntitiesList.AddRange(subPolyEntities)
            cadEntitiesList.AddRange(subPolyEntities)
        End If

        If showDesignLine Then
            Dim designLineEntities As List(Of Eyeshot.Entities.Entity) = DrawSectionLine(curSection.DesignPoints, Drawing.Color.Orange, verticalExaggeration)
            drawingEntitiesList.AddRange(designLineEntities)
            cadEntitiesList.AddRange(designLineEntities)
        End If

        If curSection.OgBasePoints.Count > 0 Then
            ' Same colour rule as the grid path: light green for current base points when original
            ' points exist, green otherwise. These lines feed only the drawing list, so they do
            ' not affect zoom.
            drawingEntitiesList.AddRange(DrawSectionLine(curSection.BasePoints, Drawing.Color.LightGreen, verticalExaggeration))
            drawingEntitiesList.AddRange(DrawSectionLine(curSection.OgBasePoints, Drawing.Color.Green, verticalExaggeration))
        Else
            drawingEntitiesList.AddRange(DrawSectionLine(curSection.BasePoints, Drawing.Color.Green, verticalExaggeration))
        End If

        If showSubgradeLine Then
            Dim subgradeLineEntities As List(Of Eyeshot.Entities.Entity) = DrawSectionLine(curSection.SubbaseBaseMergePoints, Drawing.Color.Pink, verticalExaggeration)
            drawingEntitiesList.AddRange(subgradeLineEntities)
            cadEntitiesList.AddRange(subgradeLineEntities)
        End If

        ' The single view is drawn at the origin, so both base offsets are 0.
        Dim circlesEntities As List(Of Eyeshot.Entities.Entity) = DrawCirclesOnDesignPoints(curSection.DesignPoints, verticalExaggeration, Drawing.Color.LightBlue, showDesignCodes, 0, 0)
        drawingEntitiesList.AddRange(circlesEntities)
        cadEntitiesList.AddRange(circlesEntities)

        ' Unlike the grid path, the last argument is True here.
        Dim pointEntities As List(Of Eyeshot.Entities.Entity) = DrawExtensionPointsAndGrades(curSection, verticalExaggeration, False, 0, 0, True)
        drawingEntitiesList.AddRange(pointEntities)
        cadEntitiesList.AddRange(pointEntities)

        If isSubgradeCalculation Then
            Dim subPointEntities As List(Of Eyeshot.Entities.Entity) = DrawExtensionPointsAndGrades(curSection, verticalExaggeration, True, 0, 0, True)
            drawingEntitiesList.AddRange(subPointEntities)
            cadEntitiesList.AddRange(subPointEntities)
        End If

        ' Caller-supplied subgrade entities are added as given, with no offset or exaggeration
        ' applied here. They also take part in the zoom fit.
        If subgradeData IsNot Nothing Then
            drawingEntitiesList.AddRange(subgradeData)
            cadEntitiesList.AddRange(subgradeData)
        End If

        ' Adds a short grey tick at X = 0 at the design centre elevation. It goes only into the
        ' drawing list, so it never influences the zoom.
        Dim designCenterPointY As Double = curSection.GetDesignCenterPointY()
        drawingEntitiesList.Add(DrawVerticalLineAtCenter(0, 0, designCenterPointY, verticalExaggeration))

        design1.Entities.AddRange(drawingEntitiesList)
        ' ZoomFit is skipped when nothing zoomable was drawn, for example when all options are off
        ' and no circles or extension points were produced.
        If cadEntitiesList.Count > 0 Then design1.ZoomFit(cadEntitiesList, False, 50)
        design1.Invalidate()
        ' Update design for change in vertical exaggeration
        design1.Update()
    End Sub
#End Region 'PUBLIC: METHODS

#Region "PRIVATE: METHODS"
    ''' <summary>
    ''' Converts the section's NetTopologySuite polygons into Eyeshot regions and labels through
    ''' CADData. The three local lambdas capture baseX, baseY and the exaggeration, so every
    ''' conversion uses the same transform. Cut polygons are always drawn. Stripping polygons are
    ''' drawn only when ContainsStripping is set. Fill polygons are drawn only outside a subgrade
    ''' calculation. Both callers here leave drawLinearPaths at False, so no outline paths are
    ''' added.
    ''' </summary>
    Private Function DrawPolygons(
                      sectionData As BELVETECVolumeSection,
                      cutColor As Drawing.Color,
                      fillColor As Drawing.Color,
                      strippingColor As Drawing.Color,
                      verticalExaggeration As Double,
                      Optional baseX As Double = 0,
                      Optional baseY As Double = 0,
                      Optional drawLinearPaths As Boolean = False) As List(Of Eyeshot.Entities.Entity)

        Dim polygonEntities As New List(Of Eyeshot.Entities.Entity)

        Dim ConvertRegion = Function(cutPolygon As NetTopologySuite.Geometries.Polygon, color As Drawing.Color) As Eyeshot.Entities.Region
                                Return CADData.ConvertPolygonToRegion(baseX, baseY, verticalExaggeration, cutPolygon, color)
                            End Function
        Dim ConvertLinearPath = Function(cutPolygon As NetTopologySuite.Geometries.Polygon, color As Drawing.Color) As Eyeshot.Entities.LinearPath
                                    Return CADData.ConvertPolygonToLinearPath(baseX, baseY, verticalExaggeration, cutPolygon, color)
                                End Function
        Dim ConvertText = Function(cutPolygon As NetTopologySuite.Geometries.Polygon, color As Drawing.Color) As Eyeshot.Entities.Text
                              Return CADData.ConvertPolygonCenterToTextEntity(baseX, baseY, verticalExaggeration, cutPolygon, color)
                          End Function

        ' Draw Cut Polygons
        For Each cutPolygon As NetTopologySuite.Geometries.Polygon In sectionData.CutPolygons
            Dim region = ConvertRegion(cutPolygon, cutColor)
            ' The label is made from the original polygon before any buffering repair below.
            Dim cutTextEntity As Eyeshot.Entities.Text = ConvertText(cutPolygon, cutColor)

            ' When the converted region is not valid, a 0.001 buffer is applied and the region is
            ' rebuilt. The rebuilt region is added without checking validity again.
            If Not region.IsValid Then
                cutPolygon = cutPolygon.Buffer(0.001)
                region = ConvertRegion(cutPolygon, Drawing.Color.Blue)
            End If

            polygonEntities.Add(region)
            polygonEntities.Add(cutTextEntity)

            If drawLinearPaths Then
                Dim cutPath = ConvertLinearPath(cutPolygon, cutColor)
                polygonEntities.Add(cutPath)
            End If
        Next

        ' Stripping polygons get a region but no text label, unlike cut and fill polygons.
        If sectionData.ContainsStripping Then
            For Each strippingPolygon As NetTopologySuite.Geometries.Polygon In sectionData.StrippingPolygons
                Dim region = ConvertRegion(strippingPolygon, strippingColor)

                If Not region.IsValid Then
                    strippingPolygon = strippingPolygon.Buffer(0.001)
                    region = ConvertRegion(strippingPolygon, fillColor)
                End If

                polygonEntities.Add(region)

                If drawLinearPaths Then

                    Dim wallPath = ConvertLinearPath(strippingPolygon, Drawing.Color.Yellow)
                    polygonEntities.Add(wallPath)
                End If
            Next
        End If

        ' Draw Fill Polygons
        If isSubgradeCalculation = False Then
            ' In a subgrade calculation fill polygons are skipped. Both callers instead draw the
            ' subgrade difference polygons from DrawDifferencePolygons.
            For Each fillPolygon As NetTopologySuite.Geometries.Polygon In sectionData.FillPolygons
                Dim fillTextEntity As Eyeshot.Entities.Text = ConvertText(fillPolygon, fillColor)
                Dim region = ConvertRegion(fillPolygon, fillColor)

                If Not region.IsValid Then
                    fillPolygon = fillPolygon.Buffer(0.001)
                    region = ConvertRegion(fillPolygon, fillColor)
                End If

                polygonEntities.Add(region)
                polygonEntities.Add(fillTextEntity)

                If drawLinearPaths Then
                    Dim flatFillPath As Eyeshot.Entities.LinearPath = ConvertLinearPath(fillPolygon, fillColor)
                    polygonEntities.Add(flatFillPath)
                End If
            Next
        End If

        Return polygonEntities
    End Function
    ''' <summary>
    ''' Draws each subgrade difference polygon as a blue label plus a blue region. The label is
    ''' added before the region, and it is built from the polygon before any repair.
    ''' </summary>
    Private Function DrawDifferencePolygons(
                              sectionData As BELVETECVolumeSection,
                              verticalExaggeration As Double,
                              Optional baseX As Double = 0,
                              Optional baseY As Double = 0) As List(Of Eyeshot.Entities.Entity)

        Dim polygonEntities As New List(Of Eyeshot.Entities.Entity)

        Dim ConvertRegion = Function(cutPolygon As NetTopologySuite.Geometries.Polygon, color As Drawing.Color) As Eyeshot.Entities.Region
                                Return CADData.ConvertPolygonToRegion(baseX, baseY, verticalExaggeration, cutPolygon, color)
                            End Function
        Dim ConvertText = Function(cutPolygon As NetTopologySuite.Geometries.Polygon, color As Drawing.Color) As Eyeshot.Entities.Text
                              Return CADData.ConvertPolygonCenterToTextEntity(baseX, baseY, verticalExaggeration, cutPolygon, color)
                          End Function

        ' The loop runs over SubgradeDifferencePolygons only, so an empty collection yields an
        ' empty list.
        For Each cutPolygon As NetTopologySuite.Geometries.Polygon In sectionData.SubgradeDifferencePolygons
            Dim cutTextEntity As Eyeshot.Entities.Text = ConvertText(cutPolygon, Drawing.Color.Blue)
            polygonEntities.Add(cutTextEntity)

            Dim region = ConvertRegion(cutPolygon, Drawing.Color.Blue)
            If region.IsValid Then
                polygonEntities.Add(region)
            Else
                ' If polygon not valid, apply a small buffer to clean it up and try again
                cutPolygon = cutPolygon.Buffer(0.01, NetTopologySuite.Operation.Buffer.EndCapStyle.Flat)
                cutPolygon = cutPolygon.Buffer(-0.01, NetTopologySuite.Operation.Buffer.EndCapStyle.Flat)

                region = ConvertRegion(cutPolygon, Drawing.Color.Blue)
                polygonEntities.Add(region)
            End If
        Next

        Return polygonEntities
    End Function
    ''' <summary>
    ''' Turns a point list into one LinearPath with a line weight of 2. Each point becomes (X +
    ''' baseX, Y × exaggeration + baseY, 0). For example, (5, 100) with exaggeration 2 and a base of
    ''' (1000, 500) becomes (1005, 700). Lists with fewer than two points produce an empty list
    ''' rather than a degenerate path.
    ''' </summary>
    Private Function DrawSectionLine(section As List(Of ardLibraries.BELVETECGeom.point), color As Drawing.Color, verticalExaggeration As Double, Optional baseX As Double = 0, Optional baseY As Double = 0) As List(Of Eyeshot.Entities.Entity)
        Dim lineEntities As New List(Of Eyeshot.Entities.Entity)
        If section.Count >= 2 Then
            Dim sectionPoints As New List(Of Geometry.Point3D)

            For Each point As ardLibraries.BELVETECGeom.point In section
                sectionPoints.Add(New Geometry.Point3D(point.X + baseX, (point.Y * verticalExaggeration) + baseY, 0))
            Next

            Dim sectionLine As New Eyeshot.Entities.LinearPath(sectionPoints.ToArray)
            sectionLine.Color = color
            sectionLine.ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
            ' Colour and line weight are both set per entity, so layer settings do not override
            ' them.
            sectionLine.LineWeightMethod = Eyeshot.Entities.colorMethodType.byEntity
            sectionLine.LineWeight = 2

            lineEntities.Add(sectionLine)
        End If
        Return lineEntities
    End Function
    ''' <summary>
    ''' Returns a two-unit vertical segment at X = baseX, centred on the exaggerated elevation. For
    ''' example, with YAtCenter 100, exaggeration 2 and baseY 0, it runs from Y 199 to Y 201. Its
    ''' length does not scale with the exaggeration.
    ''' </summary>
    Private Function DrawVerticalLineAtCenter(baseX As Double, baseY As Double, YAtCenter As Double, verticalExaggeration As Double) As Eyeshot.Entities.Entity
        Dim YAtCenter_VE As Double = baseY + (YAtCenter * verticalExaggeration)

        Dim centerLinePoints As New List(Of Geometry.Point3D)
        centerLinePoints.Add(New Geometry.Point3D(0 + baseX, YAtCenter_VE - 1, 0))
        centerLinePoints.Add(New Geometry.Point3D(0 + baseX, YAtCenter_VE + 1, 0))
        Dim centerLine As New Eyeshot.Entities.LinearPath(centerLinePoints.ToArray)
        centerLine.Color = Drawing.Color.DarkGray
        centerLine.ColorMethod = Eyeshot.Entities.colorMethodType.byEntity
        centerLine.LineWeightMethod = Eyeshot.Entities.colorMethodType.byEntity
        centerLine.LineWeight = 2
        Return centerLine
    End Function
#End Region 'PRIVATE: METHODS

End Class
