' Holds a single list of StringCodeEntry objects in a shared field, so all code using this class
' sees and edits the same list instance.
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

Public Class StringCodeDatabase
    Public Shared stringCodesList As New List(Of StringCodeEntry)

End Class
