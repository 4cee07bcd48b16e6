' Pairs a string code's text with a StringCodeStyle, held in two private fields.
' StringCodeDatabase keeps a shared list of these entries.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports LANTERIX_CAD
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries.modPublics.zdat
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary

Public Class StringCodeEntry

    Dim _code As String
    Dim _style As StringCodeStyle
End Class
