Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' 001-D Subgrade models, 001-E Volumes, 001-F Surfaces and terrain: each job run from its start as the host joins it.
Public Class SubgradeVolumeSurfaceJobsTests

    ' A 20 m road (chainage 0-20) 10 m wide at level 100 whose batters fall 1 in 1 to a flat existing ground at
    ' level 99: by hand, each section fills a trapezoid (10 m + 12 m) / 2 × 1 m = 11 m², so 20 m of road fills 220 m³.
    Private Shared ReadOnly tinyDesign As String() = {
        "ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1010 5000 100", "V 1020 5000 100",
        "TEMPLATE T1", "C B1 -7 -0.2857142857142857", "C E1 -5 0", "C C.L. 0 0", "C E2 5 0", "C B2 7 -0.2857142857142857", "USETEMPLATE MC01 T1",
        "SURFACE EG", "S 980 4980 99", "S 1040 4980 99", "S 1040 5020 99", "S 980 5020 99", "EXISTING EG"}

    Private Shared Function loadDesign(lines As String()) As TempData
        Dim data As New TempData(lines)
        ' The section style the user keeps in the common folder (001-68 makes it).
        BELVETECSubgradeSectionStylesManager.SectionStyles = New List(Of BELVETECSubgradeSectionStyle) From {New BELVETECSubgradeSectionStyle("Default")}
        BELVETECSubgradeSectionStylesManager.Write()
        Return data
    End Function

    ' The display styles a user keeps in the common folder's subStyles.dat (the Display Manager's line and text styles).
    Private Shared Sub writeDisplayStyles()
        Dim styles As New BELVETECSubStylesManager
        styles.LinePatternStyles.Add(New BELVETECSubLinePattern("Default", 0, 1, True))
        Using manager As New AJEBfrmSubStylesManager(styles)
            manager.cboLinePatternSelect.Text = "Default"
            For Each name In {"Default", "Default_Omitted", "User Breakline", "Existing Surface", "Design Surface", "Existing Surface - Resolve"}
                manager.cboLineStyles.Text = name
                styles.LineStyles.Add(New BELVETECSubLineStyle(manager))
            Next
        End Using
        styles.TextStyles.Add(New BELVETECSubTextStyle("Default", "Arial", Nothing, 1, Drawing.Color.Black))
        BELVETECSubStylesIO.Write(ardLibraries.modPublics.zdat.filePaths.commonFolder & "subStyles.dat", styles)
    End Sub

    <Fact>
    Public Sub Job001_72_SectionalVolumesOfTheDesignStringMatchTheHandComputation()
        Dim data = loadDesign(tinyDesign)
        Try
            Using g As New Dialogs(), form As New AJEBfrmSectionalVolumes()
                form.Show()
                form.cboStringName.Text = "MC01"
                form.cboBaseSurface.Text = "EG"
                form.btnRecalculate.PerformClick()
                Assert.Equal("MC01|EG|String|0", form.cboStringName.Text & "|" & form.cboBaseSurface.Text & "|" & form.cboDesign.Text & "|" & form.cboChainage.Text & String.Join("|", g.Captions))
                Assert.Equal(0, CDbl(form.txtTotalCut.Text), 3)
                Assert.Equal(220, CDbl(form.txtTotalFill.Text), 3)
                Assert.Equal(11, CDbl(form.txtSectionFillArea.Text), 3)
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_73_SurfaceSectionalVolumesMatchTheHandComputation()
        ' A design plane that rises across the road from 98 (right, 5 m) to 100 (left, 5 m) over a flat ground at 99:
        ' by hand each section cuts a triangle 5 m × 1 m / 2 = 2.5 m² and fills the same, plus at each edge the
        ' sliver of the default 10000 % resolve slope to the ground (1 m × 0.01 m / 2 = 0.005 m²): 2.505 m² each,
        ' and 20 m of road cut 50.1 m³ and fill 50.1 m³.
        Dim data = loadDesign(tinyDesign.Concat({"SURFACE DES", "S 995 4995 98", "S 1025 4995 98", "S 1025 5005 100", "S 995 5005 100"}).ToArray())
        Try
            Using g As New Dialogs(), form As New AJEBfrmSurfaceSectionalVolumes()
                form.Show()
                form.cboStringName.Text = "MC01"
                form.cboDesign.Text = "DES"
                form.cboBaseSurface.Text = "EG"
                form.btnRecalculate.PerformClick()
                Assert.Equal("MC01|DES|EG", form.cboStringName.Text & "|" & form.cboDesign.Text & "|" & form.cboBaseSurface.Text & String.Join("|", g.Captions))
                Assert.Equal(3, form.dgvResults.Rows.Count)
                Assert.Equal(2.505, CDbl(form.dgvResults.Rows(1).Cells(1).Value), 3)
                Assert.Equal(2.505, CDbl(form.dgvResults.Rows(1).Cells(2).Value), 3)
                Assert.Equal(50.1, CDbl(form.txtTotalCut.Text), 3)
                Assert.Equal(50.1, CDbl(form.txtTotalFill.Text), 3)
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_71_StringSectionalVolumesOfTheRoadMatchTheHandComputation()
        ' The road of 001-72, where the string calculation also resolves the batters' ends (1 m below the ground
        ' at offsets ±7) back up to the ground at 10000 %: each side cuts 1 m × 1 m / 2 + 1 m × 0.01 m / 2 =
        ' 0.505 m², so a section cuts 1.01 m² and fills 11 m²; over 20 m, 20.2 m³ cut and 220 m³ fill.
        Dim data = loadDesign(tinyDesign)
        Try
            Using g As New Dialogs(), form As New AJEBfrmSectionalStringVolumes()
                form.Show()
                form.btnRecalculate.PerformClick()
                Assert.Equal("", String.Join("|", g.Captions))
                ' One row for each section but the last: chainage, cut area, cut volume, fill area, fill volume.
                Assert.Equal({"0.000", "1.010", "10.100", "11.000", "110.000"}, form.dgvSectionResults.Rows(0).Cells.Cast(Of DataGridViewCell).Take(5).Select(Function(c) CStr(c.Value)).ToArray())
                Assert.Equal(2, form.dgvSectionResults.Rows.Count)
                Assert.Equal(20.2, CDbl(form.txtTotalCut.Text), 3)
                Assert.Equal(220, CDbl(form.txtTotalFill.Text), 3)
                Assert.Equal(199.8, CDbl(form.txtNetVolume.Text), 3)
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    ' The host opens the subgrade manager on a new session; the user creates a sub model (the dialog's defaults, OK).
    Private Shared Function openSubgradeManager() As AJEBfrmSubgradeEditor
        writeDisplayStyles()
        Dim viewer As New AJEBfrmSubgradeEditor()
        BELVETECViewerSession.CreateSession(viewer)
        viewer.Show()
        viewer.ribBtnAddSubModel.PerformClick()
        Return viewer
    End Function

    <Fact>
    Public Sub Job001_66_SubgradeManagerCreatesASubModelAndShowsItsRegions()
        Dim data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
        Try
            Using g As New Dialogs(), viewer = openSubgradeManager()
                Assert.Equal({"Create Sub Model"}, g.Captions)
                Dim created = BELVETECSubModelManager.GetSubModel("Sub Model 1")
                Assert.Same(created, BELVETECViewerSession.curSubModel)
                ' The sub model's string is drawn: its layer's regions and its sectional breaklines.
                Assert.Equal(1, created.SubStringList.Count)
                Assert.NotEmpty(viewer.Model1.Entities.Where(Function(en) en.LayerName = "region"))
                Assert.NotEmpty(viewer.Model1.Entities.Where(Function(en) en.LayerName = "sectionalBreakline"))
                ' Model Properties edits the loaded sub model in place.
                viewer.ribBtnModelProperties.PerformClick()
                Assert.Equal({"Create Sub Model", "Model Properties"}, g.Captions)
                Assert.Same(created, BELVETECViewerSession.curSubModel)
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_70_ExternalUpdateRebuildsTheSubModelsSurfaceAfterADesignChange()
        Dim data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
        Try
            writeDisplayStyles()
            Dim saved As New BELVETECSubModel("Sub Model 1", "TotalModel", "", "Default") With {.IsDynamic = True}
            BELVETECSubModelsIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat", New List(Of BELVETECSubModel) From {saved})
            Dim lowestLevel = Function()
                                  Dim tris As New List(Of ardLibraries.BELVETECGeom.triangle), pts As New List(Of ardLibraries.BELVETECGeom.point)
                                  LANTERIXApi.Surfaces.returnSurfaceData("SUB-Sub Model 1", tris, pts)
                                  Return pts.Min(Function(p) p.Z)
                              End Function
            ' The host recomputes the dynamic sub models after a design change: the surface lies on the layer's bottom.
            BELVETECViewerSession.UpdateAllSubModels()
            Assert.Equal(99.7, lowestLevel(), 3)
            ' The layer is deepened; the host updates the named sub model.
            data.LoadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.5 BASE"}).ToArray())
            BELVETECViewerSession.UpdateSubModel("Sub Model 1")
            Assert.Equal(99.5, lowestLevel(), 3)
        Finally
            data.Dispose()
        End Try
    End Sub

    Private Shared Function surfacePoints(name As String) As List(Of ardLibraries.BELVETECGeom.point)
        Dim tris As New List(Of ardLibraries.BELVETECGeom.triangle), pts As New List(Of ardLibraries.BELVETECGeom.point)
        LANTERIXApi.Surfaces.returnSurfaceData(name, tris, pts)
        Return pts
    End Function

    <Fact>
    Public Sub Job001_74_TickedCivil3DSurfaceIsCopiedAsAHostSurface()
        Dim data = loadDesign(tinyDesign.Concat({"SURFACE TOPO CIVIL3D", "S 990 4990 98", "S 1030 4990 99", "S 1030 5010 101", "S 990 5010 100", "S 1010 5000 102"}).ToArray())
        Try
            Using g As New Dialogs(), form As New AJEBfrmConvertC3DToCSDSurface()
                form.Show()
                ' Only the Civil 3D surface is offered, ticked.
                Assert.Equal(1, form.dgvSurfaceList.Rows.Count)
                Assert.Equal("TOPO", form.dgvSurfaceList.Rows(0).Cells(1).Value)
                form.btnConvert.PerformClick()
            End Using
            Dim copy = ardLibraries.modPublics.zdat.mysurface.findSurface("CSD-TOPO")
            Assert.True(copy > 0)
            Assert.False(ardLibraries.modPublics.zdat.mysurface.isCivil3D(copy))
            Dim key = Function(p As ardLibraries.BELVETECGeom.point) String.Format("{0:F3} {1:F3} {2:F3}", p.X, p.Y, p.Z)
            Assert.Equal(surfacePoints("TOPO").Select(key).Distinct().OrderBy(Function(k) k), surfacePoints("CSD-TOPO").Select(key).Distinct().OrderBy(Function(k) k))
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_75_SimplifiedSurfaceKeepsFewerPointsOnTheSamePlane()
        ' An 11 × 11 grid of 1 m on the plane z = 100 + 0.1 (x - 1000); voxel centroids of a plane lie on it.
        Dim grid = From i In Enumerable.Range(0, 11) From j In Enumerable.Range(0, 11) Select String.Format("S {0} {1} {2}", 1000 + i, 5000 + j, 100 + 0.1 * i)
        Dim data = loadDesign({"SURFACE GRID"}.Concat(grid).ToArray())
        Try
            Using g As New Dialogs(), form As New AJEBfrmSimplifySurface()
                form.Show()
                form.lstSurfaces.SelectedItem = "GRID"
                form.chkSimplify.Checked = True
                form.txtVoxelSize.Text = "5"
                form.btnBuild.PerformClick()
                Assert.Contains("MOD-GRID created.", form.lblInfo.Text)
            End Using
            Dim simplified = surfacePoints("MOD-GRID")
            Assert.InRange(simplified.Count, 4, 60)
            Assert.All(simplified, Sub(p) Assert.Equal(100 + 0.1 * (p.X - 1000), p.Z, 3))
            Assert.Equal(121, surfacePoints("GRID").Count)
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_76_WaterDropRunsDownhillAsA3DPolylineInTheDrawing()
        ' A plane falling 1 in 10 towards +x: a drop runs downhill along +x.
        Dim plane = From i In Enumerable.Range(0, 5) From j In Enumerable.Range(0, 5) Select String.Format("S {0} {1} {2}", 1000 + 10 * i, 5000 + 10 * j, 100 - i)
        Dim data = loadDesign({"SURFACE FALL"}.Concat(plane).ToArray())
        Dim answers As New Queue(Of String)({"1012,5021", ""})
        Dim saved = Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer
        Try
            Using g As New Dialogs(), form As New AJEBfrmWaterDrop()
                form.Show()
                form.cboSurfaceList.Text = "FALL"
                form.rdo3DPolyline.Checked = True
                form.btnAddWaterDrops.PerformClick()
            End Using
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(prompt) If(answers.Count > 0, answers.Dequeue(), "")
            waterDropManager.createNewWaterDropCAD("FALL", "0", jalvotecEnums.waterDropStyle.poly3d)
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Dim drop As Autodesk.AutoCAD.DatabaseServices.Polyline3d = Nothing
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As Autodesk.AutoCAD.DatabaseServices.BlockTable = tr.GetObject(db.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(bt(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                For Each id In ms
                    Dim ent = TryCast(tr.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Polyline3d)
                    If ent IsNot Nothing Then drop = ent
                Next
            End Using
            ' From the picked point on the plane straight down the fall line to the surface's edge at x = 1040.
            Assert.Equal(1012, drop.StartPoint.X, 3)
            Assert.Equal(98.8, drop.StartPoint.Z, 3)
            Assert.Equal(1040, drop.EndPoint.X, 3)
            Assert.Equal(5021, drop.EndPoint.Y, 3)
            Assert.Equal(96, drop.EndPoint.Z, 3)
            ' Each vertex lies on the surface where the drop crosses a triangle's edge.
            Using tr = db.TransactionManager.StartTransaction()
                For Each vid As Autodesk.AutoCAD.DatabaseServices.ObjectId In drop
                    Dim v As Autodesk.AutoCAD.DatabaseServices.PolylineVertex3d = tr.GetObject(vid, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    Assert.Equal(100 - (v.Position.X - 1000) / 10, v.Position.Z, 3)
                Next
            End Using
            ' The choices of the form are kept for the next drop.
            Assert.Equal({"v2", "FALL", "0", "False", "True"}, File.ReadAllLines(ardLibraries.modPublics.zdat.filePaths.commonFolder + "waterDropDefaults.dat").Take(5))
        Finally
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = saved
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_77_HecRasOutputWritesTheSurfaceGridAsAGeoTiff()
        ' A plane rising 1 in 10 along x and 1 in 5 along y (z = 100 at (1000, 4990)) sampled every 10 m from the viewer's
        ' origin (1000, 5000): each row of the grid holds the levels at its own y.
        Dim plane = From i In Enumerable.Range(0, 7) From j In Enumerable.Range(0, 7) Select String.Format("S {0} {1} {2}", 990 + 10 * i, 4990 + 10 * j, 99 + i + 2 * j)
        Dim data = loadDesign({"SURFACE DTM"}.Concat(plane).ToArray())
        Dim savedX = BELVETECVisLocalMVSettings.XTransform, savedY = BELVETECVisLocalMVSettings.YTransform
        Try
            BELVETECVisLocalMVSettings.XTransform = 1000 : BELVETECVisLocalMVSettings.YTransform = 5000
            Dim tif = Path.Combine(data.Folder, "dtm.tif"), points As New List(Of ardLibraries.BELVETECGeom.point)
            BELVETECUtilities.HecRasOutput("DTM", "", New List(Of String), New ardLibraries.BELVETECGeom.point(0, 0, 0), New ardLibraries.BELVETECGeom.point(40, 40, 0), 10, points, tif)
            ' The world file places the top-left cell at (1000, 5040) with 10 m cells.
            Assert.Equal({"10", "0.0000000000", "0.0000000000", "-10", "1000", "5040"}, File.ReadAllLines(Path.ChangeExtension(tif, "tfw")))
            Using image = BitMiracle.LibTiff.Classic.Tiff.Open(tif, "r")
                Assert.Equal(4, image.GetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGEWIDTH)(0).ToInt())
                Dim row(15) As Byte, level = Function(r As Integer, c As Integer)
                                                  image.ReadScanline(row, r)
                                                  Return BitConverter.ToSingle(row, 4 * c)
                                              End Function
                Assert.Equal(110, level(0, 0), 3)
                Assert.Equal(109, level(1, 1), 3)
                Assert.Equal(109, level(2, 3), 3)
            End Using
            Assert.All(points, Sub(p) Assert.Equal(100 + (p.X - 1000) / 10 + (p.Y - 4990) / 5, p.Z, 3))
        Finally
            BELVETECVisLocalMVSettings.XTransform = savedX : BELVETECVisLocalMVSettings.YTransform = savedY
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_67_DisplayTogglesHideLayersAndNextStepsAlongTheString()
        Dim data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
        Try
            Using g As New Dialogs(), viewer = openSubgradeManager()
                viewer.ribChkShowSectionalBreaklines.PerformClick()
                Assert.False(viewer.Model1.Layers("sectionalBreakline").Visible)
                Assert.True(viewer.Model1.Layers("region").Visible)
                Assert.False(BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat").ShowSectionalBreaklines)
                ' "Next" looks along MC01 at the chainage shown and steps the chainage list on.
                Assert.Equal("MC01", viewer.ribCboStringList.TextBoxText)
                Dim before = viewer.ribCboChainage.SelectedIndex
                viewer.ribBtnNext.PerformClick()
                Assert.Equal(before + 1, viewer.ribCboChainage.SelectedIndex)
                Dim target = viewer.Model1.ActiveViewport.Camera.Target
                ' The camera looks at the road at chainage 0 (just ahead of it), on the design surface.
                Assert.Equal(1000.1, target.X + BELVETECViewerSession.curViewerManager.XTransform, 3)
                Assert.Equal(5000, target.Y + BELVETECViewerSession.curViewerManager.YTransform, 3)
                Assert.Equal(100, target.Z, 3)
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    Private Shared Function modelSpace(Of T As Autodesk.AutoCAD.DatabaseServices.Entity)() As List(Of T)
        Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim found As New List(Of T)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As Autodesk.AutoCAD.DatabaseServices.BlockTable = tr.GetObject(db.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(bt(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            For Each id In ms
                Dim ent = TryCast(tr.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), T)
                If ent IsNot Nothing Then found.Add(ent)
            Next
        End Using
        Return found
    End Function

    <Fact>
    Public Sub Job001_68_ResetToBottomDatumKeepsOnlyTheLayersBottomInTheSubgradeSurface()
        Dim data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
        Try
            Using g As New Dialogs(), viewer = openSubgradeManager()
                Dim subString = BELVETECViewerSession.curSubModel.SubStringList.Single()
                g.Answer = DialogResult.Yes
                viewer.ribBtnResetAllStringsBottomDatum.PerformClick()
                Assert.Equal({"Create Sub Model", "Reset To Datum"}, g.Captions)
                Dim included = subString.SubBreaklinesList.Where(Function(b) Not b.IsOmitted).ToList()
                Assert.NotEmpty(included)
                Assert.All(included, Sub(b) Assert.True(b.IsBottomBreakline))
                ' The sub model's surface now lies on the bottom of the 0.3 m layer under the road at level 100.
                Assert.All(surfacePoints("SUB-Sub Model 1"), Sub(p) Assert.Equal(99.7, p.Z, 3))
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_69_OutputPolylinesDrawsEachIncludedBreaklineOnTheStylesLayer()
        Dim data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
        Try
            Using d = Dialogs.Working(Of AJEBfrmSubgradePolylineLayerExport)(
                    Sub(f)
                        f.txtPrefix.Text = "SUB" : f.txtSeperator.Text = "-" : f.txtSuffix.Text = ""
                        f.cboItem1.Text = "" : f.cboItem2.Text = "" : f.cboItem3.Text = "" : f.cboItem4.Text = ""
                        f.btnExportPolylines.PerformClick()
                    End Sub), viewer = openSubgradeManager()
                Dim included = BELVETECViewerSession.curSubModel.SubStringList.Single().SubBreaklinesList.Where(Function(b) Not b.IsOmitted).ToList()
                viewer.ribBtnOutputPolylines.PerformClick()
                Assert.Contains("Output Polylines", d.Captions)
                Dim lines = modelSpace(Of Autodesk.AutoCAD.DatabaseServices.Polyline3d)().Where(Function(p) p.Layer = "SUB-").ToList()
                Assert.Equal(included.Count, lines.Count)
                ' The layer's bottom corners run along the road from chainage 0 (X 1000) to 20, 0.3 under the design.
                Assert.All(lines, Sub(p) Assert.Equal(1000, p.StartPoint.X, 3))
                Assert.All(lines, Sub(p) Assert.Equal(20, p.EndPoint.X - p.StartPoint.X, 3))
                Assert.All(lines, Sub(p) Assert.Equal(99.7, p.StartPoint.Z, 3))
                Assert.All(lines, Sub(p) Assert.Equal(99.7, p.EndPoint.Z, 3))
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

End Class
