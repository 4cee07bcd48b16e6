' Stand-in of the maker's library ardLibraries: tables drawn in the CAD drawing (drawTable) with their style and
' column settings, the file of tables already placed, and the text styles of the drawing.
Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

Namespace ardLibraries

    <Serializable> Public Class zclsTableColumnSettings
        Public txtSHeading2 As String = ""
        Public cboDataFont As String = "Standard", cboHeadingFont2 As String = "Standard"
        Public txtDColumnWidth As Double = 20
        Public txtDDataRowHeight As Double = 2.5, txtDDataTextSize As Double = 2.5
        Public txtDHeadingRowHeight2 As Double = 2.5, txtDHeadingTextSize2 As Double = 2.5
    End Class

    <Serializable> Public Class zclsTableStyle
        Public cboTableStyle As String = "Standard"
        ''' <summary>The style as one settings string: "TableStyle=name".</summary>
        Public Function makeString() As String
            Return "TableStyle=" & cboTableStyle
        End Function
    End Class

    ''' <summary>A table placed in the drawing: what it is for and where it went.</summary>
    <Serializable> Public Class clsAutoCADTableSetoutTable
        Public roadname As String = "", sheetName As String = ""
        Public x, y As Double
    End Class

    ''' <summary>The tables placed so far, kept in fileName as lines roadname|sheetName|x|y.</summary>
    Public Class zclsAutocadTableCollectionCLASS
        Public fileName As String = ""
        Public tables As New List(Of clsAutoCADTableSetoutTable)
        Public Sub readFromDisk()
            tables.Clear()
            If Not File.Exists(fileName) Then Return
            For Each ln In File.ReadAllLines(fileName)
                Dim v = ln.Split("|"c)
                If v.Length = 4 Then tables.Add(New clsAutoCADTableSetoutTable With {.roadname = v(0), .sheetName = v(1), .x = Val(v(2)), .y = Val(v(3))})
            Next
        End Sub
        Public Sub writeToDisk()
            File.WriteAllLines(fileName, tables.Select(Function(t) t.roadname & "|" & t.sheetName & "|" & Str(t.x).Trim & "|" & Str(t.y).Trim))
        End Sub
    End Class

    Partial Public Module modStandardRoutines
        ''' <summary>Asks for the table's position (prompt), then puts a table of the cells (rows 1.., columns 1.. of
        ''' cells) in the drawing at it on the layer of the sheet name, and records it in the collection's file.
        ''' Returns False when the user cancels.</summary>
        Public Function drawTable(styleStrings() As String, cells() As modStructures.stringHolder, columns() As zclsTableColumnSettings, collection As zclsAutocadTableCollectionCLASS,
                                  table As clsAutoCADTableSetoutTable, prompt As String, rotation As String, ByRef x As Double, ByRef y As Double,
                                  Optional keepPosition As Boolean = False, Optional redraw As Boolean = False, Optional owner As Form = Nothing, Optional progress As Object = Nothing) As Boolean
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            If Not keepPosition Then
                If owner IsNot Nothing Then owner.Hide()
                Dim r = doc.Editor.GetPoint(prompt)
                If owner IsNot Nothing Then owner.Show()
                If r.Status <> PromptStatus.OK Then Return False
                x = r.Value.X : y = r.Value.Y
            End If
            Dim rows = cells.Length - 1, cols = If(columns Is Nothing, 0, columns.Length - 1)
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim t As New Table With {.Position = New Point3d(x, y, 0)}
                t.SetSize(rows, cols)
                For r = 1 To rows
                    For c = 1 To cols
                        If cells(r).text IsNot Nothing AndAlso c < cells(r).text.Length Then t.SetTextString(r - 1, c - 1, cells(r).text(c))
                    Next
                Next
                If Val(rotation) <> 0 Then t.TransformBy(Matrix3d.Rotation(Val(rotation) * Math.PI / 180, Vector3d.ZAxis, t.Position))
                Dim ms = DirectCast(tr.GetObject(doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord)
                ms.AppendEntity(t) : tr.AddNewlyCreatedDBObject(t, True)
                tr.Commit()
            End Using
            table.x = x : table.y = y
            If collection IsNot Nothing AndAlso collection.fileName <> "" Then
                collection.tables.RemoveAll(Function(o) o.roadname = table.roadname AndAlso o.sheetName = table.sheetName)
                collection.tables.Add(table)
                collection.writeToDisk()
            End If
            Return True
        End Function

        ''' <summary>Fills the combo with the names of the current drawing's text styles.</summary>
        Public Sub fillcomboWithTextStyles(combo As ComboBox)
            combo.Items.Clear()
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            Using tr = db.TransactionManager.StartTransaction()
                For Each id As ObjectId In DirectCast(tr.GetObject(db.TextStyleTableId, OpenMode.ForRead), TextStyleTable)
                    combo.Items.Add(DirectCast(tr.GetObject(id, OpenMode.ForRead), TextStyleTableRecord).Name)
                Next
            End Using
        End Sub
    End Module

End Namespace
