' Provides static helpers for a surveying add-in: a shared k-d tree for finding points near a
' location, arc and segment measures, angle formatting, chainage-list files, help pages and the
' building and rebuilding of surfaces from point lists. addPointsToKDTree fills the shared tree
' that getPointsFromKDTree then searches, so the tree must be loaded before any query.
' CreateLANTERIXSurface builds a surface and saves its points to a ".dat7" file under the data
' folder's "dtm" subfolder. rebuildBELVETECSurfaceFromFile reads that file, along with any
' breakline and triangle files of the same name, and passes the data to the API's surface builder.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports NetTopologySuite.Index.KdTree
Imports NetTopologySuite.Geometries

Partial Public Class BELVETECUtilities

    ''' <summary>
    ''' Shared by every caller and replaced, not added to, on each call to addPointsToKDTree, so a
    ''' query only sees the most recent point list.
    ''' </summary>
    Public Shared pointsKDTree As New KdTree(Of Point)

    ''' <summary>
    ''' Loads the shared tree with one node per input point, keyed by its plan X and Y, and keeps
    ''' the point's code as the node's user data; any exception is swallowed, leaving the tree with
    ''' however many points were inserted before the failure.
    ''' </summary>
    Public Shared Sub addPointsToKDTree(pointList As List(Of ardLibraries.BELVETECGeom.point), Optional applyShift As Boolean = True)

        Try

            ' A fresh tree is created first, so points from an earlier call are dropped even when
            ' the new list is empty.
            pointsKDTree = New KdTree(Of Point)
            For Each cPoint As ardLibraries.BELVETECGeom.point In pointList
                'the added point is to reduce the chances of points having exactly the same coordinates that seems to arise on imported buildings
                Dim test As Point = New NetTopologySuite.Geometries.Point(New Coordinate(cPoint.X, cPoint.Y))
                ' The stored geometry keeps the unshifted X because it is built before the shift
                ' below; only the insertion key carries the offset.
                test.UserData = cPoint.code
                If applyShift Then
                    ' Only "LDUM" and "RDUM" points are shifted, and the shift is written back
                    ' into the caller's point object.
                    If cPoint.code = "LDUM" Or cPoint.code = "RDUM" Then cPoint.X = cPoint.X + 0.0000001

                End If
                ' The key is built from cPoint.X after the possible shift, so a shifted point no
                ' longer lands on exactly the same coordinate as a point it coincides with.
                pointsKDTree.Insert(New Coordinate(cPoint.X, cPoint.Y), test)
            Next

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Shows the file-selection form modally, then copies the chosen path, the cancel flag and the
    ''' three scale factors back through the ByRef arguments.
    ''' </summary>
    Public Shared Sub open3dModelFile(ByRef cancelled As Boolean, ByRef filePath As String, Optional ByRef scaleX As Double = 1, Optional ByRef scaleY As Double = 1, Optional ByRef scaleZ As Double = 1, Optional initDir As String = "")

        Dim myFrm As New AJEBfrmObjectFileSelect(initDir)
        Application.ShowModalDialog(myFrm)
        cancelled = myFrm.cancelled
        ' CDbl parses the text box using the current culture, so text that is not a number throws
        ' here; nothing in this method catches it.
        scaleX = CDbl(myFrm.txtScaleX.Text)
        scaleY = CDbl(myFrm.txtScaleY.Text)
        scaleZ = CDbl(myFrm.txtScaleZ.Text)
        filePath = myFrm.curFile

    End Sub

    ''' <summary>
    ''' Returns every tree point whose X and Y both lie within tolerance of curPoint; the window is
    ''' a square, so a diagonal match can be up to about 1.41 times tolerance away.
    ''' </summary>
    Public Shared Function getPointsFromKDTree(curPoint As ardLibraries.BELVETECGeom.point, tolerance As Double) As List(Of ardLibraries.BELVETECGeom.point)

        Try

            Dim returnList As New List(Of ardLibraries.BELVETECGeom.point)
            Dim xMin, xMax, YMin, YMax As Double
            ' For example, a point at (10, 20) with tolerance 0.5 gives X from 9.5 to 10.5 and Y
            ' from 19.5 to 20.5.
            xMin = curPoint.X - tolerance
            xMax = curPoint.X + tolerance
            YMin = curPoint.Y - tolerance
            YMax = curPoint.Y + tolerance

            ' Define the bounds of the search envelope.
            Dim area As New Envelope(xMin, xMax, YMin, YMax)

            ' Query the k-d tree
            Dim result As ICollection(Of KdNode(Of Point)) = pointsKDTree.Query(area)
            For Each _pointRes As KdNode(Of Point) In result
                ' X and Y come from the node key, so a shifted LDUM or RDUM point comes back with
                ' its shifted X, and the code is carried over from UserData.
                returnList.Add(New ardLibraries.BELVETECGeom.point(_pointRes.X, _pointRes.Y, _pointRes.Data.Z, _pointRes.Data.UserData))
            Next
            ' If an exception occurs, control falls out of the Try block and the function returns
            ' Nothing rather than an empty list.
            Return returnList
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Builds the help address from a fixed base path, a subfolder picked by the country setting
    ''' and the page name, then opens it.
    ''' </summary>
    Public Shared Sub displayHelp(webpage As String)

        Dim helpBaseURL As String = "http://www.survey-help.example/downloads/LANTERIX/HelpSystem/"
        Dim country As String = ardLibraries.modPublics.country.returnCOuntry
        ' Only the exact string "U.S.A." selects the USA help folder; every other value uses the
        ' general folder.
        If country = "U.S.A." Then
            helpBaseURL &= "LANTERIX_for_Civil_3D_-_USA/" & webpage

        Else
            helpBaseURL &= "LANTERIX_for_Civil_3D/" & webpage
        End If
        ' UseShellExecute is set so that the address is opened by the shell's default handler
        ' rather than run as an executable.
        Dim psi As New ProcessStartInfo() With {
            .FileName = helpBaseURL,
            .UseShellExecute = True
        }

        Process.Start(psi)

    End Sub

    ''' <summary>
    ''' Converts arc length to the central angle in degrees as 180·L/(π·R); for example, R = 100 and
    ''' L = 157.08 give 90°.
    ''' </summary>
    Public Shared Function returnDeltaAngle(arc As ardLibraries.BELVETECGeom.arc) As Double

        Dim myval As Double = 180 * arc.length / (Math.PI * arc.radius)
        Return myval
    End Function

    ''' <summary>
    ''' Computes the tangent length R·tan(Δ/2), where Δ in degrees is L·360/(2πR); R = 100 and L =
    ''' 157.08 give Δ = 90°, a half angle of 45° and T = 100.
    ''' </summary>
    Public Shared Function returnTangentLength(arc As ardLibraries.BELVETECGeom.arc) As Double

        Dim myval As Double = (arc.length * 360) / (2 * Math.PI * arc.radius)
        myval = myval / 2
        ' Math.Tan needs radians, so the half angle is converted here; a Δ near 180° drives the
        ' tangent toward a very large value.
        myval = devDept.Geometry.Utility.DegToRad(myval)
        Dim T As Double = arc.radius * Math.Tan(myval)
        ' Abs keeps the result non-negative when length or radius is negative.
        Return Math.Abs(T)
    End Function
    ''' <summary>
    ''' Gives the straight plan distance between the arc's end points and ignores Z and the radius.
    ''' </summary>
    Public Shared Function returnChordLength(arc As ardLibraries.BELVETECGeom.arc) As Double

        Dim Len As Double
        Dim p0 As New devDept.Geometry.Point2D(arc.P0.X, arc.P0.Y)
        Dim P1 As New devDept.Geometry.Point2D(arc.P1.X, arc.P1.Y)
        Dim seg2D As New devDept.Geometry.Segment2D(p0, P1)

        Len = seg2D.Length()

        Return Len

    End Function

    ''' <summary>
    ''' Same plan distance as returnChordLength, but for a straight segment; the parameter name arc
    ''' is only a label here.
    ''' </summary>
    Public Shared Function returnSegmentLength(arc As ardLibraries.BELVETECGeom.segment) As Double

        Dim Len As Double
        Dim p0 As New devDept.Geometry.Point2D(arc.P0.X, arc.P0.Y)
        Dim P1 As New devDept.Geometry.Point2D(arc.P1.X, arc.P1.Y)
        Dim seg2D As New devDept.Geometry.Segment2D(p0, P1)

        Len = seg2D.Length()

        Return Len

    End Function

    ''' <summary>
    ''' Formats an angle as whole degrees, whole minutes and seconds with a chosen number of decimal
    ''' places; the sign is dropped because the input is taken as an absolute value first.
    ''' </summary>
    Public Shared Function ReturnDegreesMinutesSecondsFromDecimalDegrees(DecimalDegrees As Decimal, decimalPlaces As Integer) As String

        Dim DMS As String = "'"
        Dim DegreesSymbol As String = "°"
        Dim MinutesSymbol As String = "’"
        Dim SecondsSymbol As String = """"
        Dim MyDD As Decimal = Math.Abs(DecimalDegrees)

        Dim WholeDegrees As String = Math.Truncate(MyDD) & DegreesSymbol
        ' For example, 12.5125 gives 12°, then 0.5125 × 60 = 30.75 minutes, so 30’ and a fraction
        ' of 0.75.
        Dim DecimalMinutes As Decimal = (MyDD - Math.Truncate(MyDD)) * 60
        Dim WholeMinutes As String = Math.Truncate(DecimalMinutes) & MinutesSymbol
        Dim DecimalSeconds As Decimal = DecimalMinutes - Math.Truncate(DecimalMinutes)

        Dim myseconds As String

        ' The fraction 0.75 times 60 gives 45 seconds, which decimalPlaces 2 formats as "45.00",
        ' giving 12° 30’ 45.00"; with "##", zero seconds print as an empty string before the
        ' symbol.
        If decimalPlaces = 0 Then myseconds = String.Format("{0:##}", DecimalSeconds * 60) & SecondsSymbol
        If decimalPlaces = 1 Then myseconds = String.Format("{0:##.0}", DecimalSeconds * 60) & SecondsSymbol
        If decimalPlaces = 2 Then myseconds = String.Format("{0:##.00}", DecimalSeconds * 60) & SecondsSymbol
        If decimalPlaces = 3 Then myseconds = String.Format("{0:##.000}", DecimalSeconds * 60) & SecondsSymbol
        If decimalPlaces = 4 Then myseconds = String.Format("{0:##.0000}", DecimalSeconds * 60) & SecondsSymbol
        If decimalPlaces = 5 Then myseconds = String.Format("{0:##.00000}", DecimalSeconds * 60) & SecondsSymbol
        If decimalPlaces = 6 Then myseconds = String.Format("{0:##.000000}", DecimalSeconds * 60) & SecondsSymbol
        ' For decimalPlaces outside 0 to 6 myseconds stays Nothing, which VB concatenates as an
        ' empty string, so only degrees and minutes appear.
        DMS = WholeDegrees & " " & WholeMinutes & " " & myseconds

        Return DMS
    End Function

    ''' <summary>
    ''' Loads a named chainage list from a ".chmanage" file in the alignment's folder under the data
    ''' folder's "roads" subfolder, builds its chainages and registers it in the drawing data under
    ''' the alignment and list names.
    ''' </summary>
    Public Shared Function getChainageList(alignmentName As String, chainageListName As String) As ardLibraries.clsChainageKeyList1

        Dim folderName As String = ardLibraries.modStandardRoutines.pbFixed(ardLibraries.modPublics.zdat.filePaths.datafolder) & "roads\" & alignmentName
        folderName = ardLibraries.modStandardRoutines.pbFixed(folderName)
        Dim filename As String = ardLibraries.modStandardRoutines.pbFixed(folderName) & chainageListName & ".chmanage"
        Dim allChainages As New List(Of Double)
        Dim vCKey As New ardLibraries.clsProfileKeyVCIPLen(alignmentName)
        ' The vertical curve profile for the alignment is looked up with a profile key and passed
        ' to the list, which needs it when it builds its chainages.
        Dim myvc As ardLibraries.clsVCCopy = CType(ardLibraries.ytestRoutineMod1.drawingData.surfaceData.returnProfile(vCKey), ardLibraries.clsVCCopy)
        Dim chlist As New ardLibraries.clsChainageKeyList1(chainageListName, filename, myvc, alignmentName, allChainages, False)
        chlist.read()

        Dim chlistZero As ardLibraries.clsChainageKeyList1 = CType(ardLibraries.ytestRoutineMod1.drawingData.surfaceData.returnchainagelist(alignmentName, chainageListName), ardLibraries.clsChainageKeyList1)

        ' The list is read from its file before createChainageList runs, so the build uses the
        ' saved settings.
        chlist.createChainageList()

        ardLibraries.ytestRoutineMod1.drawingData.surfaceData.addchainagelist(alignmentName, chainageListName, chlist)

        Return chlist
    End Function

    ''' <summary>
    ''' Sets up the chainage management form for an alignment with no super, other lists or vertical
    ''' curve, then shows it modally.
    ''' </summary>
    Public Shared Sub loadChainageListForm(alignmentName As String)

        Dim chList As New ardLibraries.frmChainageManagement
        chList.roadName = alignmentName
        chList.alignmentDisplayName = alignmentName
        chList.alignmentDisplayName = alignmentName
        chList.super = Nothing
        chList.otherChLists = Nothing
        chList.vc = Nothing
        chList.isAlignment = True
        Try
            ' Start and end chainage are each fetched inside their own Try, so a failure on one
            ' leaves that property at its default while the form is still shown.
            chList.startCh = LANTERIXApi.Alignments.returnStartChainage(alignmentName)
        Catch ex As Exception

        End Try
        Try
            chList.endCh = LANTERIXApi.Alignments.returnEndChainage(alignmentName)
        Catch ex As Exception

        End Try

        Application.ShowModalDialog(chList)

    End Sub

    ''' <summary>
    ''' Fills the combo box with an empty first entry followed by the name of each ".chmanage" file
    ''' in the road's folder, seeding that folder with files first when it holds none.
    ''' </summary>
    Public Shared Sub addChainageListToCombo(roadName As String, ByRef comboBox As ComboBox)

        comboBox.Items.Clear()
        Dim chainageListofstrings As New List(Of String)
        Dim myFolder As String
        myFolder = ardLibraries.modStandardRoutines.pbFixed(ardLibraries.modPublics.zdat.filePaths.datafolder) & "roads\" & roadName
        ' The road folder is created if missing, so the file search below does not fail on a new
        ' road.
        My.Computer.FileSystem.CreateDirectory(myFolder)
        Dim stringerFiles As Object
        Dim lastVal As String
        stringerFiles = My.Computer.FileSystem.GetFiles(myFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")

        If stringerFiles.count = 0 Then
            ' When the road has no lists, every ".chmanage" file under the common folder,
            ' subfolders included, is gathered for copying.
            stringerFiles = My.Computer.FileSystem.GetFiles(ardLibraries.modPublics.zdat.filePaths.commonFolder, FileIO.SearchOption.SearchAllSubDirectories, "*.chmanage")
            If stringerFiles IsNot Nothing Then
                Dim list1 As New List(Of String)
                Dim childFolder As String
                Dim parentFolder As String
                For Each IN0 As String In stringerFiles
                    ardLibraries.modStandardRoutines.breakFileName(IN0, parentFolder, lastVal, childFolder)
                    list1.Add(lastVal)
                Next
                ' list1 was filled in the same order as stringerFiles, so index i pairs each
                ' source file with its own name; files with the same name in different subfolders
                ' overwrite each other, and the last one copied is kept.
                For i = 0 To list1.Count - 1

                    Dim newFileName As String
                    newFileName = ardLibraries.modStandardRoutines.pbFixed(myFolder) & list1(i) & ".chmanage"
                    My.Computer.FileSystem.CopyFile(stringerFiles(i), newFileName, True)
                Next
            End If
            Dim fileName As String = ardLibraries.modStandardRoutines.pbFixed(myFolder) & "Standard.chmanage"
            ' A "Standard" list is saved if it is not there, so the road folder holds at least one
            ' list file after seeding.
            If ardLibraries.modStandardRoutines.PBFileExists(fileName) = False Then
                Dim standardStringer As New ardLibraries.clsChainageKeyList1("Standard", fileName, Nothing, "", Nothing, False)
                standardStringer.save("")
            End If

            ' The folder is listed again so the combo box shows the copied and created files.
            stringerFiles = My.Computer.FileSystem.GetFiles(myFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
        End If
        ' The blank first item is added before the names.
        chainageListofstrings.Add("")
        Dim childFolder2 As String
        Dim lastVal2 As String
        For Each IN0 As String In stringerFiles
            ardLibraries.modStandardRoutines.breakFileName(IN0, childFolder2, lastVal2, lastVal)
            chainageListofstrings.Add(lastVal2)
        Next
        Dim allStringers As New List(Of ardLibraries.clsVariableTerms0)

        For Each _string As String In chainageListofstrings
            comboBox.Items.Add(_string)
        Next

    End Sub

    ''' <summary>
    ''' Writes the point count on the first line, then X, Y and Z on three separate lines per point;
    ''' codes are not written.
    ''' </summary>
    Public Shared Sub writePointstoFile(fileName As String, myPoints As List(Of ardLibraries.BELVETECGeom.point))

        Try

            ' Numbers are written with the current culture's formatting, which readPointsFromFile
            ' relies on when it parses them back with CDbl.
            Dim sw As New StreamWriter(fileName)
            Dim ptCount As Integer = myPoints.Count
            sw.WriteLine(ptCount)
            For Each myPt As ardLibraries.BELVETECGeom.point In myPoints

                sw.WriteLine(myPt.X)
                sw.WriteLine(myPt.Y)
                sw.WriteLine(myPt.Z)

            Next
            ' On an exception the writer is never closed, and the error is swallowed.
            sw.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the count-then-X, Y, Z layout written by writePointsToFile and appends to myPoints
    ''' without clearing it, so the list must be created by the caller.
    ''' </summary>
    Public Shared Sub readPointsFromFile(fileName As String, ByRef myPoints As List(Of ardLibraries.BELVETECGeom.point))

        Try

            Dim sr As New StreamReader(fileName)
            Dim ptCount As Integer = CInt(sr.ReadLine())
            ' A parse failure ends the loop inside the Try; points read before it stay in the list
            ' and the error is swallowed.
            For i = 0 To ptCount - 1
                Dim X As Double = CDbl(sr.ReadLine())
                Dim Y As Double = CDbl(sr.ReadLine())
                Dim Z As Double = CDbl(sr.ReadLine())
                myPoints.Add(New ardLibraries.BELVETECGeom.point(X, Y, Z))

            Next
            sr.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Names the surface, creates it if no surface has that name, optionally triangulates the
    ''' points, builds the surface and saves the resulting points to a ".dat7" file; SurfaceName and
    ''' aCancel return the final name and the cancel state.
    ''' </summary>
    Public Shared Sub CreateLANTERIXSurface(NamePrefix As String, ByRef SurfaceName As String, myPoints As List(Of ardLibraries.BELVETECGeom.point), TriangulatePoints As Boolean, ShowDialog As Boolean, ByRef aCancel As Boolean, Optional SurfaceStyle As String = "Standard")

        Try

            Dim i As Integer
            Dim SurfaceExists = False
            Dim existingSurface = 0
            Dim proceed = True
            Dim newSurface As Boolean = False
            If ShowDialog = True Then

                Dim frm As New AJEBfrmCSDSurface(NamePrefix)
                ' The points are taken as consecutive triples, one per triangle, so the count
                ' divided by 3 is shown as the triangle total.
                frm.TotalTriangles = CInt(myPoints.Count / 3)
                Call Application.ShowModalDialog(frm)
                ' The prefix is added only when the form sets a style; otherwise the form's name
                ' is used as entered.
                If frm.SetSurfaceStyle = True Then
                    SurfaceStyle = frm.SurfaceStyle

                    SurfaceName = NamePrefix & frm.SurfaceName
                Else
                    SurfaceName = frm.SurfaceName
                End If

                If frm.CancelMe = True Then
                    proceed = False
                    ' aCancel is only ever set to True here and never cleared, so the caller
                    ' should start it as False.
                    aCancel = True
                End If


            Else
                SurfaceName = NamePrefix & SurfaceName
                If SurfaceStyle = "Standard" Then
                    ' The placeholder style "Standard" is replaced by the configured default only
                    ' when no dialog is shown.
                    SurfaceStyle = ardLibraries.modPublics.zdat.myDefaults.mSurfaceStyleAUTOCAD
                End If

            End If
            ' An empty name stops all further work, including the file save.
            If SurfaceName = "" Then proceed = False
            If proceed = True Then

                ' The surface collection is 1-based; if several surfaces have the name, the last
                ' match sets existingSurface.
                For i = 1 To ardLibraries.modPublics.zdat.mysurface.count
                    If SurfaceName = ardLibraries.modPublics.zdat.mysurface.name(i) Then
                        SurfaceExists = True
                        existingSurface = i

                    End If

                Next
                ' check if its the first surface and if so assign the default surface style

                If SurfaceExists = False Then
                    ' For the very first surface, the name is added and then the style definition
                    ' and settings are written for it, and newSurface is set; newSurface stays
                    ' False in every other case.
                    If ardLibraries.modPublics.zdat.mysurface.count = 0 Then
                        'get the first surface style and apply it to this surface
                        Dim myStyle As ardLibraries.clsDTMLabelling = ardLibraries.modPublics.zdat.mysurface.loadDtmDefinitionFile(SurfaceStyle)
                        existingSurface = ardLibraries.modPublics.zdat.mysurface.add(SurfaceName)
                        ardLibraries.modPublics.zdat.mysurface.AJEBwriteDTMDefinition(SurfaceName, myStyle)
                        ardLibraries.modPublics.zdat.mysurface.AJEBsaveDTMSettingsDefinition(SurfaceName, myStyle)
                        existingSurface = 1
                        newSurface = True

                    Else

                        'assign a the default surface style to this surface
                        Dim myStyle As ardLibraries.clsDTMLabelling = ardLibraries.modPublics.zdat.mysurface.loadDtmDefinitionFile(SurfaceStyle)
                        ' Later surfaces get the style passed straight to add, so no separate
                        ' definition writes are made here.
                        existingSurface = ardLibraries.modPublics.zdat.mysurface.add(SurfaceName, myStyle)
                    End If

                End If

                If TriangulatePoints = True Then

                    ' The Dwyer algorithm builds a Delaunay triangulation of the plan positions,
                    ' with Z carried on each vertex.
                    Dim myMeshGenerator As TriangleNet.Meshing.GenericMesher = New TriangleNet.Meshing.GenericMesher(New TriangleNet.Meshing.Algorithm.Dwyer())
                    Dim testPolygon As TriangleNet.Geometry.Polygon = New TriangleNet.Geometry.Polygon()
                    For Each curPt As ardLibraries.BELVETECGeom.point In myPoints
                        testPolygon.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(curPt.X, curPt.Y), curPt.Z))
                    Next
                    Dim TNETmesh As TriangleNet.Mesh = myMeshGenerator.Triangulate(testPolygon)
                    Dim newPointsList As New List(Of devDept.Geometry.Point3D)
                    Dim triCounter As Integer = 0
                    ' Each triangle adds its three vertices in turn, so shared vertices repeat;
                    ' four corners of a square give two triangles and six points.
                    For Each triangle As TriangleNet.Topology.Triangle In TNETmesh.Triangles
                        Dim myPoint0 As TriangleNet.Geometry.Vertex = triangle.GetVertex(0)
                        Dim myPoint1 As TriangleNet.Geometry.Vertex = triangle.GetVertex(1)
                        Dim myPoint2 As TriangleNet.Geometry.Vertex = triangle.GetVertex(2)
                        newPointsList.Add(New devDept.Geometry.Point3D(myPoint0.X, myPoint0.Y, myPoint0.Z))
                        newPointsList.Add(New devDept.Geometry.Point3D(myPoint1.X, myPoint1.Y, myPoint1.Z))
                        newPointsList.Add(New devDept.Geometry.Point3D(myPoint2.X, myPoint2.Y, myPoint2.Z))

                    Next
                    ' The caller's list is emptied and refilled with the triangle vertices, so
                    ' after this call it holds triples rather than the original points.
                    myPoints.Clear()
                    For Each p As devDept.Geometry.Point3D In newPointsList
                        myPoints.Add(New ardLibraries.BELVETECGeom.point(p.X, p.Y, p.Z))
                    Next
                End If

                ' The surface is built before the file is written, so a build error jumps to the
                ' outer Catch and no ".dat7" file is saved.
                Call ardLibraries.modPublics.zdat.mysurface.BELVETEC_BuildDTM(SurfaceName, myPoints, SurfaceExists, newSurface, False, Nothing, Nothing)

                Dim DataFolder As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "dtm"
                ' The file is named after the surface in the data folder's "dtm" subfolder, the
                ' same path rebuildBELVETECSurfaceFromFile reads.
                Dim DTMDataFileName As String = DataFolder & "\" & SurfaceName & ".dat7"
                Try
                    'check to see if data folder exists and if not create it.
                    If Directory.Exists(DataFolder) = False Then
                        Directory.CreateDirectory(DataFolder)
                    End If
                    Dim sw As New StreamWriter(DTMDataFileName)
                    Dim ptCount As Integer = myPoints.Count
                    ' Same layout as writePointstoFile: count, then X, Y and Z on separate lines,
                    ' with no codes.
                    sw.WriteLine(ptCount)
                    For Each myPt As ardLibraries.BELVETECGeom.point In myPoints

                        sw.WriteLine(myPt.X)
                        sw.WriteLine(myPt.Y)
                        sw.WriteLine(myPt.Z)

                    Next
                    sw.Close()

                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reloads a surface's points, and any breaklines and triangles, from the ".dat7" files, then
    ''' rebuilds it through the API; nothing happens unless the main ".dat7" file exists.
    ''' </summary>
    Public Shared Sub rebuildBELVETECSurfaceFromFile(surfaceName As String)

        Dim myPoints As New List(Of ardLibraries.BELVETECGeom.point)
        Dim myBreakLines As New List(Of ardLibraries.BELVETECGeom.breakline)
        Dim myTriangles As New List(Of ardLibraries.BELVETECGeom.triangle)

        Dim triExists As Boolean = False
        Dim DTMDataFileName As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "dtm\" & surfaceName & ".dat7"
        Dim BLDataFileName As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "dtm\" & surfaceName & ".dat7BL"
        Dim TRIDataFileName As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "dtm\" & surfaceName & ".dat7TRI"

        Try
            Dim sr As StreamReader
            If System.IO.File.Exists(DTMDataFileName) Then
                sr = New StreamReader(DTMDataFileName)

                Try

                    ' This reader takes four lines per point, X, Y, Z and code, after the count
                    ' line.
                    Dim myVal As Integer = CInt(sr.ReadLine())

                    For i = 0 To myVal - 1
                        Dim X As Double = CDbl(sr.ReadLine())
                        Dim Y As Double = CDbl(sr.ReadLine())
                        Dim Z As Double = CDbl(sr.ReadLine())
                        Dim code As String = CStr(sr.ReadLine())
                        myPoints.Add(New ardLibraries.BELVETECGeom.point(X, Y, Z, code))

                    Next

                Catch ex As Exception
                    ' On a read error the reader is closed here and then closed again below, which
                    ' does nothing more, and points read so far are kept.
                    sr.Close()
                End Try

                sr.Close()


                If System.IO.File.Exists(BLDataFileName) Then
                    sr = New StreamReader(BLDataFileName)
                    Try

                        ' Breakline files hold a count, then two point indices per breakline on
                        ' separate lines.
                        Dim myVal As Integer = CInt(sr.ReadLine())

                        For i = 0 To myVal - 1
                            Dim ID0 As Integer = CType(sr.ReadLine(), Integer)
                            Dim ID1 As Integer = CInt(sr.ReadLine())
                            myBreakLines.Add(New ardLibraries.BELVETECGeom.breakline(ID0, ID1))

                        Next

                    Catch ex As Exception
                        sr.Close()
                    End Try

                    sr.Close()


                End If

                If System.IO.File.Exists(TRIDataFileName) Then
                    ' triExists marks the triangle file as present even if reading it fails part
                    ' way, so a partial triangle list can still be used below.
                    triExists = True
                    sr = New StreamReader(TRIDataFileName)
                    Try

                        ' Triangle files hold a count, then three point indices per triangle.
                        Dim myVal As Integer = CInt(sr.ReadLine())

                        For i = 0 To myVal - 1
                            Dim ID0 As Integer = CInt(sr.ReadLine())
                            Dim ID1 As Integer = CInt(sr.ReadLine())
                            Dim ID2 As Integer = CInt(sr.ReadLine())
                            myTriangles.Add(New ardLibraries.BELVETECGeom.triangle(ID0, ID1, ID2))

                        Next

                    Catch ex As Exception
                        sr.Close()
                    End Try

                    sr.Close()


                End If

                ' Breaklines take priority: with them the points are triangulated again using the
                ' breaklines, and any stored triangles are ignored.
                If myBreakLines.Count > 0 Then
                    Dim bCancel As Boolean
                    LANTERIXApi.Utilities.CreateLANTERIXSurface("", surfaceName, myPoints, True, False, bCancel, "Standard", Nothing, myBreakLines, Nothing)

                Else

                    If triExists = True Then
                        Dim bCancel As Boolean
                        ' Without breaklines, stored triangles are passed in and triangulation is
                        ' switched off.
                        LANTERIXApi.Utilities.CreateLANTERIXSurface("", surfaceName, myPoints, False, False, bCancel, "Standard", Nothing, Nothing, myTriangles)

                    Else
                        Dim bCancel As Boolean
                        ' With neither file, the points are passed as they are with triangulation
                        ' off.
                        LANTERIXApi.Utilities.CreateLANTERIXSurface("", surfaceName, myPoints, False, False, bCancel, "Standard", Nothing, Nothing, Nothing)
                    End If
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Picks the surface type from the name's prefix, checking the prefixes in a fixed order and
    ''' returning the first match.
    ''' </summary>
    Public Shared Function setSurfaceType(surfacename As String) As BELVETECEnums.surfaceType

        ' Names of five characters or fewer are never classed by prefix, which also keeps
        ' Substring(0, 4) in range; "SAT-A" is nonBELVETEC. A longer name matching no prefix
        ' reaches the end and returns the enum's zero value.
        If surfacename.Length <= 5 Then Return BELVETECEnums.surfaceType.nonBELVETEC

        If surfacename.Substring(0, 4) = "SAT-" Then
            Return BELVETECEnums.surfaceType.satelliteSurface
        End If
        If surfacename.Substring(0, 4) = "VOL-" Then
            Return BELVETECEnums.surfaceType.volumeSurface
        End If
        If surfacename.Substring(0, 4) = "PST-" Then
            Return BELVETECEnums.surfaceType.pasteSurface
        End If
        If surfacename.Substring(0, 4) = "EDI-" Then
            Return BELVETECEnums.surfaceType.editedSurface
        End If
        ' "PC-" is three characters, so only the first three are compared for this type.
        If surfacename.Substring(0, 3) = "PC-" Then
            Return BELVETECEnums.surfaceType.pointCloudSurface
        End If
        If surfacename.Substring(0, 4) = "STR-" Then
            Return BELVETECEnums.surfaceType.stringerSurface
        End If
        If surfacename.Substring(0, 4) = "LANTERIX-" Then
            Return BELVETECEnums.surfaceType.lanterixConversion

        End If

    End Function

End Class
