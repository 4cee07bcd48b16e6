' Holds one paste-surface definition: an ordered list of source surface names plus the boundary,
' merge, code and stacking options used to combine them. setToForm and setFromForm copy these
' values to and from the paste-surfaces form. buildSurface converts each named source surface,
' merges them into the first one, compacts and shifts the merged mesh, and creates a new surface
' from it. The manager file stores and reloads these fields line by line.
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics

Public Class BELVETECPastedSurface

    Public name As String
    Public stackedSurfaceMode As Boolean = True
    Public autoBoundary As Boolean = True
    Public allBoundariesHide As Boolean = False
    Public edgeMethod As Boolean = True
    Public dontMergeSurfaces As Boolean = False
    ''' <summary>
    ''' Source surface names, in order; the first one that converts successfully becomes the base
    ''' that the others are merged into.
    ''' </summary>
    Public surfaceList As New List(Of String)
    ''' <summary>
    ''' Stored with plain X and Y only, and passed to the merged surface as its showPoints.
    ''' </summary>
    Public showPoints As New List(Of point)
    Public applyCodes As Boolean = True
    Public GUID As String

    Public Sub New()
        ' A new GUID is made on each construction, and the file readers then overwrite it with the
        ' saved one.
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Sub New(name As String, treatAllBoundariesAsHide As Boolean, edgeMethod As Boolean, dontMergeSurfaces As Boolean, autoBDY As Boolean, surfaceList As List(Of String))
        Me.name = name
        Me.allBoundariesHide = treatAllBoundariesAsHide
        Me.edgeMethod = edgeMethod
        ' Stores the caller's list object itself, so setFromForm, which clears and refills
        ' surfaceList, also changes the caller's list.
        Me.surfaceList = surfaceList
        Me.dontMergeSurfaces = dontMergeSurfaces
        autoBoundary = autoBDY
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub
    Public Sub setToForm(ByRef curForm As AJEBfrmPasteSurfaces)
        curForm.txtName.Text = name
        curForm.chkTreatBoundariesAsHide.Checked = allBoundariesHide
        curForm.chkEdgeMethod.Checked = edgeMethod
        curForm.chkDontMergeSurfaces.Checked = dontMergeSurfaces
        curForm.chkApplyCodesToTriangles.Checked = applyCodes
        curForm.chkStackedSurfaceMode.Checked = stackedSurfaceMode
        curForm.chkAutoBdy.Checked = autoBoundary
        curForm.lstSurfaceOrder.Items.Clear()
        ' The boundary grid is emptied and not refilled here; only the surface order list is
        ' loaded.
        curForm.dgvBoundaryList.Rows.Clear()
        For Each i As String In surfaceList
            curForm.lstSurfaceOrder.Items.Add(i)
        Next
    End Sub
    Public Sub setFromForm(ByVal curForm As AJEBfrmPasteSurfaces)
        name = curForm.txtName.Text
        allBoundariesHide = curForm.chkTreatBoundariesAsHide.Checked
        edgeMethod = curForm.chkEdgeMethod.Checked
        dontMergeSurfaces = curForm.chkDontMergeSurfaces.Checked
        applyCodes = curForm.chkApplyCodesToTriangles.Checked
        stackedSurfaceMode = curForm.chkStackedSurfaceMode.Checked
        autoBoundary = curForm.chkAutoBdy.Checked

        ' The list is rebuilt in list-box order, which sets the merge order and chooses the base
        ' surface.
        surfaceList.Clear()

        For Each i As String In curForm.lstSurfaceOrder.Items
            surfaceList.Add(i)
        Next
    End Sub
    Public Sub buildSurface()
        Dim kSurface As New List(Of katoSurface)
        Dim surfaceMappingDictionary As New Dictionary(Of String, String)

        ' The shared manager's items are cleared before each build.
        jalvotecSurfaceManager.items.Clear()
        Try
            For Each s As String In surfaceList
                ' The name alone decides which converter is used; a conversion that returns
                ' Nothing is skipped, and an exception ends the loop while keeping the surfaces
                ' already added.
                If zdat.mysurface.iscivil3d(s) Then
                    Dim newSurface As katoSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(s, allBoundariesHide, edgeMethod, True, True)
                    If IsNothing(newSurface) = False Then kSurface.Add(newSurface)
                Else
                    Dim newSurface As katoSurface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(s, allBoundariesHide, edgeMethod, True, True)
                    If IsNothing(newSurface) = False Then kSurface.Add(newSurface)
                End If
            Next
        Catch ex As Exception

        End Try

        Dim pointList As New List(Of point)

        If applyCodes Then
            For Each jalvotec As katoSurface In kSurface
                For i As Integer = 0 To jalvotec.pointList.Count - 1
                    Dim tempCode As String = ""
                    If IsNothing(jalvotec.codeList) Then jalvotec.codeList = New List(Of String)
                    ' Codes are taken only from surfaces that have a non-empty codeList, matched
                    ' by index to pointList, so such a surface needs one code for each point.
                    If jalvotec.codeList.Count <> 0 Then
                        tempCode = jalvotec.codeList(i)
                        pointList.Add(New point(jalvotec.pointList(i).X, jalvotec.pointList(i).Y, jalvotec.pointList(i).Z, tempCode))
                    End If
                Next
            Next
            ' The coded points are placed in the KD tree so that merged vertices can look up their
            ' code by position later.
            BELVETECUtilities.addPointsToKDTree(pointList, False)
        End If


        ' The merged output is created only when at least two surfaces converted; with zero or
        ' one, nothing is created.
        If kSurface.Count > 1 Then
            Dim mainJalvotec As katoSurface = kSurface(0) 'pick first surface
            For k As Integer = 1 To kSurface.Count - 1
                mainJalvotec.combinedSurfaceListGUID.Add(kSurface(k).surfaceGUID)
            Next
            mainJalvotec.boundaryMergeMethod = dontMergeSurfaces
            mainJalvotec.showPoints = showPoints
            mainJalvotec.autoBoundary = autoBoundary
            ' The options are copied onto the base surface first, because updateCombinedSurface
            ' reads them while it rebuilds eyeShotMesh.
            mainJalvotec.updateCombinedSurface(True, stackedSurfaceMode)

            Dim myNewPoints As New List(Of point)
            Dim myNewTriangles As New List(Of triangle)
            Dim oldIndexToNewIndexMap As New Dictionary(Of Integer, Integer)
            Dim usedVertexIndices As New HashSet(Of Integer)

            ' Only vertices that some triangle uses are kept, which drops loose points from the
            ' merged mesh.
            For Each tri In mainJalvotec.eyeShotMesh.Triangles

                usedVertexIndices.Add(tri.V1)
                usedVertexIndices.Add(tri.V2)
                usedVertexIndices.Add(tri.V3)
            Next

            Dim newIndex As Integer = 0

            ' Sorted old indices are renumbered from 0 and keep their relative order. For example,
            ' used vertices 2, 5 and 9 become 0, 1 and 2, so triangle (5, 2, 9) becomes (1, 0, 2).
            For Each oldIndex As Integer In usedVertexIndices.OrderBy(Function(x) x)

                Dim oldVertex = mainJalvotec.eyeShotMesh.Vertices(oldIndex)


                Dim codeName As String = "ZZZZ"

                If applyCodes Then
                    ' Takes the code of the first tree point within 0.0001 of the vertex in plan;
                    ' if none is found, the vertex keeps "ZZZZ".
                    Dim myList As List(Of point) = BELVETECUtilities.getPointsFromKDTree(New point(oldVertex.X, oldVertex.Y), 0.0001)
                    If IsNothing(myList) = False Then
                        If myList.Count > 0 Then
                            codeName = myList(0).code
                        End If
                    End If
                End If
                ' Only X and Y are shifted by the local transform; Z is copied unchanged.
                Dim X As Double = oldVertex.X + BELVETECVisLocalMVSettings.XTransform
                Dim Y As Double = oldVertex.Y + BELVETECVisLocalMVSettings.YTransform
                Dim Z As Double = oldVertex.Z
                myNewPoints.Add(New point(X, Y, Z, codeName))
                oldIndexToNewIndexMap.Add(oldIndex, newIndex)
                newIndex += 1
            Next

            For Each tri In mainJalvotec.eyeShotMesh.Triangles

                Dim p1 As Integer = oldIndexToNewIndexMap(tri.V1)
                Dim p2 As Integer = oldIndexToNewIndexMap(tri.V2)
                Dim p3 As Integer = oldIndexToNewIndexMap(tri.V3)

                myNewTriangles.Add(New triangle(p1, p2, p3))
            Next

            Dim mySurfaceName As String = name

            Dim jj As Boolean = False

            ' The output surface is named from this definition's name and the "PST-" prefix, and
            ' it is given the remapped triangles directly.
            LANTERIXApi.Utilities.CreateLANTERIXSurface("PST-", mySurfaceName, myNewPoints, False, False, jj, "Standard", Nothing, Nothing, myNewTriangles)

        End If

    End Sub
    ''' <summary>
    ''' Turns each distinct triangle edge into one breakline, keyed with the smaller index first so
    ''' that shared edges are not added twice. For example, triangles (1,2,3) and (3,2,4) give 1|2,
    ''' 1|3 and 2|3, then 3|4 and 2|4, which makes five breaklines.
    ''' </summary>
    Private Function prepareBreaklines(myTriangles As List(Of triangle)) As List(Of breakline)

        Dim breaklines As New List(Of breakline)
        Dim edgeDictionary As New Dictionary(Of String, edge)

        ' Loop through each triangle and extract its edges
        For Each triangle As triangle In myTriangles
            ' Sort the vertex indices of each edge to avoid duplicate lines in reverse direction

            Dim edgeKey1 As String
            ' The key puts the lower index first, so (7,3) and (3,7) both become "3|7", while the
            ' breakline keeps the triangle's own vertex order.
            If triangle.V1 < triangle.V2 Then
                edgeKey1 = triangle.V1 & "|" & triangle.V2
            Else
                edgeKey1 = triangle.V2 & "|" & triangle.V1
            End If

            Dim edgeKey2 As String
            If triangle.V1 < triangle.V3 Then
                edgeKey2 = triangle.V1 & "|" & triangle.V3
            Else
                edgeKey2 = triangle.V3 & "|" & triangle.V1
            End If


            Dim edgeKey3 As String
            If triangle.V2 < triangle.V3 Then
                edgeKey3 = triangle.V2 & "|" & triangle.V3
            Else
                edgeKey3 = triangle.V3 & "|" & triangle.V2
            End If

            ' Check if the edge already exists in the dictionary


            If Not edgeDictionary.ContainsKey(edgeKey1) Then
                ' If not, add it to the dictionary and create a corresponding breakline
                Dim edgeA As New edge(triangle.V1, triangle.V2)
                edgeDictionary.Add(edgeKey1, edgeA)
                breaklines.Add(New breakline(triangle.V1, triangle.V2))
            End If

            If Not edgeDictionary.ContainsKey(edgeKey2) Then
                ' If not, add it to the dictionary and create a corresponding breakline
                Dim edgeB As New edge(triangle.V1, triangle.V3)
                edgeDictionary.Add(edgeKey2, edgeB)
                breaklines.Add(New breakline(triangle.V1, triangle.V3))
            End If

            If Not edgeDictionary.ContainsKey(edgeKey3) Then
                ' If not, add it to the dictionary and create a corresponding breakline
                Dim edgeC As New edge(triangle.V2, triangle.V3)
                edgeDictionary.Add(edgeKey3, edgeC)
                breaklines.Add(New breakline(triangle.V2, triangle.V3))
            End If

        Next

        Return breaklines
    End Function
End Class
