' Samples a TIN surface at a fixed spacing into a regular elevation grid, writes that grid out as
' an ASCII grid or a 32-bit float TIFF with a world file, and runs cell-selection and flow
' analyses over it. The constructor must finish first, because ConvertTinToDem alone sets the
' bounds, Rows, Columns and Elevations that every other method reads. Grid rows grow with Y from
' MinY and columns grow with X from MinX. Cells are passed around as "row|col" strings, shared by
' SelectedCells, Cells, CellCatchmentData and the neighbour helpers. The flow routines build
' temporary direction grids, so their results live in the returned arrays and the shared cell
' lists.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading.Tasks
Imports BitMiracle.LibTiff.Classic
Imports ardLibraries.BELVETECGeom

Public Class AJEBDEMSurface

    Private _name As String
    ''' <summary>
    ''' Source surface. ConvertTinToDem reads its OriginalPointList for the bounds and calls its
    ''' returnElevation once per grid cell, from several threads at once.
    ''' </summary>
    Private _katoSurfaceObj As katoSurface
    Private _rows As Integer
    Private _columns As Integer
    ''' <summary>
    ''' Indexed (row, col). Row 0 holds samples at Y = MinY and column 0 holds samples at X = MinX,
    ''' so higher rows lie at higher Y and both export methods write rows in reverse.
    ''' </summary>
    Private _elevations(,) As Double
    ''' <summary>
    ''' Ground distance between samples, used for both X and Y. CellArea, the exports and the
    ''' coordinate converters all assume square cells of this size.
    ''' </summary>
    Private _spacing As Double
    Private _minX As Double
    Private _minY As Double
    Private _maxX As Double
    Private _maxY As Double

    ''' <summary>
    ''' Cell keys in "row|col" form. GetOuterCells and TraceBoundary read this list,
    ''' HighlightCatchment and FindCatchmentAreas clear it, and HighlightPondingCells swaps in a new
    ''' list object.
    ''' </summary>
    Private _selectedCells As New List(Of String)
    ''' <summary>
    ''' Filled by HighlightCatchment with the key of every grid cell, in row-major order.
    ''' </summary>
    Private _Cells As New List(Of String)
    ''' <summary>
    ''' Maps each interior cell key to the points collected along its flow walk. FindCatchmentAreas
    ''' rebuilds it.
    ''' </summary>
    Private _cellCatchmentData As New Dictionary(Of String, List(Of point))
    Private _catchmentBoundary As New List(Of point)
    Private _dischargePoints As New List(Of point)

    ''' <summary>
    ''' Spacing is assigned before sampling because ConvertTinToDem divides the extent by it. A zero
    ''' spacing makes the row count infinite, and the conversion to Integer then fails.
    ''' </summary>
    Public Sub New(name As String, katoSurfaceObj As katoSurface, DEMSpacing As Double)
        _name = name
        Me.KatoSurfaceObj = katoSurfaceObj
        Me.Spacing = DEMSpacing
        katoSurfaceObj.updateSTRTree(Nothing, Nothing, Nothing)
        ConvertTinToDem()
    End Sub

    Public Property MinX As Double
        Get
            Return _minX
        End Get
        Set(value As Double)
            _minX = value
        End Set
    End Property

    Public Property MinY As Double
        Get
            Return _minY
        End Get
        Set(value As Double)
            _minY = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list, so callers that add or remove keys change what
    ''' GetOuterCells and TraceBoundary see.
    ''' </summary>
    Public Property SelectedCells As List(Of String)
        Get
            Return _selectedCells
        End Get
        Set(value As List(Of String))
            _selectedCells = value
        End Set
    End Property

    Public Property CellCatchmentData As Dictionary(Of String, List(Of point))
        Get
            Return _cellCatchmentData
        End Get
        Set(value As Dictionary(Of String, List(Of point)))
            _cellCatchmentData = value
        End Set
    End Property

    Public Property Spacing As Double
        Get
            Return _spacing
        End Get
        Set(value As Double)
            _spacing = value
        End Set
    End Property

    Public Property MaxX As Double
        Get
            Return _maxX
        End Get
        Set(value As Double)
            _maxX = value
        End Set
    End Property

    Public Property MaxY As Double
        Get
            Return _maxY
        End Get
        Set(value As Double)
            _maxY = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a new array does not update Rows or Columns, which the loops in this class use as
    ''' bounds, so keep them matched to the array's dimensions.
    ''' </summary>
    Public Property Elevations As Double(,)
        Get
            Return _elevations
        End Get
        Set(value As Double(,))
            _elevations = value
        End Set
    End Property

    Public Property Rows As Integer
        Get
            Return _rows
        End Get
        Set(value As Integer)
            _rows = value
        End Set
    End Property

    Public Property Columns As Integer
        Get
            Return _columns
        End Get
        Set(value As Integer)
            _columns = value
        End Set
    End Property

    Public Property KatoSurfaceObj As katoSurface
        Get
            Return _katoSurfaceObj
        End Get
        Set(value As katoSurface)
            _katoSurfaceObj = value
        End Set
    End Property

    Public Property Cells As List(Of String)
        Get
            Return _Cells
        End Get
        Set(value As List(Of String))
            _Cells = value
        End Set
    End Property

    Public Property CatchmentBoundary As List(Of point)
        Get
            Return _catchmentBoundary
        End Get
        Set(value As List(Of point))
            _catchmentBoundary = value
        End Set
    End Property

    Public Property DischargePoints As List(Of point)
        Get
            Return _dischargePoints
        End Get
        Set(value As List(Of point))
            _dischargePoints = value
        End Set
    End Property

