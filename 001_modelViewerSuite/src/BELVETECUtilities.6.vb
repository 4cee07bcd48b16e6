Imports devDept.Geometry
Imports ardLibraries

Partial Public Class BELVETECUtilities

    ''' <summary>
    ''' The result is a Boolean boxed as Object. The match is exact and case-sensitive on both the
    ''' name and the ".dwg" extension. The folder is read outside any Try, so a missing folder
    ''' throws to the caller.
    ''' </summary>
    Public Shared Function blockExists(ByVal blockName As String) As Object

        Dim firstPass As Boolean = True
        Dim path As String
        path = zdat.filePaths.commonFolder & "Visualisation\Blocks\"

        Dim di As New IO.DirectoryInfo(path)
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo

        Dim bReturn As Boolean = False

        For Each fi In aryFi
            ' Names of four characters or fewer cannot hold a name plus ".dwg" and are skipped.
            If fi.Name.Length > 4 Then
                Try
                    Dim blockCheck As String = IO.Path.GetFileNameWithoutExtension(fi.Name.ToString)
                    Dim extension As String = IO.Path.GetExtension(fi.Name.ToString)

                    If extension = ".dwg" Then
                        If blockName = blockCheck Then
                            bReturn = True
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
        Return bReturn
    End Function
    Public Shared Sub PopulateCADBlocks3DObjectsDGV(ByRef myCombo As DataGridViewComboBoxCell)

        '      'populate the DGVComboBox with the appropriate values for the selected object type
        Dim firstPass As Boolean = True
        Dim path As String
        path = zdat.filePaths.commonFolder & "Visualisation\Blocks\"

        Dim di As New IO.DirectoryInfo(path)
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo

        myCombo.Items.Clear()
        For Each fi In aryFi
            If fi.Name.Length > 4 Then
                Try
                    Dim blockcheck As String = IO.Path.GetFileNameWithoutExtension(fi.Name.ToString)
                    Dim extension As String = IO.Path.GetExtension(fi.Name.ToString)

                    If extension = ".dwg" Then
                        myCombo.Items.Add(blockcheck)
                        ' The first .dwg in directory enumeration order becomes the cell value;
                        ' that order is not sorted here.
                        If firstPass Then
                            myCombo.Value = blockcheck
                            firstPass = False
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub
    Public Shared Sub PopulateCADBlocksDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Try
            myCombo.Items.Clear()

            Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase

            Using acTrans As Autodesk.AutoCAD.DatabaseServices.Transaction = acCurDb.TransactionManager.StartTransaction()

                Dim acBlkTbl As Autodesk.AutoCAD.DatabaseServices.BlockTable = acTrans.GetObject(acCurDb.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                For Each acObjId As Autodesk.AutoCAD.DatabaseServices.ObjectId In acBlkTbl
                    Dim acBlkTblRec As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = acTrans.GetObject(acObjId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    ' Layout records such as model and paper space are skipped, so only insertable
                    ' block definitions are listed.
                    If acBlkTblRec.IsLayout = False Then
                        myCombo.Items.Add(acBlkTblRec.Name)
                        ' A loop local without an initializer keeps its value across iterations in
                        ' VB. So only the first listed block becomes the cell value.
                        Dim firstPass As Integer
                        If firstPass = 0 Then
                            myCombo.Value = acBlkTblRec.Name
                            firstPass = 1
                        End If
                    End If
                Next acObjId

                'Committing is cheaper than aborting
                acTrans.Commit()
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub PopulateLineMarkingStylesCombo(ByRef myCombo As ComboBox, Optional ByVal addNoneEntry As Boolean = False)
        Try
            '      'populate the list with svl files in the designated directory
            Dim firstPass As Integer
            Dim path As String
            ' RunLocally switches the source between the data folder and the common folder; the
            ' label and sight style lists always read the common folder.
            If BELVETECVisLocalMVSettings.RunLocally Then
                path = zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\"
            Else
                path = zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\"
            End If

            Dim di As New IO.DirectoryInfo(path)
            ' GetFiles runs before Items.Clear, so a missing folder leaves the previous items in
            ' place and the exception is swallowed.
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            firstPass = 0
            myCombo.Items.Clear()

            ' The blank entry goes first and marks firstPass as done, so no file name is
            ' preselected.
            If addNoneEntry = True Then
                myCombo.Items.Add("")
                firstPass = 1
            End If

            For Each fi In aryFi
                If fi.Name.Length > 4 Then
                    ' Drops the last four characters, assuming a dot plus three-letter extension:
                    ' "Solid.svl" lists as "Solid".
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                    If firstPass = 0 Then
                        myCombo.Text = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        firstPass = 1
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub PopulateLineMarkingStylesDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Try
            '      'populate the list with svl files in the designated directory
            Dim firstPass As Integer
            Dim path As String
            If BELVETECVisLocalMVSettings.RunLocally Then
                path = zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\"
            Else
                path = zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\"
            End If

            Dim di As New IO.DirectoryInfo(path)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            firstPass = 0
            myCombo.Items.Clear()
            For Each fi In aryFi
                If fi.Name.Length > 4 Then
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                    If firstPass = 0 Then
                        myCombo.Value = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        firstPass = 1
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Distinct style names, in first-seen order, of ranges whose style has Hatch set. An exception
    ''' returns Nothing rather than an empty list.
    ''' </summary>
    Public Shared Function PopulateCoverageLineMarkingStyles() As List(Of String)
        Try
            Dim lineMarkingStyleList As New List(Of String)

            For Each lineMarkingRange As BELVETECLineMarkingRange In BELVETECVisLinemarking.LineMarkingRanges
                Dim lms = lineMarkingRange.LineMarkingStyle.Name
                If lineMarkingStyleList.Contains(lms) = False Then
                    If lineMarkingRange.LineMarkingStyle.Hatch Then
                        lineMarkingStyleList.Add(lms)
                    End If
                End If
            Next
            Return lineMarkingStyleList

        Catch ex As Exception

        End Try
    End Function
    Public Shared Function PopulateLineMarkingStyles(ByVal PolylLinesOnly As Boolean) As List(Of String)
        Try
            Dim lineMarkingStyleList As New List(Of String)

            For Each lineMarkingRange As BELVETECLineMarkingRange In BELVETECVisLinemarking.LineMarkingRanges
                Dim lms = lineMarkingRange.LineMarkingStyle.Name
                If lineMarkingStyleList.Contains(lms) = False Then
                    If PolylLinesOnly Then
                        ' Case-sensitive match on the range type.
                        If lineMarkingRange.Type = "Polyline" Then
                            lineMarkingStyleList.Add(lms)
                        End If
                    Else
                        lineMarkingStyleList.Add(lms)
                    End If

                End If
            Next
            Return lineMarkingStyleList

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Removes pt1 only when the elevation, bearing and distance tests all pass against pt0 and
    ''' pt2. Removal waits until the scan ends so indices stay valid while looping. Lists of four
    ''' points or fewer come back unchanged.
    ''' </summary>
    Public Shared Sub weedPointList(ByRef pointList As List(Of BELVETECGeom.point), ByVal elevationWeed As Double, ByVal angleWeed As Double, ByVal distanceWeed As Double)

        Dim pointsToRemove As New List(Of BELVETECGeom.point)
        For idx = 0 To pointList.Count - 1
            ' Only idx from 4 upward is tested, so the first four points are never removed.
            If idx > 3 Then

                Dim addedElevation As Boolean = False
                Dim addedAngle As Boolean = False
                Dim addedDistance As Boolean = False

                Dim pt2 As BELVETECGeom.point = pointList.Item(idx)
                Dim pt1 As BELVETECGeom.point = pointList.Item(idx - 1)
                Dim pt0 As BELVETECGeom.point
                ' A loop local declared without an initializer keeps its value between iterations
                ' in VB. So pt0 is read from the list only on the first pass. After a removal it
                ' stays where it was; otherwise the Else branch resets it.
                If pt0 Is Nothing Then pt0 = pointList.Item(idx - 2)


                Dim seg1 As New Segment3D(New Point3D(pt0.X, pt0.Y, pt0.Z), New Point3D(pt2.X, pt2.Y, pt2.Z))
                Dim seg2 As New Segment3D(New Point3D(pt0.X, pt0.Y, pt0.Z), New Point3D(pt1.X, pt1.Y, pt1.Z))

                '' ELEVATION
                ' get the 2 dz:
                Dim dz1 As Double = Math.Abs(pt2.Z - pt0.z)
                ' Example: pt0.Z = 10.00, pt1.Z = 10.02, pt2.Z = 10.05 gives dz1 = 0.05 and dz2 =
                ' 0.02. The difference of 0.03 passes an elevationWeed of 0.05.
                Dim dz2 As Double = Math.Abs(pt1.z - pt0.z)

                ' this is a potential candidate for removal 
                If Math.Abs(dz1 - dz2) < elevationWeed Then addedElevation = True

                ''ANGLES

                Dim dx1 As Single = CSng(seg1.P1.X - seg1.P0.X)
                Dim dy1 As Single = CSng(seg1.P1.Y - seg1.P0.Y)
                Dim radAngle1 As Double = System.Math.Atan2(dy1, dx1)
                Dim degAnglr1 As Double = radAngle1 * 180.0 / Math.PI

                Dim dx2 As Single = CSng(seg2.P1.X - seg2.P0.X)
                Dim dy2 As Single = CSng(seg2.P1.Y - seg2.P0.Y)
                Dim radAngle2 As Double = System.Math.Atan2(dy2, dx2)
                Dim degAnglr2 As Double = radAngle2 * 180.0 / Math.PI

                ' Compares the plan bearing of pt0→pt2 with that of pt0→pt1 in degrees. A smaller
                ' difference means pt1 sits closer to the straight line.
                If Math.Abs(degAnglr1 - degAnglr2) < angleWeed Then addedAngle = True

                ''DISTANCES
                If seg1.Length < distanceWeed Then addedDistance = True

                If addedAngle And addedElevation And addedDistance Then
                    ' The point is tagged before it is queued, so other holders of the same object
                    ' can see it was dropped.
                    pt1.code = "REMOVED"
                    pointsToRemove.Add(pt1)
                Else
                    pt0 = pointList.Item(idx - 2)
                End If
            End If
        Next
        For Each pt In pointsToRemove
            pointList.Remove(pt)
        Next

    End Sub
    Public Shared Function Populate3dObjects() As List(Of String)
        Try
            Dim ObjectStyleList As New List(Of String)

            For Each ObjectStyle As SolmeFenObject In AJEBclsVisObjects.ObjectList
                ' Only the file name is kept, so objects from different folders with the same file
                ' name collapse to one entry.
                Dim os = IO.Path.GetFileName(ObjectStyle.Filename)
                If ObjectStyleList.Contains(os) = False Then
                    ObjectStyleList.Add(os)
                End If
            Next
            Return ObjectStyleList

        Catch ex As Exception

        End Try
    End Function
    Public Shared Sub PopulateLabelStylesCombo(ByRef myCombo As ComboBox, Optional ByVal defaultStyle As String = "")
        Try
            '      'populate the list with svl files in the designated directory
            Dim firstPass As Integer
            Dim path As String = zdat.filePaths.commonFolder & "Visualisation\Label Styles\"

            Dim di As New IO.DirectoryInfo(path)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            firstPass = 0
            myCombo.Items.Clear()
            For Each fi In aryFi
                If fi.Name.Length > 4 Then
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                    If firstPass = 0 Then
                        ' defaultStyle is applied only if at least one style file qualifies. It is
                        ' set as Text even when it is not among the items.
                        If defaultStyle = "" Then
                            myCombo.Text = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        Else
                            myCombo.Text = defaultStyle
                        End If

                        firstPass = 1
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub PopulateLabelStylesDGV(ByRef myCombo As DataGridViewComboBoxCell)
        Try
            '      'populate the list with svl files in the designated directory
            Dim firstPass As Integer
            Dim path As String = zdat.filePaths.commonFolder & "Visualisation\Label Styles\"

            Dim di As New IO.DirectoryInfo(path)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            firstPass = 0

            myCombo.Items.Clear()
            For Each fi In aryFi
                If fi.Name.Length > 4 Then
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                    If firstPass = 0 Then
                        myCombo.Value = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        firstPass = 1
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub PopulateStringListCombo(ByRef myCombo As ComboBox, Optional ByVal addBlank As Boolean = False)
        LANTERIXApi.PopulateControls.PopulateStringListCombo(myCombo, addBlank)
    End Sub
    Public Shared Sub PopulateSightStylesDGV(ByRef myCombo As DataGridViewComboBoxCell)


        Dim newSsStyle As SightStyle
        newSsStyle = New SightStyle
        Try
            '      'populate the list with svl files in the designated directory
            Dim path As String
            path = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"

            Dim di As New IO.DirectoryInfo(path)
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo

            Dim firstPass As Integer

            myCombo.Items.Clear()
            ' No entry is preselected here, unlike the other grid cell fillers.
            For Each fi In aryFi
                If fi.Name.Length > 4 Then
                    myCombo.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    Public Shared Sub PopulateRoadListCombo(ByRef myCombo As ComboBox)
        LANTERIXApi.PopulateControls.PopulateRoadListCombo(myCombo)
    End Sub
    Public Shared Sub PopulateCodeListCombo(ByRef myCombo As ComboBox)
        LANTERIXApi.PopulateControls.PopulateCodeListCombo(myCombo)
    End Sub
    Public Shared Sub PopulateSurfaceListCombo(ByRef myCombo As ComboBox, ByVal LANTERIXOnly As Boolean)
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(myCombo, LANTERIXOnly)

    End Sub
    Public Shared Sub PopulateAlignmentListCombo(ByRef myCombo As ComboBox, Optional ByVal addBlank As Boolean = False)
        LANTERIXApi.PopulateControls.PopulateAlignmentListCombo(myCombo)

        ' The blank entry is appended after the list is filled, so it ends up last.
        If addBlank Then
            myCombo.Items.Add("")

        End If

    End Sub
    ''' <summary>
    ''' Returns True when the triangle must be kept. A triangle whose three vertices share one level
    ''' is always kept. Any exception falls through and returns False.
    ''' </summary>
    Public Shared Function SimplifyInclude(ByVal V1 As Point3D, ByVal V2 As Point3D, ByVal V3 As Point3D, ByVal UseLevelDifference As Boolean, ByVal LevelDifference As Double, ByVal Grade As Double) As Boolean
        'This function will check if the three vertices defining a triangle require to be included based on their variance
        'If the variance values are small, no other points will be included. It's also possible to tell the routine to maintain the original level between vertices or the slope between vertices (sge1/Grade to 1).

        Try

            'Determine the variance between the elevation of the three points
            Dim d1 As Double = Math.Abs(CDbl(V1.Z - V2.Z))
            Dim d2 As Double = Math.Abs(CDbl(V2.Z - V3.Z))
            Dim d3 As Double = Math.Abs(CDbl(V3.Z - V1.Z))

            'Determine the average variance
            Dim varE As Double = (d1 + d2 + d3) / 3

            'Determine the slope

            Dim au As New BELVETECUtilities
            If varE = 0 Then
                Return True
            End If

            If UseLevelDifference Then
                'Check the variance against the level difference constraint
                If varE > LevelDifference Then
                    Return True
                Else
                    Return False
                End If
            Else
                'Check the variance against the Slope constraint
                Dim slope As Double = au.GetTriangleSlope(V1, V2, V3) * 100 'this will return a figure represented as 1/x, we need to multiply by 100 to obtain to 1 to x format 
                ' Multiplying by 100 turns rise over run into percent: a 0.05 slope becomes 5 and
                ' is compared against Grade in the same unit.
                If slope = 0 Then
                    Return True
                End If
                If slope > Grade Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Plan distance only; Z is ignored.
    ''' </summary>
    Public Shared Function DistanceBetweenPoints(ByVal p As Point3D, ByVal q As Point3D) As Double
        Dim xDiff As Double = p.X - q.X
        Dim yDiff As Double = p.Y - q.Y

        Dim res As Double = Math.Sqrt(xDiff * xDiff + yDiff * yDiff)

        Return res

    End Function
    Public Shared Function DistanceBetweenPoints(ByVal p As BELVETECGeom.point, ByVal q As BELVETECGeom.point) As Double
        Dim xDiff As Double = p.X - q.X
        Dim yDiff As Double = p.Y - q.Y

        Dim res As Double = Math.Sqrt(xDiff * xDiff + yDiff * yDiff)

        Return res

    End Function
    ''' <summary>
    ''' Sums the signed angles each edge subtends at (X, Y), closing the ring from the last vertex
    ''' back to the first. The list needs at least one vertex, because points(maxPoint) is read
    ''' before the loop. A repeated closing vertex adds a zero angle and changes nothing.
    ''' </summary>
    Public Function PointInPolygon(ByVal points As List(Of BELVETECGeom.point), ByVal X As Single, ByVal Y As Single) As Boolean
        ' Get the angle between the point and the
        ' first and last vertices.
        Dim maxPoint As Integer = points.Count - 1
        Dim totalAngle As Single = GetAngle( _
            CSng(points(maxPoint).X), CSng(points(maxPoint).Y), X, Y, _
            CSng(points(0).X), CSng(points(0).Y))

        ' Add the angles from the point
        ' to each other pair of vertices.
        For i As Integer = 0 To maxPoint - 1
            totalAngle += GetAngle( _
                CSng(points(i).X), CSng(points(i).Y), X, Y, _
                CSng(points(i + 1).X), CSng(points(i + 1).Y))
        Next i

        ' The total angle should be 2 * PI or -2 * PI if
        ' the point is in the polygon and close to zero
        ' if the point is outside the polygon.
        Return (Math.Abs(totalAngle) > 0.000001)
    End Function
    Public Function PointInPolygon(ByVal points As List(Of Point2D), ByVal X As Single, ByVal Y As Single) As Boolean
        ' Get the angle between the point and the
        ' first and last vertices.
        Dim maxPoint As Integer = points.Count - 1
        Dim totalAngle As Single = GetAngle( _
            CSng(points(maxPoint).X), CSng(points(maxPoint).Y), X, Y, _
            CSng(points(0).X), CSng(points(0).Y))

        ' Add the angles from the point
        ' to each other pair of vertices.
        For i As Integer = 0 To maxPoint - 1
            totalAngle += GetAngle( _
                CSng(points(i).X), CSng(points(i).Y), X, Y, _
                CSng(points(i + 1).X), CSng(points(i + 1).Y))
        Next i

        ' The total angle should be 2 * PI or -2 * PI if
        ' the point is in the polygon and close to zero
        ' if the point is outside the polygon.
        Return (Math.Abs(totalAngle) > 0.000001)
    End Function
    Private Function DotProduct(ByVal Ax As Single, ByVal Ay As Single, _
ByVal Bx As Single, ByVal By As Single, ByVal Cx As Single, ByVal Cy As Single) As Single
        ' Get the vectors' coordinates.
        Dim BAx As Single = Ax - Bx
        Dim BAy As Single = Ay - By
        Dim BCx As Single = Cx - Bx
        Dim BCy As Single = Cy - By

        ' Calculate the dot product.
        Return BAx * BCx + BAy * BCy
    End Function
    ' Return the cross product AB x BC.
    ' The cross product is a vector perpendicular to AB
    ' and BC having length |AB| * |BC| * Sin(theta) and
    ' with direction given by the right-hand rule.
    ' For two vectors in the X-Y plane, the result is a
    ' vector with X and Y components 0 so the Z component
    ' gives the vector's length and direction.
    Private Function CrossProductLength(ByVal Ax As Single, ByVal Ay As Single, _
     ByVal Bx As Single, ByVal By As Single, _
     ByVal Cx As Single, ByVal Cy As Single) As Single
        ' Get the vectors' coordinates.
        Dim BAx As Single = Ax - Bx
        Dim BAy As Single = Ay - By
        Dim BCx As Single = Cx - Bx
        Dim BCy As Single = Cy - By

        ' Calculate the Z coordinate of the cross product.
        Return BAx * BCy - BAy * BCx
    End Function

    ' Return the angle ABC.
    ' Return a value between PI and -PI.
    ' Note that the value is the opposite of what you might
    ' expect because Y coordinates increase downward.
    Private Function GetAngle(ByVal Ax As Single, ByVal Ay As Single, _
ByVal Bx As Single, ByVal By As Single, _
ByVal Cx As Single, ByVal Cy As Single) As Single
        ' Get the dot product.
        Dim dot_product As Single = DotProduct(Ax, Ay, Bx, By, Cx, Cy)

        ' Get the cross product.
        Dim cross_product As Single = CrossProductLength(Ax, Ay, Bx, By, Cx, Cy)

        ' Calculate the angle.
        Return ATan2(cross_product, dot_product)
    End Function

    ''' <summary>
    ''' Returns −π to π from the signs of opp and adj. When |adj| is under 0.0001 the magnitude is
    ''' fixed at π/2 whatever opp is. With opp = 0 and adj &lt; 0 the result is +π.
    ''' </summary>
    Private Function ATan2(ByVal opp As Single, ByVal adj As Single) As Single
        ' It's easy to get the angle when
        ' adj Is large compared to opp.
        Dim angle As Single

        If Math.Abs(adj) < 0.0001 Then
            angle = CSng(Math.PI / 2)
        Else
            angle = CSng(Math.Abs(Math.Atan(opp / adj)))
        End If

        ' Compare adj And opp To see which quadrant
        ' the result should be in.
        If adj < 0 Then angle = CSng(Math.PI - angle)
        If opp < 0 Then angle = -angle

        ' Return the result.
        Return angle
    End Function
    Private Sub gradientVector(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double,
                            ByRef xn As Double,
                            ByRef yn As Double,
                            ByRef zn As Double)

        ' Normal is (P2−P1) × (P3−P1). Example: (0,0,0), (1,0,0.05), (0,1,0) gives (−0.05, 0, 1).
        xn = (y2 - y1) * (z3 - z1) - (y3 - y1) * (z2 - z1)
        yn = (z2 - z1) * (x3 - x1) - (z3 - z1) * (x2 - x1)
        zn = (x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1)

        ' Flipped so zn is never negative, which makes the slope independent of vertex winding
        ' order.
        If zn < 0.0 Then
            zn = -zn
            xn = -xn
            yn = -yn
        End If

    End Sub
    Private Function calctriangleSlope(ByVal xn As Double, ByVal yn As Double, ByVal zn As Double) As Double
        Dim u As Double

        ' u / zn is the horizontal over the vertical part of the normal, i.e. rise over run. For
        ' the example above that is 0.05.
        u = Math.Sqrt((xn * xn) + (yn * yn))

        If zn = 0.0 Then
            ' A vertical face has no finite slope. This sentinel is negative, so the caller's
            ' grade test treats it as below any positive Grade.
            Return -1.0E+30
        End If
        Return u / zn
    End Function
    Public Function GetTriangleSlope(ByVal V1 As Point3D, ByVal V2 As Point3D, ByVal V3 As Point3D) As Double
        Dim Slope As Double
        Dim xn As Double
        Dim yn As Double
        Dim zn As Double

        gradientVector(V1.X, V1.Y, V1.Z, V2.X, V2.Y, V2.Z, V3.X, V3.Y, V3.Z, xn, yn, zn)
        Slope = calctriangleSlope(xn, yn, zn)
        Return Slope

    End Function
    ''' <summary>
    ''' Returns 0 with both near points at the crossing when the segments intersect. Otherwise it
    ''' returns the smallest of the four endpoint-to-other-segment distances. near_x1/near_y1 always
    ''' lie on segment 1 and near_x2/near_y2 on segment 2.
    ''' </summary>
    Public Shared Function DistBetweenSegments(ByVal X11 As Single, ByVal Y11 As Single, ByVal X12 As Single, ByVal Y12 As Single,
                                               ByVal X21 As Single, ByVal Y21 As Single, ByVal X22 As Single, ByVal Y22 As Single, ByRef near_x1 As Single, ByRef near_y1 As Single, ByRef near_x2 As Single, ByRef near_y2 As Single) As Single

        Dim dist As Single
        Dim X1, Y1 As Single
        Dim X2, Y2 As Single
        Dim test_dist As Single

        If SegmentsIntersect2(X11, Y11, X12, Y12, X21, Y21, X22, Y22, near_x1, near_y1) Then
            dist = 0.0
            near_x2 = near_x1
            near_y2 = near_y1

        Else
            ' Find the distance from P1 to segment 2.
            test_dist = DistToSegment(X11, Y11, X21, Y21, X22, Y22, X2, Y2)
            ' Starting value sits just under the Single maximum (about 3.4E+38), so the first
            ' finite test distance always replaces it.
            dist = 1.0E+38
            If (test_dist < dist) Then
                dist = test_dist
                near_x1 = X11
                near_y1 = Y11
                near_x2 = X2
                near_y2 = Y2
            End If

            ' Find the distance from P2 to segment 2.
            test_dist = DistToSegment(X12, Y12, X21, Y21, X22, Y22, X2, Y2)
            If (test_dist < dist) Then
                dist = test_dist
                near_x1 = X12
                near_y1 = Y12
                near_x2 = X2
                near_y2 = Y2
            End If

            ' Find the distance from P3 to segment 1.
            test_dist = DistToSegment(X21, Y21, X11, Y11, X12, Y12, X2, Y2)
            If (test_dist < dist) Then
                dist = test_dist
                near_x1 = X2
                near_y1 = Y2
                near_x2 = X21
                near_y2 = Y21
            End If

            ' Find the distance from P4 to segment 1.
            test_dist = DistToSegment(X22, Y22, X11, Y11, X12, Y12, X2, Y2)
            If (test_dist < dist) Then
                dist = test_dist
                near_x1 = X2
                near_y1 = Y2
                near_x2 = X22
                near_y2 = Y22
            End If
        End If

        Return dist

    End Function
    Public Shared Function SegmentsIntersect2(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single,
                                              ByVal A1 As Single, ByVal B1 As Single, ByVal A2 As Single, ByVal B2 As Single, ByRef intersect_x As Single, ByRef intersect_y As Single) As Boolean
        ' Get the segments' parameters.
        Dim dx12 As Single = X2 - X1
        Dim dy12 As Single = Y2 - Y1

        Dim dx34 As Single = A2 - A1
        Dim dy34 As Single = B2 - B1

        ' The exact-zero test only catches exactly parallel lines. Collinear overlapping segments
        ' also land here and are reported as not intersecting.
        If (dx34 * dy12 - dy34 * dx12) = 0 Then
            ' The lines are parallel (or close enough to it).
            SegmentsIntersect2 = False
        Else
            ' Solve for t1 and t2
            Dim t1 As Single
            ' t2 is the position along segment 2 and t1 along segment 1. The two denominators are
            ' negatives of each other.
            Dim t2 As Single = (dx12 * (B1 - Y1) + dy12 * (X1 - A1)) / (dx34 * dy12 - dy34 * dx12)
            t1 = (dx34 * (Y1 - B1) + dy34 * (A1 - X1)) / (dy34 * dx12 - dx34 * dy12)

            ' The segments intersect if t1 And t2 are between 0 And 1.
            If (t2 >= 0.0) And (t2 <= 1.0) And (t1 >= 0.0) And (t1 <= 1.0) Then
                ' The segments intersect.
                SegmentsIntersect2 = True
                intersect_x = X1 + t1 * dx12
                intersect_y = Y1 + t1 * dy12
            Else
                ' The segments don't intersect.

                SegmentsIntersect2 = False
            End If
        End If

    End Function
    Public Shared Function DistToSegment(
            ByVal px As Single, ByVal py As Single,
            ByVal X1 As Single, ByVal Y1 As Single,
            ByVal X2 As Single, ByVal Y2 As Single,
            ByRef near_x As Single, ByRef near_y As Single
        ) As Single

        ' See how far along the line the point is.
        Dim dx As Single = CSng(X2 - X1)
        Dim dy As Single = CSng(Y2 - Y1)

        ' See if this is a degenerate line.
        If (dx = 0) And (dy = 0) Then
            ' Calculate the distance to one end of the segment
            dx = px - X1
            dy = py - Y1

            ' Save and return the distance.
            near_x = X1
            near_y = Y1
            Return CSng(Math.Sqrt(dx * dx + dy * dy))
        End If

        ' Calculate the projected position along the line.
        ' If t < 0, the nearest point is P1.
        ' If t > 1, the nearest point is P2.
        ' Otherwise, the nearest point is between P1 and P2.
        Dim t As Single = ((px - X1) * dx + (py - Y1) * dy) / CSng((dx * dx + dy * dy))
        If (t < 0) Then
            ' Use P1
            dx = px - X1
            dy = py - Y1

            ' Save and return the distance and point.
            near_x = X1
            near_y = Y1
        ElseIf (t > 1) Then
            ' Use P2
            dx = px - X2
            dy = py - Y2

            ' Save and return the distance and point.
            near_x = X2
            near_y = Y2
        Else
            ' Projects onto the segment.
            near_x = X1 + t * dx
            near_y = Y1 + t * dy
            dx = px - near_x
            dy = py - near_y
        End If

        ' Save and return the distance.
        Return CSng(Math.Sqrt(dx * dx + dy * dy))

    End Function
    Public Shared Function DistanceBetween(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As Single

        Dim dist As Single = CSng(Math.Sqrt(Math.Pow(Math.Abs(X2 - X1), 2) + Math.Pow(Math.Abs(Y2 - Y1), 2)))

        Dim distx As Single = Math.Abs(X2 - X1)
        Dim disty As Single = Math.Abs(Y2 - Y1)

        dist = Math.Abs(distx * distx + disty * disty)
        Return dist
    End Function
    Public Shared Sub convertC3DSurfaceToLANTERIX(ByVal surfaceName As String)
        Try

            ' Settings are re-read first so the X/Y transforms below are current. Z is never
            ' shifted.
            BELVETECVisLocalMVSettings.read(zdat.filePaths.datafolder & "modelViewer.dat")
            Dim sradSurface As katoSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(surfaceName, False, True)
            Dim pointList As New List(Of BELVETECGeom.point)

            ' Each triangle adds its three corners in V1, V2, V3 order and shared vertices are
            ' repeated. The list length is always three times the triangle count, which the
            ' surface creation call receives as consecutive triples.
            For Each tri As IndexTriangle In sradSurface.eyeShotMesh.Triangles
                Dim pt1 As Point3D = sradSurface.eyeShotMesh.Vertices(tri.V1)
                Dim pt2 As Point3D = sradSurface.eyeShotMesh.Vertices(tri.V2)
                Dim pt3 As Point3D = sradSurface.eyeShotMesh.Vertices(tri.V3)

                pointList.Add(New BELVETECGeom.point(pt1.X + BELVETECVisLocalMVSettings.XTransform, pt1.Y + BELVETECVisLocalMVSettings.YTransform, pt1.Z))
                pointList.Add(New BELVETECGeom.point(pt2.X + BELVETECVisLocalMVSettings.XTransform, pt2.Y + BELVETECVisLocalMVSettings.YTransform, pt2.Z))
                pointList.Add(New BELVETECGeom.point(pt3.X + BELVETECVisLocalMVSettings.XTransform, pt3.Y + BELVETECVisLocalMVSettings.YTransform, pt3.Z))
            Next
            LANTERIXApi.Utilities.CreateLANTERIXSurface("LANTERIX-", surfaceName, pointList)
        Catch ex As Exception
        End Try
    End Sub

End Class
