' Snaps a picked world point to nearby scene geometry: SnapToVertex moves it to the closest Mesh
' or LinearPath vertex, and SnapToEdge moves it to the closest point on any Mesh triangle edge.
' Both project the cursor and each candidate to the screen with Z multiplied by the main form's
' zExaggeration, so distances match what is drawn, yet they return unscaled world points. A
' candidate wins only if it is within 25 pixels and strictly closer than the best so far, so ties
' keep the first one found. With no candidate, the input comes back unchanged, and a Nothing input
' returns Nothing.
Option Strict On
Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities

''' <summary>
'''  吸附线和面端点吸附
''' </summary>
Public Class SnapUtil

    '— 端点吸附：在屏幕距离≤25px 的情况下，优先吸附到离光标最近的顶点
    Public Shared Function SnapToVertex(host As Design, rawPt As Point3D) As Point3D
        If rawPt Is Nothing Then Return Nothing

        Dim bestPt = rawPt
        Dim bestDist = Double.MaxValue
        Const maxPixel As Double = 25
        ' Distances are compared squared to skip square roots: a vertex 3 px right and 4 px down
        ' gives 9+16=25, well under 625.
        Dim maxPixelD2 As Double = maxPixel * maxPixel

        ' ✅ 统一 Z 放大基准（与主窗一致）
        Dim z As Double = ObjectStorage.MainForm.zExaggeration

        ' ✅ 在“显示空间”做屏幕投影
        Dim displayCursor As New Point3D(rawPt.X, rawPt.Y, rawPt.Z * z)
        Dim screenCursor = host.WorldToScreen(displayCursor)

        For Each ent In host.Entities
            If TypeOf ent Is Mesh Then
                Dim m = DirectCast(ent, Mesh)
                For i = 0 To m.Vertices.Count - 1
                    Dim v As Point3D = m.Vertices(i)
                    ' ✅ 顶点也转换到显示空间，再投影
                    Dim displayV As New Point3D(v.X, v.Y, v.Z * z)
                    Dim screenV = host.WorldToScreen(displayV)
                    Dim dx As Double = screenCursor.X - screenV.X
                    Dim dy As Double = screenCursor.Y - screenV.Y
                    Dim d2 As Double = dx * dx + dy * dy
                    If d2 <= maxPixelD2 AndAlso d2 < bestDist Then
                        bestDist = d2
                        ' Stores the raw vertex, not displayV, so the result stays in unscaled
                        ' world coordinates.
                        bestPt = v
                    End If
                Next
            End If

            If TypeOf ent Is LinearPath Then
                Dim lp = DirectCast(ent, LinearPath)
                For i = 0 To lp.Vertices.Count - 1
                    Dim v As Point3D = lp.Vertices(i)
                    ' ✅ 折线顶点同样按显示空间投影
                    Dim displayV As New Point3D(v.X, v.Y, v.Z * z)
                    Dim screenV = host.WorldToScreen(displayV)
                    Dim dx As Double = screenCursor.X - screenV.X
                    Dim dy As Double = screenCursor.Y - screenV.Y
                    Dim d2 As Double = dx * dx + dy * dy
                    If d2 <= maxPixelD2 AndAlso d2 < bestDist Then
                        bestDist = d2
                        bestPt = v
                    End If
                Next
            End If

        Next
        ' bestDist only drops below MaxValue through an accepted candidate, so the fallback
        ' returns rawPt when nothing lay within 25 px.
        Return If(bestDist <= maxPixelD2, bestPt, rawPt)
    End Function

    '— 边上吸附逻辑
    Public Shared Function SnapToEdge(host As Design, rawPt As Point3D) As Point3D
        If rawPt Is Nothing Then Return Nothing

        ' 记录当前最佳吸附点及其屏幕距离
        Dim bestPt As Point3D = rawPt
        Dim bestDist As Double = Double.MaxValue

        ' 最大吸附像素（25px 以内）
        Const maxPixel As Double = 25
        Dim maxPixelD2 As Double = maxPixel * maxPixel

        ' ✅ 统一的 Z 放大基准值
        Dim z As Double = ObjectStorage.MainForm.zExaggeration

        ' ✅ 先把原始点转换到“显示空间”，再做屏幕投影
        Dim displayCursor As New Point3D(rawPt.X, rawPt.Y, rawPt.Z * z)
        Dim screenCursor = host.WorldToScreen(displayCursor)

        ' 遍历场景中的所有实体
        For Each ent In host.Entities
            Dim m = TryCast(ent, Mesh)
            If m Is Nothing Then Continue For

            Dim verts = m.Vertices
            ' Edges shared by neighbouring triangles are tested once per triangle; the strict
            ' comparison keeps the first hit.
            For Each tri In m.Triangles
                ' 获取三角形三条边的顶点索引
                Dim idx1 = tri.V1
                Dim idx2 = tri.V2
                Dim idx3 = tri.V3

                Dim pA = verts(idx1)
                Dim pB = verts(idx2)
                Dim pC = verts(idx3)

                ' 对每条边：AB、BC、CA
                For Each seg In {(pA, pB), (pB, pC), (pC, pA)}
                    Dim p0 = seg.Item1
                    Dim p1 = seg.Item2

                    ' 先在世界空间求出线段上的最近点
                    Dim cpW = ClosestPointOnSegment(rawPt, p0, p1)

                    ' ✅ 最近点同样要放大成显示空间，再投影到屏幕
                    Dim displayCpW As New Point3D(cpW.X, cpW.Y, cpW.Z * z)
                    Dim screenCp = host.WorldToScreen(displayCpW)

                    ' 计算二维屏幕距离平方
                    Dim dx As Double = screenCursor.X - screenCp.X
                    Dim dy As Double = screenCursor.Y - screenCp.Y
                    Dim d2 As Double = dx * dx + dy * dy

                    ' 如果在吸附范围内并比当前最佳更近，就更新
                    If d2 <= maxPixelD2 AndAlso d2 < bestDist Then
                        bestDist = d2
                        bestPt = cpW
                    End If
                Next
            Next
        Next

        ' 如果没有任何边落在吸附范围内，返回原始点
        Return If(bestDist <= maxPixelD2, bestPt, rawPt)
    End Function

    '— 辅助：在线段 AB 上找离 P 最近且不超过端点的世界点
    Private Shared Function ClosestPointOnSegment(P As Point3D, A As Point3D, B As Point3D) As Point3D
        ' 三维向量计算
        Dim ab = New Vector3D(B.X - A.X, B.Y - A.Y, B.Z - A.Z)
        Dim ap = New Vector3D(P.X - A.X, P.Y - A.Y, P.Z - A.Z)

        Dim ab2 = Vector3D.Dot(ab, ab)
        ' Returning A for a near-zero length also avoids dividing by zero when computing t.
        If ab2 <= 0.000000000001 Then Return A ' AB 退化为点时直接返回 A

        ' t is the fraction along AB of P's projection: A=(0,0,0), B=(10,0,0), P=(4,3,0) gives
        ' 40/100=0.4, so the result is (4,0,0); P=(12,1,0) gives 1.2 and clamps to B.
        Dim t = Vector3D.Dot(ap, ab) / ab2

        ' 若投影在端点外就收为 A 或 B；否则用 A + ab*t
        If t <= 0 Then
            Return A
        ElseIf t >= 1 Then
            Return B
        Else
            Return New Point3D(A.X + ab.X * t, A.Y + ab.Y * t, A.Z + ab.Z * t)
        End If
    End Function


End Class