#Region "Cell Highlights"

    ''' <summary>
    ''' Each selected cell is checked once, in list order, right after it is marked visited. A cell
    ''' is reported as outer when any in-grid neighbour is unselected or appears later in
    ''' SelectedCells. For a 1x3 grid selected as "0|0", "0|1", "0|2", the result is "0|0" and
    ''' "0|1": "0|2" is left out because its only neighbour was already visited. Off-grid positions
    ''' are not neighbours, so cells on the grid edge can be omitted.
    ''' </summary>
    Public Function GetOuterCells() As List(Of String)

        ' Initialize collections
        Dim visitedCells As New HashSet(Of String)
        Dim outerCells As New HashSet(Of String)

        ' Start DFS from each cell in the selected cells
        For Each cell In SelectedCells
            ' Duplicates in SelectedCells do no harm, because Visit returns at once for a key
            ' already in visitedCells.
            Visit(cell, visitedCells, outerCells)
        Next

        ' Return only the cells not entirely surrounded
        Return outerCells.ToList()

    End Function

    ''' <summary>
    ''' The cell is classified from the state of visitedCells at the moment it is reached; no
    ''' further cells are explored from here.
    ''' </summary>
    Private Sub Visit(cell As String, ByRef visitedCells As HashSet(Of String), ByRef outerCells As HashSet(Of String), Optional depth As Integer = 0)

        ' Skip if already visited
        If visitedCells.Contains(cell) Then Return

        ' Mark the cell as visited
        visitedCells.Add(cell)

        Dim neighbors = GetNeighbors(cell)

        ' Check if the current cell has any unvisited neighbors
        Dim surrounded = True

        For Each neighbor In neighbors

            ' Or evaluates both checks. The linear Contains on SelectedCells makes each test cost
            ' in proportion to the selection size.
            If SelectedCells.Contains(neighbor) = False Or visitedCells.Contains(neighbor) = False Then

                ' If a neighbor is not visited, this cell is not surrounded

                surrounded = False
                Exit For
            End If

        Next

        If surrounded = False Then outerCells.Add(cell)

    End Sub

    ''' <summary>
    ''' Keys must be "row|col" integers: Integer.Parse throws FormatException on other text, and a
    ''' key without "|" fails on the index. Neighbours are clipped to the grid, so a corner cell
    ''' gets three and an interior cell gets eight. They are listed row-1 first, then the same row,
    ''' then row+1. For "0|0" in a 3x3 grid the result is "0|1", "1|0", "1|1".
    ''' </summary>
    Private Function GetNeighbors(cell As String) As List(Of String)

        Dim row As Integer = Integer.Parse(cell.Split("|")(0))
        Dim col As Integer = Integer.Parse(cell.Split("|")(1))
        Dim neighbors As New List(Of String)()

        ' Define the offsets for the 8 neighbouring cells
        If row > 0 Then
            If col > 0 Then

                Dim topleft = (row - 1).ToString() & "|" & (col - 1).ToString()
                neighbors.Add(topleft)

            End If

            Dim top = (row - 1).ToString() & "|" & col.ToString()
            neighbors.Add(top)

            If col < Me.Columns - 1 Then
                Dim topRight = (row - 1).ToString() & "|" & (col + 1).ToString()
                neighbors.Add(topRight)
            End If

        End If

        If col > 0 Then
            Dim left = row.ToString() & "|" & (col - 1).ToString()
            neighbors.Add(left)
        End If

        If col < Me.Columns - 1 Then
            Dim right = row.ToString() & "|" & (col + 1).ToString()
            neighbors.Add(right)
        End If

        If row < Me.Rows - 1 Then

            If col > 0 Then
                Dim bottomleft = (row + 1).ToString() & "|" & (col - 1).ToString()
                neighbors.Add(bottomleft)
            End If

            Dim bottom = (row + 1).ToString() & "|" & col.ToString()
            neighbors.Add(bottom)

            If col < Me.Columns - 1 Then
                Dim bottomRight = (row + 1).ToString() & "|" & (col + 1).ToString()
                neighbors.Add(bottomRight)
            End If

        End If

        Return neighbors

    End Function

#End Region

    ''' <summary>
    ''' Holds the extender that was active before CreateTiff installed TagExtender, so TagExtender
    ''' can chain to it and CreateTiff can put it back.
    ''' </summary>
    Private Shared m_parentExtender As Tiff.TiffExtendProc
    ''' <summary>
    ''' Same tag number as the one TagExtender registers.
    ''' </summary>
    Private Const GDAL_NODATA As TiffTag = CType(42113, TiffTag) 'GDAL_NODATA tag (42113) <see href="https://gdal.org/drivers/raster/gtiff.html">

    ''' <summary>
    ''' Registers tag 42113 on each opened Tiff as a variable-length ASCII field named GDAL_NODATA.
    ''' It then calls the previously installed extender so that extender's tags stay registered too.
    ''' </summary>
    Private Sub TagExtender(tif As Tiff)

        Dim fieldInfos = New TiffFieldInfo() {New TiffFieldInfo(CType(42113, TiffTag), TiffFieldInfo.Variable, TiffFieldInfo.Variable, TiffType.ASCII, FieldBit.Custom, True, False, "GDAL_NODATA")}

        tif.MergeFieldInfo(fieldInfos, fieldInfos.Length)

        If m_parentExtender IsNot Nothing Then m_parentExtender.Invoke(tif)

    End Sub

    ''' <summary>
    ''' Writes an ASCII grid text file: a six-line header giving the size, the lower-left corner,
    ''' the cell size and a -9999 no-data marker, then one line per grid row. Rows go from the
    ''' highest index down because the format lists the top, highest-Y row first, while grid row 0
    ''' lies at MinY. Numbers use the current culture's formatting. Every exception is caught and
    ''' discarded, so a failed write returns normally and may leave a partial file.
    ''' </summary>
    Public Sub CreateDEM(FileName As String)

        Try

            Using writer As New StreamWriter(FileName)

                ' Write the header
                writer.WriteLine("NCOLS " & _columns)
                writer.WriteLine("NROWS " & _rows)
                writer.WriteLine("XLLCORNER " & _minX)
                writer.WriteLine("YLLCORNER " & _minY)
                writer.WriteLine("CELLSIZE " & _spacing)
                writer.WriteLine("NODATA_VALUE -9999")

                ' Write the elevation grid
                For row As Integer = _rows - 1 To 0 Step -1

                    For col As Integer = 0 To _columns - 1
                        writer.Write(_elevations(row, col))
                        If col < _columns - 1 Then
                            writer.Write(" ")
                        End If
                    Next

                    writer.WriteLine()

                Next

            End Using

        Catch ex As IO.IOException

        Catch ex As UnauthorizedAccessException

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Writes the grid as a single-band, uncompressed, 32-bit floating-point TIFF with one scanline
    ''' per row, then a world file beside it. TagExtender is installed before Tiff.Open so the
    ''' custom tag is known when the file is created. Restoring the previous extender and writing
    ''' the world file both sit inside the Try, so they run only when the image was written without
    ''' an exception. Exceptions are caught and discarded.
    ''' </summary>
    Public Sub CreateTiff(FileName As String)

        Try

            m_parentExtender = Tiff.SetTagExtender(AddressOf TagExtender)
            Using tiffFile = Tiff.Open(FileName, "w")

                tiffFile.SetField(TiffTag.IMAGEWIDTH, _columns)
                tiffFile.SetField(TiffTag.IMAGELENGTH, _rows)
                tiffFile.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                tiffFile.SetField(TiffTag.BITSPERSAMPLE, 32)
                tiffFile.SetField(TiffTag.ORIENTATION, Orientation.TOPLEFT)
                tiffFile.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                tiffFile.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISBLACK)
                tiffFile.SetField(TiffTag.COMPRESSION, Compression.NONE)
                tiffFile.SetField(TiffTag.SAMPLEFORMAT, SampleFormat.IEEEFP)
                ' Writes the directory holding the tags above before any scanline data follows.
                tiffFile.CheckpointDirectory()

                ' One row of samples as Single, plus a byte buffer four times longer to receive
                ' them: a 5-column grid gives 5 floats and 20 bytes.
                Dim buf = New Single(_columns - 1) {}
                Dim bytes = New Byte(buf.Length * 4 - 1) {}

                For row As Integer = _rows - 1 To 0 Step -1

                    For col As Integer = 0 To _columns - 1

                        Dim value = CSng(_elevations(row, col))

                        ' A -9999 sample, the no-data value announced in CreateDEM's header, is
                        ' stored as 0 in the image.
                        If value = -9999.0F Then
                            buf(col) = 0.0F
                        Else
                            buf(col) = value
                        End If

                    Next

                    ' BlockCopy copies the raw bytes of the floats, in the machine's byte order,
                    ' into the scanline buffer.
                    Buffer.BlockCopy(buf, 0, bytes, 0, bytes.Length)
                    ' Scanline 0 is the top of the image, so the highest-Y grid row goes first.
                    ' With 4 rows, row 3 becomes scanline 0 and row 0 becomes scanline 3.
                    Dim k = _rows - 1 - row
                    tiffFile.WriteScanline(bytes, k)

                Next row

            End Using

            Tiff.SetTagExtender(m_parentExtender)

            ' Create the TFW file
            CreateTFWFile(Path.ChangeExtension(FileName, "tfw"))

        Catch ex As IO.IOException

        Catch ex As UnauthorizedAccessException

        Catch ex As Exception

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Writes the six world-file lines in the usual order: X pixel size, two zero rotation terms,
    ''' negative Y pixel size (image rows run toward lower Y), then the X and Y of the upper-left
    ''' pixel centre. Those centres fall on the sample points, since column col is sampled at MinX +
    ''' col * spacing. The last value is the Y of the top row: MinY 100, 4 rows and spacing 2 give
    ''' 100 + 3 * 2 = 106. Unlike its caller, this method catches nothing.
    ''' </summary>
    Private Sub CreateTFWFile(TFWFilename As String)

        Using writer As New StreamWriter(TFWFilename)

            '' Write the TFW file content
            writer.WriteLine(_spacing) ' A
            writer.WriteLine("0.0000000000") ' D
            writer.WriteLine("0.0000000000") ' B
            writer.WriteLine("-" & _spacing) ' E
            writer.WriteLine(_minX) ' C
            writer.WriteLine(_minY + (_rows - 1) * _spacing) ' F

        End Using

    End Sub

    ''' <summary>
    ''' Sets the bounds from the surface's original points and samples one elevation per cell; an
    ''' empty point list makes Min throw. The counts are the Ceiling of extent over spacing, and
    ''' samples sit at MinX + col * spacing and MinY + row * spacing, so the last sample lies below
    ''' the maximum. MinY 0, MaxY 10 and spacing 3 give 4 rows at Y 0, 3, 6 and 9. An extent of
    ''' exactly 9 gives 3 rows and no sample at Y 9. A flat extent gives zero rows or columns.
    ''' </summary>
    Public Sub ConvertTinToDem()

        ' Determine the bounds of the TIN surface
        Me.MinX = KatoSurfaceObj.OriginalPointList.Min(Function(v) v.X)
        Me.MaxX = KatoSurfaceObj.OriginalPointList.Max(Function(v) v.X)
        Me.MinY = KatoSurfaceObj.OriginalPointList.Min(Function(v) v.Y)
        Me.MaxY = KatoSurfaceObj.OriginalPointList.Max(Function(v) v.Y)

        Dim spacing_mx = Me.Spacing
        Dim spacing_my = Me.Spacing

        ' Calculate number of rows and columns based on the spacing
        Dim nRows As Integer = Math.Ceiling((Me.MaxY - Me.MinY) / spacing_my)
        Dim nCols As Integer = Math.Ceiling((Me.MaxX - Me.MinX) / spacing_mx)

        ' Store values for later use
        Me.Rows = nRows
        Me.Columns = nCols
        Me.Elevations = New Double(nRows - 1, nCols - 1) {}

        ' Rows are sampled in parallel. Each iteration writes only its own row of Elevations, so
        ' no locking is needed, but returnElevation must tolerate concurrent calls.
        Parallel.For(0, nRows,
            Sub(row)
                For col As Integer = 0 To nCols - 1

                    ' Calculate the x and y coordinates for this grid cell
                    Dim x As Double = Me.MinX + col * spacing_mx
                    Dim y As Double = Me.MinY + row * spacing_my

                    ' Find the elevation from the TIN surface
                    Dim elevation As Double = KatoSurfaceObj.returnElevation(x, y, False)

                    ' Store the elevation value in the grid
                    Me.Elevations(row, col) = elevation

                Next

            End Sub)

    End Sub

    ''' <summary>
    ''' Starts at the first selected cell that has an unselected in-grid neighbour. It then keeps
    ''' stepping to the first neighbour of the last cell that is selected, also touches an
    ''' unselected cell, and is not yet in the result. It stops at a dead end or after 10000 steps
    ''' and returns cells in walk order, so a walk that dead-ends leaves later edge cells out. An
    ''' empty SelectedCells makes the first index throw. A selection with no such starting cell
    ''' returns Nothing rather than an empty list.
    ''' </summary>
    Public Function TraceBoundary() As List(Of String)

        ' Trace the boundary of the selected cells

        Dim foundExternalNeighbor As Boolean = False
        Dim boundaryCells As New List(Of String)
        Dim firstCell As String = SelectedCells(0)

        ' Find a boundary cell with an external neighbor
        For Each cell In SelectedCells
            If HasExternalNeighbour(cell, SelectedCells) Then
                boundaryCells.Add(cell)
                foundExternalNeighbor = True
                Exit For
            End If
        Next

        If foundExternalNeighbor = False Then Exit Function

        Dim maxIterations As Integer = 10000

        Dim iterationCount As Integer = 0

        Do While True And iterationCount < maxIterations
            firstCell = boundaryCells.Last()
            Dim externalNeighbors = GetExternalNeighbours(firstCell, SelectedCells)

            If externalNeighbors.Count = 0 Then Exit Do

            Dim nextCellDetermined As Boolean = False

            ' Try to find a next boundary cell
            For Each neighbor In externalNeighbors

                ' Candidates arrive in GetNeighbors order, so the walk prefers the row-1 side, and
                ' left before right.
                If Not boundaryCells.Contains(neighbor) Then

                    boundaryCells.Add(neighbor)
                    nextCellDetermined = True
                    Exit For

                End If
            Next

            If Not nextCellDetermined Then

                Exit Do

            End If

            ' Check if the boundary has closed
            If boundaryCells.Last() = boundaryCells.First() Then
                Exit Do
            End If

            iterationCount += 1

            ' Prevent infinite loop
            If iterationCount > maxIterations Then
                Exit Do
            End If

        Loop


        Return boundaryCells

    End Function

    ''' <summary>
    ''' True when at least one in-grid neighbour is missing from selection. Off-grid positions are
    ''' never considered, so a cell whose whole in-grid neighbourhood is selected returns False,
    ''' even on the grid edge.
    ''' </summary>
    Private Function HasExternalNeighbour(cell As String, selection As List(Of String)) As Boolean

        ' Check if any neighbour is not selected
        Dim neighbours = GetNeighbors(cell)
        For Each neighbour In neighbours
            If selection.Contains(neighbour) = False Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns the selected neighbours that themselves touch an unselected cell, in GetNeighbors
    ''' order. Each candidate costs another neighbour scan with linear Contains lookups.
    ''' </summary>
    Private Function GetExternalNeighbours(cell As String, selection As List(Of String)) As List(Of String)

        ' Get neighbouring cells that are selected and lie on the boundary
        Dim neighbours = GetNeighbors(cell)
        Dim externalNeighbours As New List(Of String)

        For Each neighbour In neighbours
            If selection.Contains(neighbour) = True Then

                If HasExternalNeighbour(neighbour, selection) Then

                    externalNeighbours.Add(neighbour)

                End If

            End If
        Next

        Return externalNeighbours

    End Function

    ''' <summary>
    ''' Area of one square cell: a spacing of 2 gives 4.
    ''' </summary>
    Public Function CellArea() As Double

        Return _spacing * _spacing

    End Function

    ''' <summary>
    ''' Floors the offset from MinX and MinY in cell units: MinX 100, spacing 2 and x 105 give
    ''' column 2. The tuple holds the column in Item1 and the row in Item2, the reverse of the (row,
    ''' col) order used by Elevations. Points outside the grid give negative or too-large indices,
    ''' with no check.
    ''' </summary>
    Public Function ConvertXYZToRowCol(x As Double, y As Double) As Tuple(Of Integer, Integer)
        Dim row As Integer = Math.Floor((y - _minY) / _spacing)
        Dim col As Integer = Math.Floor((x - _minX) / _spacing)
        Return Tuple.Create(col, row)
    End Function

    ''' <summary>
    ''' Arguments come as column then row, while the array is read as (row, col). Indices outside
    ''' the grid throw IndexOutOfRangeException.
    ''' </summary>
    Public Function ConvertRowColToXYZ(ByVal col As Integer, ByVal row As Integer) As point
        Dim x As Double = _minX + col * _spacing
        Dim y As Double = _minY + row * _spacing
        Dim elevation As Double = _elevations(row, col)
        Return New point(x, y, elevation)
    End Function

    ''' <summary>
    ''' The key is "row|col". Each part is converted to Integer implicitly, so non-numeric text
    ''' raises InvalidCastException.
    ''' </summary>
    Public Function ConvertRowColToXYZ(cell As String) As point
        Dim rowCol As String() = cell.Split("|")
        Dim row As Integer = rowCol(0)
        Dim col As Integer = rowCol(1)
        Dim x As Double = _minX + col * _spacing
        Dim y As Double = _minY + row * _spacing
        Dim elevation As Double = _elevations(row, col)
        Return New point(x, y, elevation)
    End Function

    ''' <summary>
    ''' Returns Double.MaxValue when the grid is empty. NaN samples never pass the less-than test,
    ''' so they are ignored.
    ''' </summary>
    Public Function GetMinElevation() As Double
        Dim minElevation As Double = Double.MaxValue
        For row As Integer = 0 To _rows - 1
            For col As Integer = 0 To _columns - 1
                If _elevations(row, col) < minElevation Then minElevation = _elevations(row, col)
            Next
        Next
        Return minElevation
    End Function

