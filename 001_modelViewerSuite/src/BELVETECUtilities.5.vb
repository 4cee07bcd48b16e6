' Helper routines that read geometry and layer data from the active AutoCAD drawing, clear or
' query selection in an Eyeshot Design control, compute plan angles and quadrant bearings, derive
' XY extents of named surfaces, and fill combo boxes and grid cells with alignment, surface, road,
' code, template and layer names. The two surface routines first scan zdat.mysurface to decide
' whether a name refers to a Civil 3D surface. They then collect triangle corner points and pass
' them to getBoundingofPoints. AutoCAD routines open objects read-only inside a transaction that
' the method starts and disposes. Many routines catch exceptions and return defaults or partial
' results rather than raising.
Imports devDept.Graphics
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports System.Drawing
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Partial Public Class BELVETECUtilities


    ''' <summary>
    ''' Appends the XY of each vertex of one picked entity to PointList and does not clear it first.
    ''' Lightweight Polyline, Polyline2d and Polyline3d are handled, and Z is dropped. Any other
    ''' entity type leaves the list unchanged.
    ''' </summary>
    Public Shared Sub ListPolylineVertices(ByRef PointList As List(Of BELVETECGeom.point))

        Dim myDoc As Autodesk.AutoCAD.ApplicationServices.Document = Application.DocumentManager.MdiActiveDocument
        Dim myDB As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim myEd As Editor = Application.DocumentManager.MdiActiveDocument.Editor

        Dim ptRes As PromptEntityResult = _
            myEd.GetEntity("Select a polyline")
        ' A cancelled or empty pick gives a status other than OK, so the method returns before any
        ' transaction is opened.
        If (ptRes.Status <> PromptStatus.OK) Then
            Exit Sub
        End If
        Dim myTrans As Transaction = myDB.TransactionManager.StartTransaction()
        Using myTrans
            ' Type is polyline?
            Dim dbObj As DBObject = myTrans.GetObject(ptRes.ObjectId, OpenMode.ForRead)
            ' TryCast yields Nothing when the type does not match, so at most one of the three is
            ' set and the If chain below picks the matching branch.
            Dim poly As Polyline = TryCast(dbObj, Polyline)
            Dim polyVert As Polyline2d = TryCast(dbObj, Polyline2d)
            Dim poly3d As Polyline3d = TryCast(dbObj, Polyline3d)

            If Not poly Is Nothing Then
                Dim numVerts As Integer = poly.NumberOfVertices
                ' Lightweight polyline vertices are indexed from 0 to NumberOfVertices - 1, so a
                ' three-vertex polyline adds three points.
                For vin As Integer = 0 To numVerts - 1
                    PointList.Add(New BELVETECGeom.point(poly.GetPoint2dAt(vin).X, poly.GetPoint2dAt(vin).Y))
                Next

            ElseIf Not polyVert Is Nothing Then
                Dim vert As Vertex2d
                ' Old-style 2D and 3D polylines enumerate vertex ObjectIds, so each vertex must be
                ' opened through the same transaction before its Position can be read.
                For Each vID As ObjectId In polyVert
                    vert = myTrans.GetObject(vID, OpenMode.ForRead)
                    PointList.Add(New BELVETECGeom.point(vert.Position.X, vert.Position.Y))
                Next

            ElseIf Not poly3d Is Nothing Then
                Dim vert As PolylineVertex3d
                For Each vID As ObjectId In poly3d
                    vert = myTrans.GetObject(vID, OpenMode.ForRead)
                    PointList.Add(New BELVETECGeom.point(vert.Position.X, vert.Position.Y))
                Next
            End If

            ' Commit the changes and dispose of the transaction
            myTrans.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Sets Selected to False on every entity in the control's Entities collection. It does not
    ''' redraw the view.
    ''' </summary>
    Public Shared Sub UnselectAll(ByVal myVP As devDept.Eyeshot.Control.Design)
        ' set all entities to unselect
        Dim enum3 As System.Collections.Generic.IEnumerator(Of devDept.Eyeshot.Entities.Entity) = Nothing
        Try
            Dim enumerableT As devDept.Eyeshot.EyeshotCollection(Of devDept.Eyeshot.Entities.Entity) = myVP.Entities
            enum3 = enumerableT.GetEnumerator
            Dim currentUnselect As devDept.Eyeshot.Entities.Entity

            While enum3.MoveNext()
                currentUnselect = enum3.Current
                currentUnselect.Selected = False
            End While
        Finally
            ' The Finally block disposes the enumerator even if setting Selected throws part way
            ' through.
            If (TypeOf enum3 Is System.IDisposable) Then
                enum3.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the existing alignment names and counts up from 1 while "GR-" &amp; prefix &amp; "
    ''' (n)" equals a listed name. The returned name is prefix &amp; " (n)" without the "GR-" part.
    ''' For example, a list holding only "GR-Pad (1)" with prefix "Pad" moves the counter to 2 and
    ''' returns "Pad (2)". An empty list returns "Pad (1)".
    ''' </summary>
    Public Shared Function setUniqueGradingName(ByVal prefix As String) As String

        Dim myList As New List(Of String)
        LANTERIXApi.Lists.returnAlignmentList(myList)
        Dim foundOne As Boolean = False
        Dim counter As Integer = 1
        Dim testName As String = ""
        For currentName As Integer = 0 To myList.Count - 1
            testName = "GR-" + prefix + " (" + counter.ToString + ")"
            If testName = myList(currentName) Then
                foundOne = True
                counter += 1
                ' Resetting the loop index starts the comparison over for the new counter value;
                ' For…Next increments the index before the next comparison.
                currentName = 0
            End If
        Next
        Dim uniqueName As String = prefix & " (" + counter.ToString + ")"

        Return uniqueName
    End Function

    ''' <summary>
    ''' Scans entities in collection order. The first selected block reference or picture sets
    ''' EntityType and SelEntity and ends the scan at once. Any other selected entity only writes
    ''' its position to EntityIndex, and the scan continues, so the last such entity wins. In that
    ''' case EntityType and SelEntity keep whatever the caller passed in.
    ''' </summary>
    Public Shared Sub returnSelectedEntity(ByRef EntityIndex As Integer, ByRef EntityType As String, ByRef SelEntity As devDept.Eyeshot.Entities.Entity, ByVal myVP As devDept.Eyeshot.Control.Design)
        ' return a selected entity from the collection for form editing
        Dim entityCounter As Integer = 0

        Dim enum3 As System.Collections.Generic.IEnumerator(Of devDept.Eyeshot.Entities.Entity) = Nothing
        Try
            Try
                Dim enumerableT As devDept.Eyeshot.EyeshotCollection(Of devDept.Eyeshot.Entities.Entity) = myVP.Entities
                enum3 = enumerableT.GetEnumerator
                Dim currentSel As devDept.Eyeshot.Entities.Entity
                While enum3.MoveNext()
                    currentSel = enum3.Current
                    If currentSel.Selected Then
                        ' found a selected one
                        If (currentSel).GetType.ToString = "modelViewerSuite.BELVETECBlockReference" Then
                            EntityType = "Object"
                            SelEntity = currentSel
                            ' Exit Sub inside the Try still runs the Finally, so the enumerator is
                            ' disposed on this early return.
                            Exit Sub
                        ElseIf (currentSel).GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or (currentSel).GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                            EntityType = "Picture"
                            SelEntity = currentSel
                            Exit Sub
                        Else
                            EntityIndex = entityCounter
                        End If
                    End If
                    ' Incremented for every entity, selected or not, so EntityIndex is a position
                    ' within myVP.Entities.
                    entityCounter += 1
                End While
            Finally
                If (TypeOf enum3 Is System.IDisposable) Then
                    enum3.Dispose()
                End If
            End Try
        Catch myE As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the XY corners of the named surface's triangles and returns the list that
    ''' getBoundingofPoints fills from them. If that call throws, the function ends without a Return
    ''' and yields Nothing.
    ''' </summary>
    Public Shared Function returnSurfaceExtents(ByVal SurfaceName As String) As List(Of BELVETECGeom.point)

        Dim polygonPatch As New List(Of BELVETECGeom.point)
        Dim holdPoints As New List(Of BELVETECGeom.point)
        Dim isC3D As Boolean = False
        ' zdat.mysurface is 1-based. GUID names are resolved to their grading name before the
        ' comparison, and the loop keeps scanning after a match.
        For mysurf = 1 To zdat.mysurface.count

            Dim currentName As String = zdat.mysurface.name(mysurf)
            If isGUID(currentName) Then currentName = roadBridge.nameForGradingGUID(currentName)
            If zdat.mysurface.iscivil3d(mysurf) And currentName = SurfaceName Then
                isC3D = True
            End If

        Next

        Try
            If isC3D Then
                Dim surfaceVertices As New List(Of BELVETECGeom.point)
                Dim surfaceTriangles As New List(Of BELVETECGeom.triangle)
                ' For a Civil 3D surface only the returned vertex list is used; the triangle list
                ' is filled but not read.
                zdat.mysurface.BELVETEC_getC3DTriangles(SurfaceName, surfaceVertices, surfaceTriangles, 0, 0, 1, 0)
                For Each pt In surfaceVertices
                    polygonPatch.Add(New BELVETECGeom.point(pt.X, pt.Y))
                Next
            Else

                Dim myID As Integer = 0
                Dim myUBL As Integer = 0
                Dim mySurface As New clsDelaunay
                Dim mySurfacevar As Integer
                ' A non-Civil 3D surface is found by number and read as parallel X, Y and Z arrays
                ' plus a triangle index table.
                myID = zdat.mysurface.findSurface(SurfaceName)
                mySurface = zdat.mysurface.getSurfaceByNo(myID)
                Dim X(), Y(), Z() As Double
                Dim pointLabel() As String
                mySurface.returnPoints(X, Y, Z, pointLabel)
                Dim surfaceTriangles As Integer(,)
                Dim surfaceNeighbours As Integer()
                mySurface.returnTriangles(surfaceTriangles, surfaceNeighbours, False)
                ' The table is indexed (corner, triangle), with corners in rows 1 to 3 and
                ' triangles counted from 1, so the upper bound of dimension 2 is the last
                ' triangle.
                myUBL = UBound(surfaceTriangles, 2)

                For mytriangles As Integer = 1 To myUBL
                    Dim t1(2), t2(2), t3(2) As Double
                    t1(0) = X(surfaceTriangles(1, mytriangles))
                    t1(1) = Y(surfaceTriangles(1, mytriangles))
                    t2(0) = X(surfaceTriangles(2, mytriangles))
                    t2(1) = Y(surfaceTriangles(2, mytriangles))
                    t3(0) = X(surfaceTriangles(3, mytriangles))
                    t3(1) = Y(surfaceTriangles(3, mytriangles))
                    ' Each triangle adds its three corners, so shared vertices repeat. For
                    ' example, two triangles sharing an edge add six points for four distinct
                    ' vertices.
                    polygonPatch.Add(New BELVETECGeom.point(t1(0), t1(1)))
                    polygonPatch.Add(New BELVETECGeom.point(t2(0), t2(1)))
                    polygonPatch.Add(New BELVETECGeom.point(t3(0), t3(1)))

                Next mytriangles
            End If
        Catch myEx As System.Exception

        End Try
        Dim testPoint As New Point2D(0, 0)
        Try
            ' Any failure in the collection step above was swallowed, so polygonPatch may be empty
            ' or only partly filled here.
            getBoundingofPoints(polygonPatch, holdPoints)
            Return holdPoints

        Catch myE As System.Exception
        End Try


    End Function

    ''' <summary>
    ''' Returns Atan(dy/dx) in radians, which lies between -pi/2 and pi/2 and cannot tell opposite
    ''' directions apart. Equal X values divide by zero in Double arithmetic without throwing, which
    ''' gives plus or minus pi/2; identical points give NaN.
    ''' </summary>
    Public Shared Function returnRadiansBetweenPoints(ByVal FromPoint As Point2D, ByVal ToPoint As Point2D) As Double

        Try
            Dim deltaX As Double = FromPoint.X - ToPoint.X
            Dim deltaY As Double = FromPoint.Y - ToPoint.Y
            Dim gradToPoint As Double = deltaY / deltaX
            Dim myAngle As Double = Math.Atan(gradToPoint)
            Return myAngle
        Catch myE As System.Exception
        End Try

    End Function

    ''' <summary>
    ''' Converts a whole-circle bearing in degrees to a quadrant bearing measured from north or
    ''' south toward east or west. For example, 135 becomes S45E, 200 becomes S20W and 300 becomes
    ''' N60W. Values outside 0 to 360 fall into the empty Else, so the function returns Nothing.
    ''' </summary>
    Public Shared Function returnBearingToQuadBearing(ByVal bearing As Double, ByVal decimalPlaces As Integer) As String
        If bearing >= 0 And bearing < 90 Then
            Return "N" + ReturnDegreesMinutesSecondsFromDecimalDegrees(bearing, decimalPlaces) + "E"
        ElseIf bearing >= 90 And bearing < 180 Then
            bearing = Math.Abs(bearing - 180)
            Return "S" + ReturnDegreesMinutesSecondsFromDecimalDegrees(bearing, decimalPlaces) + "E"
        ElseIf bearing >= 180 And bearing < 270 Then
            bearing = Math.Abs(bearing - 180)
            Return "S" + ReturnDegreesMinutesSecondsFromDecimalDegrees(bearing, decimalPlaces) + "W"
        ElseIf bearing >= 270 And bearing <= 360 Then
            bearing = Math.Abs(bearing - 360)
            Return "N" + ReturnDegreesMinutesSecondsFromDecimalDegrees(bearing, decimalPlaces) + "W"
        Else

        End If
    End Function

    ''' <summary>
    ''' Returns the direction from FromPoint to ToPoint in degrees, counterclockwise from the +X
    ''' axis, from 0 up to but not including 360. Atan only covers -90 to 90, so adjust adds 0, 180
    ''' or 360 depending on the quadrant of ToPoint. Any exception is swallowed and gives 0.
    ''' </summary>
    Public Shared Function returnAngleBetweenPoints(ByVal FromPoint As BELVETECGeom.point, ByVal ToPoint As BELVETECGeom.point) As Double
        Try


            Dim adjust As Integer
            ' Boolean.ToString gives "True" or "False", so the key has four possible values and
            ' adjust is always assigned. From (0,0): (1,1) gives 45; (-1,1) gives -45 + 180 = 135;
            ' (-1,-1) gives 45 + 180 = 225; (1,-1) gives -45 + 360 = 315.
            Select Case (FromPoint.X < ToPoint.X).ToString & ":" & (FromPoint.Y < ToPoint.Y).ToString
                Case Is = "True:True"
                    adjust = 0
                Case Is = "True:False"
                    adjust = 360
                Case Is = "False:False"
                    adjust = 180
                Case Is = "False:True"
                    adjust = 180
            End Select
            ' Ties in X fall to the False side. For example, from (0,0) to (0,1) the key is
            ' "False:True", -1/0 gives -Infinity, Atan gives -90, and adding 180 returns 90.
            ' Identical points give NaN.
            Dim deltaX As Double = FromPoint.X - ToPoint.X
            Dim deltaY As Double = FromPoint.Y - ToPoint.Y
            Dim gradToPoint As Double = deltaY / deltaX
            Dim myAngle As Double = Math.Atan(gradToPoint)
            Dim anglebetween As Double = myAngle * (180 / Math.PI)
            anglebetween += adjust
            Return anglebetween
        Catch myE As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' Same quadrant logic as the BELVETECGeom.point overload. Z is ignored.
    ''' </summary>
    Public Shared Function returnAngleBetweenPoints(ByVal FromPoint As Point3D, ByVal ToPoint As Point3D) As Double
        Try

            Dim adjust As Integer
            Select Case (FromPoint.X < ToPoint.X).ToString & ":" & (FromPoint.Y < ToPoint.Y).ToString
                Case Is = "True:True"
                    adjust = 0
                Case Is = "True:False"
                    adjust = 360
                Case Is = "False:False"
                    adjust = 180
                Case Is = "False:True"
                    adjust = 180
            End Select
            Dim deltaX As Double = FromPoint.X - ToPoint.X
            Dim deltaY As Double = FromPoint.Y - ToPoint.Y
            ' This overload reads only X and Y, so two points that differ only in Z give NaN.
            Dim gradToPoint As Double = deltaY / deltaX
            Dim myAngle As Double = Math.Atan(gradToPoint)
            Dim anglebetween As Double = myAngle * (180 / Math.PI)
            anglebetween += adjust
            Return anglebetween
        Catch myE As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' Same quadrant logic as the BELVETECGeom.point overload.
    ''' </summary>
    Public Shared Function returnAngleBetweenPoints(ByVal FromPoint As Point2D, ByVal ToPoint As Point2D) As Double
        Try


            Dim adjust As Integer
            Select Case (FromPoint.X < ToPoint.X).ToString & ":" & (FromPoint.Y < ToPoint.Y).ToString
                Case Is = "True:True"
                    adjust = 0
                Case Is = "True:False"
                    adjust = 360
                Case Is = "False:False"
                    adjust = 180
                Case Is = "False:True"
                    adjust = 180
            End Select
            Dim deltaX As Double = FromPoint.X - ToPoint.X
            Dim deltaY As Double = FromPoint.Y - ToPoint.Y
            ' Division by a zero deltaX gives plus or minus Infinity rather than an exception, so
            ' vertical directions still return 90 or 270.
            Dim gradToPoint As Double = deltaY / deltaX
            Dim myAngle As Double = Math.Atan(gradToPoint)
            Dim anglebetween As Double = myAngle * (180 / Math.PI)
            anglebetween += adjust
            Return anglebetween
        Catch myE As System.Exception
        End Try
    End Function


    ''' <summary>
    ''' Builds the same corner list as returnSurfaceExtents and returns the first point that
    ''' getBoundingofPoints produces. If it produces no points or any step throws, the result is
    ''' (0,0), which a caller cannot tell apart from a real point at the origin.
    ''' </summary>
    Public Shared Function returnTopLeftSurfaceCood(ByVal SurfaceName As String) As BELVETECGeom.point

        Dim polygonPatch As New List(Of BELVETECGeom.point)
        Dim holdPoints As New List(Of BELVETECGeom.point)
        Dim isC3D As Boolean = False
        For mysurf = 1 To zdat.mysurface.count

            Dim currentName As String = zdat.mysurface.name(mysurf)
            If isGUID(currentName) Then currentName = roadBridge.nameForGradingGUID(currentName)
            If zdat.mysurface.iscivil3d(mysurf) And currentName = SurfaceName Then
                isC3D = True
            End If

        Next

        Try
            If isC3D Then
                Dim surfaceVertices As New List(Of BELVETECGeom.point)
                Dim surfaceTriangles As New List(Of BELVETECGeom.triangle)
                zdat.mysurface.BELVETEC_getC3DTriangles(SurfaceName, surfaceVertices, surfaceTriangles, 0, 0, 1, 0)
                For Each pt In surfaceVertices
                    polygonPatch.Add(New BELVETECGeom.point(pt.X, pt.Y))
                Next
            Else

                Dim myID As Integer = 0
                Dim myUBL As Integer = 0
                Dim mySurface As New clsDelaunay
                Dim mySurfacevar As Integer
                myID = zdat.mysurface.findSurface(SurfaceName)
                mySurface = zdat.mysurface.getSurfaceByNo(myID)
                Dim X(), Y(), Z() As Double
                Dim pointLabel() As String
                mySurface.returnPoints(X, Y, Z, pointLabel)
                Dim surfaceTriangles As Integer(,)
                Dim surfaceNeighbours As Integer()
                mySurface.returnTriangles(surfaceTriangles, surfaceNeighbours, False)
                myUBL = UBound(surfaceTriangles, 2)

                For mytriangles As Integer = 1 To myUBL
                    Dim t1(2), t2(2), t3(2) As Double
                    t1(0) = X(surfaceTriangles(1, mytriangles))
                    t1(1) = Y(surfaceTriangles(1, mytriangles))
                    t2(0) = X(surfaceTriangles(2, mytriangles))
                    t2(1) = Y(surfaceTriangles(2, mytriangles))
                    t3(0) = X(surfaceTriangles(3, mytriangles))
                    t3(1) = Y(surfaceTriangles(3, mytriangles))
                    polygonPatch.Add(New BELVETECGeom.point(t1(0), t1(1)))
                    polygonPatch.Add(New BELVETECGeom.point(t2(0), t2(1)))
                    polygonPatch.Add(New BELVETECGeom.point(t3(0), t3(1)))

                Next mytriangles
            End If
        Catch myEx As System.Exception

        End Try
        Dim testPoint As New BELVETECGeom.point(0, 0)

        Try
            getBoundingofPoints(polygonPatch, holdPoints)
            ' Guards the index, because an empty or failed corner collection leaves holdPoints
            ' without any points.
            If holdPoints.Count > 0 Then
                testPoint = holdPoints(0)
            End If


        Catch myE As System.Exception
        End Try

        Return testPoint
    End Function

    ''' <summary>
    ''' Clears the cell and adds names from the 1-based myalign collection, skipping GUID-named
    ''' entries. The first name added becomes the cell value. An exception stops the loop, leaving
    ''' only the items added so far.
    ''' </summary>
    Public Shared Sub PopulateAlignmentListDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Dim itemCount As Integer = 0
        myCombo.Items.Clear()
        Try
            Dim myUBL As Integer = myalign.count
            For currentItem = 1 To myUBL
                If isGUID(myalign.name(currentItem)) Then
                    Continue For
                Else
                    myCombo.Items.Add(myalign.name(currentItem))
                    itemCount += 1
                    If itemCount = 1 Then
                        myCombo.Value = myalign.name(currentItem)
                    End If
                End If

            Next

        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Surface, road and code lists are filled by LANTERIXApi.PopulateControls.
    ''' </summary>
    Public Shared Sub PopulateSurfaceListDGV(ByRef myCombo As DataGridViewComboBoxCell)
        LANTERIXApi.PopulateControls.PopulateSurfaceListDGV(myCombo)
    End Sub

    Public Shared Sub PopulateRoadListDGV(ByRef myCombo As DataGridViewComboBoxCell)
        LANTERIXApi.PopulateControls.PopulateRoadListDGV(myCombo)
    End Sub

    Public Shared Sub PopulateCodeListDGV(ByRef myCombo As DataGridViewComboBoxCell)
        LANTERIXApi.PopulateControls.PopulateCodeListDGV(myCombo)
    End Sub

    ''' <summary>
    ''' Returns every layer name in the working database, in layer table order. Objects are only
    ''' read, and the transaction is disposed without a Commit.
    ''' </summary>
    Public Shared Function GetLayers() As List(Of String)


        Dim myList As New List(Of String)
        Dim itemCount As Integer = 0
        Dim myDoc As Autodesk.AutoCAD.ApplicationServices.Document = Application.DocumentManager.MdiActiveDocument
        Dim myDB As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim myEd As Editor = Application.DocumentManager.MdiActiveDocument.Editor
        Using myTrans As Transaction = myDB.TransactionManager.StartTransaction()
            Dim myLayerTable As LayerTable = myTrans.GetObject(myDB.LayerTableId, OpenMode.ForRead)
            For Each layerId As ObjectId In myLayerTable
                Dim myTableRecord As LayerTableRecord = myTrans.GetObject(layerId, OpenMode.ForRead)
                myList.Add(myTableRecord.Name)
            Next
        End Using
        Return myList
    End Function

    ''' <summary>
    ''' The first layer enumerated becomes the combo text. Sorted = True then reorders the items, so
    ''' the text shown need not be the first name alphabetically.
    ''' </summary>
    Public Shared Sub PopulateCADLayersCombo(ByRef myCombo As ComboBox)
        Dim itemCount As Integer = 0
        myCombo.Items.Clear()

        Dim myDoc As Autodesk.AutoCAD.ApplicationServices.Document = Application.DocumentManager.MdiActiveDocument
        Dim myDB As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim myEd As Editor = Application.DocumentManager.MdiActiveDocument.Editor
        Using myTrans As Transaction = myDB.TransactionManager.StartTransaction()
            Dim myLayerTable As LayerTable = myTrans.GetObject(myDB.LayerTableId, OpenMode.ForRead)
            For Each layerId As ObjectId In myLayerTable
                Dim myTableRecord As LayerTableRecord = myTrans.GetObject(layerId, OpenMode.ForRead)
                myCombo.Items.Add(myTableRecord.Name)
                If itemCount = 0 Then
                    myCombo.Text = myTableRecord.Name
                    itemCount = 1
                End If
            Next
            myCombo.Sorted = True
        End Using
    End Sub

    ''' <summary>
    ''' "None" is always the first item and the starting value, so the cell holds a valid value even
    ''' when no templates exist. If returnTemplateList throws, Clear has not yet run and the old
    ''' items stay.
    ''' </summary>
    Public Shared Sub PopulateLANTERIXTemplatesDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Try

            Dim myTemplateList As List(Of String) = LANTERIXApi.Strings.returnTemplateList()
            myCombo.Items.Clear()
            myCombo.Items.Add("None")

            For Each mytemplate As String In myTemplateList
                myCombo.Items.Add(mytemplate)
            Next
            myCombo.Value = "None"
        Catch mye As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like PopulateCADLayersCombo but on a grid cell, and the value is the first layer
    ''' enumerated. An exception leaves only the layers added so far, unsorted.
    ''' </summary>
    Public Shared Sub PopulateCADLayersDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Try


            Dim itemCount As Integer = 0
            myCombo.Items.Clear()

            Dim myDoc As Autodesk.AutoCAD.ApplicationServices.Document = Application.DocumentManager.MdiActiveDocument
            Dim myDB As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
            Using myTrans As Transaction = myDB.TransactionManager.StartTransaction()
                Dim myLayerTable As LayerTable = myTrans.GetObject(myDB.LayerTableId, OpenMode.ForRead)
                For Each layerId As ObjectId In myLayerTable
                    Dim myTableRecord As LayerTableRecord = myTrans.GetObject(layerId, OpenMode.ForRead)
                    myCombo.Items.Add(myTableRecord.Name)
                    If itemCount = 0 Then
                        myCombo.Value = myTableRecord.Name
                        itemCount = 1
                    End If
                Next
            End Using
            myCombo.Sorted = True
        Catch mye As System.Exception

        End Try
    End Sub


End Class
