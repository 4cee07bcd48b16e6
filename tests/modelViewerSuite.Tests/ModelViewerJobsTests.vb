Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' 001-C Model Viewer: each job run from the window as the host opens it (New, Init, Show -> LoadModelViewer).
Public Class ModelViewerJobsTests

    ' Answers the modal windows a job shows: a file dialog gets the next queued file (and filter index), every
    ' other window (message box, input box, dialog form) is recorded by its caption and closed with Answer.
    Private Class Dialogs
        Implements IDisposable
        Private WithEvents ticker As New Timer With {.Interval = 50}
        Public ReadOnly Files As New Queue(Of Tuple(Of String, Integer))
        Public ReadOnly Captions As New List(Of String)
        Public Answer As DialogResult = DialogResult.OK
        Public Act As Func(Of Form, Boolean)
        Private ReadOnly handled As New HashSet(Of Form)
        Public Sub New(ParamArray files As Tuple(Of String, Integer)())
            For Each f In files : Me.Files.Enqueue(f) : Next
            ' Mono's file dialog starts in the desktop folder and refuses to save while it is missing.
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
            ticker.Start()
        End Sub
        Private Sub ticker_Tick(sender As Object, e As EventArgs) Handles ticker.Tick
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                If Not handled.Add(f) Then Continue For
                Captions.Add(f.Text)
                Dim combos = f.Controls.OfType(Of ComboBox)().ToList()
                If f.GetType().Name = "DialogForm" AndAlso Files.Count > 0 AndAlso combos.Count >= 2 Then
                    Dim file = Files.Dequeue()
                    If file.Item2 > 0 Then combos(0).SelectedIndex = file.Item2 - 1
                    combos(1).Text = file.Item1
                    ' Clicked after this tick returns, so that a message the click raises is answered too.
                    f.BeginInvoke(New Action(AddressOf f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick))
                ElseIf Act IsNot Nothing Then
                    ' The form is filled in by the test after this tick returns; what it does not close gets Answer.
                    f.BeginInvoke(New Action(Sub() If Not Act(f) Then f.DialogResult = Answer))
                Else
                    f.DialogResult = Answer
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ticker.Dispose()
        End Sub
    End Class

    Private Shared Function OpenViewer(dir As String) As AJEBfrmVisualisation
        ardLibraries.modPublics.zdat.filePaths.datafolder = Path.Combine(dir, "data")
        ShippedCommon.Fill()
        Dim project = Path.Combine(dir, "site.project")
        File.WriteAllLines(project, {"ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "V 1120 5030 101.2",
                                     "SURFACE EXIST", "S 990 4990 99", "S 1130 4990 100", "S 1130 5040 101", "S 990 5040 100", "S 1060 5010 99.5",
                                     "EXISTING EXIST"})
        LANTERIXApi.LanterixProject.Load(project)
        Dim form As New AJEBfrmVisualisation()
        form.Init()
        Using g As New ModalGuard(DialogResult.OK)
            form.Show()
            Application.DoEvents()
        End Using
        Return form
    End Function

    Private Shared Function NewDir() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "mvjobs-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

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
        Dim dir = NewDir()
        Try
            Using form = OpenViewer(dir)
                ' Shown -> LoadModelViewer: the ribbon is built and the existing surface is meshed into the scene.
                Assert.Equal("Home", form.Ribbon1.Tabs(0).Text)
                Assert.NotEmpty(Meshes(form))
                Assert.Equal({99.0, 101.0}, ZRange(form))
                Dim dat = Path.Combine(dir, "data", "modelViewer.dat")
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
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Job001_44_ExaggerationScalesTheSurfaceHeights()
        Dim dir = NewDir()
        Try
            Using form = OpenViewer(dir)
                Assert.Equal({99.0, 101.0}, ZRange(form))
                DirectCast(Item(form, "Home", "Exaggeration"), RibbonComboBox).TextBoxText = "3"
                Assert.Equal(3, BELVETECVisLocalMVSettings.Exaggeration)
                ' Heights above the base level 100 are tripled: 99..101 become -3..3.
                Assert.Equal({-3.0, 3.0}, ZRange(form))
            End Using
        Finally
            BELVETECVisLocalMVSettings.Exaggeration = 1
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Job001_61_ScreenshotIsSavedAsAnImage()
        Dim dir = NewDir()
        Try
            Using form = OpenViewer(dir)
                Dim shot = Path.Combine(dir, "shot.bmp")
                form.SaveFileDialog1.FileName = shot
                Using d As New Dialogs(Tuple.Create(shot, 0))
                    DirectCast(Item(form, "Outputs", "Screenshot"), RibbonButton).PerformClick()
                End Using
                Using img = System.Drawing.Image.FromFile(shot)
                    Assert.Equal(form.eyeVisualisation.Width, img.Width)
                End Using
            End Using
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Job001_62_SceneExportsToObjStlAndModelReviewAndReadsBack()
        Dim dir = NewDir()
        Try
            Using form = OpenViewer(dir)
                Dim triangles = Meshes(form).Sum(Function(m) m.Triangles.Length)
                Dim obj = Path.Combine(dir, "scene.obj"), stl = Path.Combine(dir, "scene.stl"), mvr = Path.Combine(dir, "scene.mvr")
                Using d As New Dialogs(Tuple.Create(obj, 1), Tuple.Create(stl, 2), Tuple.Create(mvr, 8))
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
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Job001_58_LabelAddedAtAPickedPointShowsTheSurfaceElevation()
        Dim dir = NewDir()
        Try
            Using form = OpenViewer(dir)
                DirectCast(Item(form, "Labels", "Labels OFF"), RibbonButton).PerformClick()
                Assert.True(BELVETECVisLocalMVSettings.ShowLabels)
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) "1060,5010"
                ' A label style as the Label Styles form saves it.
                AJEBclsVisLabels.LabelStylePath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
                Directory.CreateDirectory(AJEBclsVisLabels.LabelStylePath)
                Call New BELVETECVisLabelStyle("Plain", "Arial, 10pt", 10, "Regular", 0, 0, 0, False, 255, 255, 255, 0).SaveStyle()
                Using d As New Dialogs With {.Act = Function(f)
                                                        Dim add = TryCast(f, AJEBfrmVisAddLabel)
                                                        If add Is Nothing Then Return False
                                                        add.cboType.Text = "Elevation"
                                                        add.cboLabelStyle.Text = "Plain"
                                                        add.btnPickPoint.PerformClick()
                                                        add.btnAddLabel.PerformClick()
                                                        Return True
                                                    End Function}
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
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Job001_52_HecRasExportWritesTheSurfaceAsAGeoTiffGrid()
        Dim dir = NewDir()
        Try
            Using form = OpenViewer(dir)
                Dim tif = Path.Combine(dir, "exist.tif")
                Using d As New Dialogs(Tuple.Create(tif, 0)) With {.Act = Function(f)
                                                                               Dim pick = TryCast(f, AJEBfrmSurfaceSelect)
                                                                               If pick Is Nothing Then Return False
                                                                               pick.lstSurfaceList.SelectedIndex = 0
                                                                               pick.btnSelect.PerformClick()
                                                                               Return True
                                                                           End Function}
                    DirectCast(Item(form, "Analysis", "Export"), RibbonButton).PerformClick()
                End Using
                Using t = BitMiracle.LibTiff.Classic.Tiff.Open(tif, "r")
                    ' 140 × 50 at the offered 5 m spacing.
                    Assert.Equal(28, t.GetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGEWIDTH)(0).ToInt())
                    Assert.Equal(10, t.GetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGELENGTH)(0).ToInt())
                End Using
            End Using
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