#Region "Catchment Finder"

    ''' <summary>
    ''' Gives directions to interior cells and counts how many walks pass through each cell. It then
    ''' walks on from every interior cell, adding one cell area to each cell crossed; the returned
    ''' grid holds those sums. Border cells keep direction -1 and end every walk. Each start cell is
    ''' marked 8 after its walk, so later walks in row-major order stop at an already processed
    ''' start cell, and the totals depend on that order. CellCatchmentData receives the points
    ''' gathered along each walk.
    ''' </summary>
    Public Function FindCatchmentAreas() As Double(,)

        Me.SelectedCells.Clear()
        Me.CellCatchmentData.Clear()

        Dim flowDir(_rows - 1, _columns - 1) As Integer
        Dim flowAccum(_rows - 1, _columns - 1) As Double

        ' Loop through each cell
        For row As Integer = 0 To _rows - 1
            For col As Integer = 0 To _columns - 1
                flowDir(row, col) = -1
            Next
        Next

        ' Only interior cells get a direction, because ComputeFlowDirection reads all eight
        ' neighbours without bounds checks. The border therefore stays -1.
        For row As Integer = 1 To _rows - 2

            For col As Integer = 1 To _columns - 2
                ComputeFlowDirection(row, col, flowDir)
            Next

        Next

        ComputeFlowAccumulation(flowDir, flowAccum)

        Dim getCatchmentArea(,) As Double = New Double(_rows - 1, _columns - 1) {}

        ' Loop through each cell
        For i = 0 To _rows - 1
            For j = 0 To _columns - 1
                getCatchmentArea(i, j) = 0
            Next
        Next

        For row As Integer = 1 To _rows - 2
            For col As Integer = 1 To _columns - 2

                Dim boundaryPoints As New List(Of point)

                ' A threshold of 1 means a cell is recorded only when its flowAccum exceeds the
                ' spacing squared.
                ComputeCatchmentArea(row, col, flowAccum, flowDir, getCatchmentArea, 1, boundaryPoints)

                ' Add cannot hit a duplicate key, because the dictionary was cleared at the start.
                Me.CellCatchmentData.Add(row & "|" & col, boundaryPoints)

            Next
        Next

        Return getCatchmentArea

    End Function

    ''' <summary>
    ''' Follows flowDir from the start cell, adding spacing squared to catchmentArea for every cell
    ''' it crosses. It records a point where flowAccum / spacing² minus depthThreshold is positive:
    ''' spacing 2 and accumulation 12 give 12 / 4 - 1 = 2, so that cell is kept. Points use col *
    ''' spacing and row * spacing, which are offsets from the grid origin without MinX or MinY. Only
    ''' the start point carries an elevation.
    ''' </summary>
    Private Sub ComputeCatchmentArea(row As Integer, col As Integer, flowAccum As Double(,), ByRef flowDir As Integer(,), ByRef catchmentArea(,) As Double, depthThreshold As Double, ByRef boundaryPoints As List(Of point))

        ' Initialize catchment area for the current cell
        Dim areaOfCell = _spacing * _spacing

        Dim depth = (flowAccum(row, col) / (_spacing * _spacing)) - depthThreshold

        ' The start cell is tested here and again on the first loop pass, so it can appear twice
        ' in boundaryPoints.
        If depth > 0 Then boundaryPoints.Add(New point(col * _spacing, row * _spacing, _elevations(row, col)))

        ' Start traversing the flow downhill
        Dim currentRow = row
        Dim currentCol = col

        Dim iterationCount = 0
        ' The walk ends at a -1 or 8 cell, or after 1000 steps. The cap matters because nothing
        ' stops two cells from pointing at each other.
        Dim maxIterations As Integer = 1000

        Do While flowDir(currentRow, currentCol) <> -1 AndAlso flowDir(currentRow, currentCol) <> 8 AndAlso iterationCount < maxIterations

            ' Compute cell area
            areaOfCell = _spacing * _spacing

            ' Subtract the minimum depth threshold from the cell
            depth = (flowAccum(currentRow, currentCol) / (_spacing * _spacing)) - depthThreshold

            If depth > 0 Then

                boundaryPoints.Add(New point(currentCol * _spacing, currentRow * _spacing))

            End If

            ' Add the current cell to the catchment area
            catchmentArea(currentRow, currentCol) += areaOfCell

            ' Move to the next cell in the direction of flow
            Select Case flowDir(currentRow, currentCol)

                ' Codes 0 to 7 map to the eight neighbours in reading order, row-1 first. Because
                ' the border stays -1, a walk from an interior cell never leaves the grid.
                Case 0 ' Top left
                    currentRow -= 1
                    currentCol -= 1

                Case 1 ' Top center
                    currentRow -= 1

                Case 2 ' Top right
                    currentRow -= 1
                    currentCol += 1

                Case 3 ' Center left
                    currentCol -= 1

                Case 4 ' Center right
                    currentCol += 1

                Case 5 ' Bottom left
                    currentRow += 1
                    currentCol -= 1

                Case 6 ' Bottom center
                    currentRow += 1

                Case 7 ' Bottom right
                    currentRow += 1
                    currentCol += 1
            End Select
            iterationCount += 1
        Loop

        ' Marking the start as 8 after its walk makes later walks in FindCatchmentAreas stop when
        ' they reach it.
        flowDir(row, col) = 8

    End Sub

    ''' <summary>
    ''' Needs 1 &lt;= row &lt;= Rows-2 and 1 &lt;= col &lt;= Columns-2. Picks the highest neighbour,
    ''' with codes laid out 0 1 2 / 3 . 4 / 5 6 7 and "top" meaning row-1, the lower-Y side.
    ''' maxElevation starts at 0, so only neighbours above zero count, and ties keep the earlier
    ''' code. If every neighbour is at or below 0, the cell gets -1. With all neighbours at 5 except
    ''' (row+1, col) at 7, the code is 6.
    ''' </summary>
    Private Sub ComputeFlowDirection(row As Integer, col As Integer, ByRef flowDir As Integer(,))

        Dim currentElev = _elevations(row, col)

        ' Get the elevation of the eight neighbours
        Dim topLeftElev = _elevations(row - 1, col - 1)
        Dim topCenterElev = _elevations(row - 1, col)
        Dim topRightElev = _elevations(row - 1, col + 1)
        Dim centerLeftElev = _elevations(row, col - 1)
        Dim centerRightElev = _elevations(row, col + 1)
        Dim bottomLeftElev = _elevations(row + 1, col - 1)
        Dim bottomCenterElev = _elevations(row + 1, col)
        Dim bottomRightElev = _elevations(row + 1, col + 1)

        ' Determine the flow direction based on the neighbour with the highest elevation
        Dim topLeftFlow = GetNeighborElevation(topLeftElev)
        Dim topCenterFlow = GetNeighborElevation(topCenterElev)
        Dim topRightFlow = GetNeighborElevation(topRightElev)

        Dim centerLeftFlow = GetNeighborElevation(centerLeftElev)
        Dim centerRightFlow = GetNeighborElevation(centerRightElev)

        Dim bottomLeftFlow = GetNeighborElevation(bottomLeftElev)
        Dim bottomCenterFlow = GetNeighborElevation(bottomCenterElev)
        Dim bottomRightFlow = GetNeighborElevation(bottomRightElev)

        ' Determine the flow direction based on the neighbour with the highest elevation
        Dim maxElevation As Double = 0

        ' Assign indices to the neighbors
        Dim flowDirection As Integer = -1

        If topLeftFlow > maxElevation Then
            maxElevation = topLeftFlow
            flowDirection = 0
        End If

        If topCenterFlow > maxElevation Then
            maxElevation = topCenterFlow
            flowDirection = 1
        End If

        If topRightFlow > maxElevation Then
            maxElevation = topRightFlow
            flowDirection = 2
        End If

        If centerLeftFlow > maxElevation Then
            maxElevation = centerLeftFlow
            flowDirection = 3
        End If

        If centerRightFlow > maxElevation Then
            maxElevation = centerRightFlow
            flowDirection = 4
        End If

        If bottomLeftFlow > maxElevation Then
            maxElevation = bottomLeftFlow
            flowDirection = 5
        End If

        If bottomCenterFlow > maxElevation Then
            maxElevation = bottomCenterFlow
            flowDirection = 6
        End If

        If bottomRightFlow > maxElevation Then
            maxElevation = bottomRightFlow
            flowDirection = 7
        End If

        flowDir(row, col) = flowDirection

    End Sub

    Private Function GetNeighborElevation(elev As Double) As Double
        Return elev
    End Function

    ''' <summary>
    ''' For each cell, walks along flowDir and adds 1 to every cell reached before a -1 or 8 cell,
    ''' then adds 1 to the start itself; the cell that ends a walk gets nothing from it. For a chain
    ''' A -&gt; B -&gt; C with C at -1, the values are A 1, B 2, C 1. The step counter lives outside
    ''' the cell loops and is never reset, so the 10000-step cap is shared by the whole grid. Once
    ''' it is reached, the remaining cells get only their own 1.
    ''' </summary>
    Private Sub ComputeFlowAccumulation(ByRef flowDir As Integer(,), ByRef flowAccum As Double(,))
        ' Function to compute flow accumulation

        ' Get the dimensions of the flow direction grid
        Dim rowCount = flowDir.GetLength(0)
        Dim cols = flowDir.GetLength(1)

        Dim iterationCount = 0
        Dim maxIterations As Integer = 10000

        ' Initialize flow accumulation grid with zeros
        For i = 0 To rowCount - 1
            For j = 0 To cols - 1
                flowAccum(i, j) = 0
            Next
        Next

        ' Traverse the flow direction grid and accumulate flow
        For row As Integer = 0 To rowCount - 1
            For col As Integer = 0 To cols - 1

                Dim currentRow = row
                Dim currentCol = col

                Dim hasReachedEndOfFlowPath As Boolean = False

                Do While flowDir(currentRow, currentCol) <> -1 AndAlso flowDir(currentRow, currentCol) <> 8 AndAlso hasReachedEndOfFlowPath = False And iterationCount < maxIterations

                    ' Move to the next cell in the direction of flow
                    Select Case flowDir(currentRow, currentCol)

                        Case 0 ' Top left
                            currentRow -= 1
                            currentCol -= 1

                        Case 1 ' Top center
                            currentRow -= 1

                        Case 2 ' Top right
                            currentRow -= 1
                            currentCol += 1

                        Case 3 ' Center left
                            currentCol -= 1

                        Case 4 ' Center right
                            currentCol += 1

                        Case 5 ' Bottom left
                            currentRow += 1
                            currentCol -= 1

                        Case 6 ' Bottom center
                            currentRow += 1

                        Case 7 ' Bottom right
                            currentRow += 1
                            currentCol += 1

                    End Select

                    ' Check if we have reached the end of the flow path (outlet or boundary)

                    If flowDir(currentRow, currentCol) = -1 OrElse flowDir(currentRow, currentCol) = 8 Then
                        hasReachedEndOfFlowPath = True
                    End If

                    ' Accumulate flow only if within grid boundaries and not traversing beyond the end of the flow path
                    If Not hasReachedEndOfFlowPath Then
                        flowAccum(currentRow, currentCol) += 1
                    End If
                    iterationCount += 1
                Loop

                flowAccum(row, col) += 1
            Next
        Next

    End Sub

    ''' <summary>
    ''' A breadth-first spread from the outlet. Each cell taken from the queue offers at most one
    ''' neighbour from GetNeighborIndices. That neighbour is marked and queued if it is still
    ''' unmarked and the difference between the two cells' flowDir codes is at least
    ''' minDepthTolerance. Every marked cell stores outletIndex, the outlet's flat index row * cols
    ''' + col: row 2, column 3 in a 10-column grid gives 23. Cells left at -1 were not reached. An
    ''' outlet outside the grid throws IndexOutOfRangeException.
    ''' </summary>
    Private Sub ComputeDrainageNetwork(flowDir As Integer(,), ByRef drainageNetwork As Integer(,), ByRef outletIndex As Integer, outletRow As Integer, outletCol As Integer, minDepthTolerance As Double)

        Dim rowCount = flowDir.GetLength(0)
        Dim cols = flowDir.GetLength(1)

        ' Initialize drainage network grid with -1
        ReDim drainageNetwork(rowCount - 1, cols - 1)

        For i = 0 To rowCount - 1
            For j = 0 To cols - 1
                drainageNetwork(i, j) = -1
            Next
        Next

        ' Set the outlet index
        outletIndex = outletRow * cols + outletCol

        ' Use a simple breadth-first search (BFS) to compute the drainage network

        Dim queue As New Queue(Of Integer)

        queue.Enqueue(outletIndex)
        drainageNetwork(outletRow, outletCol) = outletIndex

        Do While queue.Count > 0

            ' Dequeue the current index
            Dim currentIndex = queue.Dequeue()

            ' Convert index to row and column
            Dim row = currentIndex \ cols
            ' Integer division and Mod undo the flat index: 23 in a 10-column grid gives row 2,
            ' column 3.
            Dim col = currentIndex Mod cols

            ' Check neighbouring cells
            For Each neighbourIndex In GetNeighborIndices(flowDir, row, col)
                Dim neighbourRow = neighbourIndex \ cols
                Dim neighbourCol = neighbourIndex Mod cols

                If drainageNetwork(neighbourRow, neighbourCol) = -1 AndAlso (flowDir(row, col) - (flowDir(neighbourRow, neighbourCol))) >= minDepthTolerance Then

                    ' Set the outlet index

                    drainageNetwork(neighbourRow, neighbourCol) = outletIndex

                    queue.Enqueue(neighbourIndex)

                End If

            Next

        Loop

    End Sub

    ''' <summary>
    ''' Returns a list with at most one flat index: the cell that flowDir(row, col) points to under
    ''' codes 1, 2, 4, 8, 16, 32, 64 and 128. Any other code, including -1 and 0, leaves the
    ''' position unchanged, so the cell's own index comes back.
    ''' </summary>
    Private Function GetNeighborIndices(flowDir As Integer(,), row As Integer, col As Integer) As List(Of Integer)

        Dim neighbors As New List(Of Integer)
        Dim rowCount = flowDir.GetLength(0)
        Dim cols = flowDir.GetLength(1)

        Dim neighborRow = row
        Dim neighborCol = col

        ' Calculate neighbour index based on flow direction
        Select Case flowDir(row, col)

            Case 1 ' Right
                neighborCol += 1

            Case 2 ' Bottom right
                neighborRow += 1
                neighborCol += 1

            Case 4 ' Bottom
                neighborRow += 1

            Case 8 ' Bottom left
                neighborRow += 1
                neighborCol -= 1

            Case 16 ' Left
                neighborCol -= 1

            Case 32 ' Top left
                neighborRow -= 1
                neighborCol -= 1

            Case 64 ' Top
                neighborRow -= 1

            Case 128 ' Top right
                neighborRow -= 1
                neighborCol += 1

        End Select

        If neighborRow >= 0 AndAlso neighborRow < rowCount AndAlso neighborCol >= 0 AndAlso neighborCol < cols Then
            neighbors.Add(neighborRow * cols + neighborCol)
        End If

        Return neighbors
    End Function

    ''' <summary>
    ''' Flow directions come from ComputeFlowDirectionAndCatchmentArea and the spread from
    ''' ComputeDrainageNetwork. A cell is kept unless the spread did not reach it and it stands at
    ''' least minDepthTolerance above the outlet. With the outlet at 10 and tolerance 0.5, an
    ''' unreached cell at 10.3 is kept and one at 10.6 is not; cells below the outlet are always
    ''' kept. SelectedCells becomes a new list in no fixed order, because the bag is filled from
    ''' parallel rows.
    ''' </summary>
    Public Sub HighlightPondingCells(outletRow As Integer, outletCol As Integer, minDepthTolerance As Double)

        Dim flowDir(,) As Integer
        Dim catchmentArea(,) As Double

        ComputeFlowDirectionAndCatchmentArea(_elevations, flowDir, catchmentArea)

        Dim drainageNetwork(,) As Integer
        Dim outletIndex As Integer

        ComputeDrainageNetwork(flowDir, drainageNetwork, outletIndex, outletRow, outletCol, minDepthTolerance)

        Dim pondingCells As New ConcurrentBag(Of String)

        ' Use Parallel.For to parallelize the loops
        Parallel.For(0, _rows,
            Sub(row)

                For col As Integer = 0 To _columns - 1

                    If drainageNetwork(row, col) = -1 AndAlso (_elevations(row, col) - _elevations(outletRow, outletCol)) >= minDepthTolerance Then
                        Continue For
                    End If

                    pondingCells.Add($"{row}|{col}")

                Next

            End Sub)

        ' Convert ConcurrentBag to List for easier access
        Me.SelectedCells = pondingCells.ToList()

    End Sub

    ''' <summary>
    ''' Points each cell at its lowest in-grid neighbour, even when every neighbour is higher. The
    ''' direction is encoded as (dr + 1) * 3 + (dc + 1), so (row+1, col-1) gives 2 * 3 + 0 = 6; the
    ''' values run 0 to 8 without 4. Ties go to the first neighbour in scan order, row-1 first. A
    ''' cell gets -1 only when no neighbour compares below Double.MaxValue, as in a 1x1 grid.
    ''' </summary>
    Private Sub ComputeFlowDirectionAndCatchmentArea(elevation As Double(,), ByRef flowDir As Integer(,), ByRef catchmentArea As Double(,))

        Dim rowCount = elevation.GetLength(0)
        Dim cols = elevation.GetLength(1)

        ' Initialize flow direction and catchment area grids
        ReDim flowDir(rowCount - 1, cols - 1)
        ReDim catchmentArea(rowCount - 1, cols - 1)

        ' Loop through each cell in the elevation array
        For row As Integer = 0 To rowCount - 1

            For col As Integer = 0 To cols - 1

                ' Initialize minimum elevation and corresponding direction
                Dim minElevation As Double = Double.MaxValue
                Dim minElevationRow As Integer = -1
                Dim minElevationColumn As Integer = -1

                ' Check all neighboring cells to determine the direction of flow
                For dy = -1 To 1

                    For dx = -1 To 1

                        If dx = 0 AndAlso dy = 0 Then Continue For ' Skip the central cell

                        ' Check if the neighboring cell is within the grid boundaries

                        Dim neighborRow = row + dy
                        Dim neighborCol = col + dx

                        ' Update minimum elevation and direction if the neighbor has a lower elevation
                        If neighborRow >= 0 AndAlso neighborRow < rowCount AndAlso neighborCol >= 0 AndAlso neighborCol < cols Then

                            If elevation(neighborRow, neighborCol) < minElevation Then

                                minElevation = elevation(neighborRow, neighborCol)

                                minElevationRow = neighborRow
                                minElevationColumn = neighborCol

                            End If

                        End If

                    Next

                Next

                ' Assign flow direction based on the direction of the lowest elevation neighbor
                If minElevationRow = -1 OrElse minElevationColumn = -1 Then

                    flowDir(row, col) = -1 ' No outflow
                    catchmentArea(row, col) = 0 ' Initialize catchment area as 0

                Else

                    ' Calculate the flow direction index (0-8)
                    flowDir(row, col) = (minElevationRow - row + 1) * 3 + (minElevationColumn - col + 1)

                    ' Update catchment area based on flow direction
                    catchmentArea(row, col) = 1 ' Initialize catchment area for the outlet cell

                    ' The count passed on is always the 1 just written. Each cell's own value is
                    ' reset to 1 on its turn, so increments from neighbours scanned earlier are
                    ' lost, and only later cells in row-major order add to a cell's final count.
                    If minElevationRow <> row OrElse minElevationColumn <> col Then
                        catchmentArea(minElevationRow, minElevationColumn) += catchmentArea(row, col)
                    End If

                End If

            Next

        Next

    End Sub

    ''' <summary>
    ''' A recursive form of the walk in ComputeCatchmentArea. It adds one cell area, marks the cell
    ''' visited, and recurses into the cell that its 0-7 code points to while that cell is in the
    ''' grid and unvisited. Each cell is marked 8 only after the call for its downstream cell
    ''' returns. Codes -1 and 8 leave the target at -1, which fails the bounds test and ends the
    ''' walk. Recursion depth equals the path length.
    ''' </summary>
    Private Sub TraverseFlowDirection(row As Integer, col As Integer, flowAccum As Double(,), ByRef flowDir As Integer(,), ByRef catchmentArea As Double(,), depthThreshold As Double, ByRef boundaryPoints As List(Of point), ByRef visitedCells As Boolean(,))

        ' Initialize catchment area for the current cell
        Dim areaOfCell = _spacing * _spacing

        Dim depth = (flowAccum(row, col) / (_spacing * _spacing)) - depthThreshold

        If depth > 0 Then boundaryPoints.Add(New point(col * _spacing, row * _spacing, _elevations(row, col)))

        ' Update catchment area based on flow direction
        catchmentArea(row, col) += areaOfCell
        visitedCells(row, col) = True

        ' Recursively traverse downstream cells
        Dim signRow = -1
        Dim signCol = -1

        Select Case flowDir(row, col)

            Case 0 ' Top left
                signRow = row - 1
                signCol = col - 1

            Case 1 ' Top center
                signRow = row - 1
                signCol = col

            Case 2 ' Top right
                signRow = row - 1
                signCol = col + 1

            Case 3 ' Center left
                signRow = row
                signCol = col - 1

            Case 4 ' Center right
                signRow = row
                signCol = col + 1

            Case 5 ' Bottom left
                signRow = row + 1
                signCol = col - 1

            Case 6 ' Bottom center
                signRow = row + 1
                signCol = col

            Case 7 ' Bottom right
                signRow = row + 1
                signCol = col + 1

        End Select

        If signRow >= 0 AndAlso signRow < _rows AndAlso signCol >= 0 AndAlso signCol < _columns AndAlso Not visitedCells(signRow, signCol) Then
            TraverseFlowDirection(signRow, signCol, flowAccum, flowDir, catchmentArea, depthThreshold, boundaryPoints, visitedCells)
        End If

        flowDir(row, col) = 8

    End Sub

#End Region

#Region "Highlight Catchment"

    ''' <summary>
    ''' Treats dischargeLocation as grid indices, with X as the column and Y as the row, rounded by
    ''' CInt. It spreads depth-first, pushing each neighbour that is at least as high as the cell it
    ''' is reached from and as the discharge cell, so the result is every cell reachable along
    ''' non-decreasing paths. The visited cells become SelectedCells and are returned as (column,
    ''' row, elevation) points in row-major order. Cells receives every grid key.
    ''' </summary>
    Public Function HighlightCatchment(dischargeLocation As point) As List(Of point)

        ' Use the discharge location to firstly find the catchment by highlighting the cells based on the flow path to the centre of the search zone, ensuring that the centre is the lowerst point.

        Me.SelectedCells.Clear()
        Me.Cells.Clear()

        Dim rowCount = Me.Rows
        Dim cols = Me.Columns

        ' Initialize visited array
        Dim visited(rowCount - 1, cols - 1) As Boolean

        ' Initialize queue for BFS
        Dim queue As New Stack(Of point)
        queue.Push(dischargeLocation)

        ' Get elevation of the discharge point
        Dim minElevation = Me.Elevations(CInt(dischargeLocation.Y), CInt(dischargeLocation.X))

        ' Initialize iteration counter
        Dim iterationCount As Integer = 0
        Dim maxIterations As Integer = Int32.MaxValue - 1

        ' Start BFS
        Do While queue.Count > 0 AndAlso iterationCount < maxIterations

            ' Dequeue a cell
            Dim currentCell = queue.Pop()

            ' Positions are read as (Y, X), so a point's Y selects the row. A discharge index
            ' outside the grid throws IndexOutOfRangeException. A cell can be pushed many times,
            ' and this test on each pop skips the repeats.
            If visited(CInt(currentCell.Y), CInt(currentCell.X)) Then Continue Do

            ' Mark the current cell as visited
            visited(CInt(currentCell.Y), CInt(currentCell.X)) = True

            ' Get elevation of the current cell
            Dim currentElevation = Me.Elevations(CInt(currentCell.Y), CInt(currentCell.X))

            ' Iterate over neighbouring cells
            For dy = -1 To 1

                For dx = -1 To 1

                    If dx = 0 AndAlso dy = 0 Then Continue For ' Skip the central cell

                    ' Calculate neighbouring cell indices

                    Dim neighborY As Integer = CInt(currentCell.Y + dy)
                    Dim neighborX As Integer = CInt(currentCell.X + dx)

                    ' Check if the neighbouring cell is within the raster boundaries

                    If neighborY >= 0 AndAlso neighborY < rowCount AndAlso neighborX >= 0 AndAlso neighborX < cols Then

                        ' Check if the neighbouring cell has a higher elevation than the discharge point
                        Dim neighborElevation = Me.Elevations(neighborY, neighborX)

                        ' With the discharge cell at 5 and the current cell at 6, a neighbour at
                        ' 5.5 is not pushed from here, though it may still be reached along
                        ' another rising path.
                        If neighborElevation >= currentElevation AndAlso neighborElevation >= minElevation Then

                            ' Enqueue the neighbouring cell for further exploration
                            Dim neighborCell As New point(neighborX, neighborY)
                            queue.Push(neighborCell)

                        End If

                    End If

                Next

            Next

            iterationCount += 1

        Loop

        ' Identify cells connected to the discharge cell
        Dim boundaryPoints As New List(Of point)

        For i = 0 To rowCount - 1

            For j = 0 To cols - 1

                If visited(i, j) Then

                    boundaryPoints.Add(New point(j, i, Me.Elevations(i, j)))
                    Me.SelectedCells.Add(i & "|" & j)

                End If

                Me.Cells.Add(i & "|" & j)

            Next

        Next

        Return boundaryPoints

    End Function

#End Region

#Region "Find Discharge Points"

    ''' <summary>
    ''' Returns cells that have no neighbour at or below their own elevation within Euclidean
    ''' distance bufferDistance, as (column, row, elevation) points in grid index units. Equal
    ''' heights disqualify a cell, so flat areas yield none. With bufferDistance 0 or less, the
    ''' check never runs and every cell is returned.
    ''' </summary>
    Public Function FindDischargePoints(bufferDistance As Double) As List(Of point)

        Dim rowCount = Me.Rows
        Dim cols = Me.Columns

        Dim localLows As New List(Of point)()
        ' Cells found higher than a cell under test are added here and later skipped as
        ' candidates, whatever their own surroundings.
        Dim visited As New HashSet(Of Tuple(Of Integer, Integer))()

        For i = 0 To rowCount - 1

            For j = 0 To cols - 1

                Dim isLocalLow = False

                If Not visited.Contains(Tuple.Create(i, j)) Then

                    Dim canCheck As Boolean = True

                    Dim currentElevation = Me.Elevations(i, j)

                    ' Each later pass shrinks the radius by 1 and examines a subset of the first
                    ' window. Only the first pass can find a lower or equal cell; the extra passes
                    ' just repeat the marking of higher neighbours.
                    Dim bufferSize = bufferDistance

                    Dim iterationCount As Integer = 0
                    Dim maxIterations As Integer = 10000

                    Do While bufferSize > 0 And iterationCount < maxIterations

                        Dim foundNonLocalLow = False
                        Dim bufferMinElevation As Double = Double.MaxValue

                        ' Check neighbours with buffer distance
                        For dy As Integer = CInt(-Math.Floor(bufferSize)) To CInt(Math.Floor(bufferSize))

                            ' The square window spans floor(bufferSize) cells each way. With 1.5
                            ' the window is 3x3; with 0.5 it holds only the skipped centre.
                            For dx As Integer = CInt(-Math.Floor(bufferSize)) To CInt(Math.Floor(bufferSize))

                                If dy = 0 AndAlso dx = 0 Then Continue For ' Skip the current cell

                                Dim neighborY = i + dy
                                Dim neighborX = j + dx

                                ' Check if the neighbouring cell is within the raster boundaries
                                If neighborY >= 0 AndAlso neighborY < rowCount AndAlso neighborX >= 0 AndAlso neighborX < cols Then

                                    Dim neighborElevation = Me.Elevations(neighborY, neighborX)

                                    ' Higher neighbours go to the visited set even when they lie
                                    ' outside the distance circle, out to the window's corners.
                                    If neighborElevation <= currentElevation Then

                                        ' Calculate distance between current cell and neighbour cell
                                        Dim distance = Math.Sqrt(dy * dy + dx * dx)

                                        ' The distance test trims the square to a circle: with a
                                        ' radius of 1.5, diagonals at about 1.414 qualify, while
                                        ' with a radius of 1 they fail.
                                        If distance <= bufferSize Then
                                            foundNonLocalLow = True

                                            ' Update minimum elevation within the buffer
                                            If neighborElevation < bufferMinElevation Then
                                                bufferMinElevation = neighborElevation
                                            End If

                                        End If

                                    Else

                                        ' Cell is not a local low, add to visited set
                                        visited.Add(Tuple.Create(neighborY, neighborX))

                                    End If

                                End If

                            Next

                        Next

                        If foundNonLocalLow Then

                            canCheck = False
                            Exit Do

                        End If

                        bufferSize -= 1

                        iterationCount += 1

                    Loop

                    If canCheck Then
                        localLows.Add(New point(j, i, Me.Elevations(i, j)))
                    End If

                End If

            Next

        Next

        Return localLows

    End Function

#End Region

End Class
