Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' 001-C Model Viewer, output and design jobs (001-63 .. 001-65): each run from the window as the host opens it
' (New AJEBfrmVisualisation, Init, Show -> LoadModelViewer) on a design loaded with LanterixProject.Load.
Public Class ModelViewerOutputJobsTests

    ' A right click in the viewport over the plan point (x, y) of the design, as the user picks a road, after
    ' zooming to the design surface (the base surface reaches far beyond the site).
    Private Shared Sub RightClick(form As AJEBfrmVisualisation, x As Double, y As Double)
        Dim v = form.eyeVisualisation
        v.ZoomFit(v.Entities.Where(Function(en) CType(en.EntityData, MVSBase).Type = MVSType.DesignSurface).ToList(), False)
        Dim s = v.WorldToScreen(New devDept.Geometry.Point3D(x - BELVETECVisLocalMVSettings.XTransform, y - BELVETECVisLocalMVSettings.YTransform, 0))
        Dim args As New MouseEventArgs(MouseButtons.Right, 1, CInt(s.X), CInt(v.ClientSize.Height - s.Y), 0)
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {args})
    End Sub

    ' The drawing's model-space entities of type E.
    Private Shared Function Drawn(Of E As Autodesk.AutoCAD.DatabaseServices.Entity)() As List(Of E)
        Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As Autodesk.AutoCAD.DatabaseServices.BlockTable = tr.GetObject(db.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(bt(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            Return ms.Cast(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)().Select(Function(id) TryCast(tr.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), E)).Where(Function(x) x IsNot Nothing AndAlso Not x.IsErased).ToList()
        End Using
    End Function

    <Fact>
    Public Sub Job001_64_ViewerObjectAndLineMarkingAreWrittenToTheDrawingOnTheirLayers()
        Using data As New TempData()
            Dim common = ardLibraries.modPublics.zdat.filePaths.commonFolder
            Dim db As New Autodesk.AutoCAD.DatabaseServices.Database(True, True)
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument = New Autodesk.AutoCAD.ApplicationServices.Document(db)
            AJEBCADUtilities.createLayers(New List(Of String) From {"TREES", "MARKING"})
            Using form = data.OpenViewer()
                ' The user's CAD block for the object (a drawing file of the CAD stand-in) in the shipped block folder.
                Dim blockDb As New Autodesk.AutoCAD.DatabaseServices.Database(True, True)
                blockDb.SaveAs(common & "Visualisation\Blocks\tree.dwg")
                ' A tree placed in the scene at (1050, 5020) from its STL file, as the object import does (the only object).
                AJEBclsVisObjects.ObjectList.Clear()
                Dim stl = Path.Combine(data.Folder, "tree.stl")
                File.WriteAllLines(stl, {"solid t", "facet normal 0 0 1", "outer loop", "vertex 0 0 0", "vertex 1 0 0", "vertex 0 1 2", "endloop", "endfacet", "endsolid t"})
                Dim tree3d As New SolmeFenObject With {.BlockName = "tree", .Filename = stl, .StartX = 1050, .StartY = 5020, .StartZ = 100, .ScaleX = 1, .ScaleY = 1, .ScaleZ = 1}
                tree3d.position.horizontal.pointLocation.X = 1050
                tree3d.position.horizontal.pointLocation.Y = 5020
                tree3d.position.vertical.elevation = 100
                AJEBclsVisObjects.CreateBlockReference(tree3d, form.eyeVisualisation, False, False, False, False)
                ' Line marking on MC01: a style of 3 m dashes with 9 m gaps from chainage 10 to 70.
                AddBrokenMarkingStyle(form)
                DirectCast(Item(form, "Line Marking", "Marking Setup"), RibbonButton).PerformClick()
                Using setup = Application.OpenForms.OfType(Of AJEBfrmVisLineMarkingSetup)().Single()
                    setup.TabControl1.SelectedTab = setup.TabPage1
                    setup.cboAlignmentList.Text = "MC01" : setup.cboSurfaceList.Text = "EXIST" : setup.cboLMStyle.Text = "Broken"
                    setup.txtStartChainage.Text = "10" : setup.txtEndChainage.Text = "70" : setup.txtOffset.Text = "1.75"
                    setup.btnAddRegion.PerformClick()
                    setup.btnApply.PerformClick()
                    setup.btnSaveTable.PerformClick()
                End Using
                ' Outputs "CAD Output": objects and line marking ticked, the tree on TREES as block "tree", the dashes on MARKING.
                Using m = Dialogs.Working(Of AJEBfrmVisCADOutput)(Sub(f)
                                                                      f.chkObjects.Checked = True
                                                                      f.chkLineMarking.Checked = True
                                                                      f.chkSightDistance.Checked = False
                                                                      Dim row = f.dgvObjTable.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "tree.stl")
                                                                      row.Cells(2).Value = "TREES"
                                                                      row.Cells(3).Value = "tree"
                                                                      f.dgvLMTable.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "Broken").Cells(2).Value = "MARKING"
                                                                      f.btnOutput.PerformClick()
                                                                  End Sub)
                    DirectCast(Item(form, "Outputs", "CAD Output"), RibbonButton).PerformClick()
                    Assert.Equal({"CAD Output"}, m.Captions)
                End Using
                Dim tree = Assert.Single(Drawn(Of Autodesk.AutoCAD.DatabaseServices.BlockReference)())
                Assert.Equal("tree", tree.Name)
                Assert.Equal("TREES", tree.Layer)
                Assert.Equal(1050, tree.Position.X, 6)
                Assert.Equal(5020, tree.Position.Y, 6)
                ' Five dashes (19 to 70), each filled on MARKING.
                Dim dashes = Drawn(Of Autodesk.AutoCAD.DatabaseServices.Hatch)()
                Assert.Equal(5, dashes.Count)
                Assert.All(dashes, Sub(h) Assert.Equal("MARKING", h.Layer))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_65_PickedRoadOpensTheHostsWindowsOnItAndSectionDesignStaysBehindTheLicence()
        Using data As New TempData()
            Dim before = Application.OpenForms.Cast(Of Form)().ToList()
            Try
                ' MC01 with a template setting over its length.
                Using form = data.OpenViewer("TEMPLATE T1", "C C.L. 0 0", "C E1 3.5 -0.03", "SETTING MC01 Dat01 0 120 T1")
                    RightClick(form, 1030, 5002)
                    Assert.Equal("MC01", form.SelAlignmentName)
                    Assert.InRange(form.SelChainage, 29.5, 30.5)
                    form.ContextMenuStrip1.Close()
                    ' The host's own windows open on the road: vertical geometry editor, plots, model builder.
                    For Each menuItem In {form.ToolStripMenuItem1, form.ToolStripMenuItem5, form.ToolStripMenuItem6, form.ModelBuilderToolStripMenuItem}
                        menuItem.PerformClick()
                    Next
                    Dim opened = Function() Application.OpenForms.Cast(Of Form)().Except(before).Where(Function(f) f IsNot form).ToList()
                    Assert.Equal({"openVGE MC01", "openLongSectionPlot MC01", "openCrossSectionPlot MC01", "openModelBuilder"}, opened().Select(Function(f) f.Text))
                    ' Design Data lists the road's setting; Volume Report opens the sectional volumes on it.
                    form.ToolStripMenuItem2.PerformClick()
                    Assert.Equal("Dat01 0 - 120: T1", opened().OfType(Of MIROVANBfrmVisDesignDataEdit)().Single().flexPanel.Rows(0).Cells(0).Value)
                    form.ToolStripMenuItem4.PerformClick()
                    Assert.Single(opened().OfType(Of AJEBfrmSectionalStringVolumes)())
                    ' Section design and design data edits are refused without a licence: no form opens.
                    form.ToolStripMenuItem8.PerformClick()
                    form.InsertSectionToolStripMenuItem1.PerformClick()
                    Assert.Null(BELVETECVisDesignData.xSectDesignForm)
                    Assert.Empty(Application.OpenForms.OfType(Of AJEBfrmCrossSectionDesign)())
                End Using
            Finally
                For Each f In Application.OpenForms.Cast(Of Form)().Except(before).ToList()
                    f.Dispose()
                Next
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job001_63_SurfaceIntersectDrawsWhereTwoSurfacesMeet()
        Using data As New TempData()
            ' A surveyed ground NATURAL and a tilted pad TOP over part of it, their triangles crossing each other's: they meet
            ' on a bent line from TOP's south edge (y = 4998) to its east edge (x = 1110).
            Dim db As New Autodesk.AutoCAD.DatabaseServices.Database(True, True)
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument = New Autodesk.AutoCAD.ApplicationServices.Document(db)
            Using form = data.OpenViewer("SURFACE NATURAL", "S 990 4990 99.5", "S 1130 4990 100.8", "S 1130 5045 101.6", "S 990 5045 100.1", "S 1060 5017 100.4", "S 1030 5035 99.0",
                                   "SURFACE TOP", "S 1040 4998 100.2", "S 1110 4998 100.2", "S 1110 5042 101.5", "S 1040 5042 101.3", "S 1075 5020 100.6")
                Using m = Dialogs.Working(Of AJEBfrmVisOutputMeshIntersect)(Sub(f)
                                                                                f.cboSurface1.Text = "NATURAL"
                                                                                f.cboSurface2.Text = "TOP"
                                                                                f.chkCreate2D.Checked = True
                                                                                f.cboLayerList2.Text = "MEET2D"
                                                                                f.chkCreate3D.Checked = True
                                                                                f.cboLayerList1.Text = "MEET3D"
                                                                                f.btnAddLabel.PerformClick()
                                                                            End Sub)
                    DirectCast(Item(form, "Outputs", "Surface Intersect"), RibbonButton).PerformClick()
                    Assert.Equal({"Surface Intersect"}, m.Captions)
                End Using
                ' One line, in plan on MEET2D and at its level on MEET3D, each of whose corners lies where the surfaces are level
                ' (the 3D line's at that level).
                Dim plan = Assert.Single(Drawn(Of Autodesk.AutoCAD.DatabaseServices.Polyline)())
                Dim level = Assert.Single(Drawn(Of Autodesk.AutoCAD.DatabaseServices.Polyline3d)())
                Assert.Equal({"MEET2D", "MEET3D"}, {plan.Layer, level.Layer})
                Dim surfaces = ardLibraries.modPublics.zdat.mysurface
                For i = 0 To CInt(plan.EndParam)
                    Dim p = plan.GetPointAtParameter(i)
                    Assert.Equal(surfaces.getHeight(surfaces.findSurface("NATURAL"), p.X, p.Y), surfaces.getHeight(surfaces.findSurface("TOP"), p.X, p.Y), 6)
                    Assert.Equal(surfaces.getHeight(surfaces.findSurface("NATURAL"), p.X, p.Y), level.GetPointAtParameter(i).Z, 6)
                Next
                Dim ends = {plan.StartPoint, plan.EndPoint}.OrderBy(Function(p) p.Y).ToArray()
                Assert.Equal({4998.0, 1110.0}, {Math.Round(ends(0).Y, 6), Math.Round(ends(1).X, 6)})
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_63_SurfacePasteCombinesSurfacesIntoANewOne()
        Using data As New TempData()
            Using form = data.OpenViewer("SURFACE FLAT", "S 1000 4995 100", "S 1120 4995 100", "S 1120 5035 100", "S 1000 5035 100",
                                   "SURFACE PATCH", "S 1040 5005 101", "S 1080 5005 101", "S 1080 5025 101", "S 1040 5025 101")
                ' Outputs "Surface Paste", a new paste group, FLAT then PATCH added through the surface picker, Build.
                DirectCast(Item(form, "Outputs", "Surface Paste"), RibbonButton).PerformClick()
                Using f = Application.OpenForms.OfType(Of AJEBfrmPasteSurfaces)().Single()
                    f.btnAdd.PerformClick()
                    Using m = Dialogs.Working(Of AJEBfrmSurfaceSelect)(Sub(sel)
                                                                           sel.lstSurfaceList.SelectedItems.Add("FLAT")
                                                                           sel.lstSurfaceList.SelectedItems.Add("PATCH")
                                                                           sel.btnSelect.PerformClick()
                                                                       End Sub)
                        f.btnAddSurface.PerformClick()
                    End Using
                    f.btnBuild.PerformClick()
                End Using
                ' The new host surface holds the outer surface's corners at 100 and the pasted patch at 101 on top.
                Dim surfaces = ardLibraries.modPublics.zdat.mysurface
                Dim pasted = surfaces.findSurface("PST-Unnamed Pasted Surface")
                Assert.NotEqual(0, pasted)
                Dim pts = surfaces.getSurfaceByNo(pasted).points
                Dim onPatch = Function(q As ardLibraries.BELVETECGeom.point) q.X >= 1040 - 0.001 AndAlso q.X <= 1080.001 AndAlso q.Y >= 5005 - 0.001 AndAlso q.Y <= 5025.001
                For Each c In {Tuple.Create(1040, 5005), Tuple.Create(1080, 5005), Tuple.Create(1080, 5025), Tuple.Create(1040, 5025)}
                    Assert.Contains(pts, Function(q) Math.Abs(q.X - c.Item1) < 0.001 AndAlso Math.Abs(q.Y - c.Item2) < 0.001 AndAlso Math.Abs(q.Z - 101) < 0.001)
                Next
                Assert.Equal({100.0}, pts.Where(Function(q) Not onPatch(q)).Select(Function(q) Math.Round(q.Z, 6)).Distinct())
                Assert.Contains(pts, Function(q) Math.Abs(q.X - 1000) < 0.001 AndAlso Math.Abs(q.Y - 4995) < 0.001)
                Assert.Equal(101, surfaces.getHeight(pasted, 1060, 5015), 6)
                ' Its triangles cover FLAT's 120 x 40 m once.
                Dim tris = surfaces.getSurfaceByNo(pasted).triangles
                Assert.Equal(4800, tris.Sum(Function(t) Math.Abs((pts(t.V2).X - pts(t.V1).X) * (pts(t.V3).Y - pts(t.V1).Y) - (pts(t.V3).X - pts(t.V1).X) * (pts(t.V2).Y - pts(t.V1).Y)) / 2), 3)
            End Using
        End Using
    End Sub

End Class
