' Splits an Eyeshot mesh into one very thin extruded Brep per triangle. convertMeshToBrepList
' reads each triangle's three vertices and passes them to convertTriangleToBrep, which builds,
' colours and tags a single solid. convertTriangleToBrep returns Nothing when the result has no
' vertices.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Public Class BREPUtils
    ' Note that these belong to the modelViewerSuite namespace

    Public Shared Function convertMeshToBrepList(surfaceName As String, curMesh As devDept.Eyeshot.Entities.Mesh) As List(Of devDept.Eyeshot.Entities.Brep)
        Dim mesh2Brep As New List(Of devDept.Eyeshot.Entities.Brep)
        ' Counts every triangle, including ones that throw or yield Nothing, so the number in each
        ' tag always matches the triangle's position in curMesh.Triangles.
        Dim triIndex As Integer = 0
        For Each curTriangle As IndexTriangle In curMesh.Triangles
            Try
                ' Convert each mesh triangle to a brep object to prevent hollow mesh issues in viewer
                Dim p1 As Point3D = curMesh.Vertices(curTriangle.V1)
                Dim p2 As Point3D = curMesh.Vertices(curTriangle.V2)
                Dim p3 As Point3D = curMesh.Vertices(curTriangle.V3)
                ' Tag example: for surface "Ground", the third triangle gets EntityData
                ' "Ground|2".
                Dim curBrep As devDept.Eyeshot.Entities.Brep = convertTriangleToBrep(surfaceName & "|" & CStr(triIndex), p1, p2, p3)
                If curBrep IsNot Nothing Then mesh2Brep.Add(curBrep)
            Catch ex As Exception

            End Try
            triIndex += 1
        Next
        Return mesh2Brep
    End Function

    Public Shared Function convertTriangleToBrep(triData As String, p1 As devDept.Geometry.Point3D, p2 As devDept.Geometry.Point3D, p3 As devDept.Geometry.Point3D, Optional extrudeAmount As Double = 0.00001) As devDept.Eyeshot.Entities.Brep
        Dim triLine As New devDept.Eyeshot.Entities.LinearPath({p1, p2, p3, p1})
        Dim triRegion As New devDept.Eyeshot.Entities.Region(triLine)
        ' Extrudes the closed triangle by extrudeAmount along the X axis only, giving a solid of
        ' negligible thickness.
        Dim triBrep As devDept.Eyeshot.Entities.Brep = triRegion.ExtrudeAsBrep(extrudeAmount, 0, 0)
        triBrep.ColorMethod = colorMethodType.byLayer
        triBrep.Color = Color.Yellow
        triBrep.EntityData = triData
        If triBrep.Vertices.Count > 0 Then
            Return triBrep
        End If
        Return Nothing
    End Function


End Class
