' Collects the sides of index triangles in a dictionary keyed by each side's key, drops sides
' recorded more than once, then chains the remaining segments into point loops. Callers add
' triangles with addTriangle, may call removeCommonSidesCall1, then call joinUpCall2, which reads
' sidelist2 and returns lists of vertex indices.
Imports devDept.Geometry
Public Class AJEBclsPolygonFromTriangles2
    Public sidelist2 As Dictionary(Of String, AJEBclsPolygonFromTriangles1)
    Public Sub New()
        sidelist2 = New Dictionary(Of String, AJEBclsPolygonFromTriangles1)
    End Sub
    'return the three points forming this triangle
    'with the first point repeated at the end
    'making it possible to cycle them as
    'line segments
    Private Sub returnVertices(ByVal curTriangle As IndexTriangle, ByVal pts() As Integer)
        ' Only slots 1 to 4 are used and slot 0 is left alone, so pts needs an upper bound of at
        ' least 4.
        pts(1) = curTriangle.V1
        pts(2) = curTriangle.V2
        pts(3) = curTriangle.V3
        pts(4) = pts(1)
    End Sub
    Public Sub addTriangle(ByVal curTriangle As IndexTriangle, ByVal triIndex As Integer)
        Dim pts(4) As Integer
        ' bclsSide is a scratch object used only to build keys; each dictionary entry gets its own
        ' new object, so the scratch is never stored.
        Dim bclsSide As New AJEBclsPolygonFromTriangles1, sidekey As String
        Dim curSide As AJEBclsPolygonFromTriangles1
        Me.returnVertices(curTriangle, pts)
        For i As Integer = 1 To 3
            bclsSide.p1 = pts(i)
            bclsSide.p2 = pts(i + 1)
            sidekey = bclsSide.makeKey
            ' A side met again, from this or another triangle, is appended to the existing entry,
            ' so that entry's segment count shows how often the key was seen.
            If sidelist2.ContainsKey(sidekey) Then
                curSide = sidelist2(sidekey)
                curSide.addSide(triIndex, bclsSide.p1, bclsSide.p2)
            Else
                curSide = New AJEBclsPolygonFromTriangles1
                curSide.addSide(triIndex, bclsSide.p1, bclsSide.p2)
                sidelist2.Add(sidekey, curSide)
            End If
        Next
    End Sub
    Public Function sideExists(ByVal p1 As Integer, ByVal p2 As Integer) As Boolean
        Dim curSide As New AJEBclsPolygonFromTriangles1, curSideKey As String
        curSide.p1 = p1
        curSide.p2 = p2
        curSideKey = curSide.makeKey
        If sidelist2.ContainsKey(curSideKey) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub removeCommonSidesCall1()  'dictionary version
        Dim deletekeyslist As New List(Of String)
        ' Keys are gathered first and removed afterwards because a Dictionary cannot be changed
        ' while it is being enumerated.
        For Each curSide In sidelist2
            If curSide.Value.sideList1.Count > 1 Then deletekeyslist.Add(curSide.Key)
        Next
        For Each key1 In deletekeyslist
            sidelist2.Remove(key1)
        Next
    End Sub
    Public Function joinUpCall2() As List(Of AJEBclsPolygonFromTriangles3)
        Dim lo, hi, nextpt, startpt As Integer, ptlist As List(Of Integer)
        Dim allPolygonsList As List(Of AJEBclsPolygonFromTriangles3), curpolygon As AJEBclsPolygonFromTriangles3
        Dim ptHash As New Dictionary(Of Integer, List(Of Integer))
        joinUpCall2 = Nothing
        If sidelist2.Count = 0 Then Exit Function
        ' Each segment is added in both directions, so ptHash is a symmetric adjacency map:
        ' segments 1-2 and 2-3 give 1:[2], 2:[1,3], 3:[2].
        For Each curSide In sidelist2
            For Each curSegment In curSide.Value.sideList1
                curSegment.returnLoHi(lo, hi)
                If ptHash.ContainsKey(lo) = True Then
                    ptlist = ptHash(lo)
                    ptlist.Add(hi)
                Else
                    ptlist = New List(Of Integer)
                    ptlist.Add(hi)
                    ptHash.Add(lo, ptlist)
                End If
                If ptHash.ContainsKey(hi) Then
                    ptlist = ptHash(hi)
                    ptlist.Add(lo)
                Else
                    ptlist = New List(Of Integer)
                    ptlist.Add(lo)
                    ptHash.Add(hi, ptlist)
                End If
            Next
        Next
        allPolygonsList = New List(Of AJEBclsPolygonFromTriangles3)
        curpolygon = New AJEBclsPolygonFromTriangles3
        allPolygonsList.Add(curpolygon)
        ' lo still holds the low end of the last segment seen in the loop above, and that point
        ' starts the first polygon.
        ptlist = ptHash(lo)
        curpolygon.polygon.Add(lo)
        startpt = lo
        curpolygon.polygon.Add(ptlist(0))
        ptlist.RemoveAt(0)
        If ptlist.Count = 0 Then ptHash.Remove(lo)
        Dim finished As Boolean, fillingInDangles As Boolean
        finished = False
        fillingInDangles = False
        Do Until finished
            nextpt = curpolygon.lastPt
            If ptHash.ContainsKey(nextpt) Then
                ptlist = ptHash(nextpt)
                ' Removing startpt drops the back-link of the edge just walked so it is not taken
                ' again: with 1:[2], 2:[1,3], after 1->2 the list for 2 becomes [3] and 3 is
                ' appended.
                ptlist.Remove(startpt)
                startpt = nextpt
                If ptlist.Count = 0 Then
                    ptHash.Remove(nextpt)
                Else
                    curpolygon.polygon.Add(ptlist(0))
                    ptlist.RemoveAt(0)
                    If ptlist.Count = 0 Then
                        ptHash.Remove(nextpt)
                    End If
                End If
            Else
                fillingInDangles = True
                ' The current chain ends when its last point has no neighbours left; any leftover
                ' entries start a new polygon.
                If ptHash.Count = 0 Then
                    finished = True
                Else
                    For Each keyvaluePair In ptHash
                        nextpt = keyvaluePair.Value(0)
                        Exit For
                    Next
                    curpolygon = New AJEBclsPolygonFromTriangles3
                    allPolygonsList.Add(curpolygon)
                    ptlist = ptHash(nextpt)
                    startpt = nextpt
                    ' The new polygon begins with a neighbour of nextpt, and startpt is nextpt, so
                    ' the next step removes that back-link.
                    curpolygon.polygon.Add(ptlist(0))
                    ptlist.RemoveAt(0)
                    If ptlist.Count = 0 Then ptHash.Remove(nextpt)
                End If
            End If
        Loop
        Return allPolygonsList
    End Function
End Class
