Imports devDept.Eyeshot.Entities

''' <summary>
''' The Model Viewer's point cloud: a FastPointCloud (packed X, Y, Z in PointArray and R, G, B in
''' ColorArray) that can be thinned by voxel centroids and whose selected points can be removed.
''' </summary>
Public Class MyFastPointCloud
    Inherits FastPointCloud

    Private viewport As devDept.Eyeshot.Control.Design

    ''' <summary>Indices of the selected points; the whole cloud counts when the entity itself is selected.</summary>
    Public SelectedPoints As New HashSet(Of Integer)

    Public Sub New(cloud As FastPointCloud, myVP As devDept.Eyeshot.Control.Design)
        MyBase.New(cloud)
        viewport = myVP
        LineWeightMethod = colorMethodType.byEntity
        LineWeight = 1
    End Sub

    Public ReadOnly Property CustomSelected As Boolean
        Get
            Return Selected Or SelectedPoints.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Polygon selection takes the cloud's points that show inside the polygon, not the cloud as a whole.
    ''' </summary>
    Protected Overrides Function InsideOrCrossingScreenPolygon(data As devDept.Eyeshot.Control.ScreenPolygonParams) As Boolean
        For i As Integer = 0 To PointArray.Length \ 3 - 1
            If data.Contains(New devDept.Geometry.Point3D(PointArray(3 * i), PointArray(3 * i + 1), PointArray(3 * i + 2))) Then SelectedPoints.Add(i)
        Next
        Return False
    End Function

    Public Sub Unselect()
        SelectedPoints.Clear()
        Selected = False
    End Sub

    ''' <summary>
    ''' Replaces the points in each cube of side voxelSize by their centroid (and mean colour).
    ''' For example, with voxel 1 the points (0.2, 0.2, 0) and (0.6, 0.4, 0) become (0.4, 0.3, 0).
    ''' </summary>
    Public Sub CentroidDownsampling(voxelSize As Double)
        If voxelSize <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(voxelSize))
        Dim cells As New Dictionary(Of Tuple(Of Long, Long, Long), Double())
        Dim order As New List(Of Tuple(Of Long, Long, Long))
        For i As Integer = 0 To PointArray.Length \ 3 - 1
            Dim key = Tuple.Create(CLng(Math.Floor(PointArray(3 * i) / voxelSize)), CLng(Math.Floor(PointArray(3 * i + 1) / voxelSize)), CLng(Math.Floor(PointArray(3 * i + 2) / voxelSize)))
            Dim sums As Double() = Nothing
            If Not cells.TryGetValue(key, sums) Then
                sums = New Double(6) {}
                cells.Add(key, sums)
                order.Add(key)
            End If
            For k As Integer = 0 To 2
                sums(k) += PointArray(3 * i + k)
                If ColorArray IsNot Nothing AndAlso ColorArray.Length > 3 * i + k Then sums(3 + k) += ColorArray(3 * i + k)
            Next
            sums(6) += 1
        Next
        Dim newPoints(order.Count * 3 - 1) As Single
        Dim newColours(order.Count * 3 - 1) As Byte
        For c As Integer = 0 To order.Count - 1
            Dim sums = cells(order(c))
            For k As Integer = 0 To 2
                newPoints(3 * c + k) = CSng(sums(k) / sums(6))
                newColours(3 * c + k) = CByte(Math.Round(sums(3 + k) / sums(6)))
            Next
        Next
        PointArray = newPoints
        If ColorArray IsNot Nothing Then ColorArray = newColours
        SelectedPoints.Clear()
    End Sub

    ''' <summary>
    ''' Removes the selected points (all of them when the entity is selected as a whole).
    ''' </summary>
    Public Sub DeletePoints()
        If Selected Then
            PointArray = New Single() {}
            If ColorArray IsNot Nothing Then ColorArray = New Byte() {}
        ElseIf SelectedPoints.Count > 0 Then
            Dim keep = Enumerable.Range(0, PointArray.Length \ 3).Where(Function(i) Not SelectedPoints.Contains(i)).ToList()
            Dim points = PointArray, colours = ColorArray
            PointArray = keep.SelectMany(Function(i) {points(3 * i), points(3 * i + 1), points(3 * i + 2)}).ToArray()
            If colours IsNot Nothing Then ColorArray = keep.SelectMany(Function(i) {colours(3 * i), colours(3 * i + 1), colours(3 * i + 2)}).ToArray()
        End If
        Unselect()
    End Sub
End Class
