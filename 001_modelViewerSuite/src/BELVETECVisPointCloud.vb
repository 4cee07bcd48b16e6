' Loads point clouds from LAS files or delimited text files into an Eyeshot Design viewport, and
' also exports, deselects and unloads them. ImportPointCloud is the entry point. It reads raw
' points into PointList and moves them into local coordinates by subtracting the shared origin in
' BELVETECVisLocalMVSettings, which is taken from the first point read while it still holds -9999.
' It can then drop points inside a named surface, using a KdTree bounding-box query followed by an
' exact polygon test, before building a MyFastPointCloud that may be downsampled and used to build
' a ground terrain. The finished cloud is added to the viewport and stored in
' BELVETECVisualisation.currentPointCloud, which exportCurrentPointCloud later reads. Import
' options live in shared fields, so they apply to every instance until reset restores them.
Imports ardLibraries
Imports LANTERIXApi
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Index.KdTree
Imports TriangleNet.Tools

Class BELVETECVisPointCloud
    ''' <summary>
    ''' Describes the source files, the column layout and the LAS flag. Only the second constructor
    ''' sets it, and ImportPointCloud reads it before anything else, so imports need an instance
    ''' built that way.
    ''' </summary>
    Public PointCloudFormat As BELVETECPointCloudFormat
    ''' <summary>
    ''' Holds the points of the current import in local coordinates. ImportPointCloud clears it at
    ''' the start, and the text branch replaces it wholesale, first with the rows read from the
    ''' files and then with the filtered list.
    ''' </summary>
    Public PointList As New List(Of PointRGB)
    Public Progress As Integer
    Public CurrentProcess As String

    ''' <summary>
    ''' Viewport that receives the finished cloud and is zoomed to fit. The LAS branch still wraps
    ''' its cloud with the visualisation form's own Design control rather than this one.
    ''' </summary>
    Public myVP As Design

    ''' <summary>
    ''' The import options below are shared by every instance. When surfaceFilter is True, points
    ''' lying inside the surface named by surfaceFilterName are dropped during import.
    ''' </summary>
    Public Shared surfaceFilter As Boolean = False
    Public Shared surfaceFilterName As String = ""
    ''' <summary>
    ''' Chooses which LAS point record format is requested and whether the cloud is coloured from
    ''' its colour array or drawn plain.
    ''' </summary>
    Public Shared display As BELVETECEnums.pointCloudDisplay = BELVETECEnums.pointCloudDisplay.colour
    Public Shared simplify As Boolean = False
    ''' <summary>
    ''' Passed to CentroidDownsampling when simplification runs. The LAS branch checks simplify, but
    ''' the text branch checks PointCloudFormat.Simplify instead.
    ''' </summary>
    Public Shared simplifyRate As Double = 2
    ''' <summary>
    ''' When set, a terrain named groundSurfaceName is built from the final point array, which may
    ''' already be downsampled.
    ''' </summary>
    Public Shared createGroundSurface As Boolean = False
    Public Shared groundSurfaceName As String = "GroundDTM"
    ''' <summary>
    ''' Offsets added to each point after the origin transform is subtracted. The text branch
    ''' applies them after the surface filter. The LAS branch applies them before it, so its filter
    ''' subtracts them again to rebuild the raw coordinates.
    ''' </summary>
    Public Shared xShift As Double = 0
    Public Shared yShift As Double = 0
    Public Shared zShift As Double = 0

    Public Shared clothResolution As Double = 1
    Public Shared iterations As Double = 50
    Public Shared groundFilterType As BELVETECEnums.pointCloudFilterType = BELVETECEnums.pointCloudFilterType.highRiseBuildings
    Public Shared extractGroundData As Boolean = True

    ''' <summary>
    ''' Image draped onto the cloud colours, used only when display is image and the image path is
    ''' non-empty.
    ''' </summary>
    Public Shared drapeImage As New CADImage

    ''' <summary>
    ''' Instance meant for the viewport only: PointCloudFormat stays Nothing, so ImportPointCloud
    ''' would fail when it reads the format.
    ''' </summary>
    Public Sub New(ByRef _myVP As Design)
        myVP = _myVP
    End Sub

    Public Sub New(_PointCloudFormat As BELVETECPointCloudFormat, ByRef _myVP As Design)
        PointCloudFormat = _PointCloudFormat
        myVP = _myVP
    End Sub

    ''' <summary>
    ''' Restores the import options to their declared defaults and replaces the drape image with a
    ''' new empty one. clothResolution, iterations, groundFilterType and extractGroundData are left
    ''' as they are.
    ''' </summary>
    Public Shared Sub reset()
        surfaceFilter = False
        surfaceFilterName = ""
        display = BELVETECEnums.pointCloudDisplay.colour
        simplify = False
        simplifyRate = 2
        createGroundSurface = False
        groundSurfaceName = "GroundDTM"
        xShift = 0
        yShift = 0
        zShift = 0
        drapeImage = New CADImage
    End Sub

    ''' <summary>
    ''' Writes the current cloud as one comma-separated line per point, in the order x,y,z,r,g,b,
    ''' with no header. The origin transform is added back to x and y so the file holds world
    ''' coordinates, while z and the colours are written as stored. Nothing is written when no cloud
    ''' has been loaded, and any failure is only logged.
    ''' </summary>
    Public Shared Sub exportCurrentPointCloud(filePath As String)
        Dim index As Integer = 0

        Try
            If BELVETECVisualisation.currentPointCloud IsNot Nothing Then
                Dim writer As New IO.StreamWriter(filePath)
                ' PointArray and ColorArray are flat triples, so index advances by three per point
                ' and the same index addresses the matching coordinate and colour entries.
                For i As Double = 0 To (UBound(BELVETECVisualisation.currentPointCloud.PointArray) / 3) - 1
                    Dim pX As Double = BELVETECVisualisation.currentPointCloud.PointArray(index) + BELVETECVisLocalMVSettings.XTransform
                    Dim pY As Double = BELVETECVisualisation.currentPointCloud.PointArray(index + 1) + BELVETECVisLocalMVSettings.YTransform
                    Dim pZ As Double = BELVETECVisualisation.currentPointCloud.PointArray(index + 2)

                    Dim pR As Double = BELVETECVisualisation.currentPointCloud.ColorArray(index)
                    Dim pG As Double = BELVETECVisualisation.currentPointCloud.ColorArray(index + 1)
                    Dim pB As Double = BELVETECVisualisation.currentPointCloud.ColorArray(index + 2)
                    writer.WriteLine(pX & "," & pY & "," & pZ & "," & pR & "," & pG & "," & pB)
                    index += 3
                Next
                writer.Close()
            End If
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the custom selection of the first selected point cloud found, then regenerates and
    ''' redraws the viewport so the highlight disappears. Nothing happens when no cloud is selected,
    ''' and errors are ignored.
    ''' </summary>
    Public Shared Sub Unselect(ByRef myVP As Design)
        Try
            Dim mfp As MyFastPointCloud
            If GetSelectedPointCloud(mfp, myVP) Then
                mfp.Unselect()
                myVP.Entities.Regen()
                myVP.Invalidate()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scans the viewport entities in order and returns True with mfp set to the first
    ''' MyFastPointCloud whose CustomSelected flag is on.
    ''' </summary>
    Private Shared Function GetSelectedPointCloud(ByRef mfp As MyFastPointCloud, ByRef myVP As Design) As Boolean
        For Each en As Entity In myVP.Entities
            If TypeOf en Is MyFastPointCloud Then
                mfp = en
                If mfp.CustomSelected Then Return True
            End If
        Next
        ' mfp has pointed at each candidate during the scan, so it is reset here to make sure a
        ' False result always comes with Nothing.
        mfp = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Removes one element by shifting every later element down one slot and then shrinking the
    ''' array by one, keeping the remaining order. For example, {4, 7, 9} with ItemElement 1 becomes
    ''' {4, 9}.
    ''' </summary>
    Public Shared Sub arrayRemoveItem(ByRef itemArray() As Single, ItemElement As Integer)
        Dim index As Long
        For index = ItemElement To (UBound(itemArray) - 1)
            itemArray(index) = itemArray(index + 1)
        Next
        ReDim Preserve itemArray(UBound(itemArray) - 1)
    End Sub

    ''' <summary>
    ''' Imports the configured files into PointList, filters them, builds the cloud and adds it to
    ''' myVP. LAS files take the first branch and delimited text files the second. The branches
    ''' apply shifts, draping and simplification at different stages, so a change to one branch does
    ''' not carry over to the other.
    ''' </summary>
    Public Sub ImportPointCloud(ByRef myDisplay As AJEBfrmVisToggleDisplay)
        PointList.Clear()
        Dim index As Integer = 0
        Dim c As Integer = 0
        myDisplay.PCProgressBar.Value = 20
        myDisplay.PCProgressLabel.Text = "Reading data (this may take a few minutes)..."

        Dim LidarPoints As New List(Of Point3D)
        ' Spatial index of point XY values, filled only when surfaceFilter is on. It is queried
        ' with the surface's bounding box to find the candidates for the exact inside test.
        Dim LidarTree As New KdTree(Of Coordinate)

        If PointCloudFormat.isLAS Then
            Try
                Dim errorReadingLASFile As Boolean = False

                ' A reader is built for the first file before the loop. Each pass rebuilds it for
                ' its own file, and the display checks below replace it again with the record
                ' format that carries the attribute needed.
                Dim ReadEntities = New ReadLAS(PointCloudFormat.LASFileList(0), ReadLAS.formatType.Pdrf0_pointcloud)
                myDisplay.PCProgressBar.Visible = True
                myDisplay.PCProgressBar.Value = 20
                myDisplay.PCProgressLabel.Text = "Loading point cloud..."
                For Each f As String In PointCloudFormat.LASFileList
                    ReadEntities = New ReadLAS(f, ReadLAS.formatType.Pdrf0_pointcloud)
                    ' Colour and image display both read colours; image display later overwrites
                    ' them with the draped image.
                    If display = BELVETECEnums.pointCloudDisplay.colour Or display = BELVETECEnums.pointCloudDisplay.image Then
                        ReadEntities = New ReadLAS(f, ReadLAS.formatType.Pdrf1_pointcloud)
                        ReadEntities.FillColors = True
                        ReadEntities.FillCoordinates = True
                    End If
                    If display = BELVETECEnums.pointCloudDisplay.classfication Then
                        ReadEntities = New ReadLAS(f, ReadLAS.formatType.Pdrf3_pointcloud)
                        ReadEntities.FillClassifications = True
                        ReadEntities.FillCoordinates = True
                    End If
                    If display = BELVETECEnums.pointCloudDisplay.intensity Then
                        ReadEntities = New ReadLAS(f, ReadLAS.formatType.Pdrf2_pointcloud)
                        ReadEntities.FillIntensities = True
                        ReadEntities.FillCoordinates = True
                    End If
                    If display = BELVETECEnums.pointCloudDisplay.plain Then
                        ReadEntities = New ReadLAS(f, ReadLAS.formatType.Pdrf0_pointcloud)
                    End If
                    ReadEntities.DoWork()
                    If ReadEntities.Result Then
                        Dim LasEntities() As Entity = ReadEntities.Entities

                        ' Only the first entity produced by the reader is used as this file's
                        ' cloud.
                        Dim PC As FastPointCloud = LasEntities(0)
                        c = 0
                        ' A file read without colour gets a zero-filled colour array as long as
                        ' its point array, so the triple indexing below stays valid.
                        If PC.ColorArray Is Nothing Then
                            ReDim PC.ColorArray(UBound(PC.PointArray))
                            For color As Integer = 0 To UBound(PC.PointArray) - 1
                                PC.ColorArray(color) = 0
                            Next
                        End If

                        ' Colours gathered by the reader replace the entity's own colour array
                        ' whenever any were read.
                        If ReadEntities.Colors IsNot Nothing Then
                            If ReadEntities.Colors.Count > 0 Then
                                PC.ColorArray = ReadEntities.Colors
                            End If
                        End If
                        ' Draping here runs on raw file coordinates, before the origin is
                        ' subtracted, and passes False. The text branch drapes local coordinates
                        ' and passes True.
                        If display = BELVETECEnums.pointCloudDisplay.image And drapeImage.Path <> "" Then
                            myDisplay.PCProgressLabel.Text = "Colouring point cloud..."
                            BELVETECVisualisation.DrapeImagePointCloud(PC.ColorArray, PC.PointArray, drapeImage, False)
                        End If
                        ' -9999 marks an unset origin. The first point of the first file read sets
                        ' it, and every later point and file uses the same value.
                        If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                            BELVETECVisLocalMVSettings.XTransform = PC.PointArray(0)
                            BELVETECVisLocalMVSettings.YTransform = PC.PointArray(1)
                        End If
                        Try
                            c = 0
                            ' Each point is stored as local X and Y plus the shifts, and as Z plus
                            ' zShift. For example, a point at 500120, 180040 with origin 500000,
                            ' 180000 and no shift becomes 120, 40.
                            For i As Integer = 0 To (UBound(PC.PointArray) / 3) - 1
                                Try
                                    ' The tree keeps raw file coordinates, so the later lookup has
                                    ' to undo the transform and the shift to build matching keys.
                                    If surfaceFilter Then
                                        Dim newPoint As New Coordinate(PC.PointArray(c), PC.PointArray(c + 1))
                                        LidarTree.Insert(newPoint)
                                    End If
                                    PointList.Add(New PointRGB(PC.PointArray(c) - BELVETECVisLocalMVSettings.XTransform + xShift, PC.PointArray(c + 1) - BELVETECVisLocalMVSettings.YTransform + yShift, PC.PointArray(c + 2) + zShift, PC.ColorArray(c + 0), PC.ColorArray(c + 1), PC.ColorArray(c + 2)))
                                    c += 3
                                Catch ex As Exception
                                    ' A failure on any point ends the whole import at once, with
                                    ' no cloud added and no message.
                                    Exit Sub
                                End Try
                            Next
                        Catch ex As Exception

                        End Try
                    Else
                        ' A failed read of any file is remembered and reported once after all
                        ' files are processed. Points from files that were read correctly are
                        ' kept.
                        errorReadingLASFile = True
                    End If


                Next
                ' Colour display gets a specific hint to retry as plain, because it asks for a
                ' record format with colour data.
                If errorReadingLASFile And display = BELVETECEnums.pointCloudDisplay.colour Then
                    MessageBox.Show("There was an issue importing the point cloud using the 'Colour' display style. Try importing as 'Plain'. This option can be set in the Point Cloud Settings.", "Import Point Cloud")
                ElseIf errorReadingLASFile Then
                    MessageBox.Show("Unable to import point cloud. Please review the Point Cloud Settings.", "Import Point Cloud")
                End If
                myDisplay.PCProgressBar.Value = 50
                Dim FilteredPointList As New List(Of PointRGB)

                index = 0
                c = 0

                ' Keys are X|Y strings of the points inside the surface's bounding box. A
                ' dictionary lookup then avoids the costly polygon test for every point outside
                ' it.
                Dim ignorepoints As New Dictionary(Of String, String)
                If surfaceFilter = True Then
                    myDisplay.PCProgressLabel.Text = "Applying surface filter...."
                    index = 0
                    Dim surfaceExtents As List(Of BELVETECGeom.point) = Surfaces.returnSurfaceExtents(surfaceFilterName)
                    ' Extent items 0 and 1 supply the X range, and items 2 and 0 supply the Y
                    ' range. Envelope orders each pair itself, so the order of the values does not
                    ' matter.
                    Dim envelope As New Envelope(surfaceExtents.Item(0).X, surfaceExtents.Item(1).X, surfaceExtents.Item(2).Y, surfaceExtents.Item(0).Y)
                    Dim Results As ICollection(Of KdNode(Of Coordinate)) = LidarTree.Query(envelope)
                    For Each node In Results
                        ignorepoints.Add(node.Coordinate.X & "|" & node.Coordinate.Y, node.Coordinate.X & "|" & node.Coordinate.Y)
                    Next
                End If
                index = 0
                Dim progressValue As Integer
                myDisplay.PCProgressLabel.Text = "Compiling point cloud data..."
                Dim isInsideSurface As Integer = 0
                For i As Integer = 0 To PointList.Count - 1
                    Dim thispoint As PointRGB = PointList(i)
                    Dim add As Boolean = True
                    If surfaceFilter Then
                        ' Reverses the transform and shift applied when the point was stored,
                        ' rebuilding the raw key used in the tree.
                        Dim xVal As Double = thispoint.X + BELVETECVisLocalMVSettings.XTransform - xShift
                        Dim yVal As Double = thispoint.Y + BELVETECVisLocalMVSettings.YTransform - yShift
                        If ignorepoints.ContainsKey(xVal & "|" & yVal) Then
                            ' Only bounding-box candidates reach the exact surface test, and those
                            ' found inside are counted and left out.
                            If Surfaces.isPointinLANTERIXSurface(surfaceFilterName, xVal, yVal) Then
                                add = False
                                isInsideSurface += 1
                            End If
                        End If
                    End If
                    ' Progress runs from 0 to 60 over this loop; for example, point 500 of 1000
                    ' gives 30.
                    progressValue = index / PointList.Count * 60
                    myDisplay.PCProgressBar.Value = progressValue
                    If add Then
                        FilteredPointList.Add(thispoint)
                    End If
                    index += 1
                Next
                ' Plain display draws without colours; every other mode colours the points by the
                ' colour array.
                Dim nature As PointCloud.natureType = PointCloud.natureType.ColorizeByColorArray

                If display = BELVETECEnums.pointCloudDisplay.plain Then
                    nature = PointCloud.natureType.Plain
                End If
                Dim pc1 As New PointCloud(FilteredPointList.Count, PointCloud.natureType.Plain, nature)

                index = 0

                For Each vertex In FilteredPointList
                    pc1.Vertices(index) = vertex
                    index += 1
                Next
                myDisplay.PCProgressBar.Value = 60
                Dim pcfull As New MyFastPointCloud(pc1.ConvertToFastPointCloud, BELVETECVisualisation.visform.eyeVisualisation)
                ' If downsampling fails, the full cloud is kept and only the label changes.
                If simplify Then
                    Try
                        myDisplay.PCProgressLabel.Text = "Simplifying point cloud..."
                        pcfull.CentroidDownsampling(simplifyRate)
                    Catch ex As Exception
                        myDisplay.PCProgressLabel.Text = "Unable to simplify point cloud."
                    End Try
                End If
                pcfull.LineWeightMethod = Entities.colorMethodType.byLayer
                pcfull.LineWeight = 2
                myDisplay.PCProgressBar.Value = 70
                ' The terrain uses the final point array, so it reflects any downsampling and
                ' holds local coordinates.
                If createGroundSurface Then
                    myDisplay.PCProgressLabel.Text = "Building ground data..."
                    BELVETECSurfaceUtilities.buildTerrainFromPointCloud(groundSurfaceName, pcfull.PointArray, False)
                End If
                myDisplay.PCProgressBar.Value = 99
                myVP.Entities.Add(pcfull)
                myDisplay.PCProgressLabel.Text = "Complete."
                myDisplay.PCProgressBar.Value = 0
                Try
                    myVP.ZoomFit()
                Catch ex As Exception

                End Try
                ' Stored last, so export only sees a cloud that has been added to the viewport.
                BELVETECVisualisation.currentPointCloud = pcfull
            Catch ex As Exception

            End Try
        Else
            Dim ignorepoints As New Dictionary(Of String, String)
            Dim pointCloudSet As New List(Of PointRGB)
            ' Reading fills PointList with local coordinates and, when filtering is on, inserts
            ' the same local XY into the tree.
            ReadPointsfromFile(myDisplay, LidarTree)
            myDisplay.PCProgressBar.Visible = True
            If PointList.Count > 0 Then
                Dim progressValue As Integer
                Dim nature As PointCloud.natureType = PointCloud.natureType.ColorizeByColorArray

                If surfaceFilter Then
                    myDisplay.PCProgressLabel.Text = "Applying surface filter...."
                    index = 0
                    Dim surfaceExtents As List(Of BELVETECGeom.point) = Surfaces.returnSurfaceExtents(surfaceFilterName)
                    ' Here the tree holds local coordinates, so the surface extents are moved by
                    ' the origin transform before the query.
                    Dim envelope As New Envelope((surfaceExtents.Item(0).X - BELVETECVisLocalMVSettings.XTransform), (surfaceExtents.Item(1).X - BELVETECVisLocalMVSettings.XTransform), (surfaceExtents.Item(2).Y - BELVETECVisLocalMVSettings.YTransform), (surfaceExtents.Item(0).Y - BELVETECVisLocalMVSettings.YTransform))
                    Dim Results As ICollection(Of KdNode(Of Coordinate)) = LidarTree.Query(envelope)
                    For Each node In Results
                        ignorepoints.Add(node.Coordinate.X & "|" & node.Coordinate.Y, node.Coordinate.X & "|" & node.Coordinate.Y)
                    Next
                    For i As Integer = 0 To PointList.Count - 1
                        Dim p As PointRGB = PointList(i)
                        Dim add As Boolean = True
                        If surfaceFilter Then
                            Dim xval As Double = (p.X)
                            Dim yval As Double = (p.Y)
                            If ignorepoints.ContainsKey(xval & "|" & yval) Then
                                ' Keys use local coordinates directly, but the exact test needs
                                ' world coordinates, so the transform is added back.
                                If Surfaces.isPointinLANTERIXSurface(surfaceFilterName, xval + BELVETECVisLocalMVSettings.XTransform, yval + BELVETECVisLocalMVSettings.YTransform) Then
                                    add = False
                                End If
                            End If
                        End If
                        If add Then pointCloudSet.Add(p)
                        index += 1
                    Next
                End If
                ' Without filtering, PointList is used exactly as read.
                If surfaceFilter Then
                    PointList = pointCloudSet
                End If

                Dim pc1 As New PointCloud(PointList.Count, PointCloud.natureType.Plain, nature)
                index = 0
                myDisplay.PCProgressBar.Value = 40

                ' Shifts are applied here, after filtering, so the filter works on unshifted
                ' coordinates. Each vertex is changed as it is copied into the cloud.
                Try
                    For Each vertex In PointList
                        progressValue = index / PointList.Count * 60
                        myDisplay.PCProgressLabel.Text = "Compiling point cloud data..."
                        myDisplay.PCProgressBar.Value = progressValue
                        vertex.X = vertex.X + xShift
                        vertex.Y = vertex.Y + yShift
                        vertex.Z = vertex.Z + zShift
                        pc1.Vertices(index) = vertex
                        index += 1
                    Next
                Catch ex As Exception
                    debugPrintException(ex)
                End Try

                Try
                    Dim pcFull As New MyFastPointCloud(pc1.ConvertToFastPointCloud, myVP)
                    ' Uses the format's Simplify flag, not the shared simplify field.
                    If PointCloudFormat.Simplify Then
                        myDisplay.PCProgressBar.Value = 70
                        myDisplay.PCProgressLabel.Text = "Simplifying point cloud..."
                        pcFull.CentroidDownsampling(simplifyRate)
                    End If
                    If createGroundSurface Then
                        myDisplay.PCProgressBar.Value = 90
                        myDisplay.PCProgressLabel.Text = "Building ground data..."
                        BELVETECSurfaceUtilities.buildTerrainFromPointCloud(groundSurfaceName, pcFull.PointArray, False)
                    End If

                    ' Draping runs after simplification on local coordinates, so only the
                    ' remaining points are coloured.
                    If display = BELVETECEnums.pointCloudDisplay.image And drapeImage.Path <> "" Then
                        myDisplay.PCProgressLabel.Text = "Colouring point cloud..."
                        BELVETECVisualisation.DrapeImagePointCloud(pcFull.ColorArray, pcFull.PointArray, drapeImage, True)
                    End If
                    pcFull.LineWeightMethod = Entities.colorMethodType.byLayer
                    pcFull.LineWeight = 2
                    myDisplay.PCProgressBar.Value = 99
                    myVP.Entities.Add(pcFull)
                    myDisplay.PCProgressLabel.Text = "Complete."
                    myDisplay.PCProgressBar.Value = 0
                    Try
                        myVP.ZoomFit()
                    Catch ex As Exception

                    End Try
                    BELVETECVisualisation.currentPointCloud = pcFull
                Catch ex As Exception
                    debugPrintException(ex)
                End Try
            Else
                ' An empty result, such as a file with only a header row or with every row
                ' rejected, adds nothing and leaves the viewport as it was.
                myDisplay.PCProgressLabel.Text = "No points added. Please review point file format."
                myDisplay.PCProgressBar.Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every MyFastPointCloud from the viewport, matching by full type name, so only that
    ''' exact type is removed. Entities are gathered first and removed afterwards because the
    ''' collection cannot change while it is being enumerated.
    ''' </summary>
    Public Shared Sub UnloadPointCloud(ByRef myVP As Design)
        Dim pck As New List(Of Entity)
        Try
            For Each en As Entity In myVP.Entities
                If en.GetType.ToString = "modelViewerSuite.MyFastPointCloud" Then
                    pck.Add(en)
                End If
            Next
            For Each en As Entity In pck
                myVP.Entities.Remove(en)
            Next
            myVP.Update()
            myVP.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Parses every delimited file in PointCloudFormat.FileList into PointList, one point per row,
    ''' converting to local coordinates as it goes. Rows are numbered across all files together, so
    ''' only the very first row read is treated as a header and skipped.
    ''' </summary>
    Private Sub ReadPointsfromFile(ByRef myDisplay As AJEBfrmVisToggleDisplay, pointTree As KdTree(Of Coordinate))
        Dim ErrorFound As Boolean = False
        Dim ErrorLine As Integer = 0
        Dim ErrorFile As String
        Dim ErrorMessage As String = ""

        Dim rowIndex As Integer = 0
        Dim skipCount As Integer = 0

        Dim [continue] As Boolean = True
        Dim progressValue As Integer
        Dim filecount As Integer

        Dim pointsToProcess As New List(Of PointRGB)
        Dim pointCount As Integer = 0

        For Each f As String In PointCloudFormat.FileList
            progressValue = filecount / PointCloudFormat.FileList.Count * 80
            filecount += 1
            myDisplay.PCProgressBar.Visible = True
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(f)
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(PointCloudFormat.Delimited)
                While MyReader.EndOfData = False
                    Try
                        ' After an error, when the format does not allow continuing, no further
                        ' rows are read.
                        If ErrorFound And PointCloudFormat.ErrorContinue = False Then
                            [continue] = False
                        End If
                        If [continue] Then
                            rowIndex = rowIndex + 1
                            Dim currentRow As String() = MyReader.ReadFields()
                            Dim colcount As Integer = 0

                            Dim ThisPoint As Boolean = False
                            Dim addThisPoint As Boolean = True

                            Dim pX As Double
                            Dim pY As Double
                            Dim pZ As Double
                            Dim R As Byte = 0
                            Dim G As Byte = 0
                            Dim B As Byte = 0
                            ' colcount counts fields until the EndofRow column is reached; later
                            ' fields keep hitting that same column. With columns X, Y, Z,
                            ' EndofRow, the row 1,2,3, gives colcount 3, which must equal
                            ' PointCloudFormat.ColCount for the row to be used.
                            For Each currentField As String In currentRow
                                SetField(pX, pY, pZ, R, G, B, colcount, currentField, ThisPoint)
                                If ThisPoint = False Then
                                    colcount += 1
                                End If
                            Next
                            Try
                                If rowIndex > 1 And colcount = PointCloudFormat.ColCount Then
                                    ' A non-zero limit ends reading of the current file once more
                                    ' than that many points have been kept. Later files stop at
                                    ' their first accepted row for the same reason.
                                    If PointCloudFormat.PointCloudLimit <> 0 And pointCount > PointCloudFormat.PointCloudLimit Then
                                        addThisPoint = False
                                        Exit While
                                    End If
                                    ' Keeps one row in every SkipEvery + 1. With SkipEvery 2, two
                                    ' rows are skipped and the third is kept, then the count
                                    ' restarts; with 0, every row is kept.
                                    If PointCloudFormat.SkipEvery <> skipCount Then
                                        addThisPoint = False
                                        skipCount += 1
                                    End If
                                    If addThisPoint Then

                                        ' The first kept point becomes the shared origin and is
                                        ' saved to modelViewer.dat in the data folder, so later
                                        ' imports reuse it.
                                        If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                                            BELVETECVisLocalMVSettings.XTransform = pX
                                            BELVETECVisLocalMVSettings.YTransform = pY
                                            BELVETECVisLocalMVSettings.write(zdat.filePaths.datafolder & "modelViewer.dat")
                                        End If
                                        pX = pX - BELVETECVisLocalMVSettings.XTransform
                                        pY = pY - BELVETECVisLocalMVSettings.YTransform
                                        If surfaceFilter Then
                                            Dim newPoint As New Coordinate(pX, pY)
                                            pointTree.Insert(newPoint)
                                        End If
                                        pointsToProcess.Add(New PointRGB(pX, pY, pZ, R, G, B))
                                        pointCount += 1
                                        skipCount = 0
                                    End If
                                Else
                                    ' A wrong field count on any row but the first is an error.
                                    ' With ErrorContinue, the row is dropped and reading goes on.
                                    If rowIndex <> 1 Then
                                        ErrorFound = True
                                        ErrorLine = rowIndex
                                        ErrorFile = f
                                        ErrorMessage = "Incorrect format - ensure that the last column is blank and not 'Skip'" & colcount & " - " & PointCloudFormat.ColCount
                                        If PointCloudFormat.ErrorContinue = False Then
                                            Exit While
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' A failure while handling a row stops reading the current file,
                                ' whatever ErrorContinue says.
                                If rowIndex <> 1 Then
                                    ErrorFound = True
                                    ErrorLine = rowIndex
                                    ErrorFile = f
                                    ErrorMessage = ex.Message
                                    Exit While
                                End If
                            End Try
                        End If
                    Catch ex As Exception
                        ' Failures while reading fields are recorded, and the loop goes on.
                        ErrorFound = True
                        ErrorLine = rowIndex
                        ErrorFile = f
                        ErrorMessage = ex.Message
                    End Try
                End While
            End Using
        Next
        ' The list gathered from all files replaces PointList, even when errors occurred.
        PointList = pointsToProcess
        ' Errors are reported only when ErrorContinue is off. Only the last error's file, line and
        ' message are shown; otherwise bad rows are dropped silently.
        If ErrorFound And PointCloudFormat.ErrorContinue = False Then
            Dim message As String = "Error found in file " & ErrorFile & " at line number: " & ErrorLine
            MsgBox(message & ": " & ErrorMessage, MsgBoxStyle.Critical, "Import Error")
        End If
    End Sub
    ''' <summary>
    ''' Stores one field into the target chosen by the column template at FieldIndex, and sets
    ''' EndofRow when that column is the row-end marker. Templates not matched here leave all
    ''' targets unchanged. A field that fails to convert, such as abc for X or 300 for a colour
    ''' byte, is ignored and the target keeps its prior value.
    ''' </summary>
    Private Sub SetField(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef R As Byte, ByRef G As Byte, ByRef B As Byte, FieldIndex As Integer, CurrentField As String, ByRef EndofRow As Boolean)
        Try
            Select Case PointCloudFormat.Cols(FieldIndex)
                Case BELVETECEnums.PointCloudColumnTemplate.X
                    X = CDbl(CurrentField)
                Case BELVETECEnums.PointCloudColumnTemplate.Y
                    Y = CDbl(CurrentField)
                Case BELVETECEnums.PointCloudColumnTemplate.Z
                    Z = CDbl(CurrentField)
                Case BELVETECEnums.PointCloudColumnTemplate.R
                    R = CByte(CurrentField)
                Case BELVETECEnums.PointCloudColumnTemplate.G
                    G = CByte(CurrentField)
                Case BELVETECEnums.PointCloudColumnTemplate.B
                    B = CByte(CurrentField)
                Case BELVETECEnums.PointCloudColumnTemplate.EndofRow
                    EndofRow = True
            End Select
        Catch ex As Exception
        End Try
    End Sub


End Class
