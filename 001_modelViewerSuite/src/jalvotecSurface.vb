' Holds one triangulated terrain surface in the model viewer. It keeps a working point and
' triangle list for the Eyeshot mesh, a copied "original" set for queries, and NetTopologySuite
' STR trees over triangle footprints and edges. The constructors build the mesh through
' jalvotecSurfaceUtilities.computeMesh, copy the working lists with setDataToOriginal, derive
' boundary polygons and register the surface with jalvotecSurfaceManager. Elevation lookup,
' overlap tests and the downhill water-drop trace read the STR trees and edgeDictionary, so
' updateSTRTree or updateSTRTreeEdges must run after the original lists change and before those
' queries. Surfaces whose GUIDs are listed in combinedSurfaceListGUID are merged into this one by
' updateCombinedSurface, either one at a time (stacked) or all together.
Imports devDept.Eyeshot.Entities
Public Class katoSurface

    'common attributes
    Public isDEM As Boolean = False
    ''' <summary>
    ''' When the four-argument constructor is given True here, it also makes this instance
    ''' jalvotecSurfaceManager.baseSurface, which the other constructors need whenever their
    ''' trimmingBase flag is set.
    ''' </summary>
    Public isBaseSurface As Boolean = False
    Public isSimplified As Boolean = False
    Public simplifyRate As Double
    Public surfaceAnalysis As BELVETECSurfaceAnalysisItem
    Public demSimplifyState As jalvotecEnums.surfaceFilterType = jalvotecEnums.surfaceFilterType.none
    Public simplifyHistory As New List(Of String)
    Public surfaceSaveFolder As String = ""

    Public surfaceMeshCreated As Boolean = False
    Public firstTimeCreate As Boolean = True
    ''' <summary>
    ''' Set by getNewGUID in every constructor except the empty one. It is the value stored in other
    ''' surfaces' combinedSurfaceListGUID and resolved back through
    ''' jalvotecSurfaceManager.returnSurface.
    ''' </summary>
    Public surfaceGUID As String
    Public processThread As System.Threading.Thread
    Public status As jalvotecEnums.status = jalvotecEnums.status.good

    'Surface Mesh Creation
    Public boundarySegments As New List(Of ardLibraries.BELVETECGeom.segment)
    ''' <summary>
    ''' Filled only by setDataToOriginal, with new copies of each entry in pointList. Most queries
    ''' here (STR tree building, elevation bounds, lowest-point lookup) index into this list and
    ''' OriginalTriangleList, not into the working lists.
    ''' </summary>
    Public OriginalPointList As New List(Of devDept.Geometry.Point3D)
    ''' <summary>
    ''' The triangle indices stored as polygon UserData by updateSTRTreeOriginalData, and by
    ''' updateSTRTree with default arguments, are positions in this list.
    ''' </summary>
    Public OriginalTriangleList As New List(Of devDept.Geometry.IndexTriangle)
    Public simplifiedPointList As New List(Of devDept.Geometry.Point3D)
    Public simplifiedTriangleList As New List(Of devDept.Geometry.IndexTriangle)
    Public pointsToBeTriangulatedArray As devDept.Geometry.Point3D(,)
    Public demCols As Integer
    Public demRows As Integer
    Public NODATA As Double
    Public demSpacing As Double
    Public eyeShotMesh As devDept.Eyeshot.Entities.Mesh
    ''' <summary>
    ''' The working lists that computeMesh, reTriangulateCurrent and updateCombinedSurface rebuild.
    ''' Queries see their changes only after setDataToOriginal copies them into the original lists.
    ''' </summary>
    Public pointList As New List(Of devDept.Geometry.Point3D)
    Public triangleList As New List(Of devDept.Geometry.IndexTriangle)
    ''' <summary>
    ''' The constructors overwrite this with their optional codeList argument, so after construction
    ''' it holds whatever the caller passed, Nothing included.
    ''' </summary>
    Public codeList As New List(Of String)
    ''' <summary>
    ''' Rebuilt by UpdateMeshToAnalysis with one coloured copy of each entry in triangleList.
    ''' </summary>
    Public smoothTriangleList As New List(Of devDept.Geometry.ColorSmoothTriangle)

    'Surface Display
    Public surfaceName As String
    Public surfaceDescription As String
    Public surfaceVisible As Boolean = True
    Public surfaceDisplay As displayTypeStructure

    'Surface Data Source
    Public surfaceDataSource As dataSourceStructure

    'surface Statistics
    Public surfaceStatistics As statistics

    'surface search tree
    Public surfaceSTRTree As New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.Polygon)
    ''' <summary>
    ''' Rebuilt by updateSurfaceBoundary, one closed polygon per boundary loop;
    ''' surfaceBoundariesEdges is cleared there and left empty.
    ''' </summary>
    Public surfaceBoundaries As New List(Of NetTopologySuite.Geometries.Polygon)
    Public surfaceBoundariesEdges As New List(Of NetTopologySuite.GeometriesGraph.Edge)
    ''' <summary>
    ''' Holds one 2D LineString per edge that updateSTRTreeEdges flags as inside its envelope; each
    ''' line's UserData is the edge's key in edgeDictionary.
    ''' </summary>
    Public surfaceSTRTreeEdges As New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.LineString)
    ''' <summary>
    ''' Keyed by the two vertex indices with the lower one first, so vertices 7 and 3 give "3|7".
    ''' Each edge stores the first triangle that used it in Tri1 and the next one in Tri2.
    ''' </summary>
    Public edgeDictionary As New Dictionary(Of String, ardLibraries.BELVETECGeom.edge)
    Public surfaceSTRTreeBoundaries As New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.LineString)
    ''' <summary>
    ''' Filled by updateSTRTreeEdges with one entry per triangle, in input order; each entry's index
    ''' matches its position and holds its three shared edge objects.
    ''' </summary>
    Public checkTriangleList As New List(Of ardLibraries.BELVETECGeom.triangle)


    ''' <summary>
    ''' Cleared at the start of updateCombinedSurface and then filled with this surface's inner
    ''' (non-outer) boundary polygons. In stacked mode they are added again for each merged surface
    ''' unless boundaryMergeMethod is False, which clears the list after each one.
    ''' </summary>
    Public searchPolygons As New List(Of BELVETECBoundary)
    ''' <summary>
    ''' updateCombinedSurface appends this surface's boundary polygons here in stacked mode and
    ''' never clears the list.
    ''' </summary>
    Public finalCleanPolys As New List(Of BELVETECBoundary)
    Public autoBoundary As Boolean = True
    ''' <summary>
    ''' Reset to 100 at the start of each STR tree rebuild and raised to the longest plan edge
    ''' found, so after a rebuild it is never below 100.
    ''' </summary>
    Public longestEdge As Double = 100

    Public showPoints As New List(Of ardLibraries.BELVETECGeom.point)

    Public allBoundariesHide As Boolean = False
    Public calcCombinedSurfaces As Boolean = True
    Public edgeCalculationMethod As Boolean = True

    Public boundaryMergeMethod As Boolean = True
    Public staticCombinedUpdate As Boolean = False
    ''' <summary>
    ''' GUIDs of surfaces merged into this one, in merge order. The value-taking constructors add
    ''' their own GUID to the base surface's list when trimmingBase is set, and compute uses the
    ''' count to choose the update mode.
    ''' </summary>
    Public combinedSurfaceListGUID As New List(Of String)
    ''' <summary>
    ''' Set to True by computeEdgeBdyIntersections when a boundary walk crosses an edge whose Tri2
    ''' is -1; nothing in this class sets it back.
    ''' </summary>
    Public mergeSurfaceExtendsBeyond As Boolean = False

    Public elevations As Double(,)

    Public geoTIFFDetails As geoTIFFOutput

    ''' <summary>
    ''' Display settings for the surface. returnColorFromRange reads analysisList as ordered from
    ''' lowest range to highest, taking the first entry as the bottom band and the last as the top
    ''' band.
    ''' </summary>
    Public Structure displayTypeStructure
        Public displayType As jalvotecEnums.surfaceDisplayType
        Public materialGroupName As String
        Public transparency As Integer
        Public shadedColor As Color
        Public colorScheme As String
        Public minRange As Double
        Public maxRange As Double
        Public numberOfRanges As Integer
        Public valueIncrement As Double
        Public useRanges As Boolean
        Public analysisList As List(Of jalvotecAnalysisRange)
        Public fileName As String
        Public x As Double
        Public y As Double
        Public scale As Double
        Public width As Double
        Public height As Double
    End Structure
    ''' <summary>
    ''' updateCombinedSurface compares dataType with 99 to decide whether the first merged surface
    ''' replaces this surface's data outright.
    ''' </summary>
    Public Structure dataSourceStructure
        Public dataType As jalvotecEnums.surfaceDataType
        Public fileName As String
        Public linkToFile As Boolean
        Public parameter1 As String
        Public parameter2 As String
        Public parameter3 As String
        Public parameter4 As String
        Public parameter5 As String
    End Structure
    ''' <summary>
    ''' Written by updateStatistics from the Z values of the current Eyeshot mesh vertices.
    ''' </summary>
    Public Structure statistics
        Public maxHeight As Double
        Public minHeight As Double
    End Structure
    ''' <summary>
    ''' Leaves the GUID unset and does not register the instance with jalvotecSurfaceManager;
    ''' callers must fill in what they need.
    ''' </summary>
    Sub New()

    End Sub
    'This is sub initialises the surface to be tied to the analysis triangles based on whether or not it is construction surface or analysis surface
    Sub New(ByVal baseSurface As Boolean, ByVal allBoundariesHide As Boolean, ByVal edgeCalculationMethod As Boolean, ByVal isAnalysis As Boolean)
        ' Only the analysis flag touches displayType; otherwise it keeps the structure's default
        ' value.
        If isAnalysis = True Then
            surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis
        End If
        ' The GUID is created before the surface can become the manager's base surface, so
        ' anything the base surface's GUID is stored in sees a real value.
        getNewGUID()
        Me.allBoundariesHide = allBoundariesHide
        Me.edgeCalculationMethod = edgeCalculationMethod
        ' The name is fixed whatever the flags are. This constructor builds no mesh and does not
        ' add the instance to jalvotecSurfaceManager.items.
        surfaceName = "baseSurface"
        isBaseSurface = baseSurface
        ' Overwrites any base surface already held by the manager; the last base surface
        ' constructed wins.
        If isBaseSurface Then
            jalvotecSurfaceManager.baseSurface = Me
        End If
    End Sub
    'New Surface Sub
    Sub New(ByVal surfaceName As String,
            ByVal pointList As List(Of devDept.Geometry.Point3D),
            ByVal triangleList As List(Of devDept.Geometry.IndexTriangle),
            trimmingBase As Boolean,
            ByVal allBoundariesHide As Boolean,
            ByVal edgeCalculationMethod As Boolean,
            Optional codeList As List(Of String) = Nothing,
            Optional useAnalysis As Boolean = False)
        ' The order matters. setDataToOriginal copies whatever pointList and triangleList hold
        ' after computeMesh, and updateSurfaceBoundary then works on this surface. The surface is
        ' added to jalvotecSurfaceManager.items only after all three steps.
        getNewGUID()
        Me.surfaceName = surfaceName
        Me.allBoundariesHide = allBoundariesHide
        Me.edgeCalculationMethod = edgeCalculationMethod
        Me.codeList = codeList
        If useAnalysis = True Then
            surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis
        End If
        ' Passing useAnalysis builds the mesh in analysis mode, matching the displayType set just
        ' above.
        Call jalvotecSurfaceUtilities.computeMesh(pointList, triangleList, Me, useAnalysis, Nothing)

        Call setDataToOriginal()
        Call updateSurfaceBoundary()
        Call jalvotecSurfaceManager.items.Add(Me)
        ' With trimmingBase, jalvotecSurfaceManager.baseSurface must already exist, or this line
        ' throws.
        If trimmingBase Then
            jalvotecSurfaceManager.baseSurface.combinedSurfaceListGUID.Add(Me.surfaceGUID)
        End If
    End Sub
    'new surface from list of triangles for analysis surface
    Sub New(ByVal surfaceName As String,
            ByVal pointList As List(Of devDept.Geometry.Point3D),
            ByVal triangleList As List(Of devDept.Geometry.ColorSmoothTriangle),
            trimmingBase As Boolean,
            ByVal allBoundariesHide As Boolean,
            ByVal edgeCalculationMethod As Boolean,
            Optional codeList As List(Of String) = Nothing)

        ' Surfaces built from coloured triangles are always in analysis mode. computeMesh still
        ' gets False as its analysis flag because these are ColorSmoothTriangle entries.
        getNewGUID()
        surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis

        Me.surfaceName = surfaceName
        Me.allBoundariesHide = allBoundariesHide
        Me.edgeCalculationMethod = edgeCalculationMethod
        Me.codeList = codeList
        Call jalvotecSurfaceUtilities.computeMesh(pointList, triangleList, Me, False, Nothing)

        Call setDataToOriginal()
        Call updateSurfaceBoundary()
        Call jalvotecSurfaceManager.items.Add(Me)
        ' The same precondition as the other constructor applies:
        ' jalvotecSurfaceManager.baseSurface must already exist when trimmingBase is set.
        If trimmingBase Then
            jalvotecSurfaceManager.baseSurface.combinedSurfaceListGUID.Add(Me.surfaceGUID)
        End If
    End Sub
    Public Sub writeToLogger()

    End Sub
    ''' <summary>
    ''' Scans OriginalPointList starting from 100000 and -100000. A Z of exactly zero is skipped for
    ''' the minimum but still counts for the maximum, so Z values 0, 12 and 8 give min 8 and max 12.
    ''' With no points, or only zero heights, the minimum stays 100000.
    ''' </summary>
    Public Sub GetMinMaxElevations(ByRef minElevation As Double, ByRef maxElevation As Double)
        minElevation = 100000
        maxElevation = -100000
        For Each curPoint In OriginalPointList
            If curPoint.Z < minElevation And curPoint.Z <> 0 Then
                minElevation = curPoint.Z
            End If
            If curPoint.Z > maxElevation Then
                maxElevation = curPoint.Z
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears both ByRef lists, then converts the original lists entry by entry. Triangle vertex
    ''' indices are copied unchanged, so they index into the returned point list.
    ''' </summary>
    Public Sub getBELVETECGeomData(ByRef pointList As List(Of ardLibraries.BELVETECGeom.point), ByRef triangleList As List(Of ardLibraries.BELVETECGeom.triangle))
        pointList.Clear()
        triangleList.Clear()
        For Each curPoint In OriginalPointList
            pointList.Add(New ardLibraries.BELVETECGeom.point(curPoint.X, curPoint.Y, curPoint.Z))
        Next
        For Each curIndexTriangle In OriginalTriangleList
            triangleList.Add(New ardLibraries.BELVETECGeom.triangle(curIndexTriangle.V1, curIndexTriangle.V2, curIndexTriangle.V3))
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the mesh from coloured triangles and refreshes the original lists, then re-merges
    ''' any surfaces listed in combinedSurfaceListGUID.
    ''' </summary>
    Public Sub compute(ByVal pointList As List(Of devDept.Geometry.Point3D),
                    ByVal triangleList As List(Of devDept.Geometry.ColorSmoothTriangle), Optional codeList As List(Of String) = Nothing)
        Call jalvotecSurfaceUtilities.computeMesh(pointList, triangleList, Me, False, codeList)
        Call setDataToOriginal()
        ' With more than six merged surfaces (seven, for example) the non-stacked path runs once
        ' for all of them and a note is logged. With one to six, each surface is merged in turn in
        ' stacked mode.
        If Me.combinedSurfaceListGUID.Count > 0 Then
            'if more than 6 surfaces, do full update
            If Me.combinedSurfaceListGUID.Count > 6 Then
                Call Me.updateCombinedSurface(False, False)
                BELVETECVisLocalMVSettings.refreshLog.Add("Since you're stacking more than 6 surfaces in Model Viewer, it is recommended you consolidate these surfaces using the 'Paste Surface' command.")
            Else
                Call Me.updateCombinedSurface(False, True)
            End If
        End If
    End Sub
    'recompute the current surface
    Public Sub compute(ByVal pointList As List(Of devDept.Geometry.Point3D),
                       ByVal triangleList As List(Of devDept.Geometry.IndexTriangle), Optional codeList As List(Of String) = Nothing)
        ' The analysis flag comes from the current displayType, so a surface created in analysis
        ' mode keeps analysis colouring when it is recomputed.
        Dim useAnalysis As Boolean = False
        If surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then
            useAnalysis = True
        End If
        Call jalvotecSurfaceUtilities.computeMesh(pointList, triangleList, Me, useAnalysis, codeList)
        Call setDataToOriginal()
        If Me.combinedSurfaceListGUID.Count > 0 Then
            'if more than 6 surfaces, do full update
            If Me.combinedSurfaceListGUID.Count > 6 Then
                Call Me.updateCombinedSurface(False, False)
                BELVETECVisLocalMVSettings.refreshLog.Add("Since you're stacking more than 6 surfaces in Model Viewer, it is recommended you consolidate these surfaces using the 'Paste Surface' command.")
            Else
                Call Me.updateCombinedSurface(False, True)
            End If
        End If
    End Sub
    'Get catchment area from given point
    Public Function GetCatchmentAreas(ByVal surface As katoSurface) As List(Of devDept.Eyeshot.Entities.Entity)
        ' Builds a DEM from the given surface and asks the user to pick a point, which sets the
        ' DEM's selected cells through HighlightPondingCells. It then returns a blue square mesh
        ' for every cell not in SelectedCells whose elevation is above -1000. Any failure ends the
        ' scan and returns the entities collected so far.
        Dim returnEntities As New List(Of devDept.Eyeshot.Entities.Entity)
        Try
            Dim dem = New AJEBDEMSurface("BaseSurface", surface, 1)
            Dim col As Integer
            Dim row As Integer
            Dim selectedPoint = LANTERIXApi.onScreenPick.pick2dPoint("Select point: ")
            ' Picked points are in the viewer's shifted coordinates, so the X and Y transforms are
            ' subtracted to get back to surface coordinates. The tuple's Item1 is the row and
            ' Item2 is the column.
            Dim pointTuple = dem.ConvertXYZToRowCol(selectedPoint.X - BELVETECVisLocalMVSettings.XTransform, selectedPoint.Y - BELVETECVisLocalMVSettings.YTransform)
            row = pointTuple.Item1
            col = pointTuple.Item2
            Dim cellPointList As New List(Of ardLibraries.BELVETECGeom.point)
            ' Column comes before row in this call, the reverse of the tuple order above.
            dem.HighlightPondingCells(col, row, 0)


            Dim expandTriList As New List(Of ardLibraries.BELVETECGeom.point)

            For rowID = 0 To dem.Rows - 1
                For colID = 0 To dem.Columns - 1
                    'check in selectedCells list and skip to next if found
                    If Not (dem.SelectedCells.Contains(CStr(rowID) & "|" & CStr(colID))) Then
                        ' Each cell has its own Try, so one cell that fails to convert into a mesh
                        ' is skipped without stopping the scan.
                        Try
                            Dim catchmentList As New List(Of devDept.Geometry.Point3D)
                            ' The cell centre is the DEM origin plus index times spacing. With
                            ' MinX 100, spacing 2 and column 3, x is 106 and the square spans 105
                            ' to 107.
                            Dim x As Double = dem.MinX + colID * dem.Spacing
                            Dim y As Double = dem.MinY + rowID * dem.Spacing
                            Dim curElevation = dem.Elevations(rowID, colID)
                            'only show points positive in depressions
                            If curElevation > -1000 Then
                                ' All four corners share one height: the exaggerated cell
                                ' elevation raised by 0.05, so each square is flat.
                                catchmentList.Add(New devDept.Geometry.Point3D(x - dem.Spacing / 2, y - dem.Spacing / 2, BELVETECVisualisation.returnExaggeratedZ(curElevation) + 0.05))
                                catchmentList.Add(New devDept.Geometry.Point3D(x - dem.Spacing / 2, y + dem.Spacing / 2, BELVETECVisualisation.returnExaggeratedZ(curElevation) + 0.05))
                                catchmentList.Add(New devDept.Geometry.Point3D(x + dem.Spacing / 2, y + dem.Spacing / 2, BELVETECVisualisation.returnExaggeratedZ(curElevation) + 0.05))
                                catchmentList.Add(New devDept.Geometry.Point3D(x + dem.Spacing / 2, y - dem.Spacing / 2, BELVETECVisualisation.returnExaggeratedZ(curElevation) + 0.05))
                                Dim demPolygon As New devDept.Eyeshot.Entities.Region(catchmentList.ToArray())
                                Dim demMesh As devDept.Eyeshot.Entities.Mesh = demPolygon.ConvertToMesh(1, devDept.Eyeshot.Entities.Mesh.natureType.Smooth)
                                demMesh.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
                                demMesh.Color = Color.Blue
                                ' Only meshes that Eyeshot reports as valid are returned.
                                If demMesh.IsValid Then
                                    returnEntities.Add(demMesh)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                Next
            Next

        Catch ex As Exception
        End Try
        Return returnEntities
    End Function
    ''' <summary>
    ''' Rebuilds surfaceBoundaries in three stages. katoUtilitiesBoundary.returnBoundaries refills
    ''' boundarySegments from this surface, returnBoundaryPolygons chains those segments into
    ''' BELVETECBoundary loops, and each loop becomes a NetTopologySuite polygon.
    ''' updateCombinedSurface later reads the same boundarySegments.
    ''' </summary>
    Public Sub updateSurfaceBoundary()
        Try
            surfaceBoundaries.Clear()
            surfaceBoundariesEdges.Clear()
            Call katoUtilitiesBoundary.returnBoundaries(Me, boundarySegments, False, False, -9999, False)
            Dim tempPolygons As New List(Of BELVETECBoundary)
            tempPolygons = jalvotecSurfaceUtilities.returnBoundaryPolygons(boundarySegments, 0, False, 1)

            For Each curPoly In tempPolygons
                Try
                    Dim exteriorDataClose As New List(Of NetTopologySuite.Geometries.Coordinate)
                    ' Each step adds both ends of a segment, so inner vertices appear twice.
                    ' Points A, B, C become the ring A, B, B, C, A, with the first point repeated
                    ' to close it.
                    For polyBDYIndex = 0 To curPoly.boundary.Points.Count - 2
                        exteriorDataClose.Add(New NetTopologySuite.Geometries.Coordinate(curPoly.boundary.Points(polyBDYIndex).X, curPoly.boundary.Points(polyBDYIndex).Y))
                        exteriorDataClose.Add(New NetTopologySuite.Geometries.Coordinate(curPoly.boundary.Points(polyBDYIndex + 1).X, curPoly.boundary.Points(polyBDYIndex + 1).Y))
                    Next
                    exteriorDataClose.Add(New NetTopologySuite.Geometries.Coordinate(curPoly.boundary.Points(0).X, curPoly.boundary.Points(0).Y))
                    ' A loop that NetTopologySuite rejects, for example one with too few points to
                    ' form a ring, is skipped by the inner Try; the other loops are still added.
                    Dim exteriorRing As New NetTopologySuite.Geometries.LinearRing(exteriorDataClose.ToArray())
                    surfaceBoundaries.Add(New NetTopologySuite.Geometries.Polygon(exteriorRing))
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            'issue updating boundaries
            BELVETECVisLocalMVSettings.errorsFound = True
            ' Only failures outside the per-loop Try reach here; they set the shared error flag
            ' and add a message to the refresh log.
            BELVETECVisLocalMVSettings.refreshLog.Add("Issue updating boundaries for" & Me.surfaceName & ": " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When the two points coincide exactly, p1 moves 0.001 down and 0.001 left, so the pair no
    ''' longer shares a location.
    ''' </summary>
    Private Sub checkPointDuplicate(ByRef p1 As devDept.Geometry.Point2D, ByRef p2 As devDept.Geometry.Point2D)
        If p1.X = p2.X And p1.Y = p2.Y Then
            p1.X = p1.X - 0.001
            p1.Y = p1.Y - 0.001
        End If
    End Sub
    ''' <summary>
    ''' Walks each boundary segment through the mesh. It starts from the triangle under the
    ''' polygon's first vertex, finds the triangle edge the segment crosses, marks that edge
    ''' dontAddAsBreakline and steps into the triangle on the other side. It repeats until no edge
    ''' is crossed. edgeDictionary must already be built from the same triangleList, or the lookups
    ''' throw and the Catch ends the whole walk quietly.
    ''' </summary>
    Public Sub computeEdgeBdyIntersections(ByVal triangleList As List(Of devDept.Geometry.IndexTriangle), ByVal pointList As List(Of devDept.Geometry.Point3D), ByRef checkPolygons As List(Of BELVETECBoundary))
        'iterate through boundary line checking against edges
        'intialise parameters used in iteration
        Dim totalRemovalCount As Integer = 0
        Dim triFoundIndex As Integer = -1
        Dim ignoreEdge As String = ""
        Dim curTri As devDept.Geometry.IndexTriangle
        Dim foundIntersectEdge As Boolean = False
        Dim getNextEdge As Boolean = True

        Try

            For Each curPoly In checkPolygons
                For polyIndex = 0 To curPoly.boundary.Points.Count - 2
                    ' Only the first segment of each polygon needs a triangle lookup. Later
                    ' segments start in the triangle where the previous walk stopped, which holds
                    ' the segment's start point.
                    If triFoundIndex = -1 Then triFoundIndex = jalvotecSurfaceUtilities.returnTriangleIndex(Me, curPoly.boundary.Points(0).X, curPoly.boundary.Points(0).Y, False)
                    Dim curPoint As New devDept.Geometry.Point2D(curPoly.boundary.Points(polyIndex).X, curPoly.boundary.Points(polyIndex).Y)
                    Dim nextPoint As New devDept.Geometry.Point2D(curPoly.boundary.Points(polyIndex + 1).X, curPoly.boundary.Points(polyIndex + 1).Y)
                    Dim curSegment As New devDept.Geometry.Segment2D(curPoint, nextPoint)
                    foundIntersectEdge = False
                    Do While foundIntersectEdge = False
                        curTri = triangleList(triFoundIndex)
                        Dim edgeNameList As List(Of String) = jalvotecSurfaceUtilities.returnEdgeNames(curTri)
                        Dim edgeList As New List(Of ardLibraries.BELVETECGeom.edge)
                        For Each triEdge In edgeNameList
                            ' The edge just crossed is left out so the walk cannot cross straight
                            ' back into the triangle it came from.
                            If triEdge <> ignoreEdge Then
                                Dim triEdgeToAdd As ardLibraries.BELVETECGeom.edge = Me.edgeDictionary(triEdge)
                                edgeList.Add(triEdgeToAdd)
                            End If
                        Next
                        Dim retEdge As ardLibraries.BELVETECGeom.edge
                        Dim intersectionPoint As devDept.Geometry.Point3D
                        Dim edgeFound As Boolean = False

                        jalvotecSurfaceUtilities.returnIntersectingEdge(pointList, edgeList, curSegment, edgeFound, retEdge, intersectionPoint)

                        ' Each crossing moves to the edge's other triangle. For an edge with Tri1
                        ' = 4 and Tri2 = 9, leaving triangle 4 leads to 9 and leaving 9 leads to
                        ' 4.
                        If edgeFound = True Then
                            ignoreEdge = retEdge.name
                            retEdge.dontAddAsBreakline = True
                            totalRemovalCount = totalRemovalCount + 1
                            'swap to other triangle
                            If retEdge.Tri1 = triFoundIndex Then
                                'change tri found to tri 2, get next edge
                                triFoundIndex = retEdge.Tri2
                            Else
                                triFoundIndex = retEdge.Tri1
                            End If
                            'exit end set merge extends boundary flag if needed
                            If retEdge.Tri2 = "-1" Then
                                mergeSurfaceExtendsBeyond = True
                            End If
                        Else
                            ' No remaining edge crosses the segment, so its end lies in the
                            ' current triangle and the next segment starts there.
                            foundIntersectEdge = True
                        End If
                    Loop
                    ' The ignored edge is cleared between segments, because the next segment may
                    ' leave through the edge the previous one entered by.
                    ignoreEdge = ""
                Next
                ' The triangle index and ignored edge are reset so the next polygon starts with a
                ' fresh lookup from its own first vertex.
                triFoundIndex = -1
                ignoreEdge = ""
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Function returnTriangleCount() As Integer
        Return OriginalTriangleList.Count
    End Function
    ''' <summary>
    ''' Uses the original lists and no envelope, so every edge of every triangle is flagged and
    ''' indexed.
    ''' </summary>
    Public Sub updateSTRTreeEdges()
        updateSTRTreeEdges(OriginalTriangleList, OriginalPointList, Nothing)
    End Sub
    ''' <summary>
    ''' Rebuilds edgeDictionary, checkTriangleList and surfaceSTRTreeEdges from the given lists.
    ''' Triangles are numbered in input order. Each of a triangle's three edges is either created
    ''' with Tri1 set to that triangle or found in the dictionary and given Tri2. For example,
    ''' triangles (0,1,2) and (2,1,3) share "1|2", with Tri1 = 0 and Tri2 = 1.
    ''' </summary>
    Public Sub updateSTRTreeEdges(ByVal triangleList As List(Of devDept.Geometry.IndexTriangle), ByVal pointListCalc As List(Of devDept.Geometry.Point3D), Optional extentsEnvelope As NetTopologySuite.Geometries.Envelope = Nothing)
        checkTriangleList.Clear()
        edgeDictionary.Clear()
        Dim triIndex = 0

        Try
            surfaceSTRTreeEdges = New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.LineString)
            For Each surfaceTri In triangleList
                Dim p1Index As Integer = surfaceTri.V1
                Dim p2Index As Integer = surfaceTri.V2
                Dim p3Index As Integer = surfaceTri.V3
                Dim curCalcTriangle As New ardLibraries.BELVETECGeom.triangle(p1Index, p2Index, p3Index)
                curCalcTriangle.index = triIndex
                checkTriangleList.Add(curCalcTriangle)
                Dim p1p2Key = ""
                Dim p1p3Key = ""
                Dim p2p3Key = ""
                ' The lower index goes first so that both triangles sharing an edge build the same
                ' key, whatever their vertex order.
                If p1Index < p2Index Then
                    p1p2Key = p1Index & "|" & p2Index
                Else
                    p1p2Key = p2Index & "|" & p1Index
                End If
                If p1Index < p3Index Then
                    p1p3Key = p1Index & "|" & p3Index
                Else
                    p1p3Key = p3Index & "|" & p1Index
                End If
                If p2Index < p3Index Then
                    p2p3Key = p2Index & "|" & p3Index
                Else
                    p2p3Key = p3Index & "|" & p2Index
                End If
                Dim edge12 As ardLibraries.BELVETECGeom.edge
                Dim edge13 As ardLibraries.BELVETECGeom.edge
                Dim edge23 As ardLibraries.BELVETECGeom.edge
                ' A third triangle on the same key would overwrite Tri2, so each edge keeps at
                ' most two triangles.
                If edgeDictionary.ContainsKey(p1p2Key) = True Then
                    edgeDictionary.TryGetValue(p1p2Key, edge12)
                    edge12.Tri2 = triIndex
                    curCalcTriangle.edgeList.Add(edge12)
                Else
                    'create an edge object
                    Dim newEdge12 As New ardLibraries.BELVETECGeom.edge(p1p2Key)
                    newEdge12.Tri1 = triIndex
                    edgeDictionary.Add(p1p2Key, newEdge12)
                    curCalcTriangle.edgeList.Add(newEdge12)
                    edge12 = newEdge12
                End If
                If edgeDictionary.ContainsKey(p1p3Key) = True Then
                    edgeDictionary.TryGetValue(p1p3Key, edge13)
                    edge13.Tri2 = triIndex
                    curCalcTriangle.edgeList.Add(edge13)
                Else
                    'create an edge object
                    Dim newEdge13 As New ardLibraries.BELVETECGeom.edge(p1p3Key)
                    newEdge13.Tri1 = triIndex
                    edgeDictionary.Add(p1p3Key, newEdge13)
                    curCalcTriangle.edgeList.Add(newEdge13)
                    edge13 = newEdge13
                End If
                If edgeDictionary.ContainsKey(p2p3Key) = True Then
                    edgeDictionary.TryGetValue(p2p3Key, edge23)
                    edge23.Tri2 = triIndex
                    curCalcTriangle.edgeList.Add(edge23)
                Else
                    'create an edge object
                    Dim newEdge23 As New ardLibraries.BELVETECGeom.edge(p2p3Key)
                    newEdge23.Tri1 = triIndex
                    edgeDictionary.Add(p2p3Key, newEdge23)
                    curCalcTriangle.edgeList.Add(newEdge23)
                    edge23 = newEdge23
                End If
                ' Each flag starts True and can only be cleared by checkEdgeAgainstEnvelope when
                ' an envelope is given. If any one edge of the triangle touches the envelope, all
                ' three edges are flagged, so whole triangles near the envelope stay indexed.
                Dim addEdge12 As Boolean = True
                Dim addEdge13 As Boolean = True
                Dim addEdge23 As Boolean = True
                checkEdgeAgainstEnvelope(edge12, pointListCalc, addEdge12, extentsEnvelope)
                checkEdgeAgainstEnvelope(edge13, pointListCalc, addEdge13, extentsEnvelope)
                checkEdgeAgainstEnvelope(edge23, pointListCalc, addEdge23, extentsEnvelope)

                If addEdge12 = True Or addEdge13 = True Or addEdge23 = True Then
                    edge12.triInsideEnv = True
                    edge13.triInsideEnv = True
                    edge23.triInsideEnv = True
                End If
                triIndex = triIndex + 1
            Next
            ' Only flagged edges become lines in the tree. Each line runs between the edge's two
            ' vertices in plan and carries its dictionary key as UserData.
            For Each curEdge In edgeDictionary
                'skip edges not inside envelope range
                If curEdge.Value.triInsideEnv = True Then
                    Dim exteriorVertData As New List(Of NetTopologySuite.Geometries.Coordinate)
                    Dim centreP1 As New devDept.Geometry.Point3D
                    Dim centreP2 As New devDept.Geometry.Point3D
                    centreP1 = pointListCalc(curEdge.Value.V1)
                    centreP2 = pointListCalc(curEdge.Value.V2)
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(centreP1.X, centreP1.Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(centreP2.X, centreP2.Y))

                    Dim exteriorLine As New NetTopologySuite.Geometries.LineString(exteriorVertData.ToArray())
                    exteriorLine.UserData = curEdge.Value.name
                    surfaceSTRTreeEdges.Insert(exteriorLine.EnvelopeInternal, exteriorLine)
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Builds the edge's plan bounding box padded by 1 and clears the flag only when an envelope is
    ''' given and the two boxes do not touch; a box that is covered also intersects. For example, an
    ''' edge from (0,0) to (4,0) has box x -1..5, y -1..1, and the extents x 10..20 clear the flag.
    ''' With no envelope the flag is left as it was.
    ''' </summary>
    Private Sub checkEdgeAgainstEnvelope(ByVal edge As ardLibraries.BELVETECGeom.edge, ByVal pointListCalc As List(Of devDept.Geometry.Point3D), ByRef edgeInsideEnvelope As Boolean, ByVal extentsEnvelope As NetTopologySuite.Geometries.Envelope)
        Dim centreP1 As New devDept.Geometry.Point3D
        Dim centreP2 As New devDept.Geometry.Point3D
        centreP1 = pointListCalc(edge.V1)
        centreP2 = pointListCalc(edge.V2)
        Dim edgeEnvelope As NetTopologySuite.Geometries.Envelope = Me.returnEnvelope(centreP1, centreP2, 1)

        If extentsEnvelope IsNot Nothing Then
            If extentsEnvelope.Covers(edgeEnvelope) = False Then
                edgeInsideEnvelope = False
                If extentsEnvelope.Intersects(edgeEnvelope) Then
                    edgeInsideEnvelope = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sorts the two points on each axis and pads by buffer on every side, so (5,2) and (1,8) with
    ''' buffer 1 give x 0..6 and y 1..9. Z is ignored.
    ''' </summary>
    Private Function returnEnvelope(ByVal point1 As devDept.Geometry.Point3D, ByVal point2 As devDept.Geometry.Point3D, ByVal buffer As Double) As NetTopologySuite.Geometries.Envelope
        Dim minX As Double
        Dim minY As Double
        Dim maxX As Double
        Dim maxY As Double
        If point1.X < point2.X Then
            minX = point1.X - buffer
            maxX = point2.X + buffer
        Else
            minX = point2.X - buffer
            maxX = point1.X + buffer
        End If
        If point1.Y < point2.Y Then
            minY = point1.Y - buffer
            maxY = point2.Y + buffer
        Else
            minY = point2.Y - buffer
            maxY = point1.Y + buffer
        End If
        Dim retEnvelope As NetTopologySuite.Geometries.Envelope = New NetTopologySuite.Geometries.Envelope(New NetTopologySuite.Geometries.Coordinate(minX, minY), New NetTopologySuite.Geometries.Coordinate(maxX, maxY))
        Return retEnvelope
    End Function
    ''' <summary>
    ''' Replaces the triangle tree with a new one that holds only the polygons whose envelopes
    ''' intersect curEnvelope. Queries outside that area find nothing until a full rebuild. A new
    ''' tree is built because a NetTopologySuite STRtree cannot take inserts once it has been
    ''' queried.
    ''' </summary>
    Public Sub optimiseSTRTree(ByVal curEnvelope As NetTopologySuite.Geometries.Envelope)
        Dim tempSTRTree As New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.Polygon)
        Dim returnQueryResult As System.Collections.Generic.IList(Of NetTopologySuite.Geometries.Polygon) = surfaceSTRTree.Query(curEnvelope)
        For Each curPoly In returnQueryResult
            tempSTRTree.Insert(curPoly.EnvelopeInternal, curPoly)
        Next
        surfaceSTRTree = tempSTRTree
    End Sub
    ''' <summary>
    ''' Does the same as updateSTRTree with the default lists and no envelope. Triangles with zero
    ''' or negative plan area, such as ones with three collinear points, are left out, but triIndex
    ''' still advances, so UserData stays equal to each triangle's position in OriginalTriangleList.
    ''' </summary>
    Public Sub updateSTRTreeOriginalData()
        Dim triIndex = 0
        longestEdge = 100
        Try
            surfaceSTRTree = New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.Polygon)
            For Each surfaceTri In OriginalTriangleList
                Try
                    Dim addTri As Boolean = True
                    Dim exteriorVertData As New List(Of NetTopologySuite.Geometries.Coordinate)
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(OriginalPointList(surfaceTri.V1).X, OriginalPointList(surfaceTri.V1).Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(OriginalPointList(surfaceTri.V2).X, OriginalPointList(surfaceTri.V2).Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(OriginalPointList(surfaceTri.V3).X, OriginalPointList(surfaceTri.V3).Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(OriginalPointList(surfaceTri.V1).X, OriginalPointList(surfaceTri.V1).Y))
                    ' The lengths are measured in plan, from X and Y only, and only update
                    ' longestEdge; they do not affect which triangles are indexed.
                    Dim segment1 = New devDept.Geometry.Segment2D(OriginalPointList(surfaceTri.V1), OriginalPointList(surfaceTri.V2))
                    Dim segment2 = New devDept.Geometry.Segment2D(OriginalPointList(surfaceTri.V1), OriginalPointList(surfaceTri.V3))
                    Dim segment3 = New devDept.Geometry.Segment2D(OriginalPointList(surfaceTri.V2), OriginalPointList(surfaceTri.V3))
                    If segment1.Length > longestEdge Then
                        longestEdge = segment1.Length
                    End If
                    If segment2.Length > longestEdge Then
                        longestEdge = segment2.Length
                    End If
                    If segment3.Length > longestEdge Then
                        longestEdge = segment3.Length
                    End If
                    Dim exteriorRing As New NetTopologySuite.Geometries.LinearRing(exteriorVertData.ToArray())
                    Dim exteriorPoly As New NetTopologySuite.Geometries.Polygon(exteriorRing)
                    exteriorPoly.UserData = triIndex
                    If exteriorPoly.Area <= 0 Then
                        addTri = False
                    End If
                    If addTri = True Then
                        surfaceSTRTree.Insert(exteriorPoly.EnvelopeInternal, exteriorPoly)
                    End If
                    triIndex = triIndex + 1
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the triangle tree, defaulting to the original lists. With an envelope, a triangle
    ''' is kept when its box lies inside the envelope or touches it.
    ''' doesTrianglePossibleIntersectSurface reads UserData as a position in OriginalTriangleList,
    ''' so for that method the tree must be built from the original lists.
    ''' </summary>
    Public Sub updateSTRTree(Optional ByVal triangleList As List(Of devDept.Geometry.IndexTriangle) = Nothing, Optional ByVal pointListCalc As List(Of devDept.Geometry.Point3D) = Nothing, Optional ByVal extentsEnvelope As NetTopologySuite.Geometries.Envelope = Nothing)
        If triangleList Is Nothing Then triangleList = OriginalTriangleList
        If pointListCalc Is Nothing Then pointListCalc = OriginalPointList
        Dim triIndex = 0
        longestEdge = 100

        Try
            surfaceSTRTree = New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.Polygon)
            For Each surfaceTri In triangleList
                Try
                    Dim addTri As Boolean = True
                    Dim exteriorVertData As New List(Of NetTopologySuite.Geometries.Coordinate)
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(pointListCalc(surfaceTri.V1).X, pointListCalc(surfaceTri.V1).Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(pointListCalc(surfaceTri.V2).X, pointListCalc(surfaceTri.V2).Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(pointListCalc(surfaceTri.V3).X, pointListCalc(surfaceTri.V3).Y))
                    exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(pointListCalc(surfaceTri.V1).X, pointListCalc(surfaceTri.V1).Y))
                    Dim segment1 = New devDept.Geometry.Segment2D(pointListCalc(surfaceTri.V1), pointListCalc(surfaceTri.V2))
                    Dim segment2 = New devDept.Geometry.Segment2D(pointListCalc(surfaceTri.V1), pointListCalc(surfaceTri.V3))
                    Dim segment3 = New devDept.Geometry.Segment2D(pointListCalc(surfaceTri.V2), pointListCalc(surfaceTri.V3))
                    If segment1.Length > longestEdge Then
                        longestEdge = segment1.Length
                    End If
                    If segment2.Length > longestEdge Then
                        longestEdge = segment2.Length
                    End If
                    If segment3.Length > longestEdge Then
                        longestEdge = segment3.Length
                    End If
                    Dim exteriorRing As New NetTopologySuite.Geometries.LinearRing(exteriorVertData.ToArray())
                    Dim exteriorPoly As New NetTopologySuite.Geometries.Polygon(exteriorRing)
                    exteriorPoly.UserData = triIndex
                    If exteriorPoly.Area <= 0 Then
                        addTri = False
                    End If
                    ' For example, with envelope x 0..10, y 0..10, a triangle box of x 8..12 is
                    ' kept because it touches the envelope, and a box of x 11..15 is dropped.
                    If extentsEnvelope IsNot Nothing Then
                        If extentsEnvelope.Contains(exteriorPoly.EnvelopeInternal) = False Then
                            addTri = False
                            If extentsEnvelope.Intersects(exteriorPoly.EnvelopeInternal) Then
                                addTri = True
                            End If
                        End If
                    End If
                    If addTri = True Then
                        surfaceSTRTree.Insert(exteriorPoly.EnvelopeInternal, exteriorPoly)
                    End If
                    triIndex = triIndex + 1
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Takes the highest and lowest Z among the vertices used by eyeShotMesh's triangles; vertices
    ''' that no triangle uses are ignored. eyeShotMesh must already be set. With no triangles the
    ''' stored maximum is -999999 and the minimum 999999.
    ''' </summary>
    Public Sub updateStatistics()

        Dim maxHeight As Double = -999999
        Dim minHeight As Double = 999999
        For Each mestTriangle In eyeShotMesh.Triangles
            'check each triangle for max/min height
            If (eyeShotMesh.Vertices(mestTriangle.V1).Z > maxHeight) Then
                maxHeight = eyeShotMesh.Vertices(mestTriangle.V1).Z
            End If
            If eyeShotMesh.Vertices(mestTriangle.V2).Z > maxHeight Then
                maxHeight = eyeShotMesh.Vertices(mestTriangle.V2).Z
            End If
            If eyeShotMesh.Vertices(mestTriangle.V3).Z > maxHeight Then
                maxHeight = eyeShotMesh.Vertices(mestTriangle.V3).Z
            End If
            If eyeShotMesh.Vertices(mestTriangle.V1).Z < minHeight Then
                minHeight = eyeShotMesh.Vertices(mestTriangle.V1).Z
            End If
            If eyeShotMesh.Vertices(mestTriangle.V2).Z < minHeight Then
                minHeight = eyeShotMesh.Vertices(mestTriangle.V2).Z
            End If
            If eyeShotMesh.Vertices(mestTriangle.V3).Z < minHeight Then
                minHeight = eyeShotMesh.Vertices(mestTriangle.V3).Z
            End If
        Next
        surfaceStatistics.maxHeight = maxHeight
        surfaceStatistics.minHeight = minHeight
    End Sub
    ''' <summary>
    ''' Returns the surface triangles that might meet the given 3D triangle. It queries the triangle
    ''' tree with the given triangle's plan box and drops any surface triangle whose three vertices
    ''' all lie below its lowest Z or all above its highest Z. For a given range of 10 to 12, Z
    ''' values 8, 9, 9.5 are dropped and 9, 11, 15 are kept.
    ''' </summary>
    Public Function doesTrianglePossibleIntersectSurface(ByVal p1 As devDept.Geometry.Point3D,
                                                         ByVal p2 As devDept.Geometry.Point3D,
                                                         ByVal p3 As devDept.Geometry.Point3D,
                                                         ByRef retMesh As devDept.Eyeshot.Entities.Mesh) As Boolean
        'get max min elevation for search triangle
        Dim minTriangleElevation As Double = Math.Min(p1.Z, Math.Min(p2.Z, p3.Z))
        Dim maxTriangleElevation As Double = Math.Max(p1.Z, Math.Max(p2.Z, p3.Z))



        Dim exteriorVertData As New List(Of NetTopologySuite.Geometries.Coordinate)
        exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(p1.X, p1.Y))
        exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(p2.X, p2.Y))
        exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(p3.X, p3.Y))
        exteriorVertData.Add(New NetTopologySuite.Geometries.Coordinate(p1.X, p1.Y))
        Dim exteriorRing As New NetTopologySuite.Geometries.LinearRing(exteriorVertData.ToArray())
        Dim curPoly As New NetTopologySuite.Geometries.Polygon(exteriorRing)
        Dim extEnvelope As NetTopologySuite.Geometries.Envelope = curPoly.EnvelopeInternal
        'get polygons within area
        Dim returnQueryResult As System.Collections.Generic.IList(Of NetTopologySuite.Geometries.Polygon) = surfaceSTRTree.Query(extEnvelope)
        Dim returnPointList As New List(Of devDept.Geometry.Point3D)
        Dim returnTriangleList As New List(Of devDept.Geometry.IndexTriangle)
        Dim pointIndex As Integer = 0
        For Each curPolygon In returnQueryResult
            'get points from this triangle
            Dim triIndex As Integer = curPolygon.UserData
            Dim curPoint1 As devDept.Geometry.Point3D = OriginalPointList(OriginalTriangleList(triIndex).V1)
            Dim curPoint2 As devDept.Geometry.Point3D = OriginalPointList(OriginalTriangleList(triIndex).V2)
            Dim curPoint3 As devDept.Geometry.Point3D = OriginalPointList(OriginalTriangleList(triIndex).V3)
            'check if this triangle possibly intersects this triangle be comparing min and max elevations
            If (curPoint1.Z < minTriangleElevation AndAlso curPoint2.Z < minTriangleElevation AndAlso curPoint3.Z < minTriangleElevation) OrElse
                (curPoint1.Z > maxTriangleElevation AndAlso curPoint2.Z > maxTriangleElevation AndAlso curPoint3.Z > maxTriangleElevation) Then
                'dont add below element
            Else
                'add this triangle
                returnPointList.Add(curPoint1)
                returnPointList.Add(curPoint2)
                returnPointList.Add(curPoint3)
                ' Vertices are not shared: each kept triangle adds its own three points, and its
                ' indices point at those three new entries.
                returnTriangleList.Add(New devDept.Geometry.IndexTriangle(pointIndex, pointIndex + 1, pointIndex + 2))
                pointIndex = pointIndex + 3
            End If
        Next
        ' When nothing is kept the method returns False and leaves retMesh as it was.
        If returnPointList.Count > 0 Then
            retMesh = New devDept.Eyeshot.Entities.Mesh(returnPointList.ToArray, returnTriangleList.ToArray)
            Return True

        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Finds which indexed triangle contains (X, Y) and returns its interpolated elevation, or
    ''' -9999 when none does. With isTransformed the viewer's X and Y shifts are removed first. The
    ''' tree is queried with a box reaching 1 unit either side of the point, and the first candidate
    ''' that jalvotecSurfaceUtilities.returnElevation answers with a value other than -9999 gives
    ''' the result.
    ''' </summary>
    Public Function returnElevation(ByVal X As Double, ByVal Y As Double, Optional isTransformed As Boolean = False) As Double
        Dim retZ As Double = -9999
        If isTransformed Then
            X = X - BELVETECVisLocalMVSettings.XTransform
            Y = Y - BELVETECVisLocalMVSettings.YTransform
        End If
        Dim searchPoly As New List(Of NetTopologySuite.Geometries.Coordinate)
        searchPoly.Add(New NetTopologySuite.Geometries.Coordinate(X - 1, Y - 1))
        searchPoly.Add(New NetTopologySuite.Geometries.Coordinate(X - 1, Y + 1))
        searchPoly.Add(New NetTopologySuite.Geometries.Coordinate(X + 1, Y + 1))
        searchPoly.Add(New NetTopologySuite.Geometries.Coordinate(X + 1, Y + 1))
        searchPoly.Add(New NetTopologySuite.Geometries.Coordinate(X - 1, Y - 1))
        Dim exteriorRing As New NetTopologySuite.Geometries.LinearRing(searchPoly.ToArray())
        Dim curPoly As New NetTopologySuite.Geometries.Polygon(exteriorRing)
        Dim extEnvelope As NetTopologySuite.Geometries.Envelope = curPoly.EnvelopeInternal
        Dim returnQueryResult As System.Collections.Generic.IList(Of NetTopologySuite.Geometries.Polygon) = surfaceSTRTree.Query(extEnvelope)
        Dim triList As New List(Of Integer)

        Dim returnZ As Double = -9999

        For Each curPolygon In returnQueryResult
            retZ = jalvotecSurfaceUtilities.returnElevation(Me, CInt(curPolygon.UserData), X, Y, False, False)
            If retZ <> -9999 Then
                Return retZ
            End If
        Next
        ' -9999 is the "not on the surface" result; callers such as calculateWaterDrop test for
        ' that value.
        Return returnZ
    End Function
    'set original point and triangle data based on temp data
    Public Sub setDataToOriginal()
        ' Each point and triangle is copied into a new object, so the original lists are
        ' unaffected by later edits to the working lists until this runs again.
        OriginalPointList.Clear()
        OriginalTriangleList.Clear()
        For Each curPoint In pointList
            OriginalPointList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
        Next
        For Each curIndexTriangle In triangleList
            OriginalTriangleList.Add(New devDept.Geometry.IndexTriangle(curIndexTriangle.V1, curIndexTriangle.V2, curIndexTriangle.V3))
        Next
    End Sub
    Public Sub startThreadProcess()
    End Sub
    Public Sub getNewGUID()
        ' A new random GUID is assigned on every call, so calling this again on a registered
        ' surface changes the key other surfaces may hold for it.
        Dim surfaceGuid As Guid = Guid.NewGuid()
        Me.surfaceGUID = surfaceGuid.ToString
    End Sub
    ''' <summary>
    ''' Picks a display colour for a value from the analysis ranges. The value is made absolute when
    ''' the first range asks for it, then the first range with min &lt;= value &lt; max wins.
    ''' Otherwise values at or above the last range's max take the last colour, values at or below
    ''' the first range's max take the first colour, and anything else gets shadedColor. An empty or
    ''' missing list throws inside the Try and returns an empty Color.
    ''' </summary>
    Public Function returnColorFromRange(ByVal value As Double) As Color
        Dim retColor As Color
        Try
            If surfaceDisplay.analysisList.First.useAbsoluteValue Then
                value = Math.Abs(value)
            End If
            For Each curRange In surfaceDisplay.analysisList
                ' For ranges [0,5) and [5,10), a value of 5 falls in the second range, 10 and
                ' above take the last colour, and -3 takes the first.
                If (value >= curRange.min And value < curRange.max) Then
                    retColor = curRange.rangeColour
                    Exit Try
                End If
            Next
            'check if value is less outside the range
            If value >= Me.surfaceDisplay.analysisList.Last.max Then
                retColor = Me.surfaceDisplay.analysisList.Last.rangeColour
                Exit Try
            End If
            If value <= Me.surfaceDisplay.analysisList.First.max Then
                retColor = Me.surfaceDisplay.analysisList.First.rangeColour
                Exit Try
            End If
            retColor = surfaceDisplay.shadedColor
        Catch ex As Exception
        End Try
        Return retColor
    End Function
    ''' <summary>
    ''' Counts the points by walking the sequence; reTriangulateCurrent uses the count as the index
    ''' at which the next point will be added.
    ''' </summary>
    Private Function returnPointIndex(ByVal aPoints As IEnumerable(Of TriangleNet.Geometry.Point)) As Integer
        Dim pointCount As Integer = 0
        For Each curPoint In aPoints
            pointCount = pointCount + 1
        Next
        Return pointCount
    End Function
    ''' <summary>
    ''' Builds a TriangleNet input polygon: a square frame with corners at plus and minus 100001,
    ''' its sides marked 4, and three new points and three segments marked 0 for every triangle in
    ''' triangleList. It sends this to triangulateTriangleNETData, then runs CleanTriangles on the
    ''' surface's triangleList and pointList, replaces both with the cleaned output and rebuilds the
    ''' mesh. It does not call setDataToOriginal, so the original lists keep their earlier contents.
    ''' </summary>
    Public Sub reTriangulateCurrent()
        Dim startPointIndex As Integer
        Dim aPoly As New TriangleNet.Geometry.Polygon()

        Dim p0 As Integer = 0
        Dim p1 As Integer = 1
        Dim p2 As Integer = 2
        Dim p3 As Integer = 3
        aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-100001, -100001), 0))
        aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-100001, 100001), 0))
        aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(100001, 100001), 0))
        aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(100001, -100001), 0))
        'add hard boundary
        aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(p0), aPoly.Points(p1), 4))
        aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(p1), aPoly.Points(p2), 4))
        aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(p2), aPoly.Points(p3), 4))
        aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(p3), aPoly.Points(p0), 4))
        startPointIndex = returnPointIndex(aPoly.Points)
        For Each curTri In triangleList
            Dim triP1 As Integer = startPointIndex
            Dim triP2 As Integer = triP1 + 1
            Dim triP3 As Integer = triP1 + 2

            Dim point1 As devDept.Geometry.Point3D = Me.pointList(curTri.V1)
            Dim point2 As devDept.Geometry.Point3D = Me.pointList(curTri.V2)
            Dim point3 As devDept.Geometry.Point3D = Me.pointList(curTri.V3)

            aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(point1.X, point1.Y), point1.Z))
            aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(point2.X, point2.Y), point2.Z))
            aPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(point3.X, point3.Y), point3.Z))

            aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(triP1), aPoly.Points(triP2), 0))
            aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(triP2), aPoly.Points(triP3), 0))
            aPoly.Segments.Add(New TriangleNet.Geometry.Segment(aPoly.Points(triP1), aPoly.Points(triP3), 0))
        Next
        startPointIndex = returnPointIndex(aPoly.Points)
        Call jalvotecSurfaceUtilities.triangulateTriangleNETData(aPoly, True, Me, False, False, Nothing, Nothing, 99999)
        Dim newTriangleList() As devDept.Geometry.IndexTriangle
        Dim newPointArray() As devDept.Geometry.Point3D
        devDept.Geometry.Utility.CleanTriangles(triangleList, pointList, newTriangleList, newPointArray)
        'repopulate triangle list so that it includes the new triangles
        triangleList = newTriangleList.ToList
        pointList = newPointArray.ToList
        Call jalvotecSurfaceUtilities.computeMesh(pointList, triangleList, Me, False, Nothing)

    End Sub
    ''' <summary>
    ''' Returns the triangle on the far side of the edge. Any triIndex that is not Tri1, including
    ''' one that belongs to neither side, returns Tri1.
    ''' </summary>
    Public Function returnOtherTriFromFromEdge(ByVal triIndex As Integer, ByVal curEdge As ardLibraries.BELVETECGeom.edge) As Integer
        If triIndex = curEdge.Tri1 Then
            Return curEdge.Tri2
        Else
            Return curEdge.Tri1
        End If
    End Function
    ''' <summary>
    ''' Tries the key as given, then with its two parts swapped, so "7|3" also finds the edge stored
    ''' as "3|7". It returns Nothing when neither form exists, and a key without "|" throws when its
    ''' second part is read.
    ''' </summary>
    Public Function returnEdge(ByVal edgeKey As String) As ardLibraries.BELVETECGeom.edge
        'find edge using given edgekey

        Dim retEdge As ardLibraries.BELVETECGeom.edge
        If edgeDictionary.TryGetValue(edgeKey, retEdge) = False Then
            'if cant get using key, create edge key to reverse order
            Dim splitEdgekeyString = edgeKey.Split("|")
            Dim reversedKey = splitEdgekeyString(1) & "|" & splitEdgekeyString(0)
            edgeDictionary.TryGetValue(reversedKey, retEdge)
            Return retEdge
        Else
            Return retEdge
        End If
    End Function
    ''' <summary>
    ''' Scans the whole dictionary for edges that belong to triIndex and whose key, rebuilt by
    ''' returnEdgeKey, matches edgeKey. It returns the first match, or Nothing when there is none.
    ''' The cost grows with the total number of edges, not with the triangle.
    ''' </summary>
    Public Function returnEdgeFromTri(ByVal triIndex As Integer, ByVal edgeKey As String) As ardLibraries.BELVETECGeom.edge
        Dim retEdge As ardLibraries.BELVETECGeom.edge
        For Each curKeyPair In edgeDictionary
            If curKeyPair.Value.Tri1 = triIndex Or curKeyPair.Value.Tri2 = triIndex Then
                'check if edge key equals search key
                Dim curEdgeKey As String = jalvotecSurfaceUtilities.returnEdgeKey(curKeyPair.Value.V1, curKeyPair.Value.V2)
                If curEdgeKey = edgeKey Then
                    retEdge = curKeyPair.Value
                    Exit For
                End If
            End If
        Next
        Return retEdge
    End Function
    ''' <summary>
    ''' Returns the first candidate triangle from OriginalTriangleList whose plan footprint contains
    ''' (x, y) and which is not in usedTrianglesList, or -1 when none qualifies. Candidates are
    ''' tried in list order, so an earlier overlapping triangle wins.
    ''' </summary>
    Public Function returnTriangleFromPossible(ByVal x As Double, ByVal y As Double, ByVal triList As List(Of Integer), ByVal usedTrianglesList As List(Of Integer)) As Integer

        For Each curTriIndex In triList
            Dim curTri As devDept.Geometry.IndexTriangle = OriginalTriangleList(curTriIndex)
            Dim pt1 As devDept.Geometry.Point3D = OriginalPointList(curTri.V1)
            Dim pt2 As devDept.Geometry.Point3D = OriginalPointList(curTri.V2)
            Dim pt3 As devDept.Geometry.Point3D = OriginalPointList(curTri.V3)
            Dim v1 As New devDept.Geometry.Vector3D(pt1.X, pt1.Y)
            Dim v2 As New devDept.Geometry.Vector3D(pt2.X, pt2.Y)
            Dim v3 As New devDept.Geometry.Vector3D(pt3.X, pt3.Y)
            Dim p As New devDept.Geometry.Vector3D(x, y)
            If jalvotecSurfaceUtilities.PointInTriangle2(v1, v2, v3, p) Then
                'check if triangle is already used
                If usedTrianglesList.Contains(curTriIndex) = False Then
                    Return curTriIndex
                End If
            End If
        Next
        Return -1
    End Function
    'this function returns the lowest edge from a point given a specific edge
    Public Function returnLowestEdgeFromPoint(ByRef curSurface As katoSurface,
                                              ByVal setByPointIndex As Integer,
                                              ByVal curEdge As ardLibraries.BELVETECGeom.edge,
                                              ByRef lowestPoint As ardLibraries.BELVETECGeom.point,
                                              Optional ByRef lowestPointIndex As Integer = -1) As ardLibraries.BELVETECGeom.edge
        'get setBy point
        Dim setByPoint As devDept.Geometry.Point3D = curSurface.pointList(setByPointIndex)

        'get all possible edges that contains setByPoint
        Dim returnedEdges As New List(Of ardLibraries.BELVETECGeom.edge)
        ' The candidates are edges from surfaceSTRTreeEdges whose boxes lie within 0.1 of the
        ' vertex, so updateSTRTreeEdges must have run. Only edges that actually end at
        ' setByPointIndex are kept, and the edge the drop arrived on is excluded by comparing
        ' keys.
        Dim startEdgeKey As String = jalvotecSurfaceUtilities.returnEdgeKey(curEdge.V1, curEdge.V2)
        Dim retList As System.Collections.Generic.IList(Of NetTopologySuite.Geometries.LineString)
        Dim returnCount As Integer = 0
        'get search extent around the point

        Dim searchRange As NetTopologySuite.Geometries.Envelope = New NetTopologySuite.Geometries.Envelope(setByPoint.X - 0.1, setByPoint.X + 0.1, setByPoint.Y - 0.1, setByPoint.Y + 0.1)
        retList = curSurface.surfaceSTRTreeEdges.Query(searchRange)

        Dim edgeList As List(Of NetTopologySuite.GeometriesGraph.Edge) = jalvotecSurfaceUtilities.convertToGraphEdge(retList)
        For Each curFoundEdge In edgeList
            Dim matchedEdge As ardLibraries.BELVETECGeom.edge = curSurface.edgeDictionary(curFoundEdge.Name)
            If matchedEdge.V1 = setByPointIndex Or matchedEdge.V2 = setByPointIndex Then
                Dim curReturnEdgeKey As String = jalvotecSurfaceUtilities.returnEdgeKey(matchedEdge.V1, matchedEdge.V2)
                'dont add edge if its the current edge
                If startEdgeKey <> curReturnEdgeKey Then
                    returnedEdges.Add(matchedEdge)
                End If
            End If
        Next


        'find lowest point from set
        Dim retLowest As ardLibraries.BELVETECGeom.edge
        ' The lowest far end wins. Its height is read from pointList, but the returned point is
        ' built from OriginalPointList. Using <= gives ties to the later edge. With no candidate
        ' edge the result is Nothing and lowestPoint and lowestPointIndex are left unchanged.
        Dim retLowestElev As Double = 100000000
        For Each curReturnEdge In returnedEdges
            Dim curElev As Double
            Dim curLowestPoint As ardLibraries.BELVETECGeom.point
            Dim returnPointIndex As Integer
            If setByPointIndex = curReturnEdge.V2 Then
                curElev = curSurface.pointList(curReturnEdge.V1).Z
                curLowestPoint = New ardLibraries.BELVETECGeom.point(curSurface.OriginalPointList(curReturnEdge.V1).X, curSurface.OriginalPointList(curReturnEdge.V1).Y, curSurface.OriginalPointList(curReturnEdge.V1).Z)
                returnPointIndex = curReturnEdge.V1
            Else
                curElev = curSurface.pointList(curReturnEdge.V2).Z
                curLowestPoint = New ardLibraries.BELVETECGeom.point(curSurface.OriginalPointList(curReturnEdge.V2).X, curSurface.OriginalPointList(curReturnEdge.V2).Y, curSurface.OriginalPointList(curReturnEdge.V2).Z)
                returnPointIndex = curReturnEdge.V2
            End If
            If curElev <= retLowestElev Then
                retLowestElev = curElev
                retLowest = curReturnEdge
                lowestPoint = curLowestPoint
                lowestPointIndex = returnPointIndex
            End If
        Next
        Return retLowest
    End Function
    ''' <summary>
    ''' Returns the indices of every triangle in curSurface.triangleList that shares at least one
    ''' vertex with triangle triIndex, that triangle included. The ElseIf chain adds each triangle
    ''' at most once, even when it shares two vertices.
    ''' </summary>
    Public Function returnPossibleTriangles(ByVal curSurface As katoSurface, ByVal triIndex As Integer) As List(Of Integer)
        Dim p1Index As Integer = curSurface.triangleList(triIndex).V1
        Dim p2Index As Integer = curSurface.triangleList(triIndex).V2
        Dim p3Index As Integer = curSurface.triangleList(triIndex).V3
        Dim triangleIndexsToReturn As New List(Of Integer)
        Dim triTracker As Integer = 0
        For Each curIndexTriangle In curSurface.triangleList
            If curIndexTriangle.V1 = p1Index Or curIndexTriangle.V1 = p2Index Or curIndexTriangle.V1 = p3Index Then
                triangleIndexsToReturn.Add(triTracker)
            ElseIf curIndexTriangle.V2 = p1Index Or curIndexTriangle.V2 = p2Index Or curIndexTriangle.V2 = p3Index Then
                triangleIndexsToReturn.Add(triTracker)
            ElseIf curIndexTriangle.V3 = p1Index Or curIndexTriangle.V3 = p2Index Or curIndexTriangle.V3 = p3Index Then
                triangleIndexsToReturn.Add(triTracker)
            End If
            triTracker = triTracker + 1
        Next
        Return triangleIndexsToReturn
    End Function
    ''' <summary>
    ''' Traces a drop downhill one triangle at a time. Each step gets an exit point from
    ''' returnTriangleExitSlopePoint; if the exit is no more than 0.001 above the current point, a
    ''' segment is recorded and the triangle is marked used. The trace stops at an uphill exit, a
    ''' missing exit or next triangle, any exception, or after maxIterations steps, which defaults
    ''' to 10000.
    ''' </summary>
    Public Sub calculateWaterDrop(ByRef curWaterDrop As waterDrop, Optional ByVal maxIterations As Integer = 10000)

        waterDropManager.intChecks = 0
        Dim firstTriIndex As Integer = -1
        Dim firstPoint As ardLibraries.BELVETECGeom.point = Nothing
        Dim sEdge As ardLibraries.BELVETECGeom.point = Nothing
        Dim endPoint As ardLibraries.BELVETECGeom.point = Nothing

        ' A drop that carries no triangle index is located by its start point; if no triangle
        ' holds that point the index stays -1 and no path is traced.
        If curWaterDrop.TriIndex = -1 Then
            firstTriIndex = jalvotecSurfaceUtilities.returnTriangleIndex(Me, curWaterDrop.StartPoint.X, curWaterDrop.StartPoint.Y, False)
        Else
            firstTriIndex = curWaterDrop.TriIndex
        End If
        firstPoint = curWaterDrop.StartPoint
        firstPoint.Z = jalvotecSurfaceUtilities.returnElevation(Me, firstTriIndex, firstPoint.X, firstPoint.Y, True, False)
        Dim setByPointIndex As Integer
        Dim setByEdge As String
        Dim foundPoint As Boolean = False
        Dim setByType As String = "SetByPoint"
        Dim lastSetByType As String = "SetByPoint"
        Dim cursetByEdge As ardLibraries.BELVETECGeom.edge
        Dim triList As New List(Of Integer)
        Dim usedTrianglesList As New List(Of Integer)
        Dim iterationCounter As Integer = 0
        Dim newLowestPoint As ardLibraries.BELVETECGeom.point

        'check if triangle was found
        If firstTriIndex <> -1 Then
            Do While foundPoint = False
                If iterationCounter < maxIterations Then
                    iterationCounter = iterationCounter + 1
                    Try
                        'reset triangle list
                        triList.Clear()
                        Dim extendDist As Double = 0
                        lastSetByType = setByType
                        Dim setByEdgeExists As Boolean = False
                        ' setByType holds either the text "SetByPoint" (the exit was at a vertex)
                        ' or an edge key (the exit crossed an edge). After a vertex exit with a
                        ' known edge, that edge's key is sent and setByEdgeExists is True.
                        If setByType = "SetByPoint" And cursetByEdge IsNot Nothing Then
                            setByType = jalvotecSurfaceUtilities.returnEdgeKey(cursetByEdge.V1, cursetByEdge.V2)
                            setByEdgeExists = True
                        End If
                        sEdge = jalvotecSurfaceUtilities.returnTriangleExitSlopePoint(setByEdgeExists, Me, firstPoint, firstTriIndex, extendDist, setByType, setByPointIndex, setByEdge)
                        'check sEdge has been returned

                        If sEdge IsNot Nothing Then
                            If setByType <> "SetByPoint" Then
                                ' After an edge crossing, the exit height is worked out again at
                                ' the exit point inside the current triangle.
                                sEdge.Z = jalvotecSurfaceUtilities.returnElevation(Me, firstTriIndex, sEdge.X, sEdge.Y, False, True)
                            End If
                            'check sEdge is viable
                            If sEdge.Z <= firstPoint.Z + 0.001 And firstPoint.Z <> -9999 Then
                                Dim segToAdd As New ardLibraries.BELVETECGeom.segment(New ardLibraries.BELVETECGeom.point(firstPoint.X, firstPoint.Y, firstPoint.Z), sEdge)
                                curWaterDrop.SegmentList.Add(segToAdd)
                                Dim order As Double = 0.0000001
                                usedTrianglesList.Add(firstTriIndex)

                                'check if setBy point is not null
                                'if setbypoint is known then get edge key based on setByPoint
                                'otherwise usse edge key based on triangle
                                If setByType = "SetByPoint" Then
                                    ' At a vertex exit the trace follows the lowest edge leaving
                                    ' that vertex. The next triangle is whichever side of that
                                    ' edge contains the midpoint between the exit point and the
                                    ' edge's V2 end. An exit at (0,0) with V2 at (2,4) tests
                                    ' (1,2).
                                    firstPoint = sEdge
                                    cursetByEdge = returnEdge(setByEdge)
                                    Dim lowestEdgeFromPoint As ardLibraries.BELVETECGeom.edge
                                    'switch to slope to point instead anywhere along edge
                                    lowestEdgeFromPoint = returnLowestEdgeFromPoint(Me, setByPointIndex, cursetByEdge, newLowestPoint, -1)
                                    Dim lowestPoint As New ardLibraries.BELVETECGeom.point(Me.OriginalPointList(lowestEdgeFromPoint.V2).X, Me.OriginalPointList(lowestEdgeFromPoint.V2).Y)
                                    Dim exitSegment As New ardLibraries.BELVETECGeom.segment(sEdge, lowestPoint)

                                    Dim midPoint = exitSegment.getMidPoint
                                    endPoint = New ardLibraries.BELVETECGeom.point(midPoint.X, midPoint.Y)

                                    triList.Add(lowestEdgeFromPoint.Tri1)
                                    triList.Add(lowestEdgeFromPoint.Tri2)

                                Else
                                    ' At an edge crossing, the new start point is the first end of
                                    ' the segment returned by returnExtendedSegment for extendDist
                                    ' and the 0.0000001 offset, keeping the exit height.
                                    Dim extSegment As ardLibraries.BELVETECGeom.segment = jalvotecSurfaceUtilities.returnExtendedSegment(sEdge, extendDist, order)
                                    firstPoint = New ardLibraries.BELVETECGeom.point(extSegment.P1.X, extSegment.P1.Y, sEdge.Z)
                                End If
                                If setByType <> "SetByPoint" Then
                                    triList.Clear()
                                    ' For edge crossings the next triangle is always the one
                                    ' across the crossed edge, found through returnEdgeFromTri and
                                    ' returnOtherTriFromFromEdge.
                                    cursetByEdge = returnEdgeFromTri(firstTriIndex, setByType)
                                    'get other triangle
                                    triList.Add(Me.returnOtherTriFromFromEdge(firstTriIndex, cursetByEdge))
                                End If
                                Dim nextTriIndex As Integer
                                If setByType <> "SetByPoint" Then
                                    nextTriIndex = triList(0)
                                Else
                                    nextTriIndex = returnTriangleFromPossible(endPoint.X, endPoint.Y, triList, usedTrianglesList)
                                End If

                                'check if triangle was found
                                If nextTriIndex = -1 Then
                                    foundPoint = True
                                    Exit Do
                                End If
                                firstTriIndex = nextTriIndex
                            Else
                                foundPoint = True
                                Exit Do
                            End If
                        Else
                            foundPoint = True
                            Exit Do
                        End If
                    Catch ex As Exception
                        foundPoint = True
                        Exit Do
                    End Try
                Else
                    foundPoint = True
                    Exit Do
                End If
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Merges the surfaces listed in combinedSurfaceListGUID into this one. Stacked mode merges
    ''' them one at a time in list order with addBoundaryToSurface; non-stacked mode passes them all
    ''' to addBoundaryToSurfaceNoStacking in a single call. Both start from the inner boundary
    ''' polygons built from boundarySegments, so updateSurfaceBoundary must be current. Any
    ''' exception ends the merge quietly, leaving whatever was already applied.
    ''' </summary>
    Public Sub updateCombinedSurface(Optional ByVal fromPasteSurfaceCommand As Boolean = False, Optional stackedMode As Boolean = True)
        Dim baseSurfaceUpdated As Boolean = True
        Dim baseSurfaceBoundarySegments As New List(Of ardLibraries.BELVETECGeom.segment)
        Dim combinedSurfacePointList As New List(Of devDept.Geometry.Point2D)
        Dim combinedSurfacePolygonList As New List(Of devDept.Geometry.Polygon2D)
        Dim showSegments As New List(Of devDept.Geometry.Segment3D)
        ' zVal starts at 5 and rises by one per surface, so three merged surfaces are passed 5, 6
        ' and 7.
        Dim zVal As Integer = 5
        Dim lastElementIndex As Integer = combinedSurfaceListGUID.Count
        Dim curSurfaceIndex As Integer = 1

        Dim returnPolys As New List(Of katoSurface)
        'hide outer edge polygon
        Dim polyList As New List(Of BELVETECBoundary)

        Try
            searchPolygons.Clear()

            Dim polygonList As List(Of BELVETECBoundary) = jalvotecSurfaceUtilities.returnBoundaryPolygons(boundarySegments, 0, False, 1)

            For Each curPoly In polygonList
                ' Only inner loops are kept and set to always hide; the outer loop goes to
                ' finalCleanPolys alone.
                If curPoly.outerBDY = False Then
                    curPoly.alwaysHide = True
                    polyList.Add(curPoly)
                End If
            Next
            'add outer poly as clean
            If stackedMode Then
                finalCleanPolys.AddRange(polygonList)
                For Each curSurfaceGUID In combinedSurfaceListGUID

                    searchPolygons.AddRange(polyList)

                    Dim curSurface As katoSurface = jalvotecSurfaceManager.returnSurface(curSurfaceGUID)
                    'this line should only be called once if base boundary does not meeet the minimum requirements
                    If baseSurfaceUpdated = True And Me.surfaceDataSource.dataType = 99 Then
                        'reset to original data
                        Me.OriginalTriangleList.Clear()
                        Me.OriginalPointList.Clear()
                        Me.OriginalTriangleList.AddRange(curSurface.triangleList)
                        Me.OriginalPointList.AddRange(curSurface.pointList)
                        Me.triangleList.Clear()
                        Me.pointList.Clear()
                        Me.codeList.Clear()
                        Me.triangleList.AddRange(curSurface.triangleList)
                        Me.pointList.AddRange(curSurface.pointList)
                        Me.codeList.AddRange(curSurface.codeList)
                        If surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then
                            jalvotecSurfaceUtilities.computeMesh(Me.pointList, Me.triangleList, Me, True, Me.codeList)
                        Else
                            jalvotecSurfaceUtilities.computeMesh(Me.pointList, Me.triangleList, Me, False, Me.codeList)
                        End If
                    Else
                        ' The last surface gets the extra polygon list and the final flag. With
                        ' three GUIDs, lastElementIndex is 3 and only the third call passes True,
                        ' after which analysis colouring is refreshed if the display is in
                        ' analysis mode.
                        If curSurfaceIndex = lastElementIndex Then
                            'this will calculate analysis against slope or height as well as calculate boundaries
                            Call jalvotecSurfaceUtilities.addBoundaryToSurface(Me, curSurface, baseSurfaceUpdated, baseSurfaceBoundarySegments, combinedSurfacePointList, zVal, True, combinedSurfacePolygonList, fromPasteSurfaceCommand)
                            If surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then
                                Call UpdateMeshToAnalysis()
                            End If
                        Else
                            Call jalvotecSurfaceUtilities.addBoundaryToSurface(Me, curSurface, baseSurfaceUpdated, baseSurfaceBoundarySegments, combinedSurfacePointList, zVal, False, Nothing, fromPasteSurfaceCommand)
                        End If
                    End If
                    zVal = zVal + 1
                    ' Only the first pass sees baseSurfaceUpdated as True; every later surface is
                    ' merged with it False.
                    baseSurfaceUpdated = False
                    curSurfaceIndex = curSurfaceIndex + 1
                    If boundaryMergeMethod = False Then
                        searchPolygons.Clear()
                    End If
                Next
            Else
                'not stacked mode, apply all polys to searchpolys
                searchPolygons.AddRange(polyList)
                For Each curSurfaceGUID In combinedSurfaceListGUID
                    Dim curSurface As katoSurface = jalvotecSurfaceManager.returnSurface(curSurfaceGUID)
                    returnPolys.Add(curSurface)
                Next
                Call jalvotecSurfaceUtilities.addBoundaryToSurfaceNoStacking(Me, returnPolys, Nothing)
                If boundaryMergeMethod = False Then
                    searchPolygons.Clear()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Gives each triangle the analysis colour of its mean vertex height, converted back from the
    ''' display exaggeration; vertex heights 3, 6 and 9 give a mean of 6 before conversion. The mesh
    ''' is then rebuilt from these coloured triangles. Nothing happens when surfaceAnalysis is
    ''' Nothing.
    ''' </summary>
    Public Sub UpdateMeshToAnalysis()
        If Me.surfaceAnalysis IsNot Nothing Then
            Me.smoothTriangleList.Clear()
            Dim analysisValue As Double
            For Each curTriangle In Me.triangleList
                analysisValue = BELVETECVisualisation.returnPreExaggeratedZ((Me.pointList(curTriangle.V1).Z + Me.pointList(curTriangle.V2).Z + Me.pointList(curTriangle.V3).Z) / 3)
                Me.smoothTriangleList.Add(New devDept.Geometry.ColorSmoothTriangle(curTriangle.V1, curTriangle.V2, curTriangle.V3, Me.surfaceAnalysis.GetColor(CSng(analysisValue))))
            Next
            Call jalvotecSurfaceUtilities.computeMesh(Me.pointList, Me.smoothTriangleList, Me, False, Me.codeList)
        End If
    End Sub
    Private Sub initFolders()

    End Sub
    Public WithEvents BackgroundWorker1 As New ComponentModel.BackgroundWorker
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

    End Sub
End Class
