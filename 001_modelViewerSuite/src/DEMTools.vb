Imports ardLibraries.BELVETECGeom
Imports devDept.Geometry

Public Class DEMTools

    ''' <summary>
    ''' Shared by every instance. It holds "row|col" keys of ponded cells; HighlightPondingCells
    ''' replaces it and FindCatchmentAreas clears it.
    ''' </summary>
    Public Shared CellData As New List(Of String)

    ''' <summary>
    ''' Keyed "row|col" for every interior cell. FindCatchmentAreas clears and refills it.
    ''' </summary>
    Public Shared CellCatchmentData As New Dictionary(Of String, List(Of point))

    ''' <summary>
    ''' Elevations is indexed (row, col), with row counted from minY in steps of SpacingY and col
    ''' from minX in steps of SpacingX. Because this is a structure, copies share the same
    ''' Elevations array.
    ''' </summary>
    Public Structure DemSurface
        Public minX As Double
        Public minY As Double
        Public Rows As Integer
        Public Columns As Integer
        Public SpacingX As Double
        Public SpacingY As Double
        Public Elevations(,) As Double
    End Structure

    Public Structure TinSurface
        Public Vertices As List(Of devDept.Geometry.Point3D)
        Public Triangles As List(Of devDept.Geometry.IndexTriangle)
    End Structure

    Public Function CellArea(demSurface As DemSurface) As Double
        Return demSurface.SpacingX * demSurface.SpacingY
    End Function

    ''' <summary>
    ''' Floors toward lower indices: with minY 10 and SpacingY 1, y = 12.7 gives row 2. Points below
    ''' minX or minY give negative indices, and no bounds check is made.
    ''' </summary>
    Public Function ConvertXYZToRowCol(x As Double, y As Double, surface As DemSurface) As Tuple(Of Integer, Integer)
        Dim row As Integer = Math.Floor((y - surface.minY) / surface.SpacingY)
        Dim col As Integer = Math.Floor((x - surface.minX) / surface.SpacingX)
        Return Tuple.Create(row, col)
    End Function

    ''' <summary>
    ''' Takes col before row, the reverse of the tuple from ConvertXYZToRowCol. x and y are the
    ''' cell's lower corner, the same positions ConvertTinToDem samples, not its centre.
    ''' </summary>
    Public Function ConvertRowColToXYZ(col As Integer, row As Integer, surface As DemSurface) As point
        Dim x As Double = surface.minX + col * surface.SpacingX
        Dim y As Double = surface.minY + row * surface.SpacingY
        Dim z As Double = surface.Elevations(row, col)
        Return New point(x, y, z)
    End Function

    ''' <summary>
    ''' Spacing is fixed at 1 in both directions. Samples sit at minX + col and minY + row, so an X
    ''' span of 10.0 gives 10 columns at offsets 0 to 9, and a span of 10.5 gives 11. An empty
    ''' vertex list throws in Min. Cells outside every triangle hold NaN.
    ''' </summary>
    Public Function ConvertTinToDem(tin As TinSurface) As DemSurface

        ' Determine grid extents (minX, maxX, minY, maxY) from the TIN
        Dim minX As Double = tin.Vertices.Min(Function(v) v.X)
        Dim maxX As Double = tin.Vertices.Max(Function(v) v.X)
        Dim minY As Double = tin.Vertices.Min(Function(v) v.Y)
        Dim maxY As Double = tin.Vertices.Max(Function(v) v.Y)

        ' Define grid resolution (gridResolutionX, gridResolutionY)
        Dim gridResolutionX As Double = 1.0
        Dim gridResolutionY As Double = 1.0

        ' Calculate grid dimensions (numRows, numCols)
        Dim numRows As Integer = Math.Ceiling((maxY - minY) / gridResolutionY)
        Dim numCols As Integer = Math.Ceiling((maxX - minX) / gridResolutionX)

        ' Create an empty DEMSurface to store the result
        Dim dem As New DemSurface()
        dem.minX = minX
        dem.minY = minY
        dem.Rows = numRows
        dem.Columns = numCols
        dem.SpacingX = gridResolutionX
        dem.SpacingY = gridResolutionY
        dem.Elevations = New Double(numRows - 1, numCols - 1) {}

        ' Iterate over grid cells to interpolate elevation values
        Parallel.For(0, numRows, Sub(row)
                                     For col As Integer = 0 To numCols - 1
                                         ' Calculate coordinates of the current grid cell
                                         Dim x As Double = minX + col * gridResolutionX
                                         Dim y As Double = minY + row * gridResolutionY

                                         ' Interpolate elevation value using barycentric interpolation
                                         Dim elevation As Double = InterpolateElevation(x, y, tin)

                                         ' Assign the interpolated elevation value to the grid cell in the DEMSurface
                                         dem.Elevations(row, col) = elevation
                                     Next
                                 End Sub)

        Return dem

    End Function

    ''' <summary>
    ''' Every triangle is scanned for each sample, so cost grows with cells times triangles. The
    ''' first containing triangle in list order wins, which decides points on shared edges. A
    ''' degenerate triangle gives a zero denominator; the resulting NaN or infinite weights fail the
    ''' range check and the triangle is skipped.
    ''' </summary>
    Private Function InterpolateElevation(x As Double, y As Double, tin As TinSurface) As Double
        ' Now let's perform the actual interpolation using barycentric coordinates.
        ' We will find which triangle in the TIN the point (x, y) is inside, and interpolate elevation.
        For Each triangle As devDept.Geometry.IndexTriangle In tin.Triangles
            Dim v1 As devDept.Geometry.Point3D = tin.Vertices(triangle.V1)
            Dim v2 As devDept.Geometry.Point3D = tin.Vertices(triangle.V2)
            Dim v3 As devDept.Geometry.Point3D = tin.Vertices(triangle.V3)

            ' Calculate barycentric coordinates
            Dim denominator As Double = (v2.Y - v3.Y) * (v1.X - v3.X) + (v3.X - v2.X) * (v1.Y - v3.Y)
            Dim s As Double = ((v2.Y - v3.Y) * (x - v3.X) + (v3.X - v2.X) * (y - v3.Y)) / denominator
            Dim t As Double = ((v3.Y - v1.Y) * (x - v3.X) + (v1.X - v3.X) * (y - v3.Y)) / denominator
            Dim u As Double = 1 - s - t

            ' Check if point is inside the triangle
            If s >= 0 AndAlso s <= 1 AndAlso t >= 0 AndAlso t <= 1 AndAlso u >= 0 AndAlso u <= 1 Then
                ' Interpolate elevation using barycentric coordinates
                Dim elevation1 As Double = tin.Vertices(triangle.V1).Z
                Dim elevation2 As Double = tin.Vertices(triangle.V2).Z
                Dim elevation3 As Double = tin.Vertices(triangle.V3).Z
                ' s weights V1, t weights V2 and u weights V3. At V1 itself, s = 1 and t = u = 0.
                Return s * elevation1 + t * elevation2 + u * elevation3
            End If
        Next

        ' If the point is outside all triangles, return a default value (e.g., NaN)
        Return Double.NaN
    End Function


    '------------------------------------------------------------------------------------------
    ' Catchment Areas
    '------------------------------------------------------------------------------------------
    Public Function FindCatchmentAreas(dem As DemSurface) As Double(,)

        ' Clearing both shared results means ponding cells from an earlier HighlightPondingCells
        ' call are dropped as well.
        CellData.Clear
        CellCatchmentData.Clear
    
        ' Initialize arrays for flow direction and catchment area
        Dim flowDir(dem.Rows - 1, dem.Columns - 1) As Integer
        Dim flowAccum(dem.Rows - 1, dem.Columns - 1) As Double

        ' Set the flow direction and catchment area arrays to default values
        For row As Integer = 0 To dem.Rows - 1
            For col As Integer = 0 To dem.Columns - 1
                flowDir(row, col) = -1
            Next col
        Next row

        ' Iterate over each cell in the DEM
        For row As Integer = 1 To dem.Rows - 2
            For col As Integer = 1 To dem.Columns - 2

                ComputeFlowDirection(row, col, dem, flowDir)
            Next col
        Next row

        ' Iterate over each cell in the DEM to compute flow accumulation
        ComputeFlowAccumulation(flowDir, flowAccum)

        ' Initialize catchment area array
        Dim catchmentArea(dem.Rows - 1, dem.Columns - 1) As Double

        ' Set the catchment area array to default values
        For row As Integer = 0 To dem.Rows - 1
            For col As Integer = 0 To dem.Columns - 1
                catchmentArea(row, col) = 0.0
            Next col
        Next row

        ' Set the depth threshold for catchment determination
        Dim depthThreshold As Double = 1.0

        ' Iterate over each cell in the DEM
        For row As Integer = 1 To dem.Rows - 2
            For col As Integer = 1 To dem.Columns - 2

                Dim catchmentBoundary As New List(Of point)

                ComputeCatchmentArea(row, col, dem, flowAccum, flowDir, catchmentArea, depthThreshold, catchmentBoundary)

                ' Dictionary.Add throws on a repeated key. Keys are unique here only because the
                ' dictionary is cleared at the start.
                CellCatchmentData.Add(row & "|" & col,catchmentBoundary)

            Next col
        Next row

        ' Return the catchment area array
        Return catchmentArea

    End Function

    Public Function GetMinElevation(dem As DemSurface) As Double
        ' An empty grid returns Double.MaxValue. NaN cells never pass the comparison and are
        ' ignored.
        Dim minElevation As Double = Double.MaxValue

        ' Iterate over each cell in the DEM
        For row As Integer = 0 To dem.Rows - 1
            For col As Integer = 0 To dem.Columns - 1
                ' Check if the current cell has a lower elevation than the current minimum
                If dem.Elevations(row, col) < minElevation Then
                    minElevation = dem.Elevations(row, col)
                End If
            Next col
        Next row

        ' Return the minimum elevation found in the DEM
        Return minElevation
    End Function

    ''' <summary>
    ''' Each cell counts 1 for itself plus 1 for every start cell whose downstream path passes
    ''' through it. Terminal cells (-1 or 8) get no upstream counts. Example: if A flows to B and B
    ''' flows to terminal C, the result is A = 1, B = 2, C = 1.
    ''' </summary>
    Private Sub ComputeFlowAccumulation(ByRef flowDir As Integer(,), ByRef flowAccum As Double(,))
        Dim numRows As Integer = flowDir.GetLength(0)
        Dim numCols As Integer = flowDir.GetLength(1)
        Dim iterations As Integer = 0
        ' iterations is not reset for each starting cell, so this budget of 10000 steps is shared
        ' by the whole grid. Once it is spent, each remaining cell adds only its own 1 at the end.
        Dim maxIterations As Integer = 10000 ' Set a maximum number of iterations to prevent infinite loop

        ' Initialize flowAccum array with default values
        For row As Integer = 0 To numRows - 1
            For col As Integer = 0 To numCols - 1
                flowAccum(row, col) = 0.0
            Next col
        Next row

        ' Iterate over each cell in the flowDir array
        For row As Integer = 0 To numRows - 1
            For col As Integer = 0 To numCols - 1
                ' Get the flow direction for the current cell
                Dim currentRow As Integer = row
                Dim currentCol As Integer = col
                Dim stopLoop As Boolean = False

                ' Follow the flow direction until we reach a terminal cell (outlet or nodata)
                While flowDir(currentRow, currentCol) <> -1 AndAlso flowDir(currentRow, currentCol) <> 8 AndAlso Not stopLoop AndAlso iterations < maxIterations
                    ' Indices stay inside the array only because every border cell holds -1, which
                    ' stops the walk before it can step out.
                    Select Case flowDir(currentRow, currentCol)
                        Case 0 ' Northwest
                            currentRow -= 1
                            currentCol -= 1
                        Case 1 ' North
                            currentRow -= 1
                        Case 2 ' Northeast
                            currentRow -= 1
                            currentCol += 1
                        Case 3 ' West
                            currentCol -= 1
                        Case 4 ' East
                            currentCol += 1
                        Case 5 ' Southwest
                            currentRow += 1
                            currentCol -= 1
                        Case 6 ' South
                            currentRow += 1
                        Case 7 ' Southeast
                            currentRow += 1
                            currentCol += 1
                    End Select

                    ' Check if we reached a terminal cell (outlet or nodata) to stop the loop
                    If flowDir(currentRow, currentCol) = -1 OrElse flowDir(currentRow, currentCol) = 8 Then
                        stopLoop = True
                    End If

                    ' Increment flow accumulation for the current cell
                    If Not stopLoop Then
                        flowAccum(currentRow, currentCol) += 1
                    End If
                    iterations += 1
                End While

                ' Increment flow accumulation for the starting cell
                flowAccum(row, col) += 1
            Next col
        Next row

    End Sub

    ''' <summary>
    ''' Only interior cells may be passed, because all eight neighbours are read without bounds
    ''' checks. The winner is the neighbour with the largest raw elevation above the starting value
    ''' 0. Ties keep the earlier direction in the order 0 to 7, and a cell with no neighbour above 0
    ''' keeps -1.
    ''' </summary>
    Private Sub ComputeFlowDirection(row As Integer, col As Integer, dem As DemSurface, ByRef flowDir As Integer(,))
        ' Get the current cell's elevation
        Dim currentElevation As Double = dem.Elevations(row, col)

        ' Get neighboring cell elevations
        Dim northWestElevation As Double = dem.Elevations(row - 1, col - 1)
        Dim northElevation As Double = dem.Elevations(row - 1, col)
        Dim northEastElevation As Double = dem.Elevations(row - 1, col + 1)
        Dim westElevation As Double = dem.Elevations(row, col - 1)
        Dim eastElevation As Double = dem.Elevations(row, col + 1)
        Dim southWestElevation As Double = dem.Elevations(row + 1, col - 1)
        Dim southElevation As Double = dem.Elevations(row + 1, col)
        Dim southEastElevation As Double = dem.Elevations(row + 1, col + 1)

        ' Determine the highest neighbor and assign flow direction accordingly
        Dim maxSlope As Double = 0.0
        Dim maxDirection As Integer = -1 ' Default direction (no flow)
        Dim neighborElevation As Double

        ' Northwest
        neighborElevation = GetNeighborElevation(northWestElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 0
        End If

        ' North
        neighborElevation = GetNeighborElevation(northElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 1
        End If

        ' Northeast
        neighborElevation = GetNeighborElevation(northEastElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 2
        End If

        ' West
        neighborElevation = GetNeighborElevation(westElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 3
        End If

        ' East
        neighborElevation = GetNeighborElevation(eastElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 4
        End If

        ' Southwest
        neighborElevation = GetNeighborElevation(southWestElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 5
        End If

        ' South
        neighborElevation = GetNeighborElevation(southElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 6
        End If

        ' Southeast
        neighborElevation = GetNeighborElevation(southEastElevation)
        If neighborElevation > maxSlope Then
            maxSlope = neighborElevation
            maxDirection = 7
        End If

        ' Assign flow direction to the cell
        flowDir(row, col) = maxDirection

    End Sub

    ''' <summary>
    ''' Adds one cell area to every cell on the downstream walk from (row, col) until it reaches a
    ''' -1 or 8 cell or takes 1000 steps. It then marks the start cell 8 so later walks stop there.
    ''' Flooding is flowAccum divided by cell area minus depthThreshold. With 1 x 1 spacing and
    ''' threshold 1, an accumulation of 3 gives 2 and is recorded, while an accumulation of 1 gives
    ''' 0 and is not.
    ''' </summary>
    Private Sub ComputeCatchmentArea(row As Integer, col As Integer, dem As DemSurface,
                                        flowAccum As Double(,), ByRef flowDir As Integer(,),
                                        ByRef catchmentArea As Double(,), depthThreshold As Double, ByRef catchmentBoundary As List(Of point))

        Dim unitArea As Double = dem.SpacingX * dem.SpacingY
        Dim catchmentFlooding As Double = flowAccum(row, col) / (dem.SpacingX * dem.SpacingY) - depthThreshold

        If catchmentFlooding > 0 Then
            ' Boundary points are grid-relative: they use col * SpacingX and row * SpacingY
            ' without minX or minY, unlike ConvertRowColToXYZ.
            catchmentBoundary.Add(New point(col * dem.SpacingX, row * dem.SpacingY, dem.Elevations(row, col)))
        End If

        Dim currentRow As Integer = row
        Dim currentCol As Integer = col
        Dim maxIterations As Integer = 1000 ' Set a maximum number of iterations to prevent infinite loop
        Dim iterations As Integer = 0

        ' Follow the flow direction until a terminal or nodata cell is reached
        While flowDir(currentRow, currentCol) <> -1 AndAlso flowDir(currentRow, currentCol) <> 8 AndAlso iterations < maxIterations
            ' Calculate the flow depth for the current cell

            unitArea = dem.SpacingX * dem.SpacingY

            catchmentFlooding = flowAccum(currentRow, currentCol) / (dem.SpacingX * dem.SpacingY) - depthThreshold

            ' Add the current cell to the catchment boundary if it meets the flood depth threshold
            If catchmentFlooding > 0 Then
                catchmentBoundary.Add(New point(currentCol * dem.SpacingX, currentRow * dem.SpacingY))
            End If

            ' Add the area of the current cell to the catchment area
            catchmentArea(currentRow, currentCol) += unitArea

            ' Move to the next cell based on the flow direction
            Select Case flowDir(currentRow, currentCol)
                Case 0 ' Northwest
                    currentRow -= 1
                    currentCol -= 1
                Case 1 ' North
                    currentRow -= 1
                Case 2 ' Northeast
                    currentRow -= 1
                    currentCol += 1
                Case 3 ' West
                    currentCol -= 1
                Case 4 ' East
                    currentCol += 1
                Case 5 ' Southwest
                    currentRow += 1
                    currentCol -= 1
                Case 6 ' South
                    currentRow += 1
                Case 7 ' Southeast
                    currentRow += 1
                    currentCol += 1
            End Select

            iterations += 1
        End While

        ' Set the flow direction of the starting cell to 8 to mark it as terminal
        flowDir(row, col) = 8

    End Sub

    Private Function GetNeighborElevation(elev As Double) As Double
        Return elev
    End Function

    '------------------------------------------------------------------------------------------
    ' Ponding Locations System
    '------------------------------------------------------------------------------------------

    Private Sub ComputeDrainageNetwork(flowDir As Integer(,), ByRef drainageNetwork As Integer(,), ByRef outletIndex As Integer, outletRow As Integer, outletCol As Integer, minDepthTolerance As Double)
        Dim numRows As Integer = flowDir.GetLength(0)
        Dim numCols As Integer = flowDir.GetLength(1)
        ' ReDim allocates a new array, so drainageNetwork must stay ByRef for the caller to
        ' receive it.
        ReDim drainageNetwork(numRows - 1, numCols - 1)
        For row As Integer = 0 To numRows - 1
            For col As Integer = 0 To numCols - 1
                drainageNetwork(row, col) = -1 ' Initialize all cells as undefined
            Next col
        Next row
        ' Cells are packed as row * numCols + col. With 50 columns, row 3 col 7 is 157, and 157 \
        ' 50 = 3, 157 Mod 50 = 7.
        outletIndex = outletRow * numCols + outletCol
        Dim cellQueue As New Queue(Of Integer)()
        cellQueue.Enqueue(outletIndex)
        ' Marking the outlet before the loop keeps it from being enqueued again. After the loop
        ' every reached cell holds outletIndex and every other cell keeps -1. An outlet outside
        ' the grid throws IndexOutOfRangeException here.
        drainageNetwork(outletRow, outletCol) = outletIndex ' Set the outlet's drainage network as itself
        While cellQueue.Count > 0
            Dim currentCellIndex As Integer = cellQueue.Dequeue()
            Dim currentRow As Integer = currentCellIndex \ numCols
            Dim currentCol As Integer = currentCellIndex Mod numCols
            ' GetNeighborIndices returns at most one cell: the one this cell flows into.
            For Each neighborIndex In GetNeighborIndices(flowDir, currentRow, currentCol)
                If drainageNetwork(neighborIndex \ numCols, neighborIndex Mod numCols) = -1 AndAlso (flowDir(currentRow, currentCol) - flowDir(neighborIndex \ numCols, neighborIndex Mod numCols)) >= minDepthTolerance Then
                    drainageNetwork(neighborIndex \ numCols, neighborIndex Mod numCols) = outletIndex ' Set the drainage network of the neighbor cell same as the outlet
                    cellQueue.Enqueue(neighborIndex)
                End If
            Next
        End While
    End Sub


    Private Function GetNeighborIndices(flowDir As Integer(,), row As Integer, col As Integer) As List(Of Integer)
        Dim neighborIndices As New List(Of Integer)()
        Dim numRows As Integer = flowDir.GetLength(0)
        Dim numCols As Integer = flowDir.GetLength(1)

        Dim neighborRow As Integer = row
        Dim neighborCol As Integer = col

        ' The codes matched here are powers of two (1, 2, 4 ... 128). Any other value, including
        ' 0, leaves the neighbour equal to the cell itself. That cell is already set in
        ' drainageNetwork, so it is never enqueued again.
        Select Case flowDir(row, col)
            Case 1 ' East
                neighborCol += 1
            Case 2 ' Southeast
                neighborRow += 1
                neighborCol += 1
            Case 4 ' South
                neighborRow += 1
            Case 8 ' Southwest
                neighborRow += 1
                neighborCol -= 1
            Case 16 ' West
                neighborCol -= 1
            Case 32 ' Northwest
                neighborRow -= 1
                neighborCol -= 1
            Case 64 ' North
                neighborRow -= 1
            Case 128 ' Northeast
                neighborRow -= 1
                neighborCol += 1
        End Select

        ' Only add valid neighbor indices to the list
        If neighborRow >= 0 AndAlso neighborRow < numRows AndAlso neighborCol >= 0 AndAlso neighborCol < numCols Then
            neighborIndices.Add(neighborRow * numCols + neighborCol)
        End If

        Return neighborIndices

    End Function

    ''' <summary>
    ''' A cell counts as ponded when the drainage search did not reach it and it stands at least
    ''' minDepthTolerance above the outlet. outletRow and outletCol must lie inside the grid.
    ''' </summary>
    Public Sub HighlightPondingCells(dem As DemSurface, outletRow As Integer, outletCol As Integer, minDepthTolerance As Double)
        ' Compute flow direction and catchment area for the entire DEM
        Dim flowDirections As Integer(,) = Nothing
        Dim catchmentAreas As Double(,) = Nothing
        ComputeFlowDirectionAndCatchmentArea(dem.Elevations, flowDirections, catchmentAreas)

        ' Find ponded cells based on flow direction, outlet cell, and minimum depth tolerance
        Dim pondedCells As Integer(,) = Nothing
        ' Nothing converts to 0 for an Integer. ComputeDrainageNetwork overwrites it.
        Dim outletIndex As Integer = Nothing
        ComputeDrainageNetwork(flowDirections, pondedCells, outletIndex, outletRow, outletCol, minDepthTolerance)

        ' Find ponded cells
        Dim pondedCellIndices = From row In Enumerable.Range(0, dem.Rows)
                                From col In Enumerable.Range(0, dem.Columns)
                                Where pondedCells(row, col) = -1 AndAlso dem.Elevations(row, col) - dem.Elevations(outletRow, outletCol) >= minDepthTolerance
                                Select row, col

        ' The query is evaluated here, after pondedCells is filled. AsParallel does not keep
        ' source order, so CellData need not be in row-major order. CellData is replaced rather
        ' than cleared, so a list obtained earlier keeps its old entries.
        CellData = (From cell In pondedCellIndices Select $"{cell.row}|{cell.col}").AsParallel.ToList()

    End Sub

    Private Sub ComputeFlowDirectionAndCatchmentArea(elevation As Double(,), ByRef flowDir As Integer(,), ByRef catchmentArea As Double(,))
        Dim numRows As Integer = elevation.GetLength(0)
        Dim numCols As Integer = elevation.GetLength(1)

        ReDim flowDir(numRows - 1, numCols - 1)
        ReDim catchmentArea(numRows - 1, numCols - 1)

        ' Iterate over each cell in the elevation grid
        For row As Integer = 0 To numRows - 1
            For col As Integer = 0 To numCols - 1

                ' Track the lowest neighbor elevation
                Dim currentElevation As Double = Double.MaxValue
                Dim maxElevationRow As Integer = -1
                Dim maxElevationCol As Integer = -1

                ' Iterate over neighboring cells to find the lowest elevation
                For dr As Integer = -1 To 1
                    For dc As Integer = -1 To 1
                        ' Skip the current cell
                        If dr = 0 AndAlso dc = 0 Then Continue For

                        ' Get the neighbor cell coordinates
                        Dim neighborRow As Integer = row + dr
                        Dim neighborCol As Integer = col + dc

                        ' Check if the neighbor cell is within the bounds of the grid
                        If neighborRow >= 0 AndAlso neighborRow < numRows AndAlso neighborCol >= 0 AndAlso neighborCol < numCols Then
                            ' Get the neighbor cell elevation
                            Dim neighborElevation As Double = elevation(neighborRow, neighborCol)

                            ' Update the lowest elevation and corresponding cell coordinates
                            If neighborElevation < currentElevation Then
                                currentElevation = neighborElevation
                                maxElevationRow = neighborRow
                                maxElevationCol = neighborCol
                            End If
                        End If
                    Next
                Next

                ' If no neighbor is found, assign a flow direction of no flow
                If maxElevationRow = -1 OrElse maxElevationCol = -1 Then
                    flowDir(row, col) = -1
                    catchmentArea(row, col) = 0.0
                Else
                    ' Assign flow direction based on the direction to the lowest neighbor
                    flowDir(row, col) = (maxElevationRow - row + 1) * 3 + (maxElevationCol - col + 1)

                    ' Accumulate catchment area for the cell
                    catchmentArea(row, col) = 1.0 ' Assuming 1 unit of catchment area per cell

                    ' Accumulate catchment area from neighboring cells
                    If maxElevationRow <> row OrElse maxElevationCol <> col Then
                        catchmentArea(maxElevationRow, maxElevationCol) += catchmentArea(row, col)
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub TraverseFlowDirection(row As Integer, col As Integer, dem As DemSurface,
                                    flowAccum As Double(,), ByRef flowDir As Integer(,),
                                    ByRef catchmentArea As Double(,), depthThreshold As Double, ByRef catchmentBoundary As List(Of point), ByRef visitedCells As Boolean(,))

        Dim unitArea As Double = dem.SpacingX * dem.SpacingY
        Dim catchmentFlooding As Double = flowAccum(row, col) / (dem.SpacingX * dem.SpacingY) - depthThreshold

        ' Add the current cell to the catchment boundary if it meets the flood depth threshold
        If catchmentFlooding > 0 Then
            catchmentBoundary.Add(New point(col * dem.SpacingX, row * dem.SpacingY, dem.Elevations(row, col)))
        End If

        ' Add the area of the current cell to the catchment area
        catchmentArea(row, col) += unitArea

        ' Mark the current cell as visited
        visitedCells(row, col) = True

        ' Get the flow direction of the current cell
        Dim flowDirection As Integer = flowDir(row, col)

        ' Calculate the next cell's coordinates based on the flow direction
        Dim nextRow As Integer = -1
        Dim nextCol As Integer = -1
        Select Case flowDirection
            Case 0 ' Northwest
                nextRow = row - 1
                nextCol = col - 1
            Case 1 ' North
                nextRow = row - 1
                nextCol = col
            Case 2 ' Northeast
                nextRow = row - 1
                nextCol = col + 1
            Case 3 ' West
                nextRow = row
                nextCol = col - 1
            Case 4 ' East
                nextRow = row
                nextCol = col + 1
            Case 5 ' Southwest
                nextRow = row + 1
                nextCol = col - 1
            Case 6 ' South
                nextRow = row + 1
                nextCol = col
            Case 7 ' Southeast
                nextRow = row + 1
                nextCol = col + 1
        End Select

        ' Check if the next cell is within the DEM grid bounds and has not been visited
        If nextRow >= 0 AndAlso nextRow < dem.Rows AndAlso nextCol >= 0 AndAlso nextCol < dem.Columns AndAlso Not visitedCells(nextRow, nextCol) Then
            ' Recursively traverse the flow direction
            TraverseFlowDirection(nextRow, nextCol, dem, flowAccum, flowDir, catchmentArea, depthThreshold, catchmentBoundary, visitedCells)
        End If

        flowDir(row, col) = 8

    End Sub

    '------------------------------------------------------------------------------------------
    ' Flow Accumulation
    '------------------------------------------------------------------------------------------

    Public Function HighlightFlowAccumulation(demSurface As DemSurface, dischargeLocation As point) As List(Of point)
        ' This is a flood fill upward from the discharge cell. A neighbour joins when it is at
        ' least as high as both the cell it is reached from and the discharge cell, so flat ground
        ' spreads too. NaN cells never join because every comparison with NaN is false. Returned
        ' points carry (col, row, elevation).
        Dim numRows As Integer = demSurface.Rows
        Dim numCols As Integer = demSurface.Columns

        ' Create a boolean grid to keep track of visited cells
        Dim visitedCells(numRows - 1, numCols - 1) As Boolean
        Dim pointStack As New Stack(Of point)()

        ' Push the discharge location into the stack
        pointStack.Push(dischargeLocation)

        ' Get the elevation of the discharge point from the DEM
        Dim dischargeElevation As Double = demSurface.Elevations(CInt(dischargeLocation.Y), CInt(dischargeLocation.X))

        ' Define a maximum number of iterations
        Dim maxIterations As Integer = Integer.MaxValue - 1
        ' Counter to track the number of iterations
        Dim iterations As Integer = 0

        ' Loop until the stack is empty or the maximum number of iterations is reached
        While pointStack.Count > 0 AndAlso iterations < maxIterations
            ' A cell can be pushed several times before it is popped. The visited check below
            ' makes each cell processed once, so iterations never exceed the cell count.
            Dim currentPoint As point = pointStack.Pop()

            ' Check if the current cell has already been visited
            If visitedCells(CInt(currentPoint.Y), CInt(currentPoint.X)) Then
                Continue While
            End If

            ' Mark the current cell as visited
            visitedCells(CInt(currentPoint.Y), CInt(currentPoint.X)) = True

            ' Get the elevation of the current cell from the DEM
            Dim currentElevation As Double = demSurface.Elevations(CInt(currentPoint.Y), CInt(currentPoint.X))

            ' Check the 8 neighboring cells (adjust for edge cases)
            For deltaY As Integer = -1 To 1
                For deltaX As Integer = -1 To 1
                    ' Skip the current cell
                    If deltaY = 0 AndAlso deltaX = 0 Then
                        Continue For
                    End If

                    ' Calculate the neighbor's coordinates
                    Dim neighborRow As Integer = CInt(currentPoint.Y + deltaY)
                    Dim neighborCol As Integer = CInt(currentPoint.X + deltaX)

                    ' Check if the neighbor cell is within the grid bounds
                    If neighborRow >= 0 AndAlso neighborRow < numRows AndAlso neighborCol >= 0 AndAlso neighborCol < numCols Then
                        ' Get the elevation of the neighbor cell
                        Dim neighborElevation As Double = demSurface.Elevations(neighborRow, neighborCol)

                        ' Check if the neighbor's elevation is at least that of both the current cell and the discharge cell
                        If neighborElevation >= currentElevation AndAlso neighborElevation >= dischargeElevation Then
                            ' Highlight the connected region by adding the neighbor cell to the stack
                            Dim neighborPoint As New point(neighborCol, neighborRow)
                            pointStack.Push(neighborPoint)
                        End If
                    End If
                Next deltaX
            Next deltaY

            ' Increment the iteration counter
            iterations += 1
        End While

        ' Gather the highlighted cells into a list of high points
        Dim highlightedPoints As New List(Of point)()
        For row As Integer = 0 To numRows - 1
            For col As Integer = 0 To numCols - 1
                If visitedCells(row, col) Then
                    Dim highlightedPoint As New point(col, row, demSurface.Elevations(row, col))
                    highlightedPoints.Add(highlightedPoint)
                End If
            Next col
        Next row

        ' Return the list of highlighted points
        Return highlightedPoints
    End Function

    '------------------------------------------------------------------------------------------
    ' Lowpoints and Discharge Points
    '------------------------------------------------------------------------------------------

    Public Function FindDischargePoints(demSurface As DemSurface) As List(Of point)
        ' A cell is kept when no in-grid neighbour is strictly lower. Every cell of a flat area
        ' with no lower rim counts, so one hollow can yield many points. Border cells compare only
        ' neighbours inside the grid, and a NaN cell is always kept. Points are (col, row,
        ' elevation) in grid indices.
        Dim numRows As Integer = demSurface.Rows
        Dim numCols As Integer = demSurface.Columns

        ' Create a list to store the discharge points
        Dim dischargePoints As New List(Of point)()

        ' Iterate over each cell in the DEM
        For row As Integer = 0 To numRows - 1
            For col As Integer = 0 To numCols - 1
                ' Check if the current cell is a sink
                Dim isSink As Boolean = True

                ' Get the elevation of the current cell
                Dim currentElevation As Double = demSurface.Elevations(row, col)

                ' Check the 8 neighboring cells (adjust for edge cases)
                For deltaY As Integer = -1 To 1
                    For deltaX As Integer = -1 To 1
                        ' Skip the current cell
                        If deltaY = 0 AndAlso deltaX = 0 Then
                            Continue For
                        End If

                        ' Calculate the neighbor's coordinates
                        Dim neighborRow As Integer = row + deltaY
                        Dim neighborCol As Integer = col + deltaX

                        ' Check if the neighbor cell is within the grid bounds
                        If neighborRow >= 0 AndAlso neighborRow < numRows AndAlso neighborCol >= 0 AndAlso neighborCol < numCols Then
                            ' Get the elevation of the neighbor cell
                            Dim neighborElevation As Double = demSurface.Elevations(neighborRow, neighborCol)

                            ' If the neighbor's elevation is lower, it's not a sink
                            If neighborElevation < currentElevation Then
                                isSink = False
                                ' This exits only the deltaX loop; the check below leaves the
                                ' deltaY loop.
                                Exit For
                            End If
                        End If
                    Next
                    If Not isSink Then
                        Exit For
                    End If
                Next

                ' If the cell is a sink, add it to the list of discharge points
                If isSink Then
                    Dim dischargePoint As New point(col, row, demSurface.Elevations(row, col))
                    dischargePoints.Add(dischargePoint)
                End If
            Next col
        Next row

        ' Return the list of discharge points
        Return dischargePoints
    End Function

End Class
