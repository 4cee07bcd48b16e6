Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' 001-C Model Viewer: each job run from the window as the host opens it (New, Init, Show -> LoadModelViewer).
Public Class ModelViewerJobsTests

    Private Shared Function Item(form As AJEBfrmVisualisation, tab As String, text As String) As RibbonItem
        Return form.Ribbon1.Tabs.First(Function(t) t.Text = tab).Panels.SelectMany(Function(p) p.Items).First(Function(x) x.Text = text)
    End Function

    Private Shared Function Meshes(form As AJEBfrmVisualisation) As List(Of devDept.Eyeshot.Entities.Mesh)
        Return form.eyeVisualisation.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().ToList()
    End Function

    ' Lowest and highest vertex of the first surface mesh (the primary surface).
    Private Shared Function ZRange(form As AJEBfrmVisualisation) As Double()
        Dim zs = Meshes(form)(0).Vertices.Select(Function(v) v.Z).ToList()
        Return {zs.Min(), zs.Max()}
    End Function

    <Fact>
    Public Sub Job001_42_ViewerLoadsTheDesignsSurfaceAndRefreshRebuildsIt()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                ' Shown -> LoadModelViewer: the ribbon is built and the existing surface is meshed into the scene.
                Assert.Equal("Home", form.Ribbon1.Tabs(0).Text)
                Assert.NotEmpty(Meshes(form))
                Assert.Equal({99.0, 101.0}, ZRange(form))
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
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_44_ExaggerationScalesTheSurfaceHeights()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                Assert.Equal({99.0, 101.0}, ZRange(form))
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
    Public Sub Job001_61_ScreenshotIsSavedAsAnImage()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                Dim shot = Path.Combine(data.Folder, "shot.bmp")
                form.SaveFileDialog1.FileName = shot
                Using d As New Dialogs(Dialogs.Keep, shot)
                    DirectCast(Item(form, "Outputs", "Screenshot"), RibbonButton).PerformClick()
                End Using
                Using img = System.Drawing.Image.FromFile(shot)
                    Assert.Equal(form.eyeVisualisation.Width, img.Width)
                End Using
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_62_SceneExportsToObjStlAndModelReviewAndReadsBack()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                Dim triangles = Meshes(form).Sum(Function(m) m.Triangles.Length)
                Dim obj = Path.Combine(data.Folder, "scene.obj"), stl = Path.Combine(data.Folder, "scene.stl"), mvr = Path.Combine(data.Folder, "scene.mvr")
                Using d As New Dialogs(obj, stl, mvr)
                    For i = 1 To 3
                        DirectCast(Item(form, "Outputs", "Export"), RibbonButton).PerformClick()
                        Application.DoEvents()
                    Next
                End Using
                Dim readObj As New devDept.Eyeshot.Translators.ReadOBJ(obj)
                readObj.DoWork()
                Assert.Equal(triangles, readObj.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().Sum(Function(m) m.Triangles.Length))
                Dim readStl As New devDept.Eyeshot.Translators.ReadSTL(stl)
                readStl.DoWork()
                Assert.Equal(triangles, readStl.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().Sum(Function(m) m.Triangles.Length))
                Dim readMvr As New devDept.Eyeshot.Translators.ReadFile(mvr, New MVSFileSerializer())
                readMvr.DoWork()
                Assert.Equal(triangles, readMvr.Entities.OfType(Of devDept.Eyeshot.Entities.Mesh)().Sum(Function(m) m.Triangles.Length))
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_58_LabelAddedAtAPickedPointShowsTheSurfaceElevation()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                DirectCast(Item(form, "Labels", "Labels OFF"), RibbonButton).PerformClick()
                Assert.True(BELVETECVisLocalMVSettings.ShowLabels)
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) "1060,5010"
                ' A label style as the Label Styles form saves it.
                AJEBclsVisLabels.LabelStylePath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
                Directory.CreateDirectory(AJEBclsVisLabels.LabelStylePath)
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
                Assert.Equal(99.5, label.Z, 6)
                Assert.Single(form.eyeVisualisation.ActiveViewport.Labels)
                AJEBclsVisLabels.LoadList()
                Assert.Equal(99.5, AJEBclsVisLabels.LabelList.Single(Function(l) l.Type = "Elevation").Z, 6)
            End Using
        Finally
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_52_HecRasExportWritesTheSurfaceAsAGeoTiffGrid()
        Dim data As New TempData()
        Try
            Using form = data.OpenViewer()
                Dim tif = Path.Combine(data.Folder, "exist.tif")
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
            End Using
        Finally
            data.Dispose()
        End Try
    End Sub

End Class
