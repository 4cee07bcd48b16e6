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

    ' A road as the host example's sample has it: a centre line without a template and a kerb string tied to it,
    ' 4 m to the left, both at level 100 over a flat ground at 99. By hand each section fills the 4 m × 1 m under
    ' them and, at each end, the sliver of the default 10000 % resolve down to the ground (1 m × 0.01 m / 2):
    ' 4.01 m², and 20 m of road fill 80.2 m³.
    Private Shared ReadOnly kerbDesign As String() = {
        "ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1010 5000 100", "V 1020 5000 100",
        "STRING KERB-L 2 MC01 KB", "P 1000 5004 100", "P 1020 5004 100",
        "SURFACE EG", "S 980 4980 99", "S 1040 4980 99", "S 1040 5020 99", "S 980 5020 99", "EXISTING EG"}

    ' The design in the host, and the common folder filled as the host example fills it (the shipped display and
    ' section styles).
    Private Shared Function loadDesign(lines As String()) As TempData
        Dim data As New TempData(lines)
        ShippedCommon.Fill()
        Return data
    End Function

    <Fact>
    Public Sub Job001_72_SectionalVolumesOfTheDesignStringMatchTheHandComputation()
        Using data = loadDesign(kerbDesign)
            Using g As New Dialogs(), form As New AJEBfrmSectionalVolumes()
                form.Show()
                form.cboStringName.Text = "MC01"
                form.cboBaseSurface.Text = "EG"
                form.btnRecalculate.PerformClick()
                Assert.Equal("MC01|EG|String|0", form.cboStringName.Text & "|" & form.cboBaseSurface.Text & "|" & form.cboDesign.Text & "|" & form.cboChainage.Text & String.Join("|", g.Captions))
                Assert.Equal(0, CDbl(form.txtTotalCut.Text), 3)
                Assert.Equal(80.2, CDbl(form.txtTotalFill.Text), 3)
                Assert.Equal(4.01, CDbl(form.txtSectionFillArea.Text), 3)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_72_SurfaceComparisonWithShowSubgradeMatchesTheHandComputation()
        ' The road with a subgrade layer, Show Subgrade left ticked, compared as surfaces: design plane DES against
        ' EG, by hand 2.505 m² cut and fill a section and 50.1 m³ each over 20 m (as 001-73 below).
        Using data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE", "SURFACE DES", "S 995 4995 98", "S 1025 4995 98", "S 1025 5005 100", "S 995 5005 100"}).ToArray())
            Using g As New Dialogs(), form As New AJEBfrmSectionalVolumes()
                form.Show()
                form.cboStringName.Text = "MC01"
                form.cboBaseSurface.Text = "EG"
                form.cboSectionalCalculationMethod.Text = "Surface Comparison"
                form.cboDesign.Text = "DES"
                form.btnRecalculate.PerformClick()
                Assert.Equal("True|DES|0", form.chkShowSubgrade.Checked & "|" & form.cboDesign.Text & "|" & form.cboChainage.Text & String.Join("|", g.Captions))
                Assert.Equal({2.505, 2.505, 50.1, 50.1}, {form.txtSectionCutArea, form.txtSectionFillArea, form.txtTotalCut, form.txtTotalFill}.Select(Function(t) CDbl(t.Text)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_73_SurfaceSectionalVolumesMatchTheHandComputation()
        ' A design plane that rises across the road from 98 (right, 5 m) to 100 (left, 5 m) over a flat ground at 99:
        ' by hand each section cuts a triangle 5 m × 1 m / 2 = 2.5 m² and fills the same, plus at each edge the
        ' sliver of the default 10000 % resolve slope to the ground (1 m × 0.01 m / 2 = 0.005 m²): 2.505 m² each,
        ' and 20 m of road cut 50.1 m³ and fill 50.1 m³.
        Using data = loadDesign(tinyDesign.Concat({"SURFACE DES", "S 995 4995 98", "S 1025 4995 98", "S 1025 5005 100", "S 995 5005 100",
                                                   "ALIGNMENT MC02 1 0", "V 1000 5000 100", "V 1010 5000 100", "V 1020 5005 100"}).ToArray())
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
            ' A design on the ground itself has neither cut nor fill: nothing, not NaN (here along a bent road,
            ' whose curvature correction takes the sides' average offsets).
            Using g As New Dialogs(), form As New AJEBfrmSurfaceSectionalVolumes()
                form.Show()
                form.cboStringName.Text = "MC02"
                form.cboDesign.Text = "EG"
                form.cboBaseSurface.Text = "EG"
                form.btnRecalculate.PerformClick()
                Assert.Equal({"0.000", "0.000"}, {form.txtTotalCut.Text, form.txtTotalFill.Text})
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_71_StringSectionalVolumesOfTheRoadMatchTheHandComputation()
        Using data = loadDesign(kerbDesign)
            Using g As New Dialogs(), form As New AJEBfrmSectionalStringVolumes()
                form.Show()
                form.btnRecalculate.PerformClick()
                Assert.Equal("", String.Join("|", g.Captions))
                ' One row for each section but the last: chainage, cut area, cut volume, fill area, fill volume.
                Assert.Equal({"0.000", "0.000", "0.000", "4.010", "40.100"}, form.dgvSectionResults.Rows(0).Cells.Cast(Of DataGridViewCell).Take(5).Select(Function(c) CStr(c.Value)).ToArray())
                Assert.Equal(2, form.dgvSectionResults.Rows.Count)
                Assert.Equal(0, CDbl(form.txtTotalCut.Text), 3)
                Assert.Equal(80.2, CDbl(form.txtTotalFill.Text), 3)
                Assert.Equal(80.2, CDbl(form.txtNetVolume.Text), 3)
            End Using
        End Using
    End Sub

    ' The host opens the subgrade manager on a new session; the user creates a sub model (the dialog's defaults, OK).
    Private Shared Function openSubgradeManager() As AJEBfrmSubgradeEditor
        Dim viewer As New AJEBfrmSubgradeEditor()
        BELVETECViewerSession.CreateSession(viewer)
        viewer.Show()
        viewer.ribBtnAddSubModel.PerformClick()
        Return viewer
    End Function

    <Fact>
    Public Sub Job001_66_SubgradeManagerCreatesASubModelAndShowsItsRegions()
        Using data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
            Using g As New Dialogs(), viewer = openSubgradeManager()
                Assert.Equal({"Create Sub Model"}, g.Captions)
                Dim created = BELVETECSubModelManager.GetSubModel("Sub Model 1")
                Assert.Same(created, BELVETECViewerSession.curSubModel)
                ' The sub model's string is drawn: its layer's regions and its sectional breaklines.
                Assert.Equal(1, created.SubStringList.Count)
                Assert.NotEmpty(viewer.Model1.Entities.Where(Function(en) en.LayerName = "region"))
                Assert.NotEmpty(viewer.Model1.Entities.Where(Function(en) en.LayerName = "sectionalBreakline"))
                Assert.NotEmpty(viewer.Model1.Entities.Where(Function(en) en.LayerName = "designSurface"))
                Assert.Equal({"Sub Model 1"}, viewer.ribCboSubModelList.DropDownItems.Select(Function(i) i.Text))
                ' Model Properties edits the loaded sub model in place.
                viewer.ribBtnModelProperties.PerformClick()
                Assert.Equal({"Create Sub Model", "Model Properties"}, g.Captions)
                Assert.Same(created, BELVETECViewerSession.curSubModel)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_70_ExternalUpdateRebuildsTheSubModelsSurfaceAfterADesignChange()
        Using data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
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
        End Using
    End Sub

    Private Shared Function surfacePoints(name As String) As List(Of ardLibraries.BELVETECGeom.point)
        Dim tris As New List(Of ardLibraries.BELVETECGeom.triangle), pts As New List(Of ardLibraries.BELVETECGeom.point)
        LANTERIXApi.Surfaces.returnSurfaceData(name, tris, pts)
        Return pts
    End Function

    <Fact>
    Public Sub Job001_74_TickedCivil3DSurfaceIsCopiedAsAHostSurface()
        Using data = loadDesign(tinyDesign.Concat({"SURFACE TOPO CIVIL3D", "S 990 4990 98", "S 1030 4990 99", "S 1030 5010 101", "S 990 5010 100", "S 1010 5000 102"}).ToArray())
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
        End Using
    End Sub

    ' The host example's existing surface NATURAL: four corners and one point inside.
    Private Shared ReadOnly natural As String() = {"SURFACE NATURAL", "S 990 4990 99.5", "S 1130 4990 100.8", "S 1130 5045 101.6", "S 990 5045 100.1", "S 1060 5017 100.4"}

    <Fact>
    Public Sub Job001_75_ModifiedSurfaceKeepsItsPointsAndIsExtendedBeyondItsOutline()
        Using data = loadDesign(natural)
            Using g As New Dialogs(), form As New AJEBfrmSimplifySurface()
                form.Show()
                form.lstSurfaces.SelectedItem = "NATURAL"
                ' 1 m voxels keep every point of this surface (each has its voxel to itself).
                form.chkSimplify.Checked = True
                form.txtVoxelSize.Text = "1"
                form.chkExtend.Checked = True
                form.txtOffset.Text = "10"
                form.btnBuild.PerformClick()
                Assert.Contains("MOD-NATURAL created.", form.lblInfo.Text)
            End Using
            ' All five points, and the outline moved 10 m out, each corner at the level of the corner it came from.
            Dim key = Function(p As ardLibraries.BELVETECGeom.point) String.Format("{0:F3} {1:F3} {2:F3}", p.X, p.Y, p.Z)
            Assert.Equal({"980.000 4980.000 99.500", "990.000 4990.000 99.500", "980.000 5055.000 100.100", "990.000 5045.000 100.100",
                          "1060.000 5017.000 100.400", "1130.000 4990.000 100.800", "1130.000 5045.000 101.600", "1140.000 4980.000 100.800",
                          "1140.000 5055.000 101.600"}, surfacePoints("MOD-NATURAL").Select(key).Distinct().OrderBy(Function(k) k.Length).ThenBy(Function(k) k))
        End Using
    End Sub

    <Fact>
    Public Sub Job001_76_WaterDropRunsDownhillAsA3DPolylineInTheDrawing()
        Dim data = loadDesign(natural)
        Dim answers As New Queue(Of String)({"1120,4995", ""})
        Dim saved = Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer
        Try
            ' The host's call, without the form first, on a layer the drawing lacks.
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(prompt) If(answers.Count > 0, answers.Dequeue(), "")
            waterDropManager.createNewWaterDropCAD("NATURAL", "WD", jalvotecEnums.waterDropStyle.poly3d)
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Dim drop = modelSpace(Of Autodesk.AutoCAD.DatabaseServices.Polyline3d)().Single(Function(p) p.Layer = "WD")
            Dim vertices As New List(Of Autodesk.AutoCAD.Geometry.Point3d)
            Using tr = db.TransactionManager.StartTransaction()
                Assert.True(DirectCast(tr.GetObject(db.LayerTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.LayerTable).Has("WD"))
                For Each vid As Autodesk.AutoCAD.DatabaseServices.ObjectId In drop
                    vertices.Add(DirectCast(tr.GetObject(vid, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.PolylineVertex3d).Position)
                Next
            End Using
            ' The ground falls 1.3 m over 140 m to the west and 0.25 m over 27 m to the south, so the drop runs
            ' south-west: over the triangle's edge from (1060, 5017) to (1130, 4990) and down to the surface's south
            ' edge, where the level is 99.5 + 1.3 × (x - 990) / 140. Every vertex lies on the ground (none at -9999).
            Assert.Equal(3, vertices.Count)
            Assert.Equal({1120.0, 4995.0}, {vertices(0).X, vertices(0).Y})
            Assert.Equal(5017 - 27 * (vertices(1).X - 1060) / 70, vertices(1).Y, 3)
            Assert.Equal(4990, vertices(2).Y, 3)
            Assert.Equal(vertices(1).X - (vertices(1).Y - 4990) * (1.3 / 140) / (0.25 / 27), vertices(2).X, 3)
            Assert.Equal(99.5 + 1.3 * (vertices(2).X - 990) / 140, vertices(2).Z, 3)
            Assert.All(vertices, Sub(v) Assert.InRange(v.Z, 99.5, 101.6))
            ' The drop is kept in the data folder's list for the next update.
            Assert.Equal({"V1", "1", "True"}, File.ReadAllLines(ardLibraries.modPublics.zdat.filePaths.datafolder & "waterDrops.dat").Take(3))
            ' A second call keeps the first drop in the drawing beside the new one.
            answers.Enqueue("1125,4995") : answers.Enqueue("")
            waterDropManager.createNewWaterDropCAD("NATURAL", "WD", jalvotecEnums.waterDropStyle.poly3d)
            Assert.Equal(2, modelSpace(Of Autodesk.AutoCAD.DatabaseServices.Polyline3d)().Where(Function(p) p.Layer = "WD" AndAlso Not p.IsErased).Count())
            Assert.Equal({"V1", "2"}, File.ReadAllLines(ardLibraries.modPublics.zdat.filePaths.datafolder & "waterDrops.dat").Take(2))
            ' The form keeps its choices for the next drop.
            Using g As New Dialogs(), form As New AJEBfrmWaterDrop()
                form.Show()
                form.cboSurfaceList.Text = "NATURAL"
                form.rdo3DPolyline.Checked = True
                form.btnAddWaterDrops.PerformClick()
            End Using
            Assert.Equal({"v2", "NATURAL", "0", "False", "True"}, File.ReadAllLines(ardLibraries.modPublics.zdat.filePaths.commonFolder + "waterDropDefaults.dat").Take(5))
        Finally
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = saved
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_77_KmlPlacesTheModelsStringsAtTheirLatitudeAndLongitude()
        Using data = loadDesign({"ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "MODEL DESIGN MC01"})
            Dim kml = Path.Combine(data.Folder, "design.kml")
            ' The projection dialog's first system (GDA94 MGA zone 49) and its KML heading, the file to save, the message.
            Using g As New Dialogs(Dialogs.Keep, kml)
                Dim failed = Record.Exception(Sub() BELVETECUtilities.exportLANTERIXModelToKML("DESIGN"))
                ' The file is then handed to the system's KML viewer, which this machine lacks.
                Assert.True(failed Is Nothing OrElse TypeOf failed Is System.ComponentModel.Win32Exception, Convert.ToString(failed) & String.Join("|", g.Captions))
            End Using
            ' By hand (Krueger's series for zone 49: central meridian 111°, false northing 10 000 km), E 1000 N 5000 is
            ' 85.535004°S 21.340089°E and E 1060 N 5000 is 85.535540°S 21.340130°E.
            Dim coordinates = Xml.Linq.XDocument.Load(kml).Descendants().Single(Function(e) e.Name.LocalName = "coordinates").Value.Trim().Split(" "c)
            Dim lonLat = coordinates.Select(Function(c) c.Split(","c).Take(2).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()).ToList()
            Assert.Equal(2, lonLat.Count)
            Assert.Equal({21.340089, -85.535004}, lonLat(0).Select(Function(v) Math.Round(v, 6)))
            Assert.Equal({21.34013, -85.53554}, lonLat(1).Select(Function(v) Math.Round(v, 6)))
        End Using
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
                ' The top row and the left column are levels too, not a border of zeros.
                Assert.Equal(112, level(0, 2), 3)
                Assert.Equal(104, level(3, 0), 3)
            End Using
            Assert.All(points, Sub(p) Assert.Equal(100 + (p.X - 1000) / 10 + (p.Y - 4990) / 5, p.Z, 3))
        Finally
            BELVETECVisLocalMVSettings.XTransform = savedX : BELVETECVisLocalMVSettings.YTransform = savedY
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_67_DisplayTogglesHideLayersAndNextStepsAlongTheString()
        Using data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
            Using g As New Dialogs(), viewer = openSubgradeManager()
                viewer.ribChkShowSectionalBreaklines.PerformClick()
                Assert.False(viewer.Model1.Layers("sectionalBreakline").Visible)
                Assert.True(viewer.Model1.Layers("region").Visible)
                Assert.False(BELVETECSubViewerManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subViewerManager.dat").ShowSectionalBreaklines)
                ' "Next" looks along MC01 at the chainage shown and steps the chainage list on.
                Assert.Equal("MC01", viewer.ribCboStringList.TextBoxText)
                Dim before = viewer.ribCboChainage.SelectedIndex
                ' "Next" is a plain button, no drop-down of the designer's stray "RibbonButton5".
                Dim shown As Func(Of Control, IEnumerable(Of Control)) = Nothing
                shown = Function(c) c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(shown(x)))
                viewer.Ribbon1.ActiveTab = viewer.Ribbon1.Tabs.Single(Function(t) t.Text = "View")
                Application.DoEvents()
                Assert.Contains("Next", shown(viewer.Ribbon1).OfType(Of Button).Select(Function(x) x.Text))
                viewer.ribBtnNext.PerformClick()
                Assert.Equal(before + 1, viewer.ribCboChainage.SelectedIndex)
                Dim target = viewer.Model1.ActiveViewport.Camera.Target
                ' The camera looks at the road at chainage 0 (just ahead of it), on the design surface.
                Assert.Equal(1000.1, target.X + BELVETECViewerSession.curViewerManager.XTransform, 3)
                Assert.Equal(5000, target.Y + BELVETECViewerSession.curViewerManager.YTransform, 3)
                Assert.Equal(100, target.Z, 3)
            End Using
        End Using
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
        Using data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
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
        End Using
    End Sub

    <Fact>
    Public Sub Job001_69_OutputPolylinesDrawsEachIncludedBreaklineOnTheStylesLayer()
        Using data = loadDesign(tinyDesign.Concat({"LAYER MC01 E1 E2 0.3 BASE"}).ToArray())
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
        End Using
    End Sub

End Class
