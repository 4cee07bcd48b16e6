' Holds one material group: its Eyeshot material, name, texture file name, RGB colour, texture
' scale, transparency and two area figures. It also holds vertex, triangle and coloured-triangle
' lists, which start empty, and a VertexIndex counter that starts at 0. The full constructor sets
' the descriptive fields and the material only. It leaves the areas at 0 and the lists empty, and
' the parameterless constructor leaves everything at its default.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports Color = System.Drawing.Color
Imports Point = System.Drawing.Point
Imports System.Collections.Concurrent
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.Civil.DatabaseServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports devDept.Eyeshot.Translators

Public Class BELVETECMaterialGroup
    Public Name As String
    Public MaterialFileName As String
    Public R As Integer
    Public G As Integer
    Public B As Integer
    Public Area As Double
    Public Area3D As Double
    Public ScaleX, ScaleY As Double
    Public Transparency As Integer

    ''' <summary>
    ''' Each instance creates its own lists, so groups never share vertex or triangle storage.
    ''' </summary>
    Public myVertices As New List(Of devDept.Geometry.Point3D)
    Public myTriangles As New List(Of IndexTriangle)
    Public myTrianglesColor As New List(Of ColorSmoothTriangle)


    Public curMaterial As devDept.Eyeshot.Material

    ''' <summary>
    ''' Nothing in this class changes this value after it starts at 0.
    ''' </summary>
    Public VertexIndex As Integer = 0


    Public Sub New()
    End Sub
    Public Sub New(_curMaterial As devDept.Eyeshot.Material, _Name As String, _MaterialFileName As String, _R As Integer, _G As Integer, _B As Integer, _ScaleX As Double, _ScaleY As Double, _Transparency As Integer)
        Name = _Name
        MaterialFileName = _MaterialFileName
        R = _R
        G = _G
        B = _B
        ScaleX = _ScaleX
        ScaleY = _ScaleY
        Transparency = _Transparency
        curMaterial = _curMaterial
    End Sub
End Class
