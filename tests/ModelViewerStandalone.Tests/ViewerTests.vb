' Each test opens the main window, usually on the generated two-entity model, and drives it as a
' user would. It presses ribbon items, picks combo items, raises mouse and key events on the
' viewport, and answers modal dialogs through a Dialogs scope that lasts for its Using block.
' ScreenOf multiplies Z by the current exaggeration, so a click at a true surface point lands
' where the surface is drawn. The surface rises from Z 10 at X 0 to Z 20 at X 100, so Z = 10 + X /
' 10, which gives the heights used below. Assertions then read the window's managers, object tree
' and viewport state.
Imports System.IO
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports modelViewerSuite
Imports ModelViewerStandalone

' One test a job of part 002 (JOBS.md 002-01..18), through the main window as the program joins it.
Public Class ViewerTests

    <Fact>
    Public Sub Job002_01_StartsWithTheFileGivenOnTheCommandLine()
        ' Default settings are loaded first because the default background colour is asserted
        ' below.
        Settings.LoadFromIni(Nothing)
        Dim path = ModelFile()
        ' Builds the startup context the way the program does, with the executable name and the
        ' file path as command-line arguments.
        Dim ctx As New StartupContext({"ModelViewerStandalone.exe", path})
        Dim main As Form1 = Nothing
        Dim until = Date.Now.AddSeconds(15)
        ' Messages are pumped for up to 15 seconds until a main window exists. When it is found,
        ' the splash screen must already be gone.
        While main Is Nothing AndAlso Date.Now < until
            Application.DoEvents()
            main = Application.OpenForms.OfType(Of Form1).FirstOrDefault()
        End While
        Assert.NotNull(main)
        Assert.Empty(Application.OpenForms.OfType(Of SplashScreen))
        Assert.Contains(path, main.Text)
        Assert.Equal(2, main.MainDesign.Entities.Count)
        Assert.Equal(Settings.DEFAULT_BACKGROUND_COLOUR_TOP, main.MainDesign.Background.TopColor)
        main.Close()
    End Sub

    <Fact>
    Public Sub Job002_02_OpenLoadsTheModelAndGroupsItInTheTree()
        ' The window opens empty, and the file dialog raised by the open button is answered with
        ' the generated model's path.
        Using f = Open(), answers As New Dialogs(Dialogs.FileName(ModelFile()))
            Press(f, "openButton")
            Assert.Equal(2, f.MainDesign.Entities.Count)
            ' The surface and the string carry different types, so two group nodes appear. They
            ' are sorted because the tree's order is not checked.
            Assert.Equal({"Design Surface", "Lanterix String"}, f.treeObjectGroup.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub Job002_04_ExportImageWritesTheChosenResolution()
        Dim png = TempFile(".png")
        ' The window is disposed before the image is read, which ends the Dialogs scope and the
        ' export.
        Using f = Open(ModelFile()), answers As New Dialogs(Dialogs.FileName(png))
            Press(f, "outputRendered")
        End Using
        Using img = Image.FromFile(png)
            Assert.Equal(New Size(1920, 1080), img.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_05_InfoShowsTheAboutBox()
        Using f = Open(), answers As New Dialogs(Dialogs.Press("OK"))
            Press(f, "infoButton")
            ' Titles holds each dialog title the scope answered, so exactly one dialog, the about
            ' box, must have appeared.
            Assert.Equal({"About Model Viewer Review"}, answers.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_06_EscLeavesMeasuringAndTheCursorReadsTheModel()
        Using f = Open(ModelFile())
            Press(f, "addDistanceMeasurement")
            Assert.True(f.addDistanceMeasurement.Checked)
            ' Esc clears the checked measuring tool and puts the viewport back in pick selection.
            Key(f, Keys.Escape)
            Assert.False(f.addDistanceMeasurement.Checked)
            Assert.Equal(actionType.SelectVisibleByPick, f.MainDesign.ActionMode)
            ' At X 50 the surface height is 10 + 50 / 10 = 15, so the cursor's world point over it
            ' reads Z 15 (compared to whole units).
            Mouse(f, "OnMouseMove", ScreenOf(f, New Point3D(50, 50, 15)))
            Dim read = ObjectStorage.HoverDisplayer.GetMouseWorld()
            Assert.Equal(15, read.Z, 0)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_07_ShadedStylesRecolourBlackEntitiesAndRenderedRestoresThem()
        Using f = Open(ModelFile())
            Press(f, "visShaded")
            Assert.Equal(displayType.Shaded, f.MainDesign.ActiveViewport.DisplayMode)
            ' Shaded mode shows the black surface in this green.
            Assert.Equal(Color.FromArgb(0, 200, 0), SurfaceOf(f).Color)
            Press(f, "visRendered")
            Assert.Equal(displayType.Rendered, f.MainDesign.ActiveViewport.DisplayMode)
            ' Rendered mode puts back the surface's own black. ToArgb is needed because the named
            ' Color.Black does not Equal an unnamed black.
            Assert.Equal(Color.Black.ToArgb(), SurfaceOf(f).Color.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub Job002_08_ExaggerationScalesHeightsRelativeToTheCurrentFactor()
        Using f = Open(ModelFile())
            Pick(f, "txtExaggeration", "2.0")
            ' From factor 1 to 2, the top vertex goes from 20 to 40.
            Assert.Equal(40, SurfaceOf(f).Vertices.Max(Function(v) v.Z), 6)
            Pick(f, "txtExaggeration", "5.0")
            ' Scaling is relative to the current factor. Going from 2 to 5 multiplies 40 by 5 / 2
            ' to give 100, not 40 by 5 to give 200.
            Assert.Equal(100, SurfaceOf(f).Vertices.Max(Function(v) v.Z), 6)
            Assert.Equal(5.0, f.zExaggeration)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_09_TransparencyOffMakesMaterialsOpaqueAndOnRestoresThem()
        Using f = Open(ModelFile())
            Press(f, "btnToggleTransparency")
            ' The Glass material starts at alpha 128. Turning transparency off sets it to 255, and
            ' turning it back on restores 128.
            Assert.Equal(255, f.MainDesign.Materials("Glass").Diffuse.A)
            Press(f, "btnToggleTransparency")
            Assert.Equal(128, f.MainDesign.Materials("Glass").Diffuse.A)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_10_BackgroundTakesTheChosenColourAndResetsToTheDefault()
        Using f = Open(), answers As New Dialogs(Dialogs.Press("OK"))
            Press(f, "setBackgroundColour")
            ' With the colour dialog confirmed by OK, top and bottom both take the one chosen
            ' colour.
            Assert.Equal(f.MainDesign.Background.TopColor, f.MainDesign.Background.BottomColor)
            Press(f, "resetBackgroundColour")
            Assert.Equal(Settings.DEFAULT_BACKGROUND_COLOUR_TOP, f.MainDesign.Background.TopColor)
            Assert.Equal(Settings.DEFAULT_BACKGROUND_COLOUR_BOT, f.MainDesign.Background.BottomColor)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_11_UntickingAGroupHidesItsObjects()
        Using f = Open(ModelFile())
            Press(f, "btnObjects")
            ' The click lands 10 pixels left of the node's text, where its check box is drawn.
            ' groupTree is a private member, so it is fetched by name and its handler is called
            ' late-bound.
            Dim untick = Sub(n As TreeNode) Item(f, "groupTree").OnNodeMouseClick(f.treeObjectGroup, New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, n.Bounds.Left - 10, n.Bounds.Top + 2))
            Dim repainted = False
            ' Records any repaint request, so the check below shows the view was redrawn after
            ' hiding.
            AddHandler f.MainDesign.Invalidated, Sub() repainted = True
            untick(f.treeObjectGroup.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Lanterix String"))
            Assert.False(f.MainDesign.Entities.OfType(Of LinearPath).Single().Visible)
            Assert.True(repainted)
            Assert.True(SurfaceOf(f).Visible)
            ' An exaggeration change replaces each entity by a scaled clone: an item's untick still hides its entity.
            Pick(f, "txtExaggeration", "5.0")
            ' Find with True searches every level of the tree for a node with this key.
            Dim surfaceItem = f.treeObjectGroup.Nodes.Find("Surface 1", True).Single()
            ' The parent group is expanded so that the item's bounds, and with them the click
            ' point, are real.
            surfaceItem.Parent.Expand()
            untick(surfaceItem)
            Assert.False(SurfaceOf(f).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_12_BoxSelectedObjectsAreHiddenAndUntickedInTheTree()
        Using f = Open(ModelFile())
            f.MainDesign.ToolBar.Buttons(2).PerformClick()
            Assert.Equal(actionType.SelectVisibleByBox, f.MainDesign.ActionMode)
            ' The box runs from (-5, 105) to (105, -5) and encloses the whole 100 by 100
            ' footprint, so both entities are taken.
            Mouse(f, "OnMouseDown", ScreenOf(f, New Point3D(-5, 105, 0)))
            Mouse(f, "OnMouseMove", ScreenOf(f, New Point3D(105, -5, 0)))
            Mouse(f, "OnMouseUp", ScreenOf(f, New Point3D(105, -5, 0)))
            ' The viewport's toolbar button at index 3 hides the selected objects, and the tree
            ' items of those objects are unticked with them.
            f.MainDesign.ToolBar.Buttons(3).PerformClick()
            Assert.All(f.MainDesign.Entities, Sub(e) Assert.False(e.Visible))
            Dim items = f.treeObjectGroup.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode))
            ' The items are the children of the group nodes. Both must be unchecked, in sorted
            ' order.
            Assert.Equal({"String 1", "Surface 1"}, items.Where(Function(n) Not n.Checked).Select(Function(n) n.Text).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub Job002_13_TwoClicksMeasureADistanceThatDeleteRemoves()
        Using f = Open(ModelFile())
            Pick(f, "txtExaggeration", "2.0")
            Press(f, "addDistanceMeasurement")
            ' The surface is at Z 12 at X 20 and at Z 18 at X 80. At factor 2, ScreenOf doubles
            ' these Z values so the clicks hit the drawn surface.
            Click(f, New Point3D(20, 50, 12))
            Click(f, New Point3D(80, 50, 18))
            Dim m = f.measurer.measurements.First()
            Assert.Equal(2, m.Points.Count)
            ' The measured point is stored at its true height, 12, not at the drawn 24.
            Assert.Equal(12, m.Points(0).Z, 0)
            ' The distance is sqrt(60² + 6²), about 60.30, which rounds to 60 at zero decimal
            ' places.
            Assert.Equal(60, m.Points(0).DistanceTo(m.Points(1)), 0)
            ' Pressing the tool again leaves measuring mode, so the next click selects instead of
            ' measuring.
            Press(f, "addDistanceMeasurement")
            Press(f, "toggleDistanceType")
            Assert.Equal(Constants.MeasurementType.TwoD, f.distanceType)
            ' Clicking an end point selects the measurement, and Delete then removes it.
            Click(f, m.Points(0))
            Key(f, Keys.Delete)
            Assert.Empty(f.measurer.measurements)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_14_DraggingASelectedEndPointMovesIt()
        Using f = Open(ModelFile())
            ' The measurement is added directly, so only the selection and the drag go through the
            ' viewport.
            f.measurer.measurements.Add(New Measurement With {.Points = New List(Of Point3D) From {New Point3D(20, 50, 12), New Point3D(80, 50, 18)}})
            Click(f, New Point3D(20, 50, 12))
            Assert.Equal(0, f.measurer.selectedPointIndex)
            ' A drag from the selected end point to the surface point (40, 60, 14) moves that
            ' point, and X and Y are checked to whole units.
            Mouse(f, "OnMouseDown", ScreenOf(f, New Point3D(20, 50, 12)))
            Mouse(f, "OnMouseMove", ScreenOf(f, New Point3D(40, 60, 14)))
            Mouse(f, "OnMouseUp", ScreenOf(f, New Point3D(40, 60, 14)))
            Dim moved = f.measurer.measurements(0).Points(0)
            Assert.Equal(40, moved.X, 0)
            Assert.Equal(60, moved.Y, 0)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_15_SnapToVertexPutsTheMeasuredPointOnTheVertex()
        Using f = Open(ModelFile())
            Press(f, "SnapToVertex")
            Press(f, "addDistanceMeasurement")
            Dim near = ScreenOf(f, New Point3D(100, 100, 20))
            ' The click is 5 pixels left of and 4 pixels below the drawn vertex. With snapping on,
            ' the stored point is exactly the vertex.
            near.Offset(-5, 4)
            Mouse(f, "OnMouseClick", near)
            Assert.Equal(New Point3D(100, 100, 20), f.measurer.measurements(0).Points(0))
        End Using
    End Sub

    <Fact>
    Public Sub Job002_16_ALabelIsPlacedWhereClickedAndDeleteRemovesIt()
        Using f = Open(ModelFile())
            Press(f, "addLabelButton")
            ' The label style form is filled with "Kerb" and confirmed when the click opens it.
            Using answers As New Dialogs(Sub(d)
                                             Dim style = CType(d, frmLabelStyle)
                                             style.txtContent.Text = "Kerb"
                                             style.btnConfirm.PerformClick()
                                         End Sub)
                Click(f, New Point3D(50, 50, 15))
            End Using
            Dim label = f.labelMgr.labels.Single()
            Assert.Equal("Kerb", label.Text)
            ' The label sits on the surface where it was clicked: Z 15 at X 50.
            Assert.Equal(15, label.WorldPos.Z, 0)
            Press(f, "toggleLabelVisibility")
            Assert.False(label.Visible)
            ' A label hidden by the toggle can still be selected by a press at its position.
            Mouse(f, "OnMouseDown", ScreenOf(f, label.WorldPos))
            Assert.True(label.isSelected)
            Key(f, Keys.Delete)
            Assert.Empty(f.labelMgr.labels)
        End Using
    End Sub

    <Fact>
    Public Sub Job002_17_EditingALabelStyleCanChangeAllLabelsOfThatStyle()
        Using f = Open(ModelFile())
            ' Labels are placed at X 20, 50 and 80. Only the last has a red text colour, so it
            ' does not share the style of the other two.
            For Each x In {20, 50, 80}
                f.labelMgr.labels.Add(New LabelItem With {.WorldPos = New Point3D(x, 50, 15), .Text = "L" & x, .LabelFont = f.MainDesign.Font,
                    .LabelColour = If(x = 80, Color.Red, Color.Black), .unselectedColour = Color.Red, .selectedColour = Color.LimeGreen,
                    .lineColour = Color.Black, .lineWidth = 1, .lineHeight = 5, .backgroundColour = Color.White, .backgroundTransparency = 50})
            Next
            ' The double click opens the style form for the first label, which sets blue and
            ' confirms, and the follow-up question is answered Yes.
            Using answers As New Dialogs(Sub(d)
                                             Dim style = CType(d, frmLabelStyle)
                                             Assert.Equal("Default", style.dropboxStyleList.Items(0))
                                             style.btnColour.BackColor = Color.Blue
                                             style.btnConfirm.PerformClick()
                                         End Sub, Dialogs.Press("Yes"))
                Mouse(f, "OnMouseDoubleClick", ScreenOf(f, New Point3D(20, 50, 15)))
            End Using
            ' The two black labels take blue and the red one keeps its colour.
            Assert.Equal({Color.Blue, Color.Blue, Color.Red}, f.labelMgr.labels.Select(Function(l) l.LabelColour))
            ' Confirming also writes the Default style as a JSON file under the style folder.
            Assert.True(File.Exists(Settings.STYLE_PATH & "Default.json"))
        End Using
    End Sub

    <Fact>
    Public Sub Job002_18_InkIsSketchedInTheChosenColourAndCanBeHidden()
        Using f = Open(ModelFile())
            ' The ink colour dialog is confirmed with OK, and the stroke then comes out red.
            Using answers As New Dialogs(Dialogs.Press("OK"))
                Press(f, "addInkButton")
            End Using
            ' A press, one move and a release give at least three points, from X 20 to X 60.
            Mouse(f, "OnMouseDown", ScreenOf(f, New Point3D(20, 20, 11)))
            Mouse(f, "OnMouseMove", ScreenOf(f, New Point3D(40, 30, 13)))
            Mouse(f, "OnMouseUp", ScreenOf(f, New Point3D(60, 40, 15)))
            Dim stroke = f.inkMgr.strokes.Single()
            Assert.Equal(Color.Red.ToArgb(), stroke.Color.ToArgb())
            Assert.True(stroke.Points.Count >= 3)
            Assert.Equal({20.0, 60.0}, {Math.Round(stroke.Points.First().X), Math.Round(stroke.Points.Last().X)})
            ' The stroke is drawn in its colour over the black surface.
            Using shot As New Bitmap(f.MainDesign.Width, f.MainDesign.Height)
                f.MainDesign.DrawToBitmap(shot, New Rectangle(0, 0, shot.Width, shot.Height))
                Dim at = ScreenOf(f, New Point3D(40, 30, 13))
                ' The search covers a 7 by 7 pixel block, from 3 pixels before to 3 after the move
                ' point on each axis, for one red pixel.
                Assert.Contains(Color.Red.ToArgb(), From x In Enumerable.Range(at.X - 3, 7) From y In Enumerable.Range(at.Y - 3, 7) Select shot.GetPixel(x, y).ToArgb())
            End Using
            Press(f, "toggleInkVisibility")
            ' The toggle hides strokes that already exist, not only new ones.
            Assert.False(stroke.isVisible)
        End Using
    End Sub

End Class
