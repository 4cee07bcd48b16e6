Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' The lofts of the Model Viewer, saved as one file (VisLofts.dat) by BELVETECLoftManagerIO.
''' </summary>
<Serializable>
Public Class BELVETECLoftData
    Public LoftList As New List(Of BELVETECLoftedSolid)
    Public ShowLofts As Boolean = True
End Class

''' <summary>
''' A cross-section drawn as a CAD polyline (PolylineHandle), placed with its BasePoint on the
''' code Code of the design string StringName and swept along it from StartChainage to
''' EndChainage. In the section, X right of the base point is offset and Y above it is height;
''' AddedOffset and AddedElevation shift the whole section.
''' </summary>
<Serializable>
Public Class BELVETECLoftedSolid
    Public Name As String
    Public GUID As String
    Public StringName As String
    Public Code As String
    Public StartChainage As Double
    Public EndChainage As Double
    Public PolylineHandle As String
    Public BasePoint As ardLibraries.BELVETECGeom.point
    Public Material As String
    Public AddedOffset As Double
    Public AddedElevation As Double

    Public Sub New(name As String, stringName As String, code As String, startChainage As Double, endChainage As Double, polylineHandle As String,
                   basePoint As ardLibraries.BELVETECGeom.point, material As String, addedOffset As Double, addedElevation As Double)
        Me.GUID = System.Guid.NewGuid.ToString
        Me.Name = BELVETECLoftManager.setUniqueName(If(name = "", "Loft", name))
        Me.StringName = stringName
        Me.Code = code
        Me.StartChainage = startChainage
        Me.EndChainage = endChainage
        Me.PolylineHandle = polylineHandle
        Me.BasePoint = basePoint
        Me.Material = material
        Me.AddedOffset = addedOffset
        Me.AddedElevation = addedElevation
    End Sub

    ''' <summary>
    ''' Sweeps the section along the string's chainages in range, in the viewer's local frame.
    ''' Returns Nothing when the polyline or the string gives fewer than two sections.
    ''' </summary>
    Public Function GetBRepMesh() As Mesh
        Dim section As New List(Of ardLibraries.BELVETECGeom.point)
        Dim polyUtils As New BELVETECPolylineUtils(False)
        Try
            Dim found As Boolean = False
            Dim curPoly = polyUtils.returnPolyLineFromHandle(PolylineHandle, True, found)
            If found Then
                For Each p In polyUtils.returnPointVertices(curPoly, False)
                    section.Add(New ardLibraries.BELVETECGeom.point(p.X - BasePoint.X, p.Y - BasePoint.Y))
                Next
            End If
        Catch ex As Exception
        End Try
        polyUtils.closeTransaction(False)
        If section.Count < 2 Then Return Nothing

        Dim vertices As New List(Of Point3D)
        Dim rings As Integer = 0
        For Each chainage As Double In LANTERIXApi.Strings.returnChainageList(StringName)
            If chainage < StartChainage Or chainage > EndChainage Then Continue For
            Dim level As Double = Double.NaN
            Dim offset As Double = 0
            If Code = "" Or Code = "C.L." Then
                level = LANTERIXApi.Strings.returnStringElevation(StringName, chainage)
            Else
                LANTERIXApi.Strings.returnCodeDetails(StringName, Code, chainage, level, offset)
            End If
            If Double.IsNaN(level) Then Continue For
            For Each p In section
                Dim pt As New ardLibraries.BELVETECGeom.point
                LANTERIXApi.Alignments.returnPoint(StringName, chainage, offset + AddedOffset + p.X, pt)
                vertices.Add(New Point3D(pt.X - BELVETECVisLocalMVSettings.XTransform, pt.Y - BELVETECVisLocalMVSettings.YTransform,
                                         BELVETECVisualisation.returnExaggeratedZ(level + AddedElevation + p.Y)))
            Next
            rings += 1
        Next
        If rings < 2 Then Return Nothing

        Dim n As Integer = section.Count
        Dim triangles As New List(Of IndexTriangle)
        For r As Integer = 0 To rings - 2
            For i As Integer = 0 To n - 2
                Dim a As Integer = r * n + i
                triangles.Add(New IndexTriangle(a, a + n, a + 1))
                triangles.Add(New IndexTriangle(a + 1, a + n, a + n + 1))
            Next
        Next
        Dim loftMesh As New Mesh(vertices.ToArray, triangles.ToArray)
        loftMesh.EntityData = New MVSBase(Name, StringName, MVSType.Loft, "", GUID)
        BELVETECVisualisation.ApplyMaterial(loftMesh, Material, False)
        Return loftMesh
    End Function
End Class
