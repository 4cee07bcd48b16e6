''' <summary>
''' Records polygon sides taken from triangles. AJEBclsPolygonFromTriangles0 holds one side as two
''' point numbers and the triangle it came from. AJEBclsPolygonFromTriangles1 collects these sides
''' in sideList1 and builds a key that ignores point order.
''' </summary>
Public Class AJEBclsPolygonFromTriangles0

    Public pt1 As Integer
    Public pt2 As Integer
    Public triangleNumber As Integer

    Public Sub returnLoHi(ByRef p1 As Integer, ByRef p2 As Integer)
        If pt1 < pt2 Then
            p1 = pt1
            p2 = pt2
        Else
            p1 = pt2
            p2 = pt1
        End If
    End Sub

End Class

Public Class AJEBclsPolygonFromTriangles1

    Public p1 As Integer
    Public p2 As Integer


    Public Function makeKey() As String
        Dim keyFormat As String = "0000000"
        If p1 < p2 Then
            ' Each point is padded to seven digits, smaller first, so either order gives the same
            ' key: for example, 12 and 5 give 00000050000012.
            Return Format(p1, keyFormat) & Format(p2, keyFormat)
        Else
            Return Format(p2, keyFormat) & Format(p1, keyFormat)
        End If
    End Function

    Public Sub addSide(triNum As Integer, p1 As Integer, p2 As Integer)
        Dim curSideData As New AJEBclsPolygonFromTriangles0


        curSideData.pt1 = p1
        curSideData.pt2 = p2
        curSideData.triangleNumber = triNum

        sideList1.Add(curSideData)
    End Sub

    Public sideList1 As New List(Of AJEBclsPolygonFromTriangles0)

End Class
