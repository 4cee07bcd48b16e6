' Checks of the CAD stand-in: what a committed transaction adds survives a save and load of the drawing file; an aborted one leaves nothing.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

''' <summary>
''' AddPair writes to the active document's database. The test then saves the drawing to a temporary
''' file, opens it again, and reads model space in a new transaction.
''' </summary>
Public Class AutoCADTests

    ' Adds a 3-vertex polyline and a reference of block "TAG" with attribute NAME = text in one transaction.
    Private Shared Sub AddPair(db As Database, text As String, x As Double, commit As Boolean)
        ' Every object made here belongs to this transaction, so a commit keeps them all and an
        ' abort removes them all.
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForWrite), BlockTable)
            Dim ms = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
            Dim pl As New Polyline()
            pl.AddVertexAt(0, New Point2d(x, 0), 0, 0, 0)
            pl.AddVertexAt(1, New Point2d(x + 3, 0), 0, 0, 0)
            pl.AddVertexAt(2, New Point2d(x + 3, 4), 0, 0, 0)
            ms.AppendEntity(pl)
            tr.AddNewlyCreatedDBObject(pl, True)
            ' The TAG definition is added only once. A second call reuses it rather than adding a
            ' duplicate name.
            If Not bt.Has("TAG") Then
                Dim def As New BlockTableRecord() With {.Name = "TAG"}
                bt.Add(def)
                tr.AddNewlyCreatedDBObject(def, True)
                def.AppendEntity(New AttributeDefinition(New Point3d(1, 0, 0), "", "NAME", "Name?", ObjectId.Null))
            End If
            Dim br As New BlockReference(New Point3d(x, 10, 0), bt("TAG"))
            ms.AppendEntity(br)
            tr.AddNewlyCreatedDBObject(br, True)
            ' Each attribute definition in TAG becomes an attribute reference placed by the
            ' reference's transform. The definition point (1, 0, 0) at insert point (0, 10, 0)
            ' gives (1, 10, 0).
            For Each id As ObjectId In DirectCast(tr.GetObject(bt("TAG"), OpenMode.ForRead), BlockTableRecord)
                Dim ad = TryCast(tr.GetObject(id, OpenMode.ForRead), AttributeDefinition)
                If ad Is Nothing Then Continue For
                Dim ar As New AttributeReference()
                ar.SetAttributeFromBlock(ad, br.BlockTransform)
                ar.TextString = text
                br.AttributeCollection.AppendAttribute(ar)
                tr.AddNewlyCreatedDBObject(ar, True)
            Next
            If commit Then tr.Commit() Else tr.Abort()
        End Using
    End Sub

    <Fact>
    Public Sub CommittedEntitiesSurviveSaveAndLoad_AbortedOnesDoNot()
        Dim db = Application.DocumentManager.MdiActiveDocument.Database
        AddPair(db, "kept", 0, True)
        ' This pair is aborted, so Single below finds only the committed polyline and reference.
        AddPair(db, "dropped", 100, False)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "stubs-acad-" & Guid.NewGuid().ToString("N") & ".txt")
        Application.SaveDrawing(path)
        Dim doc = Application.OpenDrawing(path)
        ' The file is deleted once it is loaded, and the checks read only the loaded document.
        IO.File.Delete(path)

        Using tr = doc.Database.TransactionManager.StartTransaction()
            Dim bt = DirectCast(tr.GetObject(doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)
            Dim ms = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
            Dim ents = ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).ToList()
            Dim pl = ents.OfType(Of Polyline).Single()
            Assert.Equal(3, pl.NumberOfVertices)
            ' The length is 3 + 4 = 7: a segment of 3 along X, then one of 4 along Y.
            Assert.Equal(7.0, pl.Length, 9)
            ' At distance 5 along the line, the first 3 units reach (3, 0), and the remaining 2 go
            ' up the second segment to (3, 2).
            Assert.Equal(New Point3d(3, 2, 0), pl.GetPointAtDist(5.0))
            Dim br = ents.OfType(Of BlockReference).Single()
            Assert.Equal("TAG", br.Name)
            Assert.Equal(New Point3d(0, 10, 0), br.Position)
            Dim ar = DirectCast(tr.GetObject(br.AttributeCollection(0), OpenMode.ForRead), AttributeReference)
            Assert.Equal("NAME", ar.Tag)
            Assert.Equal("kept", ar.TextString)
            Assert.Equal(New Point3d(1, 10, 0), ar.Position)
            ' Only the committed reference exists, and it holds the one attribute.
            Assert.Equal(1, br.AttributeCollection.Count)
        End Using
    End Sub

End Class
