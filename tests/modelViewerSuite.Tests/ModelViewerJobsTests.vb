' Runs model viewer jobs against a window opened by data.OpenViewer, sometimes with project lines
' added such as RoadOverCrest or Drains. Each test clicks ribbon items reached with Item(form,
' tab, caption) and lets Dialogs work the modal windows each click raises; non-modal windows are
' taken from Application.OpenForms and driven directly. Assertions read the Eyeshot scene, the
' static viewer settings and the files the jobs save. Scene coordinates are local: world X and Y
' less BELVETECVisLocalMVSettings.XTransform and YTransform, so tests add the transforms back, or
' subtract them, to compare with world values. Shared state a test changes is put back in Finally:
' Exaggeration, PromptAnswer, FrameRate, the active drawing and static object lists.
Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' 001-C Model Viewer: each job run from the window as the host opens it (New, Init, Show -> LoadModelViewer).
Public Class ModelViewerJobsTests

    ' What a user adds to the project for the road jobs: road MC02 over a crest with its lanes and design surface, and a
    ' pipe network draining to a pit at (1030, 5034).
    Private Shared ReadOnly RoadOverCrest As String() = {"ALIGNMENT MC02 1 0", "V 1000 5020 100", "V 1060 5020 102.3", "V 1125 5020 100.5",
        "TEMPLATE T2", "C L2 -3.5 -0.03", "C C.L. 0 0", "C R2 3.5 -0.03", "USETEMPLATE MC02 T2",
        "SURFACE DESIGN", "S 1000 5013 99.8", "S 1000 5027 99.8", "S 1060 5013 102.1", "S 1060 5027 102.1", "S 1125 5013 100.3", "S 1125 5027 100.3",
        "S 1000 5020 100", "S 1060 5020 102.3", "S 1125 5020 100.5"}
    ' The same, its design's points carrying the template codes (right edge R2, centre line C.L., left edge L2).
    Private Shared ReadOnly CodedRoadOverCrest As String() = RoadOverCrest.Select(Function(l) If(l.StartsWith("S "), l & " " & {"R2", "C.L.", "L2"}(CInt((CDbl(l.Split(" "c)(2)) - 5013) / 7)), l)).ToArray()
    ''' <summary>
    ''' In Job001_56 the third pit at (1030, 5034) is expected as a box from 98.4 to 99.1. The
    ''' lowest pipe vertex is expected at 98.6, the level the second PIPE line gives.
    ''' </summary>
    Private Shared ReadOnly Drains As String() = {"PIT SW1 1 1100 5028 101.2 99.5 GULLY 100", "PIT SW1 2 1060 5028 100.6 99.1 GULLY 60",
        "PIT SW1 3 1030 5034 99.1 98.4 HEADWALL", "PIPE SW1 1 1 2 99.6 99.3 0.45 RCP", "PIPE SW1 2 2 3 99.2 98.6 0.6 RCP"}

    ''' <summary>
    ''' Every Mesh entity in scene order, surfaces and other meshes alike; callers filter the list
    ''' by MVSBase data or by material.
    ''' </summary>
    Private Shared Function Meshes(form As AJEBfrmVisualisation) As List(Of devDept.Eyeshot.Entities.Mesh)
        Return form.eyeVisualisation.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().ToList()
    End Function

    ' Lowest and highest vertex of the first surface mesh (the primary surface).
    Private Shared Function ZRange(form As AJEBfrmVisualisation) As Double()
        ' Throws on a scene with no mesh. With the default project the two values are 99 and 101.
        Dim zs = Meshes(form)(0).Vertices.Select(Function(v) v.Z).ToList()
        Return {zs.Min(), zs.Max()}
    End Function

    <Fact>
    Public Sub Job001_42_ViewerLoadsTheDesignsSurfaceAndRefreshRebuildsIt()
        Using data As New TempData()
            Using form = data.OpenViewer()
                ' Shown -> LoadModelViewer: the ribbon is built and the existing surface is meshed into the scene.
                Assert.Equal("Home", form.Ribbon1.Tabs(0).Text)
                Assert.NotEmpty(Meshes(form))
                Assert.Equal({99.0, 101.0}, ZRange(form))
                ' modelViewer.dat in the data folder must exist once the viewer has loaded.
                Dim dat = ardLibraries.modPublics.zdat.filePaths.datafolder & "modelViewer.dat"
                Assert.True(File.Exists(dat))
                ' "Refresh Model" rebuilds the scene from the same design and marks the run complete.
                form.eyeVisualisation.Entities.Clear()
                DirectCast(Item(form, "Home", "Refresh Model"), RibbonButton).PerformClick()
                Assert.NotEmpty(Meshes(form))
                Assert.Equal("Complete", BELVETECVisLocalMVSettings.status)
                Assert.Equal("Refresh complete.", form.ToolStripStatusLabel1.Text)
                form.Close()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_43_ToggleDisplayShowsTheChosenSurfacesInTheirAnalysisColoursAndKeepsTheChoice()
        Using data As New TempData()
            ' POND is three points at 99 around (1030, 5034), added after the road's lines.
            Using form = data.OpenViewer(RoadOverCrest.Concat({"SURFACE POND", "S 1020 5030 99", "S 1040 5030 99", "S 1030 5038 99"}).ToArray())
                ' Primary DESIGN shown by its heights in a two-colour scheme made on the way, base EXIST, pond added.
                Dim analysisCell = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' Also chains handlers by window type. The toggle display is worked first, then
                ' the analysis setup it opens, then the colour scheme editor the setup opens; each
                ' window is given to its action on a later tick.
                Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(
                    Sub(td)
                        td.cboPrimaryDesign.Text = "DESIGN"
                        td.cboPrimaryDesignStyles.Text = "Surface Analysis"
                        td.cboBaseSurface.Text = "EXIST"
                        ' Single fails if POND is missing or listed twice; checking its cell 0
                        ' selects it for display.
                        Dim pond = td.dgvSurfaceList.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(2).Value) = "POND")
                        pond.Cells(0).Value = True
                        Dim design = td.dgvSurfaceAnalysis.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "DESIGN")
                        analysisCell.Invoke(td.dgvSurfaceAnalysis, {New DataGridViewCellEventArgs(1, design.Index)})
                        td.btnClose.PerformClick()
                    End Sub).Also(Of BELVETECAnalysisSetup)(
                    Sub(setup)
                        setup.btnEditColourSchemes.PerformClick()
                        ' Two ranges split DESIGN's height range into the two bands the colour
                        ' scheme provides.
                        setup.txtNumberOfRanges.Text = "2"
                        setup.btnComputeRanges.PerformClick()
                        setup.btnApply.PerformClick()
                    End Sub).Also(Of frmColourSchemes)(
                    Sub(schemes)
                        schemes.cboName.Text = "Heights"
                        ' The colour dialog opened by btnAddColour is answered OK by Dialogs, so
                        ' the Color preset here is what each add picks: blue first, then red.
                        schemes.ColorDialog1.Color = Drawing.Color.Blue
                        schemes.btnAddColour.PerformClick()
                        schemes.ColorDialog1.Color = Drawing.Color.Red
                        schemes.btnAddColour.PerformClick()
                        schemes.btnOK.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Toggle Display"), RibbonButton).PerformClick()
                End Using
                ' DESIGN's 99.8 .. 102.3 in two bands: the low half blue, the crest red.
                Dim surfaceOf = Function(m As devDept.Eyeshot.Entities.Mesh) If(TryCast(m.EntityData, MVSBase)?.Name, "")
                Dim designMesh = Meshes(form).Single(Function(m) surfaceOf(m) = "DESIGN")
                Dim colours = designMesh.Triangles.Cast(Of devDept.Geometry.ColorSmoothTriangle)().ToList()
                ' Sorting by the negated sum of the three corner heights puts the highest triangle
                ' first, one touching the crest at 102.3.
                Dim top = colours.OrderBy(Function(t) -{t.V1, t.V2, t.V3}.Sum(Function(v) designMesh.Vertices(v).Z)).First()
                ' Distinct colours are sorted by ARGB value, so exactly blue and red must occur,
                ' in any order.
                Assert.Equal({Drawing.Color.Blue.ToArgb(), Drawing.Color.Red.ToArgb()}.OrderBy(Function(c) c), colours.Select(Function(t) t.Color.ToArgb()).Distinct().OrderBy(Function(c) c))
                Assert.Equal(Drawing.Color.Red.ToArgb(), top.Color.ToArgb())
                ' The pond is pasted into the base surface: its corner (1030, 5038) stands at its own level 99.
                Dim local = Function(x As Double, y As Double) New devDept.Geometry.Point3D(x - BELVETECVisLocalMVSettings.XTransform, y - BELVETECVisLocalMVSettings.YTransform, 99)
                ' Some vertex of any mesh must lie within 0.001 of the pond's corner.
                Assert.Contains(Meshes(form).SelectMany(Function(m) m.Vertices), Function(v) v.DistanceTo(local(1030, 5038)) < 0.001)
                ' The choice is saved: the next opening shows it again.
                Dim shown As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(
                    Sub(td)
                        ' Reads the three combo texts and the names (cell 2) of the rows whose
                        ' cell 0 is checked, in the same shape as "DESIGN/Surface
                        ' Analysis/EXIST/POND".
                        shown = td.cboPrimaryDesign.Text & "/" & td.cboPrimaryDesignStyles.Text & "/" & td.cboBaseSurface.Text & "/" &
                                String.Join(",", td.dgvSurfaceList.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CBool(r.Cells(0).Value)).Select(Function(r) r.Cells(2).Value))
                        td.btnClose.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Toggle Display"), RibbonButton).PerformClick()
                End Using
                Assert.Equal("DESIGN/Surface Analysis/EXIST/POND", shown)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_44_ExaggerationScalesTheSurfaceHeights()
        ' Try/Finally instead of Using, so Exaggeration goes back to 1 even when an assertion
        ' fails; it is shared and would scale the next test's surfaces.
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                Assert.Equal({99.0, 101.0}, ZRange(form))
                ' Typing into the combo alone applies the value; the check right after shows the
                ' static setting changed without another click.
                DirectCast(Item(form, "Home", "Exaggeration"), RibbonComboBox).TextBoxText = "3"
                Assert.Equal(3, BELVETECVisLocalMVSettings.Exaggeration)
                ' Heights above the base level 100 are tripled: 99..101 become -3..3.
                Assert.Equal({-3.0, 3.0}, ZRange(form))
            End Using
        Finally
            BELVETECVisLocalMVSettings.Exaggeration = 1
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_45_ImageFromTheDrawingIsDrapedOnTheBaseSurfaceAtItsPlaceAndSize()
        Dim data As New TempData()
        ' The current drawing is kept for Finally. A new empty drawing takes its place, so the
        ' image inserted below is the only raster image in model space.
        Dim drawings = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager, previous = drawings.MdiActiveDocument
        Try
            drawings.MdiActiveDocument = New Autodesk.AutoCAD.ApplicationServices.Document(New Autodesk.AutoCAD.DatabaseServices.Database(True, True))
            Using form = data.OpenViewer()
                ' The user's aerial photo, placed in the drawing over part of the site.
                Dim png = Path.Combine(data.Folder, "aerial.png")
                ' A blank 100 by 40 bitmap: the drape only needs the file's path and the image's
                ' place and size.
                Using bmp As New Drawing.Bitmap(100, 40)
                    bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
                End Using
                ' Placed with its corner at (1000, 4995), 100 wide and 40 high in drawing units.
                AJEBCADUtilities.insertImage(New devDept.Geometry.Point2D(1000, 4995), 100, 40, png)
                Dim image As Autodesk.AutoCAD.DatabaseServices.RasterImage = Nothing
                Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
                Using tr = db.TransactionManager.StartTransaction()
                    Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(db.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    ' The last raster image in model space, the one just inserted.
                    image = ms.Cast(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)().Select(Function(id) tr.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)).OfType(Of Autodesk.AutoCAD.DatabaseServices.RasterImage)().Last()
                End Using
                ' Base style "Image from Drawing" opens the drape dialog; "Select an Image" is answered with the image.
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) image.Handle.ToString()
                Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(
                    Sub(td)
                        td.cboBaseSurfaceStyles.Text = "Image from Drawing (Aerial Photo)"
                        td.btnClose.PerformClick()
                    End Sub).Also(Of AJEBfrmVisDrapeImage)(
                    Sub(drape)
                        drape.btnPickImage.PerformClick()
                        drape.btnClose.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Toggle Display"), RibbonButton).PerformClick()
                End Using
                ' The base surface wears the photo: each corner's texture place is its place in the image.
                Dim base = Meshes(form).Single(Function(m) m.MaterialName = "AerialPhoto")
                Dim at = image.Position
                ' Texture coordinates are stored per triangle corner, so corner k of triangle t is
                ' at index 3 * t + k.
                For t = 0 To base.Triangles.Length - 1
                    Dim corners = {base.Triangles(t).V1, base.Triangles(t).V2, base.Triangles(t).V3}
                    For k = 0 To 2
                        Dim v = base.Vertices(corners(k)), uv = base.TextureCoords(3 * t + k)
                        ' u is the world X's distance from the image's left edge as a fraction of
                        ' its width: a vertex at world X 1050 gives (1050 - 1000) / 100 = 0.5. v
                        ' works the same way, so world Y 5015 gives (5015 - 4995) / 40 = 0.5.
                        Assert.Equal((v.X + BELVETECVisLocalMVSettings.XTransform - at.X) / image.Width, uv.X, 4)
                        Assert.Equal((v.Y + BELVETECVisLocalMVSettings.YTransform - at.Y) / image.Height, uv.Y, 4)
                    Next
                Next
                ' The image file's path is kept in the base surface settings.
                Assert.Equal(png, BELVETECVisLocalMVSettings.baseSurface.imagePath)
            End Using
        Finally
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
            drawings.MdiActiveDocument = previous
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_45_SatelliteSurfaceOfASiteSizedAreaTakesItsElevationsFromTheWebService()
        Dim data As New TempData()
        Dim drawings = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager, previous = drawings.MdiActiveDocument
        Try
            ' The user's drawing, saved in the project's folder: the satellite photo is saved beside it.
            drawings.MdiActiveDocument = New Autodesk.AutoCAD.ApplicationServices.Document(New Autodesk.AutoCAD.DatabaseServices.Database(True, True))
            ' Saving gives the drawing a folder in data.Folder; the satellite photo is looked for
            ' there afterwards.
            drawings.MdiActiveDocument.Database.SaveAs(Path.Combine(data.Folder, "site.dwgtxt"))
            ' The elevation service's grid (metres over longitude/latitude) around the site, whose coordinates are UTM zone 55N.
            Dim utm = New DotSpatial.Projections.ProjectedSystems().GetCategory("UtmWgs1984").GetProjection("WGS1984UTMZone55N")
            Dim wgs = DotSpatial.Projections.KnownCoordinateSystems.Geographic.World.WGS1984
            ' ReprojectPoints converts the array in place, so the function returns {longitude,
            ' latitude} for a site x, y. The single Z of 0 is there only because the call takes
            ' one.
            Dim lngLat = Function(x As Double, y As Double) As Double()
                             Dim xy = {x, y}
                             DotSpatial.Projections.Reproject.ReprojectPoints(xy, {0.0}, utm, wgs, 0, 1)
                             Return xy
                         End Function
            ' Longitude and latitude of world (990, 5040), the site's north-west corner.
            Dim corner = lngLat(990, 5040)
            Dim ci = Globalization.CultureInfo.InvariantCulture
            Dim grid = Path.Combine(data.Folder, "site.asc")
            ' An ESRI ASCII grid of 4 by 4 cells of 0.01 degrees. Its lower-left corner is 0.02
            ' west and south of the site corner, so it spans that corner by 0.02 each way; its
            ' first data row is the northern one.
            File.WriteAllLines(grid, {"ncols 4", "nrows 4", "xllcorner " & (corner(0) - 0.02).ToString(ci), "yllcorner " & (corner(1) - 0.02).ToString(ci), "cellsize 0.01",
                                      "50 60 70 80", "51 61 71 81", "52 62 72 82", "53 63 73 83"})
            ' The place search's list: the site office at the site's north-west corner.
            Dim places = Path.Combine(data.Folder, "places.txt")
            ' Latitude first, then longitude, written with "R" so they parse back to exactly the
            ' same doubles; the map position is later compared with them for equality.
            File.WriteAllText(places, "Site Office " & corner(1).ToString("R", ci) & " " & corner(0).ToString("R", ci))
            Dim port As Integer
            ' Port 0 lets the system choose a free loopback port; the probe is stopped so the
            ' server can listen on it.
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start() : port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
            Using server As New WebServices.Server(port, grid, places), form = data.OpenViewer()
                ' The viewer's settings send the web services to this machine; the user gives an elevations key of theirs.
                ardLibraries.XMLHelper.Write_XML_Value(BELVETECVisSettings.SettingsPath, "/Settings", "WebServicesAddress", server.Address)
                Using d = Dialogs.Working(Of AJEBfrmVisSettings)(
                    Sub(settings)
                        settings.txtGoogleElevationsKey.Text = "a-key-of-the-user"
                        settings.BtnSave.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Viewer Settings"), RibbonButton).PerformClick()
                End Using
                ' At exaggeration 3, satellite surface: the site's projection, its level from EXIST at a picked point (99.5 at
                ' 1060,5010); an area dragged on the map, named SITE.
                DirectCast(Item(form, "Home", "Exaggeration"), RibbonComboBox).TextBoxText = "3"
                ' Every prompt, such as the reference point pick, gets world (1060, 5010).
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) "1060,5010"
                ' OnMouseClick is protected, so clicks on the map are raised by reflection at
                ' pixel coordinates.
                Dim click = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim base As String = Nothing, found As GMap.NET.PointLatLng
                Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(
                    Sub(td)
                        td.btnSatelliteImage.PerformClick()
                        base = td.cboBaseSurface.Text & "/" & td.cboBaseSurfaceStyles.Text
                        td.btnClose.PerformClick()
                    End Sub, "SITE").Also(Of AJEBfrmVisSatelliteSetup)(
                    Sub(setup)
                        setup.cboCategory.Text = "UtmWgs1984"
                        setup.cboSystem.Text = "WGS1984UTMZone55N"
                        setup.rdoReferenceSurface.Checked = True
                        setup.cboSurfaces.Text = "EXIST"
                        setup.btnPickPoint.PerformClick()
                        setup.btnConfirm.PerformClick()
                    End Sub).Also(Of AJEBfrmVisSatelliteSurface)(
                    Sub(satellite)
                        ' The place search finds the site office; the map centres on it.
                        satellite.ToolStripTextBox1.Text = "site office"
                        satellite.ToolStripButton4.PerformClick()
                        Dim wait = Diagnostics.Stopwatch.StartNew()
                        ' Messages are pumped until the map's latitude is within 0.000001 of the
                        ' office's, or 10 s have passed.
                        While Math.Abs(satellite.GMapControl1.Position.Lat - corner(1)) > 0.000001 AndAlso wait.ElapsedMilliseconds < 10000
                            Application.DoEvents() : Threading.Thread.Sleep(20)
                        End While
                        found = satellite.GMapControl1.Position
                        satellite.ToolStripButton2.PerformClick()
                        ' Two left clicks at (20, 20) and (220, 170) mark a 200 by 150 pixel area,
                        ' between ToolStripButton2 and ToolStripButton1.
                        click.Invoke(satellite.GMapControl1, {New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0)})
                        click.Invoke(satellite.GMapControl1, {New MouseEventArgs(MouseButtons.Left, 1, 220, 170, 0)})
                        satellite.ToolStripButton1.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Toggle Display"), RibbonButton).PerformClick()
                End Using
                Assert.Equal("SAT-SITE/Image from Satellite (Aerial Photo)", base)
                ' An exact comparison, possible because the places file holds round-trip values.
                Assert.Equal({corner(1), corner(0)}, {found.Lat, found.Lng})
                ' 200 x 150 pixels at the map's zoom are some 60 x 45 m: a 10 m grid of points over the site.
                Dim points = ardLibraries.modPublics.zdat.mysurface.surfaces.Single(Function(e) e.name = "SAT-SITE").surface.points
                ' Only ranges: the point count and the X span depend on the map's zoom, not on an
                ' exact grid.
                Assert.InRange(points.Count, 20, 100)
                Assert.InRange(points.Max(Function(p) p.X) - points.Min(Function(p) p.X), 40, 100)
                Dim elevations As New WebServices.ElevationGrid(grid)
                ' The shift moves the grid vertically onto EXIST. If the grid's elevation at the
                ' picked point is e, shift = 99.5 - e, and each satellite point's Z must be its
                ' own grid elevation plus shift, to 3 decimals. Elevation takes latitude, then
                ' longitude, hence ll(1), ll(0).
                Dim picked = lngLat(1060, 5010), shift = 99.5 - elevations.Elevation(picked(1), picked(0))
                For Each p In points
                    Dim ll = lngLat(p.X, p.Y)
                    Assert.Equal(elevations.Elevation(ll(1), ll(0)) + shift, p.Z, 3)
                Next
                ' The map's view, of blank placeholder tiles, is saved beside the drawing with its world file.
                Dim photo = Directory.GetFiles(data.Folder, "VisSatellite_*.jpg").Single()
                Using img = System.Drawing.Image.FromFile(photo)
                    Assert.True(img.Width > 200 AndAlso img.Height > 150)
                End Using
                ' The world file, .jgw, sits beside the photo.
                Assert.True(File.Exists(Path.ChangeExtension(photo, ".jgw")))
            End Using
        Finally
            BELVETECVisLocalMVSettings.Exaggeration = 1
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
            drawings.MdiActiveDocument = previous
            data.Dispose()
        End Try
    End Sub

    ''' <summary>Design Styles: a new style "Urban" for the design from its quick codes; Toggle Display: the primary design
    ''' DESIGN shown in it. Gives the style's code combinations and their groups.</summary>
    Private Shared Function ShowDesignInAQuickCodeStyle(form As AJEBfrmVisualisation) As String
        Dim combos As String = Nothing
        Using d = Dialogs.Working(Of AJEBfrmVisModelStyleEditor)(
            Sub(styles)
                styles.btnAddNew.PerformClick()
                styles.cboModels.Text = "DESIGN"
                styles.Button3.PerformClick()
                combos = String.Join(";", styles.dgvCodeSetup.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & "," & r.Cells(1).Value & "," & r.Cells(2).Value & "=" & r.Cells(3).Value))
                styles.Button6.PerformClick()
            End Sub, "Urban").Also(Of AJEBfmVisQuickCodeSetup)(Sub(quick) quick.Button1.PerformClick())
            DirectCast(Item(form, "Home", "Design Styles"), RibbonButton).PerformClick()
        End Using
        Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(
            Sub(td)
                td.cboPrimaryDesign.Text = "DESIGN"
                td.cboPrimaryDesignStyles.Text = "Urban"
                td.btnClose.PerformClick()
            End Sub)
            DirectCast(Item(form, "Home", "Toggle Display"), RibbonButton).PerformClick()
        End Using
        Return combos
    End Function

    <Fact>
    Public Sub Job001_46_MaterialGroupAndQuickCodeStyleDressTheDesignAndAPickedTriangleTakesAnotherGroup()
        Using data As New TempData()
            ' Each design S line gets a code by its Y, at index (Y - 5013) / 7: Y 5013 gives 0 and
            ' R2, 5020 gives 1 and C.L., and 5027 gives 2 and L2.
            Using form = data.OpenViewer(CodedRoadOverCrest)
                ' Two material groups, each given the shipped texture by dragging it onto its row.
                Dim drop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Using d = Dialogs.Working(Of AJEBfrmVisMaterialGroup)(
                    Sub(groups)
                        For Each name In {"Pavement", "Kerb"}
                            groups.Button2.PerformClick()
                            ' Cell 0 of the last row, the one Button2 just added. Button2's name
                            ' input box takes the next queued name: Pavement, then Kerb.
                            Dim cell = groups.dgvMaterialGroups.GetCellDisplayRectangle(0, groups.dgvMaterialGroups.RowCount - 1, False)
                            ' DragEventArgs carries screen coordinates, so a point 5 pixels inside
                            ' the cell is converted with PointToScreen.
                            Dim at = groups.dgvMaterialGroups.PointToScreen(New Drawing.Point(cell.X + 5, cell.Y + 5))
                            drop.Invoke(groups.dgvMaterialGroups, {New DragEventArgs(New DataObject(DataFormats.StringFormat, groups.listView1.Items(0).Text), 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
                        Next
                        groups.BtnSave.PerformClick()
                    End Sub, "Pavement", "Kerb")
                    DirectCast(Item(form, "Home", "Material Groups"), RibbonButton).PerformClick()
                End Using
                Dim saved As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisMaterialGroup)(
                    Sub(groups)
                        ' Each row gives its name from cell 0 and its texture file from the
                        ' tooltip of cell 2.
                        saved = String.Join(",", groups.dgvMaterialGroups.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & ":" & r.Cells(2).ToolTipText))
                        groups.btnClose.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Material Groups"), RibbonButton).PerformClick()
                End Using
                Assert.Equal("Pavement:White.jpg,Kerb:White.jpg", saved)
                ' A design style from the quick codes of the design's code combinations, then chosen for the design.
                Dim combos = ShowDesignInAQuickCodeStyle(form)
                ' L2 and R2 are code 2 on either side; a triangle on the centre line is pavement.
                Assert.Equal("2,C.L.,C.L.=Pavement;2,2,C.L.=Pavement", combos)
                ' A function, so the scene is read again at each call, including after the
                ' reassignment below.
                Dim designMaterials = Function() Meshes(form).Where(Function(m) TypeOf m.EntityData Is MVSBase AndAlso CType(m.EntityData, MVSBase).Name = "DESIGN").Select(Function(m) m.MaterialName).ToList()
                Assert.Equal({"Pavement"}, designMaterials())
                ' Assign Material Group on a triangle picked with the right button: its combination becomes kerb.
                Dim view = form.eyeVisualisation
                ' World (1050, 5018) lies between the centre line at 5020 and the right edge at
                ' 5013, at height 100; it is converted to scene coordinates, then to the screen.
                Dim picked = view.ActiveViewport.WorldToScreen(New devDept.Geometry.Point3D(1050 - BELVETECVisLocalMVSettings.XTransform, 5018 - BELVETECVisLocalMVSettings.YTransform, 100))
                ' The screen point's Y is flipped against ClientSize.Height to a mouse Y counted
                ' from the top; the right-button click is raised on the view by reflection.
                GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, CInt(picked.X), CInt(view.ClientSize.Height - picked.Y), 0)})
                Dim title As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisAssignTriangleMaterial)(
                    Sub(assign)
                        title = assign.Text
                        assign.cboMaterialGroups.Text = "Kerb"
                        assign.Button1.PerformClick()
                    End Sub)
                    form.ToolStripMenuItem7.PerformClick()
                End Using
                ' The assign window's caption ends with the picked triangle's code combination.
                Assert.EndsWith("(2,C.L.,C.L.)", title)
                Assert.Contains("Kerb", designMaterials())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_63_AreasReportGivesTheDesignsPavementArea()
        Using data As New TempData()
            Using form = data.OpenViewer(CodedRoadOverCrest)
                ' A material group Pavement with the shipped texture, a quick code design style for the design, shown.
                Dim drop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Using d = Dialogs.Working(Of AJEBfrmVisMaterialGroup)(
                    Sub(groups)
                        groups.Button2.PerformClick()
                        ' Row 0: the only group, just added.
                        Dim cell = groups.dgvMaterialGroups.GetCellDisplayRectangle(0, 0, False)
                        Dim at = groups.dgvMaterialGroups.PointToScreen(New Drawing.Point(cell.X + 5, cell.Y + 5))
                        drop.Invoke(groups.dgvMaterialGroups, {New DragEventArgs(New DataObject(DataFormats.StringFormat, groups.listView1.Items(0).Text), 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
                        groups.BtnSave.PerformClick()
                    End Sub, "Pavement")
                    DirectCast(Item(form, "Home", "Material Groups"), RibbonButton).PerformClick()
                End Using
                ShowDesignInAQuickCodeStyle(form)
                Dim rows As New List(Of Object())
                Using d = Dialogs.Working(Of AJEBfrmVisMaterialReport)(
                    Sub(report)
                        ' Cell values are copied out because the report is closed at once.
                        rows.AddRange(report.dgvMaterialsReport.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value).ToArray()))
                        report.Close()
                    End Sub)
                    DirectCast(Item(form, "Outputs", "Areas Report"), RibbonButton).PerformClick()
                End Using
                ' The design is 125 m long and 14 m wide, all pavement; its sloping faces are a little larger.
                Dim pavement = rows.Single(Function(r) CStr(r(0)) = "Pavement")
                ' Cell 1 must match 1750 to one decimal; cell 2 only has to fall between 1750 and
                ' 1760.
                Assert.Equal(1750, CDbl(pavement(1)), 1)
                Assert.InRange(CDbl(pavement(2)), 1750, 1760)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_46_ViewerSettingsAreSavedAndGiveTheViewItsBackground()
        Using data As New TempData()
            Using form = data.OpenViewer()
                Using d = Dialogs.Working(Of AJEBfrmVisSettings)(
                    Sub(settings)
                        ' Colour background, with top and bottom colours taken from the two
                        ' buttons' BackColor, and exaggeration 2.
                        settings.rdoColourBackground.Checked = True
                        settings.btnTopColour.BackColor = Drawing.Color.FromArgb(10, 120, 200)
                        settings.btnBottomColour.BackColor = Drawing.Color.FromArgb(200, 220, 240)
                        settings.txtExageration.Value = 2
                        settings.BtnSave.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Viewer Settings"), RibbonButton).PerformClick()
                End Using
                ' The viewport's gradient takes the saved colours.
                Assert.Equal(Drawing.Color.FromArgb(10, 120, 200).ToArgb(), form.eyeVisualisation.ActiveViewport.Background.TopColor.ToArgb())
                Assert.Equal(Drawing.Color.FromArgb(200, 220, 240).ToArgb(), form.eyeVisualisation.ActiveViewport.Background.BottomColor.ToArgb())
                ' Saved: the dialog shows them again.
                Dim shown As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisSettings)(
                    Sub(settings)
                        ' Reads back the radio choice and the exaggeration; "True/2" is expected.
                        shown = settings.rdoColourBackground.Checked & "/" & settings.txtExageration.Value
                        settings.btnClose.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Home", "Viewer Settings"), RibbonButton).PerformClick()
                End Using
                Assert.Equal("True/2", shown)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_47_DxfOverlayIsImportedOnItsLayersListedUnloadedAndLoadedAgain()
        Using data As New TempData()
            Using form = data.OpenViewer()
                ' A user's ASCII DXF: the road's edge lines on ROADS (red), a kerb polyline on KERBS (blue), at the site.
                Dim dxf = Path.Combine(data.Folder, "overlay.dxf")
                ' ASCII DXF by group codes: 0 starts a record, 2 names it, 8 is an entity's layer
                ' and 62 a layer's colour (1 red, 5 blue). 10/20/30 and 11/21/31 are a line's
                ' start and end, 90 the polyline's vertex count, 38 its elevation 100.5, and each
                ' 10/20 pair a vertex. Two LINEs are on ROADS and one LWPOLYLINE on KERBS.
                File.WriteAllText(dxf, String.Join(vbLf, {"0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER", "70", "2",
                    "0", "LAYER", "2", "ROADS", "70", "0", "62", "1", "6", "CONTINUOUS", "0", "LAYER", "2", "KERBS", "70", "0", "62", "5", "6", "CONTINUOUS",
                    "0", "ENDTAB", "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES",
                    "0", "LINE", "8", "ROADS", "10", "1000", "20", "5000", "30", "100", "11", "1060", "21", "5000", "31", "100.6",
                    "0", "LINE", "8", "ROADS", "10", "1060", "20", "5000", "30", "100.6", "11", "1120", "21", "5030", "31", "101.2",
                    "0", "LWPOLYLINE", "8", "KERBS", "90", "3", "70", "0", "38", "100.5", "10", "1000", "20", "5004", "10", "1060", "20", "5004", "10", "1118", "20", "5033.5",
                    "0", "ENDSEC", "0", "EOF"}) & vbLf)
                ' Scene entities tagged MVSType.Cad.
                Dim cad = Function() form.eyeVisualisation.Entities.Where(Function(e) TypeOf e.EntityData Is MVSBase AndAlso CType(e.EntityData, MVSBase).Type = MVSType.Cad).ToList()
                ' Pumps messages ten times, 20 ms apart, so work posted to the window finishes
                ' before the assertions.
                Dim settle = Sub()
                                 For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
                             End Sub
                ' The queued path answers the file dialog that Import CAD opens.
                Using d As New Dialogs(dxf)
                    DirectCast(Item(form, "CAD", "Import CAD"), RibbonButton).PerformClick()
                    settle()
                End Using
                Assert.Equal("CAD import complete.", form.ToolStripStatusLabel1.Text)
                Assert.Equal({"KERBS", "ROADS", "ROADS"}, cad().Select(Function(e) e.LayerName).OrderBy(Function(n) n))
                Assert.Equal(Drawing.Color.Red.ToArgb(), form.eyeVisualisation.Layers("ROADS").Color.ToArgb())
                Dim start = cad().First(Function(e) e.LayerName = "ROADS").Vertices(0)
                ' The first ROADS entity's first vertex is the first line's start, (1000, 5000,
                ' 100), in scene coordinates; Z is not shifted.
                Assert.Equal({1000 - BELVETECVisLocalMVSettings.XTransform, 5000 - BELVETECVisLocalMVSettings.YTransform, 100.0}, {start.X, start.Y, start.Z})
                ' Listed in Manage CAD, then unloaded and loaded again from the saved list.
                Dim listed As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisManageCAD)(
                    Sub(manage)
                        listed = String.Join(";", manage.dgvCADList.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & "/" & r.Cells(1).Value))
                        manage.btnClose.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "CAD", "Manage CAD"), RibbonButton).PerformClick()
                    settle()
                End Using
                ' One row: the file's path and True.
                Assert.Equal(dxf & "/True", listed)
                DirectCast(Item(form, "CAD", "Unload CAD"), RibbonButton).PerformClick()
                ' Unload removes every CAD entity from the scene.
                Assert.Empty(cad())
                DirectCast(Item(form, "CAD", "Load CAD"), RibbonButton).PerformClick()
                settle()
                ' Load CAD brings all three back from the saved list.
                Assert.Equal(3, cad().Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_48_SurveyTabShowsTheGroupsPointsStringsLabelsAndAnObjectAtEachPointOfACode()
        Dim data As New TempData()
        Dim previous = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Try
            ' The host example's sample survey: its drawing holds the five KB points of string KERB-L, group "Survey".
            Dim root = AppDomain.CurrentDomain.BaseDirectory
            ' Walks up from the test binaries' folder until it finds ModelViewer.slnx; the sample
            ' is under tests/Host.Tests there.
            While Not File.Exists(Path.Combine(root, "ModelViewer.slnx")) : root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar)) : End While
            Dim sample = Path.Combine(root, "tests", "Host.Tests", "sample")
            ' The sample's data files go to the data folder and its Common files to the common
            ' folder, before the drawing is opened.
            For Each f In Directory.GetFiles(Path.Combine(sample, "data"))
                File.Copy(f, ardLibraries.modPublics.zdat.filePaths.datafolder & Path.GetFileName(f))
            Next
            For Each f In Directory.GetFiles(Path.Combine(sample, "data", "Common"))
                File.Copy(f, ardLibraries.modPublics.zdat.filePaths.commonFolder & Path.GetFileName(f))
            Next
            Autodesk.AutoCAD.ApplicationServices.Core.Application.OpenDrawing(Path.Combine(sample, "sample.dwgtxt"))
            ' The data folder is read again after the copy.
            BELVETECCogoPointManager.checkDataFolder(True)
            Using form = data.OpenViewer()
                ' A label style left on its default font, made in Label Styles and typed into the Survey tab.
                Dim font As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisLabelStyle)(
                    Sub(styles)
                        styles.btnAddNew.PerformClick()
                        font = styles.cboFont.Text
                        styles.btnSave.PerformClick()
                    End Sub, "Points")
                    DirectCast(Item(form, "Labels", "Label Styles"), RibbonButton).PerformClick()
                End Using
                Assert.Equal("Segoe UI", font)
                ' Typed text selects the label style and the point group.
                DirectCast(Item(form, "Survey", "Label Style:"), RibbonComboBox).TextBoxText = "Points"
                DirectCast(Item(form, "Survey", "Point Group:"), RibbonComboBox).TextBoxText = "Survey"
                For Each check In {"Show Points", "Show Survey Strings", "Show Labels"}
                    DirectCast(Item(form, "Survey", check), RibbonCheckBox).Checked = True
                Next
                Dim survey = Function(type As MVSType) form.eyeVisualisation.Entities.Where(Function(e) TypeOf e.EntityData Is MVSBase AndAlso CType(e.EntityData, MVSBase).Type = type).ToList()
                ' Only labels whose LabelData is "SurveyPoint". Their line breaks become "/", so a
                ' label reads "1/100.000/KB": point number, elevation to three decimals, code.
                Dim labels = Function() form.eyeVisualisation.ActiveViewport.Labels.Where(Function(l) CStr(l.LabelData) = "SurveyPoint").Select(Function(l) CType(l, devDept.Eyeshot.Control.Labels.LeaderAndText).Text.Replace(vbCrLf, "/")).ToList()
                Dim group = BELVETECCogoPointManager.returnPointGroup("Survey").pointList
                ' One scene point and one label per group point.
                Assert.Equal(group.Count, survey(MVSType.SurveyPoint).Count)
                Assert.Contains(survey(MVSType.SurveyLine), Function(l) l.Vertices.Length = 5)
                Assert.Equal(group.Count, labels().Count)
                Assert.Contains("1/100.000/KB", labels())
                ' With point numbers off the label loses its first line, leaving "100.000/KB".
                DirectCast(Item(form, "Survey", "Show Point Number"), RibbonCheckBox).Checked = False
                Assert.Contains("100.000/KB", labels())
                Assert.DoesNotContain("1/100.000/KB", labels())
                ' Point Objects: code KB shows the user's 3D object, placed at each KB point.
                Dim objects = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation/Objects/Cars/"
                Directory.CreateDirectory(objects)
                ' A minimal OBJ file: four vertices and two triangles, with 1-based indices.
                File.WriteAllLines(objects & "post.obj", {"v 0 0 0", "v 0.2 0 0", "v 0.2 0.2 0", "v 0 0 1", "f 1 2 3", "f 1 3 4"})
                Using d = Dialogs.Working(Of AJEBfrmPointGroupObjectTable)(
                    Sub(table)
                        table.btnAddCodeEntry.PerformClick()
                        ' OnCellClick is protected. Clicking column 3 of the new row opens the
                        ' file select window, which takes the first file, post.obj; "KB" answers
                        ' the code input box.
                        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(table.dgvCodeList, {New DataGridViewCellEventArgs(3, 0)})
                        table.btnClose.PerformClick()
                    End Sub, "KB").Also(Of AJEBfrmObjectFileSelect)(
                    Sub(pick)
                        pick.lstFiles.SelectedIndex = 0
                        pick.btnOpen.PerformClick()
                    End Sub)
                    DirectCast(Item(form, "Survey", "Point Objects"), RibbonButton).PerformClick()
                End Using
                DirectCast(Item(form, "Survey", "Show Objects"), RibbonCheckBox).Checked = True
                ' A block reference's placement is the translation in column 3 of its
                ' transformation: rows 0 and 1 give X and Y.
                Dim placed = form.eyeVisualisation.Entities.OfType(Of devDept.Eyeshot.Entities.BlockReference)().Select(Function(b) (b.Transformation(0, 3), b.Transformation(1, 3))).ToList()
                Dim points = group.Where(Function(p) p.firstCode = "KB").Select(Function(p) (Math.Round(p.pointDetails.X - BELVETECVisLocalMVSettings.XTransform, 3), Math.Round(p.pointDetails.Y - BELVETECVisLocalMVSettings.YTransform, 3)))
                ' Both sides are rounded to 3 decimals and sorted by X, so each KB point must
                ' carry exactly one object at its scene position.
                Assert.Equal(points.OrderBy(Function(p) p.Item1), placed.Select(Function(p) (Math.Round(p.Item1, 3), Math.Round(p.Item2, 3))).OrderBy(Function(p) p.Item1))
            End Using
        Finally
            If previous IsNot Nothing Then Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument = previous
            BELVETECCogoPointManager.pointList.Clear()
            BELVETECCogoPointManager.pointGroupList.Clear()
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_49_RecordedDriveIsSavedAsAnAviVideo()
        Using data As New TempData()
            Using form = data.OpenViewer()
                Dim frames = Directory.CreateDirectory(Path.Combine(data.Folder, "frames")).FullName
                Dim videos = Directory.CreateDirectory(Path.Combine(data.Folder, "videos")).FullName
                ' Drive Through brings up the Drive tab used by the next clicks.
                DirectCast(Item(form, "Analysis", "Drive Through"), RibbonButton).PerformClick()
                ' "Record Video": the folders as the user browses to them, one frame a second, then "Setup Video".
                Using d = Dialogs.Working(Of AJEBfrmVisRecord)(Sub(record)
                                                                   ' Frames go to frames and the video to videos, at
                                                                   ' one frame a second with no pause between captures.
                                                                   record.lblSaveFolder.Text = videos
                                                                   record.lblTempFolder.Text = frames
                                                                   record.txtFrameRate.Text = "1"
                                                                   record.txtCaptureInterval.Text = "0"
                                                                   record.Button1.PerformClick()
                                                               End Sub)
                    DirectCast(Item(form, "Drive", "Record Video"), RibbonButton).PerformClick()
                End Using
                ' "Drive": a frame each step until the target reaches the road's end, then the video is written.
                Using d As New Dialogs()
                    DirectCast(Item(form, "Drive", "Drive"), RibbonButton).PerformClick()
                    Dim until = Date.Now.AddSeconds(60)
                    ' Pumps messages until a window captioned "Video Saved" has shown, or 60 s
                    ' have passed; Dialogs answers that window.
                    While Not d.Captions.Contains("Video Saved") AndAlso Date.Now < until
                        Application.DoEvents()
                    End While
                End Using
                ' Unnamed.avi, since no video name was set.
                Dim avi = File.ReadAllBytes(Path.Combine(videos, "Unnamed.avi"))
                ' ASCII decoding gives one character per byte, so the string index of "avih" is
                ' its byte offset.
                Dim avih = Text.Encoding.ASCII.GetString(avi).IndexOf("avih")
                ' The header counts the frames after the first (which sizes the stream); each is in the file.
                Dim count = BitConverter.ToInt32(avi, avih + 8 + 16), frameSize = BitConverter.ToInt32(avi, avih + 8 + 28)
                Assert.True(count > 0)
                ' A file longer than frames times buffer size holds all the counted frames.
                Assert.True(avi.Length > count * frameSize)
                ' The temporary frames are deleted once the video is written.
                Assert.Empty(Directory.GetFiles(frames))
                ' The drive has stopped, and its button offers to start it again.
                Assert.False(form.DriveRunning)
                ' Item 13 of the Drive tab's first panel is the start/stop button.
                Assert.Equal("Start", form.Ribbon1.Tabs.First(Function(t) t.Text = "Drive").Panels(0).Items(13).Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_61_ScreenshotIsSavedAsABitmapWithItsWatermark()
        Using data As New TempData()
            Using form = data.OpenViewer()
                ' The record settings' watermark: a red palette PNG at full strength.
                Dim logo = Path.Combine(data.Folder, "logo.png"), shot = Path.Combine(data.Folder, "shot.bmp")
                ' An 8-bit palette image whose palette entry 0 is made red.
                Using red As New System.Drawing.Bitmap(40, 20, System.Drawing.Imaging.PixelFormat.Format8bppIndexed)
                    Dim palette = red.Palette
                    palette.Entries(0) = System.Drawing.Color.Red
                    red.Palette = palette
                    red.Save(logo, System.Drawing.Imaging.ImageFormat.Png)
                End Using
                Dim settings = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\VideoSettings.xml"
                ' Watermark on, with this file at transparency 100, written to VideoSettings.xml
                ' in the common folder.
                ardLibraries.XMLHelper.Write_XML_Value(settings, "/Settings", "AddWaterMark", True)
                ardLibraries.XMLHelper.Write_XML_Value(settings, "/Settings", "WaterMarkFile", logo)
                ardLibraries.XMLHelper.Write_XML_Value(settings, "/Settings", "WaterMarkTransparency", 100)
                ' Preset so that the save dialog offers this path.
                form.SaveFileDialog1.FileName = shot
                ' Yes to the watermark, the offered scale, the file.
                Using d As New Dialogs(DialogResult.Yes, Dialogs.Keep, shot)
                    DirectCast(Item(form, "Outputs", "Screenshot"), RibbonButton).PerformClick()
                End Using
                ' A BMP file starts with "BM".
                Assert.Equal("BM", Text.Encoding.ASCII.GetString(File.ReadAllBytes(shot), 0, 2))
                Using img As New System.Drawing.Bitmap(shot)
                    ' Saved at the view's width.
                    Assert.Equal(form.eyeVisualisation.Width, img.Width)
                    ' The white background in the bottom-right corner turns pink under the watermark.
                    Dim corner = img.GetPixel(img.Width - 10, img.Height - 10)
                    ' Red must exceed green by more than 20; the colour is shown if it does not.
                    Assert.True(corner.R > corner.G + 20, corner.ToString())
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_61_RecordedVideoFliesBetweenTheViewsIntoAnAvi()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                ' Record Video opens the video manager as a non-modal window, found in OpenForms.
                DirectCast(Item(form, "Outputs", "Record Video"), RibbonButton).PerformClick()
                Dim manager = Application.OpenForms.OfType(Of AJEBfrmVisCreateVideo)().Single()
                ' Finds a button by its text in the manager's first FlowLayoutPanel.
                Dim button = Function(text As String) manager.Controls.OfType(Of FlowLayoutPanel)().First().Controls.OfType(Of Button)().First(Function(b) b.Text = text)
                ' Settings: the video's name and save folder, a temporary folder, no pause between frames.
                Dim videos = Directory.CreateDirectory(Path.Combine(data.Folder, "videos")).FullName, frames = Directory.CreateDirectory(Path.Combine(data.Folder, "frames")).FullName
                Using d = Dialogs.Working(Of AJEBfrmVisRecord)(Sub(record)
                                                                   record.txtVideoName.Text = "flyover"
                                                                   record.lblSaveFolder.Text = videos : record.lblTempFolder.Text = frames
                                                                   record.txtCaptureInterval.Text = "0"
                                                                   record.Button1.PerformClick()
                                                               End Sub)
                    button("Settings").PerformClick()
                End Using
                ' Two views 140 m apart without a pause, then Record at a frame every 50 m.
                manager.txtInterval.Text = "0"
                For Each x In {0.0, 140.0}
                    ' Both cameras are at Y -100 and Z 50 in scene coordinates, 140 apart in X,
                    ' looking at the same target.
                    BELVETECVisAVI.setCameraLocation(form.eyeVisualisation, New devDept.Geometry.Point3D(x, -100, 50), New devDept.Geometry.Point3D(70, -30, 100), True)
                    button("Add View").PerformClick()
                Next
                manager.txtInterval.Text = "50"
                ' At 50 m over 140 m, the path should hold between 2 and 5 points.
                button("Record").PerformClick()
                ' The path runs from the first view to the second and no further (no leg to a blank row's origin).
                Assert.InRange(BELVETECVisAVI.VideoPoints.Count, 2, 5)
                ' Every point stays at Y -100: the path lies on the line between the two views.
                Assert.All(BELVETECVisAVI.VideoPoints, Sub(p) Assert.Equal(-100, p.Location.Y, 6))
                Using d As New Dialogs()
                    Dim sw = Diagnostics.Stopwatch.StartNew()
                    ' Waits up to 60 s for the manager's timer to stop, pumping messages so that
                    ' it runs.
                    While manager.Timer1.Enabled AndAlso sw.ElapsedMilliseconds < 60000
                        Application.DoEvents()
                    End While
                End Using
                Dim avi = Path.Combine(videos, "flyover.avi")
                ' An AVI file starts with "RIFF".
                Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(avi), 0, 4))
                manager.Close()
            End Using
        Finally
            ' Name is shared, so it is reset to keep a later recording from taking "flyover".
            BELVETECVisAVI.Name = ""
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_62_SceneExportsToObjStlAndModelReviewAndReadsBack()
        Using data As New TempData()
            Using form = data.OpenViewer()
                ' Total triangles over all scene meshes, which each exported file must hold.
                Dim triangles = Meshes(form).Sum(Function(m) m.Triangles.Length)
                Dim obj = Path.Combine(data.Folder, "scene.obj"), stl = Path.Combine(data.Folder, "scene.stl"), mvr = Path.Combine(data.Folder, "scene.mvr")
                ' Three Export clicks, each raising a save dialog. Dialogs gives the next path and
                ' picks the file type matching its extension: .obj, then .stl, then .mvr.
                Using d As New Dialogs(obj, stl, mvr)
                    For i = 1 To 3
                        DirectCast(Item(form, "Outputs", "Export"), RibbonButton).PerformClick()
                        ' Lets the export's posted work run before the next click.
                        Application.DoEvents()
                    Next
                End Using
                Dim readObj As New devDept.Eyeshot.Translators.ReadOBJ(obj)
                readObj.DoWork()
                Assert.Equal(triangles, readObj.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().Sum(Function(m) m.Triangles.Length))
                Dim readStl As New devDept.Eyeshot.Translators.ReadSTL(stl)
                readStl.DoWork()
                Assert.Equal(triangles, readStl.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().Sum(Function(m) m.Triangles.Length))
                ' The .mvr file needs the program's MVSFileSerializer to be read.
                Dim readMvr As New devDept.Eyeshot.Translators.ReadFile(mvr, New MVSFileSerializer())
                readMvr.DoWork()
                Assert.Equal(triangles, readMvr.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().Sum(Function(m) m.Triangles.Length))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_57_LineMarkingSetUpByChainageIsDrawnOnTheRoadAndReported()
        Dim data As New TempData(), documents = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager, drawing = documents.MdiActiveDocument
        Try
            Using form = data.OpenViewer(RoadOverCrest)
                AddBrokenMarkingStyle(form)
                DirectCast(Item(form, "Line Marking", "Marking Setup"), RibbonButton).PerformClick()
                ' Marking Setup opens non-modal.
                Dim setup = Application.OpenForms.OfType(Of AJEBfrmVisLineMarkingSetup)().Single()
                setup.TabControl1.SelectedTab = setup.TabPage1
                setup.cboAlignmentList.Text = "MC02"
                setup.cboSurfaceList.Text = "DESIGN"
                setup.cboLMStyle.Text = "Broken"
                ' Chainage 10 to 70, offset 1.75.
                setup.txtStartChainage.Text = "10" : setup.txtEndChainage.Text = "70" : setup.txtOffset.Text = "1.75"
                setup.btnAddRegion.PerformClick()
                setup.btnApply.PerformClick()
                ' Dashes from 19 (one gap in) to 70, 1.75 right of the centre line, on the design surface 0.15 up.
                Dim marking = Meshes(form).Single(Function(m) TypeOf m.EntityData Is MVSBase AndAlso DirectCast(m.EntityData, MVSBase).Type = MVSType.LineMarking)
                Dim x = marking.Vertices.Select(Function(v) v.X + BELVETECVisLocalMVSettings.XTransform).ToList()
                ' X runs from 1000 + 19 = 1019 to 1000 + 70 = 1070, rounded to 6 decimals.
                Assert.Equal({1019.0, 1070.0}, {Math.Round(x.Min(), 6), Math.Round(x.Max(), 6)})
                ' An offset of 1.75 from the centre line at 5020 gives 5018.25; every vertex must
                ' lie within 0.05 of it.
                Assert.All(marking.Vertices, Sub(v) Assert.InRange(v.Y + BELVETECVisLocalMVSettings.YTransform, 5018.2 - 0.000001, 5018.3 + 0.000001))
                Dim first = marking.Vertices.First(Function(v) Math.Abs(v.X + BELVETECVisLocalMVSettings.XTransform - 1019) < 0.000001)
                ' The dash's first vertex sits 0.15 above DESIGN's elevation at its place.
                Assert.Equal(LANTERIXApi.Surfaces.returnElevation("DESIGN", 1019, first.Y + BELVETECVisLocalMVSettings.YTransform) + 0.15, first.Z, 6)
                setup.btnSaveTable.PerformClick()
                ' The report gives the range's length on MC02, and the style's total.
                Dim byAlignment As Object() = Nothing, total As Object = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisLMReport)(Sub(f)
                                                                     byAlignment = f.dgvLinearAlignmentReport.Rows(0).Cells.Cast(Of DataGridViewCell).Take(3).Select(Function(c) c.Value).ToArray()
                                                                     total = f.dgvLinearTotalsReport.Rows(0).Cells(1).Value
                                                                     f.btnSaveTable.PerformClick()
                                                                 End Sub)
                    DirectCast(Item(form, "Line Marking", "Marking Report"), RibbonButton).PerformClick()
                End Using
                ' Length 60.00 is 70 - 10, on MC02; the Broken style's total is the same.
                Assert.Equal({"Broken", "60.00", "MC02"}, byAlignment)
                Assert.Equal("60.00", total)
                ' CAD Output draws each dash in a new drawing, outline and fill, on the layer chosen for the style.
                Dim db As New Autodesk.AutoCAD.DatabaseServices.Database(True, True)
                documents.MdiActiveDocument = New Autodesk.AutoCAD.ApplicationServices.Document(db)
                Using d = Dialogs.Working(Of AJEBfrmVisCADOutput)(Sub(f)
                                                                      f.chkLineMarking.Checked = True
                                                                      f.chkSightDistance.Checked = False
                                                                      f.chkObjects.Checked = False
                                                                      ' Cell 2 of the line marking row is set to "0", the
                                                                      ' layer every hatch is expected on.
                                                                      f.dgvLMTable.Rows(0).Cells(2).Value = "0"
                                                                      f.btnOutput.PerformClick()
                                                                  End Sub)
                    DirectCast(Item(form, "Line Marking", "CAD Output"), RibbonButton).PerformClick()
                End Using
                Using tr = db.TransactionManager.StartTransaction()
                    Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(db.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    Dim drawn = ms.Cast(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)().Select(Function(id) DirectCast(tr.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Entity)).Where(Function(e) TypeOf e Is Autodesk.AutoCAD.DatabaseServices.Hatch).ToList()
                    ' Only hatches are counted.
                    Assert.Equal(5, drawn.Count)
                    Assert.All(drawn, Sub(e) Assert.Equal("0", e.Layer))
                End Using
            End Using
        Finally
            documents.MdiActiveDocument = drawing
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_58_LabelAddedAtAPickedPointShowsTheSurfaceElevation()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                ' A new drawing shows its labels (the toggle display, now set up in full, keeps the setting).
                Assert.Equal("Labels ON", DirectCast(form.Ribbon1.Tabs.First(Function(t) t.Text = "Labels").Panels(1).Items(1), RibbonButton).Text)
                Assert.True(BELVETECVisLocalMVSettings.ShowLabels)
                ' Any prompt, such as the picked point, gets (1060, 5010).
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) "1060,5010"
                ' A label style as the Label Styles form saves it.
                AJEBclsVisLabels.LabelStylePath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
                Directory.CreateDirectory(AJEBclsVisLabels.LabelStylePath)
                ' Call New ... SaveStyle makes the style Plain and saves it in one statement.
                Call New BELVETECVisLabelStyle("Plain", "Arial, 10pt", 10, "Regular", 0, 0, 0, False, 255, 255, 255, 0).SaveStyle()
                Using d = Dialogs.Working(Of AJEBfrmVisAddLabel)(Sub(add)
                                                                     add.cboType.Text = "Elevation"
                                                                     add.cboLabelStyle.Text = "Plain"
                                                                     add.btnPickPoint.PerformClick()
                                                                     add.btnAddLabel.PerformClick()
                                                                 End Sub)
                    DirectCast(Item(form, "Labels", "Add"), RibbonButton).PerformClick()
                End Using
                ' Kept beside the road name label, drawn, and saved: loading the list again brings it back.
                Dim label = AJEBclsVisLabels.LabelList.Single(Function(l) l.Type = "Elevation")
                Assert.Equal(70, label.X, 6)
                ' 99.5 is EXIST's elevation at (1060, 5010), as in the satellite test.
                Assert.Equal(99.5, label.Z, 6)
                Assert.Single(form.eyeVisualisation.ActiveViewport.Labels)
                ' The view opened fitted to the site, so the label is seen: the surface spans most of the view's width.
                Dim toScreen = Function(x As Double, y As Double) form.eyeVisualisation.WorldToScreen(New devDept.Geometry.Point3D(x - BELVETECVisLocalMVSettings.XTransform, y - BELVETECVisLocalMVSettings.YTransform, 0))
                Dim width = form.eyeVisualisation.ClientSize.Width
                ' The surface's corners (990, 4990) and (1130, 5040) must fall in the outer
                ' quarters of the view.
                Assert.InRange(toScreen(990, 4990).X, 0, width / 4)
                Assert.InRange(toScreen(1130, 5040).X, width * 3 / 4, width)
                ' Reloads the list from what was saved.
                AJEBclsVisLabels.LoadList()
                Assert.Equal(99.5, AJEBclsVisLabels.LabelList.Single(Function(l) l.Type = "Elevation").Z, 6)
            End Using
        Finally
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_49_DriveMovesTheEyeAlongTheRoadAtItsHeightAboveTheSurface()
        ' FrameRate is shared: kept here and put back in Finally.
        Dim data As New TempData(), frameRate = BELVETECVisAVI.FrameRate
        Try
            ' The record settings' frame rate (30 a second) sets the drive's step.
            BELVETECVisAVI.FrameRate = 30
            Using form = data.OpenViewer(RoadOverCrest)
                DirectCast(Item(form, "Analysis", "Drive Through"), RibbonButton).PerformClick()
                ' Casting to Object makes the TextBoxText call late-bound, so any Drive item with
                ' that property can be set.
                Dim field = Sub(text As String, value As String) DirectCast(Item(form, "Drive", text), Object).TextBoxText = value
                field("Road: ", "MC02")
                field("Chainage: ", "20") : field("Speed: ", "60") : field("Eye Height: ", "1.1") : field("Target Height: ", "0.6") : field("Target Distance: ", "50")
                ' The eye after a number of frames: over the road's centre line at the chainage reached, 1.1 above the
                ' surface there, looking 50 further along (back along the road when reversed).
                Dim eyeAfter = Function(frames As Integer, ahead As Integer)
                                   ' Calls the timer handler directly, one frame per call, so the
                                   ' test does not wait for the timer.
                                   For i = 1 To frames
                                       form.driveTimer_Tick(Nothing, Nothing)
                                   Next
                                   ' Index - 1 is the last chainage the drive reached.
                                   Dim chainage = form.myDrive.ChainageIndex(form.myDrive.Index - 1)
                                   Dim camera = form.eyeVisualisation.ActiveViewport.Camera
                                   Assert.Equal(1000 + chainage, camera.Location.X + BELVETECVisLocalMVSettings.XTransform, 6)
                                   Assert.Equal(5020, camera.Location.Y + BELVETECVisLocalMVSettings.YTransform, 6)
                                   Assert.Equal(LANTERIXApi.Surfaces.returnElevation("EXIST", 1000 + chainage, 5020) + 1.1, camera.Location.Z, 6)
                                   ' The target is checked only to within 1 m of the chainage
                                   ' ahead.
                                   Assert.InRange(camera.Target.X + BELVETECVisLocalMVSettings.XTransform - (1000 + chainage + ahead), -1, 1)
                                   Return chainage
                               End Function
                DirectCast(Item(form, "Drive", "Drive"), RibbonButton).PerformClick()
                ' At 60 km/h, 30 frames a second, the tenth frame is nine steps of 0.56 on from chainage 20.
                Assert.Equal(20 + 9 * 60 / 3.6 / 30, eyeAfter(10, 50), 3)
                DirectCast(Item(form, "Drive", "Stop"), RibbonButton).PerformClick()
                DirectCast(Item(form, "Drive", "Reverse Direction"), RibbonCheckBox).Checked = True
                DirectCast(Item(form, "Drive", "Start"), RibbonButton).PerformClick()
                ' Reversed, it starts at the road's end (125, the last step before it at 124.4) and drives back.
                Assert.Equal(125 - 9 * 60 / 3.6 / 30, eyeAfter(10, -50), 0)
                DirectCast(Item(form, "Drive", "Stop"), RibbonButton).PerformClick()
            End Using
        Finally
            BELVETECVisAVI.FrameRate = frameRate
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_50_SightLinesOverTheCrestAreObstructedAndReported()
        Using data As New TempData()
            Using form = data.OpenViewer(RoadOverCrest)
                ' The road's design surface is the primary surface of the scene.
                Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(Sub(f)
                                                                          f.cboPrimaryDesign.Text = "DESIGN"
                                                                          f.btnClose.PerformClick()
                                                                      End Sub)
                    DirectCast(Item(form, "Home", "Toggle Display"), RibbonButton).PerformClick()
                End Using
                DirectCast(Item(form, "Analysis", "Sight Distance"), RibbonButton).PerformClick()
                ' Criteria: 60 m from an eye 1.05 high to a target 0.2 high (the editor's defaults).
                Using d = Dialogs.Working(Of AJEBfrmVisSightStyle)(Sub(f)
                                                                       f.btnAddNew.PerformClick()
                                                                       f.btnSave.PerformClick()
                                                                   End Sub, "SSD60")
                    DirectCast(Item(form, "Sight Distance", "Sight Criteria"), RibbonButton).PerformClick()
                End Using
                ' A table of checks every 10 m along MC02, eye and target on its centre line on the design surface.
                Using d = Dialogs.Working(Of AJEBfrmVisSightTable)(Sub(f)
                                                                       f.btnAddTable.PerformClick()
                                                                       f.txtSightTableName.Text = "MC02 SSD"
                                                                       f.cboAssociatedString.Text = "MC02"
                                                                       ' Eye and target both take their place from MC02 and
                                                                       ' their level from DESIGN.
                                                                       For Each p In {f.curSightTable.eyePosition, f.curSightTable.targetPosition}
                                                                           p.horizontal.positionType = BELVETECEnums.positionReferenceType.fromAlignment
                                                                           p.horizontal.referenceAlignment = "MC02"
                                                                           p.vertical.elevationType = BELVETECEnums.elevationReferenceType.fromSurface
                                                                           p.vertical.referenceSurface = "DESIGN"
                                                                       Next
                                                                       f.btnAddRange.PerformClick()
                                                                       f.btnSaveTable.PerformClick()
                                                                   End Sub)
                    DirectCast(Item(form, "Sight Distance", "Manage Tables"), RibbonButton).PerformClick()
                End Using
                DirectCast(Item(form, "Sight Distance", "Show Visible Lines"), RibbonCheckBox).Checked = True
                DirectCast(Item(form, "Sight Distance", "Show Obstructed Lines"), RibbonCheckBox).Checked = True
                ' Of the 13 checks from 0 to 120, those whose target at +60 lies on the road are valid; the lines from 10
                ' to 40 pass under the crest at 60, the others see their target.
                Dim table = AJEBsightTableManager.returnSightTable("MC02 SSD")
                ' Checks every 10 from 0 to 120 make 13.
                Assert.Equal(13, table.sightCheck.Count)
                ' A check is valid only when its target, 60 ahead, is within the road's 125: 60 +
                ' 60 = 120 is, 70 + 60 = 130 is not.
                Assert.Equal({0.0, 10, 20, 30, 40, 50, 60}, table.sightCheck.Where(Function(l) Not l.NotValid).Select(Function(l) l.Chainage))
                Assert.Equal({10.0, 20, 30, 40}, table.sightCheck.Where(Function(l) l.Obstructed).Select(Function(l) l.Chainage))
                ' Each of the 7 valid checks is drawn, since both visible and obstructed lines are
                ' shown.
                Assert.Equal(7, form.eyeVisualisation.Entities.OfType(Of devDept.Eyeshot.Entities.LinearPath)().Count(Function(l) DirectCast(l.EntityData, MVSBase).Type = MVSType.SightDistance))
                ' The report lists each check with its distance and, when obstructed, how far from the eye the surface cuts it.
                DirectCast(Item(form, "Sight Distance", "Report"), RibbonButton).PerformClick()
                Dim report = Application.OpenForms.OfType(Of AJEBfrmVisSightDistanceReport)().Single()
                ' The check at 10.00 has its alignment, distance and obstructed flag in cells 1 to
                ' 3, and in cell 4 where the surface cuts it, measured from the eye.
                Dim row = report.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(0).Value) = "10.00")
                Assert.Equal({"MC02", "60.00", "True"}, {row.Cells(1).Value, row.Cells(2).Value, row.Cells(3).Value})
                Assert.InRange(CDbl(row.Cells(4).Value), 40, 50)
                report.Close()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_51_CatchmentAnalysisFindsTheLowPointAndAWaterDropRunsDownToIt()
        Using data As New TempData()
            Using form = data.OpenViewer()
                DirectCast(Item(form, "Analysis", "Catchment Analysis"), RibbonButton).PerformClick()
                ' Catchment Analysis opens non-modal.
                Dim catchment = Application.OpenForms.OfType(Of AJEBfrmCatchmentAnalysis)().Single()
                catchment.cboSurfaces.Text = "EXIST"
                catchment.txtCellSpacing.Text = "5"
                catchment.btnProcessSurface.PerformClick()
                catchment.rdoLowPoints.Checked = True
                catchment.btnProcessPondingAreas.PerformClick()
                ' The form is closed before the assertions, yet its label can still be read.
                catchment.Close()
                ' The surface's one low point is its south-west corner (990, 4990) at 99.
                Assert.Equal("Detected Low Points: 1", catchment.lblResults.Text)
                Dim low = Meshes(form).Single(Function(m) TypeOf m.EntityData Is MVSBase AndAlso DirectCast(m.EntityData, MVSBase).Type = MVSType.CatchmentAnalysis)
                ' The low point mesh's centre, as the average of its vertices, back in world
                ' coordinates.
                Assert.Equal(990, low.Vertices.Average(Function(v) v.X) + BELVETECVisLocalMVSettings.XTransform, 3)
                Assert.Equal(4990, low.Vertices.Average(Function(v) v.Y) + BELVETECVisLocalMVSettings.YTransform, 3)
                ' A drop from (1120, 5030) crosses three triangles and runs down the valley edge to that corner.
                form.SelX = 1120 : form.SelY = 5030
                form.WaterDropToolStripMenuItem.PerformClick()
                Dim path = form.eyeVisualisation.Entities.OfType(Of devDept.Eyeshot.Entities.LinearPath)().Single()
                Assert.True(path.Vertices.Length > 3)
                Assert.Equal(990, path.Vertices.Last().X + BELVETECVisLocalMVSettings.XTransform, 3)
                Assert.Equal(4990, path.Vertices.Last().Y + BELVETECVisLocalMVSettings.YTransform, 3)
                ' The drop's end is checked at 99.01.
                Assert.Equal(99.01, path.Vertices.Last().Z, 6)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_55_ExtrusionsRaiseTheLayersPolylinesAndALoftSweepsASectionAlongTheRoad()
        Dim data As New TempData(), documents = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager, drawing = documents.MdiActiveDocument
        Try
            ' The drawing: a closed outline on layer WALLS at its top level 103, and a 2 x 1 section.
            Dim db As New Autodesk.AutoCAD.DatabaseServices.Database(True, True)
            documents.MdiActiveDocument = New Autodesk.AutoCAD.ApplicationServices.Document(db)
            Dim section As New Autodesk.AutoCAD.DatabaseServices.Polyline()
            Using tr = db.TransactionManager.StartTransaction()
                Dim lt As Autodesk.AutoCAD.DatabaseServices.LayerTable = tr.GetObject(db.LayerTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                Dim layer As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord With {.Name = "WALLS"}
                lt.Add(layer)
                tr.AddNewlyCreatedDBObject(layer, True)
                Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(db.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                ' A closed 20 by 10 outline at elevation 103 on WALLS. The section is a 2 by 1
                ' rectangle from (10, 10) to (12, 11), left open.
                Dim wall As New Autodesk.AutoCAD.DatabaseServices.Polyline() With {.Layer = "WALLS", .Elevation = 103, .Closed = True}
                For Each v In {New Autodesk.AutoCAD.Geometry.Point2d(1020, 5000), New Autodesk.AutoCAD.Geometry.Point2d(1040, 5000), New Autodesk.AutoCAD.Geometry.Point2d(1040, 5010), New Autodesk.AutoCAD.Geometry.Point2d(1020, 5010)}
                    ' Vertices are appended at the end, NumberOfVertices being the next index.
                    wall.AddVertexAt(wall.NumberOfVertices, v, 0, 0, 0)
                Next
                For Each v In {New Autodesk.AutoCAD.Geometry.Point2d(10, 10), New Autodesk.AutoCAD.Geometry.Point2d(12, 10), New Autodesk.AutoCAD.Geometry.Point2d(12, 11), New Autodesk.AutoCAD.Geometry.Point2d(10, 11)}
                    section.AddVertexAt(section.NumberOfVertices, v, 0, 0, 0)
                Next
                For Each e In {wall, section}
                    ms.AppendEntity(e)
                    tr.AddNewlyCreatedDBObject(e, True)
                Next
                tr.Commit()
            End Using
            Using form = data.OpenViewer(RoadOverCrest)
                ' An extrusion group of the layer, based on the surface EXIST.
                Using d = Dialogs.Working(Of AJEBfrmVisExtrusions)(Sub(f)
                                                                       f.btnAddGroup.PerformClick()
                                                                       f.cboLayerList.Text = "WALLS"
                                                                       ' The group's elevation reference is set through
                                                                       ' curGroup: from the surface EXIST.
                                                                       f.curGroup.elevationPosition.vertical.elevationType = BELVETECEnums.elevationReferenceType.fromSurface
                                                                       f.curGroup.elevationPosition.vertical.referenceSurface = "EXIST"
                                                                       f.btnClose.PerformClick()
                                                                   End Sub)
                    DirectCast(Item(form, "Objects", "Extrusions"), RibbonButton).PerformClick()
                End Using
                Dim ofType = Function(t As MVSType) Meshes(form).Where(Function(m) TypeOf m.EntityData Is MVSBase AndAlso DirectCast(m.EntityData, MVSBase).Type = t).ToList()
                ' The wall stands from the surface (99.36 at the outline's lowest corner) to 103, the top at 103.025.
                Dim extrusions = ofType(MVSType.Extrusions)
                ' The closed outline gives two meshes.
                Assert.Equal(2, extrusions.Count)
                ' The lowest wall point is EXIST's elevation at the corner (1020, 5000).
                Assert.Equal(LANTERIXApi.Surfaces.returnElevation("EXIST", 1020, 5000), extrusions.Min(Function(m) m.Vertices.Min(Function(v) v.Z)), 6)
                Assert.Equal(103.025, extrusions.Max(Function(m) m.Vertices.Max(Function(v) v.Z)), 6)
                ' A loft of the section along MC02's centre line, its base point (11, 10) on the line.
                Dim picks As New Queue(Of String)({section.Handle.ToString(), "11,10"})
                ' Each prompt takes the next answer: first the section's handle for Pick Poly,
                ' then the base point "11,10", the middle of its bottom edge.
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) picks.Dequeue()
                Using d = Dialogs.Working(Of AJEBfrmLoftManager)(Sub(f)
                                                                     f.btnAddGroup.PerformClick()
                                                                     f.cboString.Text = "MC02"
                                                                     f.btnPickPoly.PerformClick()
                                                                     f.btnPickBasePoint.PerformClick()
                                                                     f.btnClose.PerformClick()
                                                                 End Sub)
                    DirectCast(Item(form, "Objects", "Lofts"), RibbonButton).PerformClick()
                End Using
                ' Rings of four corners at the road's three vertices, 1 high over its levels (100 at the start, 102.3 on the crest).
                Dim loft = ofType(MVSType.Loft).Single()
                ' Four section corners at each of the road's three vertices: 12.
                Assert.Equal(12, loft.Vertices.Length)
                ' At X 1000 the top is 100 + 1, the section's height above its base point.
                Assert.Equal(101, loft.Vertices.Where(Function(v) Math.Abs(v.X + BELVETECVisLocalMVSettings.XTransform - 1000) < 0.001).Max(Function(v) v.Z), 6)
                ' On the crest, 102.3 + 1 = 103.3.
                Assert.Equal(103.3, loft.Vertices.Max(Function(v) v.Z), 6)
            End Using
        Finally
            documents.MdiActiveDocument = drawing
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_56_PipeNetworksShowTheProjectsPipesAndPitsAtTheirLevels()
        Using data As New TempData()
            Using form = data.OpenViewer(Drains)
                Dim networks As String() = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisPipePitDisplay)(Sub(display)
                                                                           ' The network names are read before the global
                                                                           ' display is turned on.
                                                                           networks = display.lstNetworks.Items.Cast(Of String)().ToArray()
                                                                           display.rdoGlobalDisplayOn.Checked = True
                                                                           display.btnClose.PerformClick()
                                                                       End Sub)
                    DirectCast(Item(form, "Objects", "Pipe Networks"), RibbonButton).PerformClick()
                End Using
                Assert.Equal({"Network1"}, networks)
                Dim ofType = Function(t As MVSType) Meshes(form).Where(Function(m) TypeOf m.EntityData Is MVSBase AndAlso DirectCast(m.EntityData, MVSBase).Type = t).ToList()
                Assert.Equal(2, ofType(MVSType.Pipe).Count)
                ' Two upstream pits and the outlet pit, each a box from its sump to its rim.
                Dim pits = ofType(MVSType.Pit)
                Assert.Equal(3, pits.Count)
                ' The outlet pit is the one whose vertices average at X 1030.
                Dim outlet = pits.Single(Function(m) Math.Abs(m.Vertices.Average(Function(v) v.X) + BELVETECVisLocalMVSettings.XTransform - 1030) < 0.01)
                Assert.Equal(5034, outlet.Vertices.Average(Function(v) v.Y) + BELVETECVisLocalMVSettings.YTransform, 2)
                Assert.Equal(98.4, outlet.Vertices.Min(Function(v) v.Z), 6)
                Assert.Equal(99.1, outlet.Vertices.Max(Function(v) v.Z), 6)
                ' The 0.6 m pipe into the outlet sits on its invert of 98.6.
                Assert.Equal(98.6, ofType(MVSType.Pipe).Min(Function(m) m.Vertices.Min(Function(v) v.Z)), 2)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_53_ObjectImportedAtATypedPlaceIsReportedByChainageAndOffset()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                ' Clicked only when ShowObjects is False, so that objects are shown.
                If Not BELVETECVisLocalMVSettings.ShowObjects Then DirectCast(Item(form, "Objects", "Objects OFF"), RibbonButton).PerformClick()
                ' Import Object: the shipped car from the object browser (it opens on the Cars folder), named car1, placed
                ' at a typed (1030, 5010) and level 100.5.
                Dim report As New List(Of String)
                ' Working(Of Form) takes every modal window and sorts them by type; any window of
                ' another type gets OK.
                Using d = Dialogs.Working(Of Form)(Sub(f)
                                                       If TypeOf f Is AJEBfrmVisImportObject Then
                                                           Dim import = DirectCast(f, AJEBfrmVisImportObject)
                                                           import.btnBrowse.PerformClick()
                                                           import.txtBlockName.Text = "car1"
                                                           ' btnSetPosition opens AJEBfrmPosition, worked in
                                                           ' the branch below.
                                                           import.btnSetPosition.PerformClick()
                                                           import.btnImportObject.PerformClick()
                                                       ElseIf TypeOf f Is AJEBfrmObjectFileSelect Then
                                                           DirectCast(f, AJEBfrmObjectFileSelect).btnOpen.PerformClick()
                                                       ElseIf TypeOf f Is AJEBfrmPosition Then
                                                           Dim place = DirectCast(f, AJEBfrmPosition)
                                                           place.cboHoriozontalReference.Text = "Specify location"
                                                           place.txtX.Text = "1030" : place.txtY.Text = "5010"
                                                           place.cboVerticalReference.Text = "Specify elevation"
                                                           place.txtElevation.Text = "100.5"
                                                           place.btnApply.PerformClick()
                                                       ElseIf TypeOf f Is AJEBfrmVisObjectReport Then
                                                           Dim r = DirectCast(f, AJEBfrmVisObjectReport)
                                                           r.cboAlignmentList.Text = "MC01"
                                                           ' The first three cells of each row: object file,
                                                           ' chainage, offset.
                                                           report.AddRange(r.dgvChainageOffsetReport.Rows.Cast(Of DataGridViewRow)().Select(Function(row) String.Join(" ", row.Cells.Cast(Of DataGridViewCell)().Take(3).Select(Function(c) c.Value))))
                                                           r.Close()
                                                       Else
                                                           f.DialogResult = DialogResult.OK
                                                       End If
                                                   End Sub)
                    DirectCast(Item(form, "Objects", "Import Object"), RibbonButton).PerformClick()
                    DirectCast(Item(form, "Objects", "Objects Report"), RibbonButton).PerformClick()
                End Using
                ' Single fails unless exactly one object is in the list.
                Dim car = Assert.Single(AJEBclsVisObjects.ObjectList)
                Assert.Equal("car1", car.BlockName)
                Dim placed = form.eyeVisualisation.Entities.OfType(Of devDept.Eyeshot.Entities.BlockReference)().Single(Function(b) b.BlockName = "car1")
                Assert.Equal(1030, placed.InsertionPoint.X + BELVETECVisLocalMVSettings.XTransform, 6)
                Assert.Equal(5010, placed.InsertionPoint.Y + BELVETECVisLocalMVSettings.YTransform, 6)
                Assert.Equal(100.5, placed.InsertionPoint.Z, 6)
                ' 30 m along MC01 and 10 m to its left.
                Assert.Equal({"car.obj 30 -10"}, report)
            End Using
        Finally
            ' ObjectList is shared.
            AJEBclsVisObjects.ObjectList.Clear()
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_54_CutOutsAlongTheRoadTakeARandomWidthAndComeBackOnceWhenToggled()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                Dim v = form.eyeVisualisation
                Dim errors As New List(Of String)
                ' Records any exception the view raises, such as while drawing.
                AddHandler v.ErrorOccurred, Sub(s, e) errors.Add(e.Exception.Message)
                ' Shows cut-outs first when they are hidden.
                If Not BELVETECVisLocalMVSettings.ShowTrees Then DirectCast(Item(form, "Objects", "Cut-outs OFF"), RibbonButton).PerformClick()
                ' Import Cut-out along MC01 between 0 and 100 every 30 m, 5 m aside, the shipped oak, a random width of 2 to 4.
                Using d = Dialogs.Working(Of Form)(Sub(f)
                                                       If TypeOf f Is AJEBfrmVisImportTrees Then
                                                           Dim import = DirectCast(f, AJEBfrmVisImportTrees)
                                                           import.rdoAlongAlignment.Checked = True
                                                           import.cboAlignmentList.Text = "MC01"
                                                           ' An offset of -5 puts each cut-out 5 m aside of
                                                           ' MC01; the test checks |Y - 5000| = 5.
                                                           import.txtStart.Text = "0" : import.txtEnd.Text = "100" : import.txtInterval.Text = "30" : import.txtOffset.Text = "-5"
                                                           import.chkWidthRandomise.Checked = True
                                                           import.btnImportTrees.PerformClick()
                                                       ElseIf TypeOf f Is AJEBfrmRandomNumber Then
                                                           Dim range = DirectCast(f, AJEBfrmRandomNumber)
                                                           ' The random width range takes 2 to 4.
                                                           range.txtMinimum.Text = "2" : range.txtMaximum.Text = "4"
                                                           f.DialogResult = DialogResult.OK
                                                       Else
                                                           f.DialogResult = DialogResult.OK
                                                       End If
                                                   End Sub)
                    DirectCast(Item(form, "Objects", "Import Cut-out"), RibbonButton).PerformClick()
                End Using
                Dim trees = AJEBclsVisTrees.TreeList.ToList()
                Assert.Equal(3, trees.Count)
                Assert.Equal(1030, trees(0).X, 6)
                Assert.Equal(5, Math.Abs(trees(0).Y - 5000), 6)
                Assert.All(trees, Sub(t) Assert.InRange(t.Width, 2, 4))
                Assert.All(trees, Sub(t) Assert.EndsWith("oak.png", t.Filename))
                ' Each cut-out is one Picture entity.
                Assert.Equal(3, v.Entities.OfType(Of devDept.Eyeshot.Entities.Picture)().Count())
                ' Off and on again: the saved cut-outs come back once each, and they are drawn without an error.
                DirectCast(Item(form, "Objects", "Cut-outs ON"), RibbonButton).PerformClick()
                Assert.Empty(v.Entities.OfType(Of devDept.Eyeshot.Entities.Picture)())
                DirectCast(Item(form, "Objects", "Cut-outs OFF"), RibbonButton).PerformClick()
                ' Still 3: turning them back on does not add to the saved list.
                Assert.Equal(3, AJEBclsVisTrees.TreeList.Count)
                ' Each stands on the ground (about 100), not at 0: the picture follows its plane's origin.
                Assert.All(v.Entities.OfType(Of devDept.Eyeshot.Entities.Picture)(), Sub(p) Assert.InRange(p.Vertices.Min(Function(q) q.Z), 99, 102))
                Using d As New Dialogs(), bmp As New System.Drawing.Bitmap(v.Width, v.Height)
                    ' Drawing the view into a bitmap makes it render its pictures, so drawing
                    ' errors reach the handler.
                    v.DrawToBitmap(bmp, New System.Drawing.Rectangle(0, 0, v.Width, v.Height))
                End Using
                Assert.Empty(errors)
            End Using
        Finally
            ' TreeList is shared.
            AJEBclsVisTrees.TreeList.Clear()
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_59_TextCloudLosesItsSelectedPointsBuildsAGroundSurfaceWithoutItsRoofAndIsSetUpAgain()
        Dim data As New TempData()
        ' cmd.exe and the cloth filter program it runs for the ground are the stand-ins beside the tests, found on the PATH
        ' (Mono would take a cmd.exe in the current folder by its bare name, which the program's own folder lacks).
        Dim path0 = Environment.GetEnvironmentVariable("PATH"), folder0 = Environment.CurrentDirectory
        ' The test binaries' folder goes first on PATH; PATH and the current folder are put back
        ' in Finally.
        Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & Path.PathSeparator & path0)
        Environment.CurrentDirectory = data.Folder
        Try
            ' Points every 4 m over 100 x 28 m rising 1 in 100 eastwards, 16 of them on a roof 6 m up; a header line.
            Dim cloud = Path.Combine(data.Folder, "cloud.xyz"), las = Path.Combine(data.Folder, "cloud.las")
            Dim lines As New List(Of String) From {"X Y Z"}
            ' Columns x 1000 to 1096 step 4 (25) by rows y 4998 to 5026 step 4 (8) give 200
            ' points. The roof covers x 1040 to 1052 and y 5006 to 5018, 4 by 4 = 16 points.
            For x = 1000 To 1096 Step 4
                For y = 4998 To 5026 Step 4
                    Dim roof = If(x >= 1040 AndAlso x <= 1052 AndAlso y >= 5006 AndAlso y <= 5018, 6, 0)
                    ' Z rises 0.01 per metre east from 100, plus 6 on the roof, so x 1096 gives
                    ' 100.96. The invariant culture keeps the decimal point.
                    lines.Add(x & " " & y & " " & (100 + 0.01 * (x - 1000) + roof).ToString(Globalization.CultureInfo.InvariantCulture))
                Next
            Next
            File.WriteAllLines(cloud, lines)
            ' Setup: the text cloud added with its file dialog, columns X, Y, Z, space-delimited, imported.
            Dim firstSetup = Sub(display As AJEBfrmVisToggleDisplay)
                                 display.tabPointCloud.SelectedIndex = 1
                                 display.btnAddPCFile.PerformClick()
                                 display.cboCol1.Text = "X" : display.cboCol2.Text = "Y" : display.cboCol3.Text = "Z" : display.cboCol4.Text = " "
                                 display.rdoPCSpace.Checked = True
                                 display.btnImportPC.PerformClick()
                             End Sub
            Using form = data.OpenViewer()
                ' Queued texts in order: the cloud file for Add, the LAS path for each of the two
                ' exports, and Keep for the surface name.
                Using d = Dialogs.Working(firstSetup, cloud, las, las, Dialogs.Keep)
                    DirectCast(Item(form, "Point Clouds", "Setup"), RibbonButton).PerformClick()
                    ' Three values per point, so length \ 3 is the point count.
                    Assert.Equal(200, BELVETECVisualisation.currentPointCloud.PointArray.Length \ 3)
                    ' Select: a polygon clicked around the west column of points (x = 1000), closed with a right click (the view
                    ' keeps that click: the viewer's context menu stays shut); Delete.
                    DirectCast(Item(form, "Point Clouds", "Select"), RibbonButton).PerformClick()
                    Dim mouse = Sub(name As String, e As MouseEventArgs) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.eyeVisualisation, {e})
                    ' The rectangle 997 to 1002 by 4995 to 5029 holds only the x = 1000 column, 8
                    ' points.
                    For Each corner In {New devDept.Geometry.Point2D(997, 4995), New devDept.Geometry.Point2D(1002, 4995), New devDept.Geometry.Point2D(1002, 5029), New devDept.Geometry.Point2D(997, 5029)}
                        Dim s = form.eyeVisualisation.WorldToScreen(New devDept.Geometry.Point3D(corner.X - BELVETECVisLocalMVSettings.XTransform, corner.Y - BELVETECVisLocalMVSettings.YTransform, 0))
                        ' The screen Y is flipped to a mouse Y counted from the top.
                        mouse("OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, CInt(s.X), CInt(form.eyeVisualisation.ClientSize.Height - s.Y), 0))
                    Next
                    mouse("OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                    mouse("OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                    Assert.False(form.ContextMenuStrip1.Visible)
                    DirectCast(Item(form, "Point Clouds", "Delete"), RibbonButton).PerformClick()
                    ' 200 - 8 = 192.
                    Assert.Equal(192, BELVETECVisualisation.currentPointCloud.PointArray.Length \ 3)
                    ' Export (a LAS file) twice: the cloud goes back each time; then Create Surface: the cloth filter keeps the
                    ' ground (the name offered kept).
                    DirectCast(Item(form, "Point Clouds", "Export"), RibbonButton).PerformClick()
                    DirectCast(Item(form, "Point Clouds", "Export"), RibbonButton).PerformClick()
                    Application.DoEvents()
                    DirectCast(Item(form, "Point Clouds", "Create Surface"), RibbonButton).PerformClick()
                End Using
                Dim surfaces = ardLibraries.modPublics.zdat.mysurface
                Dim ground = surfaces.getSurfaceByNo(surfaces.findSurface("PC-GroundDTM")).points
                ' 192 less the 16 roof points leaves 176 ground points.
                Assert.Equal(176, ground.Count)
                ' The highest ground point is 100.96, at x 1096.
                Assert.InRange(ground.Max(Function(q) q.Z), 100.95, 100.97)
                ' The lowest X is 1004 because the column at 1000 was deleted.
                Assert.InRange(ground.Min(Function(q) q.X), 1003.9, 1004.1)
                Dim read As New devDept.Eyeshot.Translators.ReadLAS(las, devDept.Eyeshot.Translators.ReadLAS.formatType.Pdrf0_pointcloud)
                read.DoWork()
                ' 192 points × 3 = 576 values in the LAS file written last.
                Assert.Equal(576, DirectCast(read.Entities(0), devDept.Eyeshot.Entities.FastPointCloud).PointArray.Length)
                form.Close()
            End Using
            ' Opened again, Setup shows the text cloud as it was imported: Import loads it once more.
            Using form = data.OpenViewer()
                Dim shown As String = Nothing
                Using d = Dialogs.Working(Of AJEBfrmVisToggleDisplay)(Sub(display)
                                                                          shown = display.tabPointCloud.SelectedTab.Text & ": " & String.Join(", ", display.lstPCDataSource.Items.Cast(Of String)())
                                                                          display.btnImportPC.PerformClick()
                                                                      End Sub)
                    DirectCast(Item(form, "Point Clouds", "Setup"), RibbonButton).PerformClick()
                End Using
                ' The source is still the text file, so Import reads all 200 points again.
                Assert.Equal("ASCII File: " & cloud, shown)
                Assert.Equal(200, form.eyeVisualisation.Entities.OfType(Of MyFastPointCloud)().Single().PointArray.Length \ 3)
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
            Environment.CurrentDirectory = folder0
            BELVETECVisualisation.currentPointCloud = Nothing
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_60_SolidsOfTheRoadsLayersAreCachedAndExportedToIfc()
        Using data As New TempData()
            ' MC02 with a 0.3 m base and a 0.2 m subbase under its lanes, sections every 20 m (a loft takes four or more).
            Using form = data.OpenViewer(RoadOverCrest.Concat({"LAYER MC02 L2 R2 0.3 BASE", "LAYER MC02 L2 R2 0.2 SUBBASE", "SECTIONS MC02 0 20 40 60 80 100 120"}).ToArray())
                Dim brepPanel = form.Ribbon1.Tabs.First(Function(t) t.Text = "Solids").Panels(0)
                ' Item 0 of the Solids panel takes the model name TotalModel; items 1 and 3 are
                ' checked.
                DirectCast(brepPanel.Items(0), RibbonComboBox).TextBoxText = "TotalModel"
                ' Show BRep, as a mesh.
                DirectCast(brepPanel.Items(1), RibbonCheckBox).Checked = True
                DirectCast(brepPanel.Items(3), RibbonCheckBox).Checked = True
                DirectCast(Item(form, "Solids", "Build BRep Model"), RibbonButton).PerformClick()
                ' Layer names join the alignment, the lane edges, an index and the layer name:
                ' BASE is 1 and SUBBASE 2.
                Assert.Equal({"MC02|L2|R2|1|BASE", "MC02|L2|R2|2|SUBBASE"}, form.eyeVisualisation.Entities.Select(Function(en) en.LayerName).Where(Function(l) l.StartsWith("MC02|")))
                ' Export IFC (Solids tab) reloads the solids from the cache written when they were built, then writes them.
                Dim ifc = Path.Combine(data.Folder, "road.ifc")
                Using d = Dialogs.Working(Of AJEBfrmIFCExport)(Sub(export)
                                                                   export.txtFilePath.Text = ifc
                                                                   export.btnExport.PerformClick()
                                                                   export.Close()
                                                               End Sub)
                    DirectCast(Item(form, "Solids", "Export IFC"), RibbonButton).PerformClick()
                End Using
                Dim text = File.ReadAllText(ifc)
                Assert.Contains("IFCBUILDINGELEMENTPROXY('", text)
                Assert.Contains("'MC02|L2|R2|2|SUBBASE'", text)
                ' The base's underside on the centre line at the road's start, 0.3 m below 100, in world coordinates.
                Assert.Contains("(1000.0,5020.0,99.7)", text)
                ' Export IFC is on the Outputs tab too.
                Assert.True(form.Ribbon1.Tabs.First(Function(t) t.Text = "Outputs").Panels.Any(Function(p) p.Items.Any(Function(x) x.Text = "Export IFC")))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_52_HecRasExportWritesTheSurfaceAsAGeoTiffGrid()
        Using data As New TempData()
            Using form = data.OpenViewer()
                Dim tif = Path.Combine(data.Folder, "exist.tif")
                ' The first listed surface is chosen; tif answers the save dialog that follows.
                Using d = Dialogs.Working(Of AJEBfrmSurfaceSelect)(Sub(pick)
                                                                       pick.lstSurfaceList.SelectedIndex = 0
                                                                       pick.btnSelect.PerformClick()
                                                                   End Sub, tif)
                    DirectCast(Item(form, "Analysis", "Export"), RibbonButton).PerformClick()
                End Using
                Using t = BitMiracle.LibTiff.Classic.Tiff.Open(tif, "r")
                    ' 140 × 50 at the offered 5 m spacing.
                    Assert.Equal(28, t.GetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGEWIDTH)(0).ToInt())
                    Assert.Equal(10, t.GetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGELENGTH)(0).ToInt())
                End Using
                ' The world file puts the top row where it was sampled: 9 rows of 5 m north of the surface's lowest Y.
                Assert.Equal({"5", "0.0000000000", "0.0000000000", "-5", "990", "5035"}, File.ReadAllLines(Path.ChangeExtension(tif, "tfw")))
            End Using
        End Using
    End Sub

End Class
