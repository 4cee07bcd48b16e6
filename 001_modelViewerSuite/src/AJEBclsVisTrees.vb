' Places image "cut-outs" as upright pictures in an Eyeshot design view and keeps them turned
' toward the camera. TreeList holds the records in world coordinates. TreeEntities holds the
' pictures built from them, each carrying a TreeCoords value in EntityData with X and Y in local
' coordinates (world minus XTransform/YTransform). setCurrentPlane derives the shared CurrentPlane
' and SightDirection from the camera, and must run before DisplayTree builds pictures on that
' plane. RegenTrees then sets elevations, orders the pictures from far to near and swaps them into
' the viewport. SaveList and the LoadList overloads move TreeList to and from a line-per-field
' text file.
Imports System.Drawing
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports ardLibraries
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Public Class AJEBclsVisTrees
    ''' <summary>
    ''' Both DeleteTree overloads set this back to False after a removal.
    ''' </summary>
    Public Shared TreeSelected As Boolean = False
    ''' <summary>
    ''' World-coordinate records that SaveList writes out and DrawTrees turns into one picture each.
    ''' </summary>
    Public Shared TreeList As New List(Of BELVETECVisTree)
    ''' <summary>
    ''' Plane that new pictures are built on; setCurrentPlane replaces it and compares against its
    ''' AxisX to tell whether the camera has turned.
    ''' </summary>
    Public Shared CurrentPlane As Plane
    ''' <summary>
    ''' Evaluated once, when the class is first used, from zdat.filePaths.commonFolder.
    ''' </summary>
    Public Shared TreePath As String = modPublics.zdat.filePaths.commonFolder & "Visualisation\Cut-outs\Trees"
    ''' <summary>
    ''' Pictures in drawing order; RegenTrees replaces this list with a copy sorted far to near, so
    ''' an item's index changes after each regen.
    ''' </summary>
    Public Shared TreeEntities As New EntityList
    ''' <summary>
    ''' Horizontal direction from camera location to target, set by setCurrentPlane and reused by
    ''' UpdatePlane and UpdatePlanes as the normal of the facing plane.
    ''' </summary>
    Public Shared SightDirection As New Vector3D

    ''' <summary>
    ''' Kept in each picture's EntityData. For cut-outs X and Y are local coordinates.
    ''' Sight-distance markers set isSightDistance so elevation updates skip them.
    ''' </summary>
    <Serializable> Public Structure TreeCoords
        Public X As Double
        Public Y As Double
        Public SurfaceName As String
        Public VerticalOffset As Double
        Public isSightDistance As Boolean
        Sub New(X As Double, Y As Double, SurfaceName As String, VerticalOffset As Double, Optional isSightDistance As Boolean = False)
            Me.X = X
            Me.Y = Y
            Me.SurfaceName = SurfaceName
            Me.VerticalOffset = VerticalOffset
            Me.isSightDistance = isSightDistance
        End Sub
    End Structure

    ''' <summary>
    ''' For each record, finds its picture by the record's current world X/Y, then moves it to the
    ''' pending new position. The test uses a non-short-circuit And, so both newX and newY must be
    ''' non-zero: newX = 0 with newY = 500 leaves X/Y untouched and only updates Z. The picture
    ''' origin takes local values, e.g. newX 5100 with XTransform 5000 gives origin X 100. Z is
    ''' always reset from newZ through returnExaggeratedZ, even when X/Y stay put.
    ''' </summary>
    Shared Sub updateTreePositions(ByRef myVP As Eyeshot.Control.Design, ByRef treeList As List(Of BELVETECVisTree))
        For Each tree In treeList
            Dim curTree As BELVETECRotatingPicture = getTree(tree.X, tree.Y)
            If curTree IsNot Nothing Then

                If tree.newX <> 0 And tree.newY <> 0 Then
                    tree.X = tree.newX
                    tree.Y = tree.newY

                    Dim curCoords = CType(curTree.EntityData, TreeCoords)
                    curCoords.X = tree.X
                    curCoords.Y = tree.Y
                    curTree.Plane.Origin.X = tree.X - BELVETECVisLocalMVSettings.XTransform
                    curTree.Plane.Origin.Y = tree.Y - BELVETECVisLocalMVSettings.YTransform
                End If

                curTree.Plane.Origin.Z = BELVETECVisualisation.returnExaggeratedZ(tree.newZ)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when CurrentPlane was replaced, either because ForceUpdate is set or because
    ''' the new plane's AxisX differs in X or Y. Equality is exact on doubles, so any camera turn
    ''' counts as a change. Any exception is swallowed and the function returns its default, False.
    ''' </summary>
    Public Shared Function setCurrentPlane(myVP As Eyeshot.Control.Design, Optional ForceUpdate As Boolean = False, Optional fullPlaneRotate As Boolean = False) As Boolean
        Try
            Dim sightLine As Line
            ' Both branches build the same line from camera location to target, flattened to Z =
            ' 0, so the facing plane stays vertical.
            If fullPlaneRotate Then
                sightLine = New Line(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y, 0),
                        New Point3D(myVP.ActiveViewport.Camera.Target.X, myVP.ActiveViewport.Camera.Target.Y, 0))
            Else
                sightLine = New Line(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y, 0), New Point3D(myVP.ActiveViewport.Camera.Target.X, myVP.ActiveViewport.Camera.Target.Y, 0))
            End If

            SightDirection = sightLine.Direction

            ' A plane whose normal is the horizontal sight direction, i.e. a vertical plane that
            ' faces the camera.
            Dim curPlane = New Plane(SightDirection)
            Dim direction As Vector3D = New Vector3D
            direction.Normalize()

            Dim angle = System.Math.Abs(direction.X * 57.2958)

            ' When the plane's Y axis points straight down, it is rotated about the sight
            ' direction so the pictures are not drawn upside down.
            If curPlane.AxisY.Z = -1 Then
                curPlane.Rotate(3.14, direction)
            End If

            If ForceUpdate = True Then
                CurrentPlane = curPlane
                setCurrentPlane = True
            Else
                ' Only the X and Y of AxisX are compared, since the plane is always built from a
                ' horizontal direction.
                If CurrentPlane.AxisX.X = curPlane.AxisX.X And CurrentPlane.AxisX.Y = curPlane.AxisX.Y Then
                    setCurrentPlane = False
                Else
                    CurrentPlane = curPlane
                    setCurrentPlane = True
                End If
            End If
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Adds one sight-distance marker to TreeEntities at the target's starting position. Unlike
    ''' DisplayTree, the transform is not subtracted. Any failure, such as an unreadable image file,
    ''' is swallowed and nothing is added.
    ''' </summary>
    Public Shared Sub setupSightDistanceTarget(curTarget As BELVETECPlanarSightCheck)
        Try
            Dim newBitMap As New Bitmap(3000, 4000)
            Dim filename = curTarget.planarTarget.Filename
            newBitMap = Bitmap.FromFile(filename, True)
            ' Mirrored in X, the same way DisplayTree treats its images.
            newBitMap.RotateFlip(RotateFlipType.RotateNoneFlipX)

            ' The starting X, Y and Z are appended to the shared writeData list before the picture
            ' is built.
            BELVETECPlanarSightCheck.writeData.Add(curTarget.startingPosition.X)
            BELVETECPlanarSightCheck.writeData.Add(curTarget.startingPosition.Y)
            BELVETECPlanarSightCheck.writeData.Add(curTarget.startingPosition.Z)
            Dim curTree As New Picture(CurrentPlane, curTarget.startingPosition, curTarget.planarTarget.Width, curTarget.planarTarget.Height, BELVETECVisualisation.ConvertToBytes(newBitMap))
            curTree.Selectable = True
            curTree.Lighted = False
            curTree.DrawEdge = False
            ' X and Y are passed as Nothing, which gives 0 for Double. isSightDistance = True is
            ' what UpdateElevations, UpdateTargetBounding and UpdateSightDistanceTargetPosition
            ' test to recognise the marker.
            Dim treeCoOrds As New TreeCoords(Nothing, Nothing, curTarget.planarTarget.SurfaceName, curTarget.planarTarget.VerticalOffset, True)
            curTree.EntityData = treeCoOrds
            ' The marker gets index -1 rather than its position in TreeEntities.
            TreeEntities.Add(New BELVETECRotatingPicture(curTree, -1))

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds one picture for a record and appends it to TreeEntities. It uses CurrentPlane, so
    ''' setCurrentPlane must have run first. A missing or unreadable image file is swallowed and no
    ''' picture is added.
    ''' </summary>
    Public Shared Sub DisplayTree(NewTree As BELVETECVisTree)
        Try
            Dim filename As String
            ' When running locally, the stored path is rebuilt under datafolder from the image's
            ' parent folder and file name. For example, a stored ".../Trees/oak.png" becomes
            ' datafolder & "Visualisation/Cut-outs/Trees/oak.png".
            If BELVETECVisLocalMVSettings.RunLocally = True Then
                Dim curFileName = System.IO.Path.GetFileName(NewTree.Filename)
                Dim ParentFolder = New DirectoryInfo(NewTree.Filename).Parent.Name 'Get Parent folder name
                filename = zdat.filePaths.datafolder & "Visualisation/Cut-outs/" & ParentFolder & "/" & curFileName
            Else
                filename = NewTree.Filename
            End If


            Dim newBitMap As New System.Drawing.Bitmap(filename)
            newBitMap.RotateFlip(RotateFlipType.RotateNoneFlipX)

            Dim curX = (NewTree.X - BELVETECVisLocalMVSettings.XTransform)
            Dim curY = (NewTree.Y - BELVETECVisLocalMVSettings.YTransform)
            ' Z starts at 0. The real elevation is set later by UpdateElevations, which RegenTrees
            ' calls by default.
            Dim curZ = 0
            Dim curPlaneLoc As New Point3D(curX, curY, curZ)

            Dim curTree As New Picture(CurrentPlane, curPlaneLoc, NewTree.Width, NewTree.Height, BELVETECVisualisation.ConvertToBytes(newBitMap))


            curTree.Accelerated = True
            curTree.Selectable = True
            curTree.DrawEdge = False
            curTree.AnisotropicFiltering = True
            curTree.MinifyingFunction = devDept.Graphics.textureFilteringFunctionType.Linear
            ' Local X/Y are stored here. Lookups that take world coordinates add the transform
            ' back before comparing.
            Dim treeCoOrds As New TreeCoords(curX, curY, NewTree.SurfaceName, NewTree.VerticalOffset)
            curTree.EntityData = treeCoOrds
            ' The index passed is the count before the add, i.e. the picture's position in
            ' TreeEntities at creation.
            TreeEntities.Add(New BELVETECRotatingPicture(curTree, TreeEntities.Count))

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds every picture from TreeList. The plane is forced first so all pictures share the
    ''' current camera orientation. RegenTrees then places them in the viewport sorted and with
    ''' elevations set.
    ''' </summary>
    Public Shared Sub DrawTrees(myVP As Eyeshot.Control.Design)
        setCurrentPlane(myVP, True, False)
        TreeEntities.Clear()
        For Each curTree In TreeList
            Try
                DisplayTree(curTree)
            Catch ex As Exception

            End Try
        Next
        RegenTrees(myVP)
        myVP.Update()
        myVP.Refresh()
    End Sub
    ''' <summary>
    ''' Removes every Picture and BELVETECRotatingPicture from the viewport. Matching is on the
    ''' exact type name string, so both names are listed. Matches are gathered into a separate list
    ''' first because the entity collection cannot be changed while For Each walks it.
    ''' </summary>
    Public Shared Sub DeleteALL(ByRef myVP As Eyeshot.Control.Design)
        Dim eList As New List(Of Eyeshot.Entities.Entity)
        For Each curEntity In myVP.Entities
            If curEntity.GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or curEntity.GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                eList.Add(curEntity)
            End If
        Next
        For Each curitem In eList
            myVP.Entities.Remove(curitem)
        Next
    End Sub
    ''' <summary>
    ''' Reorders TreeEntities from farthest to nearest the camera, refreshes elevations, then
    ''' replaces all pictures in the viewport with the sorted list. When TreeEntities is empty
    ''' nothing runs and the viewport is left as it is. Errors are logged to refreshLog and flag
    ''' errorsFound rather than being raised.
    ''' </summary>
    Shared Sub RegenTrees(myVP As Control.Design, Optional updateCutOutElevations As Boolean = True)
        If TreeEntities.Count > 0 Then
            Try
                Dim sourceX = myVP.ActiveViewport.Camera.Location.X
                Dim sourceY = myVP.ActiveViewport.Camera.Location.Y

                Dim unsortList As New Dictionary(Of Integer, Double)
                Dim i As Integer
                For Each Tree In TreeEntities

                    Dim CurCoords = CType(Tree.EntityData, TreeCoords)
                    ' Camera X/Y are in viewport coordinates and are compared with the stored
                    ' local X/Y, so no transform is needed.
                    Dim curSep = BELVETECUtilities.DistanceBetween(sourceX, sourceY, CDbl(CurCoords.X), CDbl(CurCoords.Y))
                    ' The key is the picture's current index in TreeEntities, used below to fetch
                    ' it back after sorting.
                    unsortList.Add(i, curSep)
                    i = i + 1

                Next
                'Sort the values
                Dim CurList = unsortList.ToList()
                ' Sorted ascending by distance, then reversed so the farthest comes first. For
                ' distances 5, 20 and 12 at indices 0, 1 and 2, the order becomes 1, 2, 0, and
                ' nearer pictures are added to the viewport later.
                CurList.Sort(Function(pair1, pair2) pair1.Value.CompareTo(pair2.Value))
                CurList.Reverse()

                ' Runs before the reordered list is built. It changes only Z and visibility on the
                ' same picture objects, so the order is unaffected.
                If updateCutOutElevations = True Then UpdateElevations()

                Dim NewTreeEntities As New EntityList
                For Each entry In CurList
                    Dim CurTree As BELVETECRotatingPicture = TreeEntities.Item(entry.Key)
                    NewTreeEntities.Add(CurTree)
                Next
                DeleteALL(myVP)
                myVP.ActiveViewport.Entities.AddRange(NewTreeEntities)
                TreeEntities = NewTreeEntities

                myVP.ActiveViewport.Invalidate()
            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error updating cut-out data: " & ex.Message)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Projects every vertex of each sight-distance marker to screen coordinates and stores the
    ''' enclosing rectangle in boxMin/boxMax. The ±100000 starting values are replaced by the first
    ''' vertex. With several markers, the last one processed wins.
    ''' </summary>
    Public Shared Sub UpdateTargetBounding(myVP As Control.Design)
        For Each curTarget As Entities.Picture In TreeEntities
            If CType(curTarget.EntityData, TreeCoords).isSightDistance = True Then
                Dim maxY As Double = -100000
                Dim minY As Double = 100000
                Dim maxX As Double = -100000
                Dim minX As Double = 100000

                For i = 0 To UBound(curTarget.Vertices)
                    Dim curCoord = myVP.WorldToScreen(curTarget.Vertices(i))
                    If curCoord.Y > maxY Then maxY = curCoord.Y
                    If curCoord.Y < minY Then minY = curCoord.Y
                    If curCoord.X > maxX Then maxX = curCoord.X
                    If curCoord.X < minX Then minX = curCoord.X
                Next
                BELVETECPlanarSightCheck.boxMax = New Point2D(maxX, maxY)
                BELVETECPlanarSightCheck.boxMin = New Point2D(minX, minY)

            End If
        Next
    End Sub
    ''' <summary>
    ''' Moves every sight-distance marker to newPosition as given, with no transform applied, after
    ''' clearing the shared curPlanarScreenCoords list.
    ''' </summary>
    Shared Sub UpdateSightDistanceTargetPosition(newPosition As Point3D, myVP As Control.Design)
        BELVETECPlanarSightCheck.curPlanarScreenCoords.Clear()

        For Each curTarget As Picture In TreeEntities
            If CType(curTarget.EntityData, TreeCoords).isSightDistance = True Then
                curTarget.Plane.Origin.X = newPosition.X
                curTarget.Plane.Origin.Y = newPosition.Y
                curTarget.Plane.Origin.Z = newPosition.Z
                ' TreeCoords is a structure, so a fresh value is assigned to record the new X/Y.
                ' The surface name becomes empty and the offset 0.
                curTarget.EntityData = New TreeCoords(newPosition.X, newPosition.Y, "", Nothing, True)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets each cut-out's Z to the named surface's elevation at its world position plus
    ''' VerticalOffset. Cut-outs tied to "CogoPoint" and sight-distance markers keep their current
    ''' Z.
    ''' </summary>
    Shared Sub UpdateElevations()
        For Each Tree As Picture In TreeEntities
            Dim curCoords As TreeCoords = Tree.EntityData
            If curCoords.SurfaceName = "CogoPoint" Then
            ElseIf curCoords.isSightDistance = True Then

            Else
                ' Local coordinates are turned back into world ones for the surface query; local X
                ' 100 with XTransform 5000 is looked up at 5100.
                Dim curX = curCoords.X + BELVETECVisLocalMVSettings.XTransform
                Dim curY = curCoords.Y + BELVETECVisLocalMVSettings.YTransform
                Dim curZ = BELVETECUtilities.returnElevation(curCoords.SurfaceName, curX, curY) + curCoords.VerticalOffset
                Tree.Plane.Origin.Z = curZ

                ' Elevations below -4000 hide the picture and add a log line; any other value
                ' makes it visible again.
                If Tree.Plane.Origin.Z < -4000 Then
                    Tree.Visible = False
                    BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Cutout with elevation of " & Tree.Plane.Origin.Z & " not displayed.")
                Else
                    Tree.Visible = True
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the index in TreeList of the first record whose X and Y equal the given point
    ''' exactly. By default the point is taken as local and the transform is added. When nothing
    ''' matches, the result is 0, the same as a match on the first record.
    ''' </summary>
    Public Shared Function returnTreeListIndex(X As Double, Y As Double, Optional addTransform As Boolean = True) As Integer
        Dim curIndex As Integer = 0

        If addTransform = True Then
            X = X + BELVETECVisLocalMVSettings.XTransform
            Y = Y + BELVETECVisLocalMVSettings.YTransform
        End If


        For Each tree In TreeList
            If tree.X = X And tree.Y = Y Then
                returnTreeListIndex = curIndex
                Exit For
            End If
            curIndex = curIndex + 1
        Next
    End Function
    ''' <summary>
    ''' Finds a picture by world X/Y, comparing both sides rounded to three decimals through
    ''' FormatNumber. For example, stored local 100.0004 with XTransform 5000 and a query of
    ''' 5100.0001 both give 5100.000 and match. Returns Nothing when no picture matches.
    ''' </summary>
    Public Shared Function getTree(X As Double, Y As Double) As BELVETECRotatingPicture
        Dim tree As Entities.Entity
        For Each tree In TreeEntities
            Try
                ' Entities that are not BELVETECRotatingPicture fail the cast and are skipped.
                Dim curPicture As BELVETECRotatingPicture = CType(tree, BELVETECRotatingPicture)
                Dim CurCoords As TreeCoords = CType(curPicture.EntityData, TreeCoords)
                Dim CurX As Double = FormatNumber(CDbl(CurCoords.X) + BELVETECVisLocalMVSettings.XTransform, 3)
                Dim CurY As Double = FormatNumber(CDbl(CurCoords.Y) + BELVETECVisLocalMVSettings.YTransform, 3)
                X = FormatNumber(X, 3)
                Y = FormatNumber(Y, 3)
                If CurX = X And CurY = Y Then
                    getTree = curPicture
                    Exit For
                End If
            Catch ex As Exception

            End Try

        Next
    End Function
    ''' <summary>
    ''' Selects every picture in the viewport whose stored coordinates, turned to world and rounded
    ''' to three decimals, equal the given point. Entities whose EntityData is not a TreeCoords fail
    ''' the cast and are skipped.
    ''' </summary>
    Public Shared Sub selectTree(myVP As Eyeshot.Control.Design, X As Double, Y As Double)
        For Each ent As Entities.Entity In myVP.Entities
            If ent.GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or ent.GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                Try
                    Dim curPicture As Entities.Picture = CType(ent, Entities.Picture)
                    Dim CurCoords As TreeCoords = CType(curPicture.EntityData, TreeCoords)
                    Dim CurX As Double = FormatNumber(CDbl(CurCoords.X) + BELVETECVisLocalMVSettings.XTransform, 3)
                    Dim CurY As Double = FormatNumber(CDbl(CurCoords.Y) + BELVETECVisLocalMVSettings.YTransform, 3)
                    X = FormatNumber(X, 3)
                    Y = FormatNumber(Y, 3)
                    If CurX = X And CurY = Y Then
                        curPicture.Selected = True
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns an index into TreeEntities, which RegenTrees reorders, so it is only valid until the
    ''' next regen. It returns 0 when nothing matches.
    ''' </summary>
    Public Shared Function returnTreeEntitiesIndex(X As Double, Y As Double, Optional deleteSD As Boolean = False) As Integer
        Dim curIndex = 0

        ' In this mode X and Y are ignored and the first sight-distance marker is returned.
        If deleteSD = True Then 'Delete the first sight distance check marker
            For Each Cutout In TreeEntities
                Dim CurCoords As TreeCoords = Cutout.EntityData
                If CurCoords.isSightDistance = True Then
                    returnTreeEntitiesIndex = curIndex
                    Exit For
                End If
                curIndex = curIndex + 1

            Next

        Else
            For Each Cutout In TreeEntities
                Dim CurCoords As TreeCoords = Cutout.EntityData
                ' Compares local X/Y exactly, with no transform added and no rounding, unlike
                ' getTree.
                If CurCoords.X = X And CurCoords.Y = Y Then
                    returnTreeEntitiesIndex = curIndex
                    Exit For
                End If
                curIndex = curIndex + 1

            Next
        End If

    End Function

    ''' <summary>
    ''' Turns one picture to face the camera, and only when setCurrentPlane reports a change or
    ''' forceUpdate is set. The picture keeps its current Z. Its origin is moved sideways by half
    ''' its width, so the picture spans its stored point.
    ''' </summary>
    Public Shared Sub UpdatePlane(ByRef curTree As Entities.Picture, myVP As Eyeshot.Control.Design, Optional forceUpdate As Boolean = False, Optional fullPlaneUpdate As Boolean = False)
        If setCurrentPlane(myVP, forceUpdate, fullPlaneUpdate) Then

            Dim newPlane = New Plane(SightDirection)
            Dim curCoords = CType(curTree.EntityData, TreeCoords)
            Dim curX = curCoords.X
            Dim curY = curCoords.Y
            Dim curZ As Double = curTree.Plane.Origin.Z
            If newPlane.AxisY.Z = -1 Then
                newPlane.Rotate(3.14, SightDirection)
            End If

            Dim curline = New Line(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y,
                              myVP.ActiveViewport.Camera.Location.Z), New Point3D(myVP.ActiveViewport.Camera.Target.X,
                              myVP.ActiveViewport.Camera.Target.Y, myVP.ActiveViewport.Camera.Target.Z))

            Dim pointZPlane = New Plane(curline.Direction)
            ' Angle between the horizontal facing-plane normal and the full 3D sight line, i.e.
            ' how far the camera looks up or down. It is used only when fullPlaneUpdate is set.
            Dim angle = Geometry.Vector3D.AngleBetween(newPlane.AxisZ, pointZPlane.AxisZ)

            curTree.Plane = newPlane
            Try
                Dim offset = curTree.Width / 2


                Dim newPoint As New Line(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y, 0), New Point3D(curX, curY, 0))
                ' Offsetting the flat camera-to-point line by half the width about the Z axis
                ' gives an end point beside the stored X/Y, perpendicular to the line of sight.
                Dim curNewPt = newPoint.Offset(offset, Vector3D.AxisZ)
                Dim curNewPt2 = New Point3D(curNewPt(0).EndPoint.X, curNewPt(0).EndPoint.Y, curZ)


                curTree.Plane.Origin = curNewPt2

                If fullPlaneUpdate = True Then
                    ' When looking upward the tilt is reversed, so the picture leans toward the
                    ' camera in both cases.
                    If myVP.ActiveViewport.Camera.Target.Z > myVP.ActiveViewport.Camera.Location.Z Then
                        angle = -angle
                    End If
                    newPlane.Rotate(angle, newPlane.AxisX, curNewPt2)
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Same facing and offset steps as UpdatePlane, applied to every picture in the viewport,
    ''' including sight-distance markers. It then invalidates and regenerates the entities so the
    ''' new planes are drawn. Nothing happens when the camera has not turned and forceUpdate is
    ''' False.
    ''' </summary>
    Shared Sub UpdatePlanes(myVP As Eyeshot.Control.Design, Optional forceUpdate As Boolean = False, Optional fullPlaneUpdate As Boolean = False)
        If setCurrentPlane(myVP, forceUpdate, fullPlaneUpdate) Then
            For Each curTree In myVP.Entities
                If curTree.GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or curTree.GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                    Dim curPicture As Entities.Picture = CType(curTree, Entities.Picture)
                    Dim newPlane = New Plane(SightDirection)
                    Dim curCoords = CType(curPicture.EntityData, TreeCoords)
                    Dim curX = curCoords.X
                    Dim curY = curCoords.Y
                    Dim curZ As Double = curPicture.Plane.Origin.Z

                    If newPlane.AxisY.Z = -1 Then
                        newPlane.Rotate(3.14, SightDirection)
                    End If

                    Dim curline = New Line(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y,
                                  myVP.ActiveViewport.Camera.Location.Z), New Point3D(myVP.ActiveViewport.Camera.Target.X,
                                  myVP.ActiveViewport.Camera.Target.Y, myVP.ActiveViewport.Camera.Target.Z))

                    Dim pointZPlane = New Plane(curline.Direction)
                    Dim angle = Geometry.Vector3D.AngleBetween(newPlane.AxisZ, pointZPlane.AxisZ)

                    curPicture.Plane = newPlane
                    Try
                        Dim offset = curPicture.Width / 2


                        Dim newPoint As New Line(New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y, 0), New Point3D(curX, curY, 0))
                        Dim curNewPt = newPoint.Offset(offset, Vector3D.AxisZ)
                        Dim curNewPt2 = New Point3D(curNewPt(0).EndPoint.X, curNewPt(0).EndPoint.Y, curZ)


                        curPicture.Plane.Origin = curNewPt2

                        If fullPlaneUpdate = True Then
                            If myVP.ActiveViewport.Camera.Target.Z > myVP.ActiveViewport.Camera.Location.Z Then
                                angle = -angle
                            End If
                            newPlane.Rotate(angle, newPlane.AxisX, curNewPt2)
                        End If

                    Catch ex As Exception

                    End Try
                End If
            Next
            myVP.Invalidate()
            myVP.Entities.Regen(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Builds a copy of a record one unit further along world X and Y, with the same image, size,
    ''' surface and offset, then draws it, saves TreeList and regenerates. Any failure, such as an
    ''' out-of-range index, is swallowed.
    ''' </summary>
    Public Shared Sub CopyTree(myVP As Eyeshot.Control.Design, curTree_TreeList_Index As Integer)
        Try
            Dim filename = TreeList(curTree_TreeList_Index).Filename
            Dim TreeWidth = TreeList(curTree_TreeList_Index).Width
            Dim TreeHeight = TreeList(curTree_TreeList_Index).Height
            Dim TreeX = TreeList(curTree_TreeList_Index).X + 1
            Dim TreeY = TreeList(curTree_TreeList_Index).Y + 1
            Dim TreeVertOffset = TreeList(curTree_TreeList_Index).VerticalOffset
            Dim TreeSurfaceName = TreeList(curTree_TreeList_Index).SurfaceName
            Dim CopiedTree As New BELVETECVisTree(filename, TreeWidth, TreeHeight, TreeX, TreeY, TreeSurfaceName, TreeVertOffset, False)
            setCurrentPlane(myVP, True, False)
            DisplayTree(CopiedTree)
            SaveList()
            RegenTrees(myVP)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Removes the last picture whose stored X/Y equal the record's X/Y, then the record itself,
    ''' and resets selection and the pick mode. Unlike the index overload, it does not call
    ''' SaveList.
    ''' </summary>
    Public Shared Sub DeleteTree(myVP As Eyeshot.Control.Design, curTree As BELVETECVisTree)
        Dim ModelRemove As Entities.Picture
        For Each SItem As Entities.Picture In TreeEntities
            Dim curCoords As TreeCoords = SItem.EntityData
            If curCoords.X = curTree.X And curCoords.Y = curTree.Y Then
                ModelRemove = SItem
            End If
        Next
        ' If no picture matched, ModelRemove is still Nothing when passed to Remove.
        TreeEntities.Remove(ModelRemove)
        TreeList.Remove(curTree)
        RegenTrees(myVP)
        myVP.ActionMode = Eyeshot.actionType.SelectVisibleByPick
        TreeSelected = False
        BELVETECUtilities.UnselectAll(myVP)

    End Sub
    ''' <summary>
    ''' Both indices must refer to the same cut-out: one into TreeEntities, the other into TreeList.
    ''' With Prompt set, nothing is removed unless the user answers Yes.
    ''' </summary>
    Public Shared Sub DeleteTree(myVP As Eyeshot.Control.Design, Prompt As Boolean, curTree_TreeList_Index As Integer, curTree_Entities_Index As Integer)
        Dim DeleteTree As Boolean = False
        If Prompt = True Then
            Dim ans = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete the selected cut-out?", "Delete Cut-out", MessageBoxButtons.YesNo)
            If ans = DialogResult.Yes Then DeleteTree = True
        Else
            DeleteTree = True
        End If

        If DeleteTree = True Then
            TreeEntities.Remove(TreeEntities.Item(curTree_Entities_Index))
            TreeList.Remove(TreeList(curTree_TreeList_Index))
            SaveList()
            RegenTrees(myVP)
            myVP.ActionMode = Eyeshot.actionType.SelectVisibleByPick
            TreeSelected = False
            BELVETECUtilities.UnselectAll(myVP)
        End If


    End Sub
    ''' <summary>
    ''' Overwrites VisTrees2.txt. The first line holds the count minus one, so readers can loop 0 To
    ''' count. Each record then takes nine lines in the fixed order below: 2 records give a first
    ''' line of 1 and 19 lines in all, and an empty list writes -1. Errors are swallowed.
    ''' </summary>
    Shared Sub SaveList()
        Dim savPath = zdat.filePaths.datafolder & "VisTrees2.txt"
        Try
            Dim sr As New StreamWriter(savPath)
            sr.WriteLine(TreeList.Count() - 1)
            For Each curTree In TreeList
                sr.WriteLine(curTree.Filename)
                sr.WriteLine(curTree.Height)
                sr.WriteLine(curTree.SurfaceName)
                sr.WriteLine(curTree.Width)
                sr.WriteLine(curTree.X)
                sr.WriteLine(curTree.Y)
                sr.WriteLine(curTree.VerticalOffset)
                sr.WriteLine(curTree.referencesCogoPoint)
                sr.WriteLine(curTree.ID)
            Next
            sr.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with one row per saved record. It prefers VisTrees2.txt with nine lines per
    ''' record and falls back to VisTrees.txt, which has only the first seven fields. Height, width,
    ''' the CogoPoint flag and ID are read only to keep the reader aligned.
    ''' </summary>
    Shared Sub LoadList(myData As DataGridView)
        Dim gfPath = zdat.filePaths.datafolder & "VisTrees.txt"
        Dim sigfPath = zdat.filePaths.datafolder & "VisTrees2.txt"
        If File.Exists(sigfPath) Then
            Try
                If System.IO.File.Exists(sigfPath) = True Then
                    Dim sr As New StreamReader(sigfPath)
                    Dim count As Integer = sr.ReadLine
                    For i = 0 To count
                        Dim curFile = sr.ReadLine
                        Dim curHeight = sr.ReadLine
                        Dim curSurface = sr.ReadLine
                        Dim curWidth = sr.ReadLine
                        Dim curX = sr.ReadLine
                        Dim curY = sr.ReadLine
                        Dim curVerticalOffset = sr.ReadLine
                        Dim curReferencesCogoPoint As Boolean = Convert.ToBoolean(sr.ReadLine)
                        Dim curID = sr.ReadLine

                        ' The placeholder text is overwritten by the file name on the next lines.
                        myData.Rows.Add("Blank")
                        Dim row As DataGridViewRow = myData.Rows(myData.RowCount() - 1)
                        row.Cells(0).Value = Path.GetFileNameWithoutExtension(curFile)
                        row.Cells(1).Value = curSurface
                        row.Cells(2).Value = curX
                        row.Cells(3).Value = curY
                        row.Cells(4).Value = curVerticalOffset


                    Next
                    sr.Close()
                End If
            Catch ex As Exception
            End Try
        Else
            Try
                If IO.File.Exists(gfPath) = True Then
                    Dim sr As New StreamReader(gfPath)
                    Dim count As Integer = sr.ReadLine

                    For i = 0 To count
                        Dim curFile = sr.ReadLine
                        Dim curHeight = sr.ReadLine
                        Dim curSurface = sr.ReadLine
                        Dim curWidth = sr.ReadLine
                        Dim curX = sr.ReadLine
                        Dim curY = sr.ReadLine
                        Dim curVerticalOffset = sr.ReadLine


                        myData.Rows.Add("Blank")
                        Dim row As DataGridViewRow = myData.Rows(myData.RowCount() - 1)
                        row.Cells(0).Value = Path.GetFileNameWithoutExtension(curFile)
                        row.Cells(1).Value = curSurface
                        row.Cells(2).Value = curX
                        row.Cells(3).Value = curY
                        row.Cells(4).Value = curVerticalOffset

                    Next
                    sr.Close()
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Reads the saved records into BELVETECVisTree objects, skipping those that reference a
    ''' CogoPoint, then calls DrawTrees. Read or parse errors are logged to refreshLog and flag
    ''' errorsFound. The older VisTrees.txt is used only when VisTrees2.txt is absent.
    ''' </summary>
    Shared Sub LoadList(myVP As Eyeshot.Control.Design)
        Dim gfPath = zdat.filePaths.datafolder & "VisTrees.txt"
        Dim sigfPath = zdat.filePaths.datafolder & "VisTrees2.txt"
        ' The list is read again from the file, not added to what it holds (cut-outs toggled off and on).
        TreeList.Clear()
        If File.Exists(sigfPath) Then
            Try
                If System.IO.File.Exists(sigfPath) = True Then
                    Dim sr As New StreamReader(sigfPath)
                    Dim count As Integer = sr.ReadLine
                    For i = 0 To count
                        Dim curFile = sr.ReadLine
                        Dim curHeight = sr.ReadLine
                        Dim curSurface = sr.ReadLine
                        Dim curWidth = sr.ReadLine
                        Dim curX = sr.ReadLine
                        Dim curY = sr.ReadLine
                        Dim curVerticalOffset = sr.ReadLine
                        ' Convert.ToBoolean accepts the "True"/"False" text that SaveList writes
                        ' for a Boolean.
                        Dim curReferencesCogoPoint As Boolean = Convert.ToBoolean(sr.ReadLine)
                        Dim curID = sr.ReadLine

                        If curReferencesCogoPoint = False Then
                            ' CInt rounds width and height to whole numbers, so a saved "2.5"
                            ' becomes 2.
                            Dim curTree As New BELVETECVisTree(curFile, CInt(curWidth), CInt(curHeight), CDbl(curX), CDbl(curY), curSurface, CDbl(curVerticalOffset), False)
                            curTree.referencesCogoPoint = curReferencesCogoPoint
                            curTree.ID = curID
                        End If


                    Next
                    sr.Close()
                    DrawTrees(myVP)
                End If
            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading cut-out data: " & ex.Message)
            End Try
        Else
            Try
                If IO.File.Exists(gfPath) = True Then
                    Dim sr As New StreamReader(gfPath)
                    Dim count As Integer = sr.ReadLine
                    For i = 0 To count
                        Dim curFile = sr.ReadLine
                        Dim curHeight = sr.ReadLine
                        Dim curSurface = sr.ReadLine
                        Dim curWidth = sr.ReadLine
                        Dim curX = sr.ReadLine
                        Dim curY = sr.ReadLine
                        Dim curVerticalOffset = sr.ReadLine

                        ' The older format has no CogoPoint flag or ID, so every record is built.
                        Dim curTree As New BELVETECVisTree(curFile, CInt(curWidth), CInt(curHeight), CDbl(curX), CDbl(curY), curSurface, CDbl(curVerticalOffset), False)
                    Next
                    sr.Close()
                    DrawTrees(myVP)
                End If
            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading cut-out data: " & ex.Message)
            End Try

        End If


    End Sub

End Class
