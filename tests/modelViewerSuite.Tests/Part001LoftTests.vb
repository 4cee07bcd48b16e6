Imports modelViewerSuite
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices

' 001-55 Extrusions and lofts: a CAD section swept along a design string.
Public Class Part001LoftTests

    <Fact>
    Public Sub Job001_55_LoftSweepsTheSectionAlongTheStringsSections()
        Using data As New TempData("ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "V 1120 5030 101.2")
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
        End Using
    End Sub

    <Fact>
    Public Sub Job001_66_SubStringBuildsASectionPerChainageAndJoinsLayerCorners()
        Using data As New TempData("ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "V 1120 5030 101.2",
                                   "TEMPLATE T1", "C C.L. 0 0", "C E1 3.5 -0.03", "USETEMPLATE MC01 T1", "LAYER MC01 C.L. E1 0.3 BASE")
            BELVETECViewerSession.curViewerManager = New BELVETECSubgradeViewerManager()
            Dim subModel As New BELVETECSubModel("Sub Model 1", "TotalModel", "", "")
            Dim subString As New BELVETECSubString("MC01", subModel)
            subString.Update(True, "")

            Assert.Equal(LANTERIXApi.Strings.returnChainageList("MC01").Count, subString.SubSectionList.Count)
            Assert.NotNull(subString.GetSubSection(60))
            Assert.NotEmpty(subString.SubBreaklinesList)
            Assert.All(subString.SubBreaklinesList, Sub(b) Assert.Equal(subString.SubSectionList.Count, b.PointsList.Count))
            ' The centre-line corner of the layer lies 0.3 under the design at the start of the road (kept less the viewer transform).
            Dim centre = subString.SubBreaklinesList.First(Function(b) b.Code = "C.L.").PointsList(0)
            Assert.Equal(1000, centre.X + BELVETECViewerSession.curViewerManager.XTransform, 3)
            Assert.Equal(5000, centre.Y + BELVETECViewerSession.curViewerManager.YTransform, 3)
            Assert.Equal(99.7, centre.Z, 3)
            Dim vertices As New List(Of ardLibraries.BELVETECGeom.point), breaklines As New List(Of ardLibraries.BELVETECGeom.breakline)
            subString.GetSurfaceBreaklines(vertices, breaklines)
            ' Only breaklines that are neither omitted nor left out of the surface feed it, each as a chain of segments.
            Dim included = subString.SubBreaklinesList.Where(Function(b) Not b.IsOmitted And b.IncludeInSurface).ToList()
            Assert.Equal(included.Sum(Function(b) b.PointsList.Count), vertices.Count)
            Assert.Equal(vertices.Count - included.Count, breaklines.Count)
        End Using
    End Sub

End Class
