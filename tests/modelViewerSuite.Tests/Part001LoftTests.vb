Imports modelViewerSuite
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices

' 001-55 Extrusions and lofts: a CAD section swept along a design string.
Public Class Part001LoftTests

    <Fact>
    Public Sub Job001_55_LoftSweepsTheSectionAlongTheStringsSections()
        Dim dir = Path.Combine(Path.GetTempPath(), "p001-loft-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            ardLibraries.modPublics.zdat.filePaths.datafolder = Path.Combine(dir, "data")
            Dim project = Path.Combine(dir, "loft.project")
            File.WriteAllLines(project, {"ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "V 1120 5030 101.2"})
            LANTERIXApi.LanterixProject.Load(project)

            ' The section: a 2 × 1 box drawn with its base point at (10, 10).
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Dim handle As String
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                Dim section As New Polyline()
                For Each p In {New Autodesk.AutoCAD.Geometry.Point2d(10, 10), New Autodesk.AutoCAD.Geometry.Point2d(12, 10), New Autodesk.AutoCAD.Geometry.Point2d(12, 11), New Autodesk.AutoCAD.Geometry.Point2d(10, 11)}
                    section.AddVertexAt(section.NumberOfVertices, p, 0, 0, 0)
                Next
                ms.AppendEntity(section)
                tr.AddNewlyCreatedDBObject(section, True)
                handle = section.Handle.ToString()
                tr.Commit()
            End Using

            BELVETECVisLocalMVSettings.XTransform = 1000
            BELVETECVisLocalMVSettings.YTransform = 5000
            Dim loft As New BELVETECLoftedSolid("Box", "MC01", "", 0, 100, handle, New ardLibraries.BELVETECGeom.point(10, 10, 0), "NONE", 0, 0)
            Dim mesh = loft.GetBRepMesh()

            ' Two of the string's sections (0 and 60) lie in range: 2 rings of 4 points, 3 quads between them.
            Assert.Equal(8, mesh.Vertices.Length)
            Assert.Equal(6, mesh.Triangles.Length)
            Assert.Equal(0, mesh.Vertices(0).X, 6)
            Assert.Equal(100, mesh.Vertices(0).Z, 6)
            Assert.Equal(101.6, mesh.Vertices(6).Z, 6)
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
