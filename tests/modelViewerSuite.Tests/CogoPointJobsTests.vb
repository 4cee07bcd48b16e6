' Runs each COGO point job through its form or helper call against a freshly built drawing and
' data folder. Each test then checks the result in the drawing's model space, on block attributes,
' or in the .dat files read back. The constructor builds a drawing holding the SURVEYPT symbol
' block with PN, ELEV and DESC attributes, plus one "Default" point style and two point file
' formats, and makes that drawing the active document. Tests seed data with AddPoints and Group,
' drive a form by setting its controls and calling PerformClick after Show, and answer CAD prompts
' through Answer's queue. Dispose clears the shared manager lists and the prompt hook and restores
' the previous document, and the assembly runs its tests one at a time.
Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices

' 001-B COGO points and point groups: each job run from its form or host call, on a fresh drawing and data folder.
Public Class CogoPointJobsTests
    Implements IDisposable

    Private ReadOnly data As New TempData()
    ''' <summary>
    ''' Read when the fields are initialised, before the constructor replaces the active document,
    ''' so that Dispose can put it back.
    ''' </summary>
    Private ReadOnly previousDocument As Document = Core.Application.DocumentManager.MdiActiveDocument

    Public Sub New()
        ShippedCommon.Fill()
        ' A drawing with the point symbol block SURVEYPT, and one point style that inserts it on layer SURVEY.
        Dim db As New Database(True, True)
        ' Every helper below reaches the drawing through MdiActiveDocument, so the new database is
        ' made active before anything is added to it.
        Core.Application.DocumentManager.MdiActiveDocument = New Document(db)
        Using tr = db.TransactionManager.StartTransaction()
            ' Opened for write because the symbol block is added in this transaction; nothing is
            ' kept unless Commit runs.
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
            Dim symbol As New BlockTableRecord With {.Name = "SURVEYPT"}
            bt.Add(symbol)
            tr.AddNewlyCreatedDBObject(symbol, True)
            For Each tag In {"PN", "ELEV", "DESC"}
                ' Each definition uses the tag as its prompt and has an empty default value. These
                ' tags are the ones blockAttributesMatch links to properties and the Attribute
                ' helper looks up.
                Dim def As New AttributeDefinition(New Autodesk.AutoCAD.Geometry.Point3d(1, 0, 0), "", tag, tag, ObjectId.Null)
                symbol.AppendEntity(def)
                tr.AddNewlyCreatedDBObject(def, True)
            Next
            tr.Commit()
        End Using
        ' Cleared first so that the style list holds only this one style, whatever an earlier test
        ' left.
        BELVETECCogoPointStyleManager.cogoPointStyles.Clear()
        Dim style As New BELVETECCogoPointStyle With {.styleName = "Default", .blockName = "SURVEYPT", .layerName = "SURVEY"}
        ' Each pair is an attribute tag and a property name. X and Y get an empty tag, so they
        ' become properties with no attribute on the symbol.
        For Each pair In {({"PN", "Point Number"}), ({"ELEV", "Elevation"}), ({"DESC", "Code"}), ({"", "X"}), ({"", "Y"})}
            ' Point Number gets precision "1" and every other property ".001". Job001_33 later
            ' reads the elevation label as "7.250", with three decimals.
            style.propertyList.Add(New BELVETECCogoPointTypes.pointProperty(pair(1), "", If(pair(1) = "Point Number", "1", ".001"), False, 1, "None", "None", "None", "", "", "", "", pair(1)))
            style.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty(pair(0), pair(1)))
        Next
        BELVETECCogoPointStyleManager.cogoPointStyles.Add(style)
        BELVETECCogoPointStyleManager.write()
        ' Two point file formats: the description format (the code alone) and P,N,E,Z,D, which reads no more than 0
        ' points, as a new format in the format editor does (no limit).
        BELVETECPointFileFormatManager.fileFormats.Clear()
        ' The description format splits on spaces and has the Code column alone.
        Dim description As New BELVETECPointFileFormat With {.name = "Description", .delimitedByChar = " "}
        description.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty("Code", "Code"))
        ' The columns run number, Y, X, elevation, code, so northing comes before easting. For a
        ' point at X 500000, Y 10000000, Job001_19's export writes
        ' "1,10000000.000,500000.000,...".
        Dim pnezd As New BELVETECPointFileFormat With {.name = "PNEZD", .pointDescriptionType = False, .fileExtension = "csv"}
        For Each column In {"Point Number", "Y", "X", "Elevation", "Code"}
            pnezd.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty(column, column))
        Next
        BELVETECPointFileFormatManager.fileFormats.AddRange({description, pnezd})
        BELVETECPointFileFormatManager.write()
        BELVETECCogoPointManager.checkDataFolder()
        ' The project's defaults, set once as a user sets them: the point style the COGO forms start with.
        Using f As New AJEBfrmCodeStringDefaults
            ' Show comes before any control is set, as in every test below, so the form's Load has
            ' already run.
            f.Show()
            f.cboAlphaDefaultStyle.Text = "Default"
            ' Clicking the AcceptButton does what pressing Enter in the dialog does.
            DirectCast(f.AcceptButton, Button).PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' Runs after each test, because xUnit builds a new instance of the class for every test. It
    ''' resets the prompt hook, then the document, then the shared lists, then the data folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Drops any answers Answer queued, so that a later test's prompts cannot pick them up.
        Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
        ' The document is restored only when one was active before; otherwise this test's drawing
        ' stays active.
        If previousDocument IsNot Nothing Then Core.Application.DocumentManager.MdiActiveDocument = previousDocument
        ' The manager lists outlive the instance; without these clears, the next test would start
        ' with this test's points, groups and pending points.
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointGroupList.Clear()
        BELVETECCogoPointManager.pointsToBeCreated.Clear()
        data.Dispose()
    End Sub

    <Fact>
    Public Sub Job001_16_PointGroupManagerAddsGroupByCodeRuleAndSavesIt()
        ' Two TREE points at elevations 10 and 12 and one FENCE point at 11, so a group on code
        ' TREE should hold two points.
        AddPoints(0, 0, 10, "TREE", 5, 0, 11, "FENCE", 10, 0, 12, "TREE")
        Using g As New Dialogs(DialogResult.Yes), f As New AJEBfrmCogoPointGroups
            f.Show()
            f.btnAdd.PerformClick()
            f.txtName.Text = "Trees"
            f.grpTabs.SelectedTab = f.TabPage2
            f.btnAddInclude.PerformClick()
            ' In the include condition row, column 0 takes the property and column 2 the value;
            ' column 1 is left as it comes.
            Dim r = f.dgvIncludeConditions.Rows(0)
            r.Cells(0).Value = "Code" : r.Cells(2).Value = "TREE"
            ' Copies the form's fields into the current group before Refresh lists its points.
            f.curPointGroup.setFromForm(f)
            f.btnRefresh.PerformClick()
            Assert.Equal(2, f.dgvPointList.Rows.Count)
            f.btnClose.PerformClick()
        End Using
        ' Clearing the list and reading cogoPointGroups.dat back shows the group was saved, not
        ' only kept in memory.
        BELVETECCogoPointManager.pointGroupList.Clear()
        BELVETECCogoPointManager.readPointGroups(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", True)
        Dim group = BELVETECCogoPointManager.returnPointGroup("Trees")
        ' Refilling the group after the read picks the TREE points at 10 and 12 and leaves out the
        ' FENCE point at 11.
        group.update(Nothing, True)
        Assert.Equal({10.0, 12.0}, group.pointList.Select(Function(p) CDbl(p.pointDetails.Z)).OrderBy(Function(z) z))
    End Sub

    <Fact>
    Public Sub Job001_24_GridPointsFillThePickedExtents()
        ' The surface rises 100 from x 0 to x 1000 and is level in y, so its height is 100 + x /
        ' 10; at x 110 that is 111.
        data.LoadDesign("SURFACE GROUND", "S 0 0 100", "S 1000 0 200", "S 0 1000 100", "S 1000 1000 200")
        Using g As New Dialogs(), f As New AJEBfrmCogoGridPoints
            f.Show()
            f.cboSurfaceList.Text = "GROUND"
            ' The two answers are the bottom-left and top-right picks, used in that order by the
            ' two buttons clicked next.
            Answer("100,200", "120,210")
            f.btnSelectBottomLeft.PerformClick()
            f.btnSelectTopRight.PerformClick()
            ' A spacing of 10 across the 20-wide box and 5 up the 10-tall box gives the 2 by 2
            ' grid checked below.
            f.txtPointCode.Text = "GRID" : f.txtXSpacing.Text = "10" : f.txtYSpacing.Text = "5" : f.chkDynamic.Checked = False
            f.btnCreatePoint.PerformClick()
        End Using
        ' Columns at 100 and 110, rows at 200 and 205 (the far edges start no column or row); heights from the surface.
        Dim pts = DrawingPoints()
        Assert.Equal(4, pts.Count)
        Assert.Contains(pts, Function(p) Math.Abs(p.X - 110) < 0.000001 AndAlso Math.Abs(p.Y - 205) < 0.000001 AndAlso Math.Abs(p.Z - 111) < 0.000001)
        BELVETECCogoPointManager.pointList.Clear()
        ' The list is cleared and read back from the file to show that the four points were also
        ' saved.
        BELVETECCogoPointManager.readPoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Assert.Equal(4, BELVETECCogoPointManager.pointList.Count)
    End Sub

    <Fact>
    Public Sub Job001_28_QuadrantBearingCreatesPointAndChainsOn()
        Using g As New Dialogs(), f As New AJEBfrmQuadrantBearing
            f.Show()
            ' S 45°30' E in ddd.mmss is 45.5 degrees from south toward east.
            f.txtEasting.Text = "1000" : f.txtNorthing.Text = "5000" : f.txtElevation.Text = "12.5"
            ' S 45°30' E (ddd.mmss), 100 m.
            f.cboQuadrant.Text = "South East" : f.txtBearing.Text = "45.30" : f.txtDistance.Text = "100" : f.txtCode.Text = "TREE"
            f.btnCreatePoint.PerformClick()
            Dim pt = BELVETECCogoPointManager.pointList.Last()
            ' Easting grows by 100 sin 45.5° (about 71.33) and northing falls by 100 cos 45.5°
            ' (about 70.09), as in the south-east quadrant.
            Assert.Equal(1000 + 100 * Math.Sin(45.5 * Math.PI / 180), pt.pointDetails.X, 6)
            Assert.Equal(5000 - 100 * Math.Cos(45.5 * Math.PI / 180), pt.pointDetails.Y, 6)
            ' The easting box now holds the new point's X, so a next point would start from it.
            Assert.Equal(f.txtEasting.Text, CStr(pt.pointDetails.X))
            Assert.Contains(DrawingPoints(), Function(p) Math.Abs(p.X - pt.pointDetails.X) < 0.000001 AndAlso Math.Abs(p.Z - 12.5) < 0.000001)
            Assert.Empty(g.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub Job001_32_InquiryReportsDistanceBearingAndSlopeBetweenTwoPoints()
        ' The horizontal run of 30 by 40 is a 3-4-5 triangle with a 2D distance of 50. The heights
        ' 10 and 15 differ by 5 and average 12.5.
        Dim pts = AddPoints(0, 0, 10, "A", 30, 40, 15, "B")
        Using f As New AJEBfrmCogoPointInquiryTool
            f.Show()
            ' No button is clicked: the report is read straight after the second point number is
            ' entered.
            f.rdoCogoPoint.Checked = True
            f.txtPointNumber1.Text = CStr(pts(0).pointNumber)
            f.txtPointNumber2.Text = CStr(pts(1).pointNumber)
            Assert.Contains("2D Distance: 50.00", f.txtResults.Text)
            Assert.Contains("Height Difference: 5.00", f.txtResults.Text)
            Assert.Contains("Midpoint: (X: 15.00, Y: 20.00, Z: 12.50)", f.txtResults.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Job001_33_QuickEditChangesElevationAndCodeOfThePointAndItsLabel()
        Dim pt = AddPoints(10, 20, 5, "TREE")(0)
        Using f As New AJEBfrmQuickPointEdit(pt)
            f.Show()
            Assert.Equal("TREE", f.txtFullDescription.Text)
            f.txtElevation.Text = "7.25" : f.txtFullDescription.Text = "POLE"
            f.btnApply.PerformClick()
        End Using
        ' The test holds the point object itself, so it sees the form's edit without reloading
        ' anything.
        Assert.Equal(7.25, CDbl(pt.pointDetails.Z), 6)
        Assert.Equal("POLE", pt.pointDetails.code)
        ' Both labels on the symbol follow the edit; the elevation is shown with three decimals.
        Assert.Equal("7.250", Attribute(pt, "ELEV").TextString)
        Assert.Equal("POLE", Attribute(pt, "DESC").TextString)
    End Sub

    <Fact>
    Public Sub Job001_34_PropertyDisplayHidesTheUntickedLabelOnEveryPoint()
        Dim pts = AddPoints(0, 0, 5, "A", 10, 0, 6, "B")
        Using f As New AJEBfrmPointPropertyDisplay
            f.Show()
            ' Column 1 holds the property name and column 0 its tick box. Single fails unless
            ' Elevation is listed exactly once.
            Dim row = f.dgvPropertyList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(1).Value) = "Elevation")
            row.Cells(0).Value = False
            f.btnUpdate.PerformClick()
        End Using
        ' On both points only the unticked Elevation label is hidden; the description label stays
        ' shown.
        Assert.All(pts, Sub(p) Assert.False(Attribute(p, "ELEV").Visible))
        Assert.All(pts, Sub(p) Assert.True(Attribute(p, "DESC").Visible))
    End Sub

    <Fact>
    Public Sub Job001_35_VerticalReferenceTakesTheNearestReferencePointsElevation()
        ' The lots are at (0,0) and (100,0), the references at (2,1) with 50.5 and (99,1) with
        ' 60.25. The first lot is √5 ≈ 2.24 from the first reference and about 99 from the second;
        ' the other lot is √2 ≈ 1.41 from the second reference. So the lots take 50.5 and 60.25.
        Dim pts = AddPoints(0, 0, 0, "LOT", 100, 0, 0, "LOT", 2, 1, 50.5, "REF", 99, 1, 60.25, "REF")
        Group("Lots", "LOT") : Group("Refs", "REF")
        Using f As New AJEBfrmPolyPointsVerticalReference
            f.Show()
            f.cboPointGroup1.Text = "Lots" : f.cboReferencePointGroup.Text = "Refs"
            f.btnApply.PerformClick()
        End Using
        Assert.Equal(50.5, CDbl(pts(0).pointDetails.Z), 6)
        Assert.Equal(60.25, CDbl(pts(1).pointDetails.Z), 6)
        ' The blocks move with the data, so a new session (which takes each point from its block) and Update COGO Points keep the levels.
        BELVETECCogoPointManager.pointList.Clear()
        ' Reloading from the file, initialising and redrawing must not undo the new levels on
        ' either the points or their symbols.
        BELVETECCogoPointManager.readPoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        BELVETECCogoPointManager.initialiseCOGOPoints()
        BELVETECCogoPointUtilities.redrawPoints(New List(Of BELVETECCogoPoint)(BELVETECCogoPointManager.pointList))
        Assert.Contains(BELVETECCogoPointManager.pointList, Function(p) p.pointDetails.X = 100 AndAlso CDbl(p.pointDetails.Z) = 60.25)
        Assert.Contains(DrawingPoints(), Function(p) p.X = 0 AndAlso p.Z = 50.5)
        Assert.Contains(DrawingPoints(), Function(p) p.X = 100 AndAlso p.Z = 60.25)
    End Sub

    <Fact>
    Public Sub Job001_36_RecoverBringsADeletedPointBackIntoTheDrawing()
        Dim pts = AddPoints(0, 0, 5, "A", 10, 0, 6, "B")
        ' The user erases the second point's symbol in the drawing: the point goes to the deleted points.
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            ' Erasing the block is the whole user action. DrawingPoints skips erased references,
            ' so the count drops to 1.
            tr.GetObject(pts(1).objectIDBlock, OpenMode.ForWrite).Erase()
            tr.Commit()
        End Using
        Assert.Equal(1, DrawingPoints().Count)
        ' pointList loses the point on the erase alone, with no form involved.
        Assert.DoesNotContain(pts(1), BELVETECCogoPointManager.pointList)
        Using g As New Dialogs(), f As New AJEBfrmRecoverPoints
            f.Show()
            ' The recover form lists only the one deleted point.
            Assert.Equal(1, f.dgvPoints.Rows.Count)
            f.btnRecoverSelected.PerformClick()
            Assert.Contains("Point Recover", g.Captions)
        End Using
        ' The point is matched by GUID, so the check does not depend on the recovered point being
        ' the same object as pts(1).
        Assert.Contains(BELVETECCogoPointManager.pointList, Function(p) p.GUID = pts(1).GUID)
        Assert.Equal(2, DrawingPoints().Count)
        ' The deleted points are read back from their store and must be empty after the recovery.
        BELVETECCogoPointManager.readPointCemetery()
        Assert.Empty(BELVETECCogoPointManager.pointCemetery)
    End Sub

    <Fact>
    Public Sub Job001_41_UpdateCogoPointsRedrawsEveryPointWithItsStyleNow()
        Dim pts = AddPoints(0, 0, 5, "A", 10, 0, 6, "B")
        ' The style's layer changes after the points were drawn on SURVEY, and the change is
        ' saved.
        BELVETECCogoPointStyleManager.returnPointStyle("Default").layerName = "PTS2"
        BELVETECCogoPointStyleManager.write()
        ' The host command arduv7BELVETECUpdateCOGOPoints redraws a copy of the point list.
        BELVETECCogoPointUtilities.redrawPoints(New List(Of BELVETECCogoPoint)(BELVETECCogoPointManager.pointList))
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            ' Each point's block is opened through its objectIDBlock, and every one must now sit
            ' on PTS2.
            Dim blocks = BELVETECCogoPointManager.pointList.Select(Function(p) DirectCast(tr.GetObject(p.objectIDBlock, OpenMode.ForRead), BlockReference)).ToList()
            Assert.Equal(2, blocks.Count)
            Assert.All(blocks, Sub(b) Assert.Equal("PTS2", b.Layer))
        End Using
        ' There are still two symbols in model space, so the redraw left no extra copies.
        Assert.Equal(2, DrawingPoints().Count)
    End Sub

    <Fact>
    Public Sub Job001_17_RenumberGivesTheGroupsPointsNumbersFromTheStart()
        ' Two TREE points (elevations 10 and 11) and one FENCE point, so only two points are
        ' renumbered.
        AddPoints(0, 0, 10, "TREE", 5, 0, 11, "TREE", 10, 0, 12, "FENCE")
        Group("Trees", "TREE")
        Using d As New Dialogs(DialogResult.Yes, "100"), f As New AJEBfrmCogoPointGroups
            f.Show()
            f.SetToolStripMenuItem1.PerformClick()
            Assert.Contains("Renumber COGO Points", d.Captions)
        End Using
        ' The TREE points take 100 and 101, counting up from the given start.
        Assert.Equal({100L, 101L}, BELVETECCogoPointManager.pointList.Where(Function(p) p.pointDetails.code = "TREE").Select(Function(p) p.pointNumber).OrderBy(Function(n) n))
        BELVETECCogoPointManager.readPoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        ' The saved file shows number 101 on the point at elevation 11, the second TREE point
        ' added.
        Assert.Contains(BELVETECCogoPointManager.pointList, Function(p) p.pointNumber = 101 AndAlso CDbl(p.pointDetails.Z) = 11)
    End Sub

    <Fact>
    Public Sub Job001_19_OutputTableWritesTheGroupsPointsIntoACadTable()
        AddPoints(100, 200, 10.5, "TREE", 5, 0, 11, "FENCE")
        Group("Trees", "TREE")
        Using f As New AJEBfrmCogoPointGroups
            f.Show()
            ' The single answer is the table's insertion point, which shows up as [500,600,0] in
            ' the saved table line.
            Answer("500,600")
            f.btnOutputTable1.PerformClick()
        End Using
        Dim file = Path.Combine(data.Folder, "table.dwg")
        Core.Application.SaveDrawing(file)
        ' The saved drawing is read as text lines, and exactly one of them must describe a Table.
        Dim table = System.IO.File.ReadAllLines(file).Single(Function(l) l.Contains("DatabaseServices.Table" & vbTab))
        Assert.Contains("[500,600,0]", table)
        Assert.Contains("[Trees", table)
        Assert.Contains("TREE", table)
        ' The FENCE point is outside the Trees group, so it must not reach the table.
        Assert.DoesNotContain("FENCE", table)
    End Sub

    <Fact>
    Public Sub Job001_19_GroupExportsToAPointFileAShapefileAndKml()
        ' The tree stands at the origin of UTM zone 56 south (500000 E, 10000000 N): longitude 153° (the zone's central
        ' meridian), latitude 0.
        AddPoints(500000, 10000000, 10.5, "TREE", 500005, 10000000, 11, "FENCE")
        Group("Trees", "TREE")
        Dim csv = Path.Combine(data.Folder, "trees.csv"), shp = Path.Combine(data.Folder, "trees.shp"), kml = Path.Combine(data.Folder, "trees.kml")
        ' The lambda fills an AJEBfrmCogoTransformationSettings form with UTM zone 56 south on WGS
        ' 1984 and closes it. The three paths follow, in the order the three exports are clicked.
        Using d = Dialogs.Working(Of AJEBfrmCogoTransformationSettings)(Sub(t)
                                                                            t.cboCategory.Text = "UtmWgs1984"
                                                                            t.cboSystem.Text = "WGS1984UTMZone56S"
                                                                            t.btnClose.PerformClick()
                                                                        End Sub, csv, shp, kml), f As New AJEBfrmCogoPointGroups
            f.Show()
            f.cboFileFormat.Text = "PNEZD"
            f.btnExportCSV1.PerformClick()
            f.btnExportSHP.PerformClick()
            f.Button1.PerformClick()
        End Using
        ' PNEZD puts Y before X and writes three decimals; only the TREE point belongs to the
        ' group.
        Assert.Equal({"1,10000000.000,500000.000,10.500,TREE"}, System.IO.File.ReadAllLines(csv))
        ' The shapefile export writes trees_Points.shp, not the trees.shp name it was given.
        Dim feature = NetTopologySuite.IO.Esri.Shapefile.ReadAllFeatures(Path.Combine(data.Folder, "trees_Points.shp")).Single()
        Assert.Equal({500000.0, 10000000.0}, {feature.Geometry.Coordinate.X, feature.Geometry.Coordinate.Y})
        Assert.Equal({"SURVEY", "Default"}, {feature.Attributes("Layer"), feature.Attributes("Style")})
        ' The regex captures the first placemark's name and its coordinates text, which KML writes
        ' as longitude,latitude.
        Dim placemark = Text.RegularExpressions.Regex.Match(System.IO.File.ReadAllText(kml), "<name>(\d+)</name>[\s\S]*<coordinates>([^<]+)</coordinates>")
        Assert.Equal("1", placemark.Groups(1).Value)
        Dim lonLat = placemark.Groups(2).Value.Split(","c).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()
        ' 500000 E, 10000000 N is the zone's origin, so it must come back as longitude 153 and
        ' latitude 0, to six decimals.
        Assert.Equal(153, lonLat(0), 6)
        Assert.Equal(0, lonLat(1), 6)
        ' The top-level export writes the same point file.
        Dim again = Path.Combine(data.Folder, "again.csv")
        Using d As New Dialogs(again), f As New AJEBfrmExportPointGroup
            f.Show()
            f.cboPointGroups.Text = "Trees" : f.cboFormat.Text = "PNEZD"
            ' It then opens the file with the desktop's program for it, which this machine lacks.
            Assert.IsType(Of System.ComponentModel.Win32Exception)(Record.Exception(Sub() f.btnExportCSV1.PerformClick()))
        End Using
        ' The file must match the group manager's PNEZD file line for line.
        Assert.Equal(System.IO.File.ReadAllLines(csv), System.IO.File.ReadAllLines(again))
    End Sub

    <Fact>
    Public Sub Job001_20_ImportReadsAPointFileIntoPointsInTheDrawing()
        Dim file = Path.Combine(data.Folder, "survey.csv")
        ' The ticked box below skips the header line. Rows read as number, Y, X, so the second row
        ' gives X 110, Y 210.
        System.IO.File.WriteAllLines(file, {"P,N,E,Z,D", "1,200,100,10.5,TREE", "2,210,110,11.5,FENCE", "bad,line"})
        Using d As New Dialogs(DialogResult.Yes, file), f As New AJEBfrmPointFileImport
            f.Show()
            f.cboFileFormat.Text = "PNEZD"
            f.chkIgnoreHeading.Checked = True
            f.btnOpen.PerformClick()
            f.btnImport.PerformClick()
        End Using
        Dim pts = DrawingPoints()
        ' Only two points come from the three data lines, because the too-short "bad,line" makes
        ' none.
        Assert.Equal(2, pts.Count)
        Assert.Contains(pts, Function(p) p.X = 110 AndAlso p.Y = 210 AndAlso p.Z = 11.5)
        Assert.Contains(BELVETECCogoPointManager.pointList, Function(p) p.pointDetails.code = "FENCE")
    End Sub

    <Fact>
    Public Sub Job001_22_PointsGivenByChainageAndOffsetStandAlongTheRoad()
        ' MC01 runs 60 m east from (1000,5000) to (1060,5000), then 60 by 30 to (1120,5030), a leg
        ' of √4500 ≈ 67.08.
        data.LoadDesign("ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "V 1120 5030 101.2")
        ' A format of chainage, offset, level and code, with the properties Chainage and Offset, as the format editor makes it.
        Dim format As New BELVETECPointFileFormat With {.name = "ChainageOffset", .delimitedByChar = ",", .pointDescriptionType = False}
        For Each column In {"Chainage", "Offset", "Elevation", "Code"}
            format.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty(column, column))
        Next
        For Each name In {"Chainage", "Offset"}
            format.propertyList.Add(New BELVETECCogoPointTypes.pointProperty(name, "", ".001", False, 1, "None", "None", "None", "", "", "", "", name))
        Next
        BELVETECPointFileFormatManager.fileFormats.Add(format)
        BELVETECPointFileFormatManager.write()
        Dim file = Path.Combine(data.Folder, "signs.csv")
        ' No header line: chainage, offset, level, code. As the asserts show, a negative offset
        ' lies left of the road.
        System.IO.File.WriteAllLines(file, {"20,-5,100.5,SIGN", "90,4,101,POST"})
        Using d As New Dialogs(DialogResult.Yes, file), f As New AJEBfrmSignsFromFile
            f.Show()
            f.cboFileFormat.Text = "ChainageOffset"
            f.cboAlignments.Text = "MC01"
            f.cboChainageProperty.Text = "Chainage" : f.cboOffsetProperty.Text = "Offset"
            f.btnOpen.PerformClick()
            f.btnImport.PerformClick()
        End Using
        ' By hand: chainage 20 is on the first leg (east), 5 m left of it is north; chainage 90 is 30 m along the second leg,
        ' whose direction is (2, 1) / √5, and 4 m right of it.
        Dim pts = DrawingPoints()
        Assert.Equal(2, pts.Count)
        Assert.Contains(pts, Function(p) Math.Abs(p.X - 1020) < 0.001 AndAlso Math.Abs(p.Y - 5005) < 0.001 AndAlso p.Z = 100.5)
        ' along and across are 30 and 4 scaled by 1/√5. The leg's unit direction (2, 1)/√5 times
        ' 30 gives (2·along, along), and the right-hand normal (1, −2)/√5 times 4 gives (across,
        ' −2·across).
        Dim along = 30 / Math.Sqrt(5), across = 4 / Math.Sqrt(5)
        Assert.Contains(pts, Function(p) Math.Abs(p.X - (1060 + 2 * along + across)) < 0.001 AndAlso Math.Abs(p.Y - (5000 + along - 2 * across)) < 0.001 AndAlso p.Z = 101)
        ' The points are saved with their codes and style.
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.readPoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Assert.Equal({"POST", "SIGN"}, BELVETECCogoPointManager.pointList.Select(Function(p) p.pointDetails.code).OrderBy(Function(c) c))
        ' Both points were made with the Default style.
        Assert.All(BELVETECCogoPointManager.pointList, Sub(p) Assert.Equal("Default", p.style.styleName))
    End Sub

    <Fact>
    Public Sub Job001_23_CreatePointsByPickingUntilTheUserStops()
        Using f As New AJEBfrmCogoPointCreate
            f.Show()
            f.txtPointCode.Text = "SIGN" : f.txtZ.Text = "7"
            f.chkUseDynamicPosition.Checked = False : f.chkFromSurface.Checked = False
            ' Two picks; after them Answer's queue returns Nothing, and the test expects no third
            ' point.
            Answer("10,20", "30,40")
            f.btnCreatePoint.PerformClick()
        End Using
        Dim pts = DrawingPoints()
        Assert.Equal(2, pts.Count)
        ' Z 7 comes from the box, because taking heights from a surface is turned off.
        Assert.Contains(pts, Function(p) p.X = 30 AndAlso p.Y = 40 AndAlso p.Z = 7)
        Assert.All(BELVETECCogoPointManager.pointList, Sub(p) Assert.Equal("SIGN", p.pointDetails.code))
    End Sub

    <Fact>
    Public Sub Job001_29_CadPointsOnALayerBecomeCogoPoints()
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
            ' Two plain CAD points, placed on layer 0, the current layer of a fresh database.
            For Each at In {New Autodesk.AutoCAD.Geometry.Point3d(1, 2, 3), New Autodesk.AutoCAD.Geometry.Point3d(4, 5, 6)}
                Dim p As New DBPoint(at)
                ms.AppendEntity(p)
                tr.AddNewlyCreatedDBObject(p, True)
            Next
            tr.Commit()
        End Using
        Using f As New AJEBfrmCADToCogoPoint
            f.Show()
            ' The layer is given by name and the other combos by index.
            f.cboLayers.Text = "0" : f.cboObjectType.SelectedIndex = 3 : f.cboElevation.SelectedIndex = 0
            f.cboDescription.SelectedIndex = 2 : f.txtDefaultDescription.Text = "SPOT"
            f.btnCreatePoints.PerformClick()
        End Using
        Dim pts = DrawingPoints()
        Assert.Equal(2, pts.Count)
        Assert.Contains(pts, Function(p) p.X = 4 AndAlso p.Y = 5 AndAlso p.Z = 6)
        Assert.All(BELVETECCogoPointManager.pointList, Sub(p) Assert.Equal("SPOT", p.pointDetails.code))
    End Sub

    <Fact>
    Public Sub Job001_31_HelmertFromTwoControlPairsMovesTheGroup()
        ' All three points are coded CP. The first two become the control pairs, and the third is
        ' only moved.
        Dim pts = AddPoints(0, 0, 1, "CP", 10, 0, 1, "CP", 5, 5, 1, "CP")
        Group("Control", "CP")
        Using d As New Dialogs(DialogResult.Yes), f As New AJEBfrmTransformations
            f.Show()
            f.cboPointGroup.Text = "Control"
            ' Shift by (100, 200): the first two points are the control pairs.
            For r = 0 To 1
                ' Column 1 holds the point number. Column 0 ticks the row as control, and columns
                ' 5 and 6 take its target X and Y.
                Dim row = f.dgvTransformation.Rows.Cast(Of DataGridViewRow).Single(Function(x) CLng(x.Cells(1).Value) = pts(r).pointNumber)
                row.Cells(0).Value = True
                row.Cells(5).Value = CDbl(pts(r).pointDetails.X) + 100
                row.Cells(6).Value = CDbl(pts(r).pointDetails.Y) + 200
            Next
            ' Both pairs are shifted by the same (100, 200), so the fitted Helmert is that shift
            ' with no rotation or scale, and the third point (5,5) must land on (105,205).
            f.rdoHelmert.Checked = True
            f.btnApplyTransformation.PerformClick()
            f.btnApply.PerformClick()
            Assert.Contains("Transformation", d.Captions)
        End Using
        Assert.Equal(105, CDbl(pts(2).pointDetails.X), 6)
        Assert.Equal(205, CDbl(pts(2).pointDetails.Y), 6)
        Assert.Contains(DrawingPoints(), Function(p) Math.Abs(p.X - 105) < 0.000001 AndAlso Math.Abs(p.Y - 205) < 0.000001)
    End Sub

    <Fact>
    Public Sub Job001_30_TraverseOfPickedPointsCreatesItsAdjustedPoints()
        ' A closed square traverse with a 0.04 misclosure in X on its last leg: Bowditch spreads it over the legs.
        Dim corners = {New ardLibraries.BELVETECGeom.point(0, 0, 0), New ardLibraries.BELVETECGeom.point(100, 0, 0), New ardLibraries.BELVETECGeom.point(100, 100, 0),
                       New ardLibraries.BELVETECGeom.point(0, 100, 0), New ardLibraries.BELVETECGeom.point(0.04, 0, 0)}
        Using d As New Dialogs(DialogResult.Yes, "TRAV"), f As New AJEBfrmTraverseEditor(corners.ToList())
            f.Show()
            f.btnCreatePoints.PerformClick()
        End Using
        Dim pts = DrawingPoints()
        ' Asks for at least four points rather than an exact count.
        Assert.True(pts.Count >= 4)
        Assert.Contains(pts, Function(p) Math.Abs(p.X - 99.98) < 0.000001 AndAlso Math.Abs(p.Y - 100) < 0.000001)
        Assert.All(BELVETECCogoPointManager.pointList, Sub(p) Assert.Equal("TRAV", p.pointDetails.code))
    End Sub

    <Fact>
    Public Sub Job001_18_OffsetMovesEveryPointOfTheGroupByTheDistance()
        Dim pts = AddPoints(0, 0, 1, "KB", 10, 0, 1, "KB", 50, 50, 1, "TREE")
        Group("Kerb", "KB")
        Using d As New Dialogs(DialogResult.Yes, "5", "90"), f As New AJEBfrmCogoPointGroups
            f.Show()
            f.OffsetToolStripMenuItem.PerformClick()
            Assert.Contains("Offset COGO Points", d.Captions)
        End Using
        ' The first point started at (0,0), so its new coordinates are the shift itself, and that
        ' shift must be 5 long.
        Dim dx = CDbl(pts(0).pointDetails.X) - 0, dy = CDbl(pts(0).pointDetails.Y) - 0
        Assert.Equal(5, Math.Sqrt(dx * dx + dy * dy), 6)
        ' The second Kerb point moves by the same shift, and the TREE point at X 50 stays where it
        ' was.
        Assert.Equal(10 + dx, CDbl(pts(1).pointDetails.X), 6)
        Assert.Equal(50, CDbl(pts(2).pointDetails.X), 6)
        Assert.Contains(DrawingPoints(), Function(p) Math.Abs(p.X - (10 + dx)) < 0.000001 AndAlso Math.Abs(p.Y - dy) < 0.000001)
    End Sub

    <Fact>
    Public Sub Job001_40_CodeSetEditorAddsATableWithACodeAndSavesIt()
        Using d As New Dialogs(DialogResult.Yes, "TREE"), f As New AJEBfrmCodeSetTable
            f.Show()
            f.btnAdd.PerformClick()
            f.txtName.Text = "Survey"
            f.btnAddCodeEntry.PerformClick()
            f.btnClose.PerformClick()
        End Using
        ' Clearing the list and reading cogoCodeSets.dat back shows both the table and its TREE
        ' entry were saved.
        BELVETECCogoPointManager.codeSetTableList.Clear()
        BELVETECCogoPointManager.readCodeList(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoCodeSets.dat")
        Assert.NotNull(BELVETECCogoPointManager.returnCodeSet("Survey"))
        Assert.NotNull(BELVETECCogoPointUtilities.returnCodeSetEntry("TREE", "Survey"))
    End Sub

    <Fact>
    Public Sub Job001_25_PointsAtTheAlignmentsSectionsAtAnOffset()
        data.LoadDesign("ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6")
        Using d As New Dialogs(DialogResult.Yes), f As New AJEBfrmCogoPointsInterval
            f.Show()
            ' What the position dialog sets: 3 m off MC01, the level of the road.
            f.curPosition.horizontal = New BELVETECHorizontalReference With {.positionType = BELVETECEnums.positionReferenceType.fromAlignment, .referenceAlignment = "MC01", .offset = 3}
            f.curPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromString, 0, "MC01", "", 0)
            f.grpChainages.Enabled = True
            f.cboAddBy.Text = "by sections"
            f.btnAdd.PerformClick()
            f.txtPointCode.Text = "EDGE" : f.chkDynamic.Checked = False
            f.btnCreatePoint.PerformClick()
        End Using
        Dim pts = DrawingPoints()
        ' The test expects one point for each chainage that returnChainageList gives for MC01.
        Assert.Equal(LANTERIXApi.Strings.returnChainageList("MC01").Count, pts.Count)
        ' The end vertex at (1060, 5000), level 100.6, gets a point 3 m to one side; Math.Abs
        ' leaves which side unchecked.
        Assert.Contains(pts, Function(p) Math.Abs(p.X - 1060) < 0.001 AndAlso Math.Abs(Math.Abs(p.Y - 5000) - 3) < 0.001 AndAlso Math.Abs(p.Z - 100.6) < 0.001)
    End Sub

    <Fact>
    Public Sub Job001_27_LineCalculatorTabulatesThePickedPolylinesLines()
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim line As New Polyline()
        For Each v In {New Autodesk.AutoCAD.Geometry.Point2d(0, 0), New Autodesk.AutoCAD.Geometry.Point2d(30, 40), New Autodesk.AutoCAD.Geometry.Point2d(30, 100)}
            line.AddVertexAt(line.NumberOfVertices, v, 0, 0, 0)
        Next
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
            ms.AppendEntity(line)
            tr.AddNewlyCreatedDBObject(line, True)
            tr.Commit()
        End Using
        Using d As New Dialogs(DialogResult.Yes), f As New AJEBfrmLineArcCalculator
            f.Show()
            ' The polyline's handle is the answer to the selection prompt.
            Answer(line.Handle.ToString())
            f.btnSelectPolyline.PerformClick()
            ' Two segments: (0,0)→(30,40) is a 3-4-5 run of 50, and (30,40)→(30,100) runs 60
            ' north.
            Assert.Equal(2, f.dgvLineSegments.Rows.Count)
            Assert.Equal(50, CDbl(f.dgvLineSegments.Rows(0).Cells(3).Value), 6)
            Assert.Equal(60, CDbl(f.dgvLineSegments.Rows(1).Cells(3).Value), 6)
            Assert.Equal(30, CDbl(f.dgvLineSegments.Rows(1).Cells(5).Value), 6)
        End Using
    End Sub

    <Fact>
    Public Sub Job001_26_LotPointsAtThePickedPolylinesVertices()
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        ' A closed 20 by 30 rectangle with four vertices, so one point per vertex and none
        ' repeated at the closing corner.
        Dim lot As New Polyline() With {.Closed = True}
        For Each v In {New Autodesk.AutoCAD.Geometry.Point2d(0, 0), New Autodesk.AutoCAD.Geometry.Point2d(20, 0), New Autodesk.AutoCAD.Geometry.Point2d(20, 30), New Autodesk.AutoCAD.Geometry.Point2d(0, 30)}
            lot.AddVertexAt(lot.NumberOfVertices, v, 0, 0, 0)
        Next
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
            ms.AppendEntity(lot)
            tr.AddNewlyCreatedDBObject(lot, True)
            tr.Commit()
        End Using
        Using d As New Dialogs(DialogResult.Yes), f As New AJEBfrmCogoPointsFromPoly
            f.Show()
            Answer(lot.Handle.ToString())
            f.btnSelectPolylines.PerformClick()
            f.txtCode.Text = "LOT" : f.txtElevation.Text = "100"
            ' Frontage and rearage are turned off, so only the vertex points are made.
            f.chkAutoFrontage.Checked = False : f.chkCalcRearage.Checked = False
            f.btnCreateCogoPoints.PerformClick()
        End Using
        Dim pts = DrawingPoints()
        Assert.Equal(4, pts.Count)
        Assert.Contains(pts, Function(p) p.X = 20 AndAlso p.Y = 30)
    End Sub

    ''' <summary>
    ''' Both files give point 101, coded TREE, at north 6100.5, east 2100.25 and level 10.5. The JOB
    ''' file gives them as named Grid elements; the LandXML file gives them as CgPoint text in the
    ''' order northing, easting, level.
    ''' </summary>
    <Theory>
    <InlineData(frmXMLCogoPointImporter.XMLFileType.JOB, "<JOBFile><Reductions><Point><ID>1</ID><Name>101</Name><Code>TREE</Code><Grid><North>6100.5</North><East>2100.25</East><Elevation>10.5</Elevation></Grid></Point></Reductions></JOBFile>")>
    <InlineData(frmXMLCogoPointImporter.XMLFileType.Leica, "<LandXML xmlns=""http://www.landxml.org/schema/LandXML-1.2""><CgPoints><CgPoint name=""101"" code=""TREE"">6100.5 2100.25 10.5</CgPoint></CgPoints></LandXML>")>
    Public Sub Job001_21_ControllerXmlPointsBecomeCogoPointsWithEastAsX(type As frmXMLCogoPointImporter.XMLFileType, xml As String)
        Dim file = Path.Combine(data.Folder, "survey.xml")
        System.IO.File.WriteAllText(file, xml)
        Using d As New Dialogs(DialogResult.Yes, file), f As New frmXMLCogoPointImporter(type)
            f.Show()
            f.btnOpen.PerformClick()
            f.cboCogoPointType.Text = "ZENRATOR Cogo Point"
            f.btnImport.PerformClick()
        End Using
        Dim pt = DrawingPoints().Single()
        ' Whichever order the file uses, east becomes X and north becomes Y.
        Assert.Equal({2100.25, 6100.5, 10.5}, {pt.X, pt.Y, pt.Z})
        Assert.Equal("TREE", BELVETECCogoPointManager.pointList.Single().pointDetails.code)
    End Sub

    ''' <summary>Points made the way the creating forms make them (createStaticCOGOPoint, then drawn and saved).</summary>
    Private Shared Function AddPoints(ParamArray xyzCode As Object()) As List(Of BELVETECCogoPoint)
        Dim made As New List(Of BELVETECCogoPoint)
        ' Arguments come in fours (x, y, z, code), so AddPoints(0, 0, 10, "A", 30, 40, 15, "B")
        ' makes two points. A count not divisible by 4 reads past the end of the array.
        For i = 0 To xyzCode.Length - 1 Step 4
            ' CDbl accepts the mix of Integer and Double literals that callers pass.
            Dim pt As New BELVETECCogoPoint With {.pointDetails = New ardLibraries.BELVETECGeom.point(CDbl(xyzCode(i)), CDbl(xyzCode(i + 1)), CDbl(xyzCode(i + 2)))}
            pt.pointDetails.code = CStr(xyzCode(i + 3))
            BELVETECCogoPointUtilities.createStaticCOGOPoint(pt, BELVETECCogoPointStyleManager.returnPointStyle("Default"), Nothing, "", Nothing)
            made.Add(pt)
        Next
        ' The points are drawn once, after all are created, then written so that tests rereading
        ' cogoPoints.dat find them.
        BELVETECCogoPointManager.drawCOGOPoints()
        BELVETECCogoPointManager.writePoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        ' Returns the point objects themselves; tests keep them to read later edits.
        Return made
    End Function

    ''' <summary>A point group of the points with the given code, as the group manager saves it.</summary>
    Private Shared Function Group(name As String, code As String) As BELVETECCogoPointGroup
        Dim g As New BELVETECCogoPointGroup(name)
        ' The group's one include rule: property Code Equals the given code.
        g.includeFilters.entries.Add(New BELVETECPointFilterEntry("Code", "Equals", code, Nothing))
        BELVETECCogoPointManager.pointGroupList.Add(g)
        ' Fills the group from the points present now, so callers run it after AddPoints.
        g.update(Nothing, True)
        BELVETECCogoPointManager.writePointGroups(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
        Return g
    End Function

    ''' <summary>The attribute with the tag on the point's symbol.</summary>
    Private Shared Function Attribute(pt As BELVETECCogoPoint, tag As String) As AttributeReference
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            ' The block is found through the point's objectIDBlock. The function returns Nothing
            ' when no attribute has the tag.
            Dim block As BlockReference = tr.GetObject(pt.objectIDBlock, OpenMode.ForRead)
            For Each id As ObjectId In block.AttributeCollection
                Dim a As AttributeReference = tr.GetObject(id, OpenMode.ForRead)
                If a.Tag = tag Then Return a
            Next
        End Using
        Return Nothing
    End Function

    ''' <summary>Where the point symbols stand in the drawing's model space.</summary>
    Private Shared Function DrawingPoints() As List(Of Autodesk.AutoCAD.Geometry.Point3d)
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim found As New List(Of Autodesk.AutoCAD.Geometry.Point3d)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            For Each id As ObjectId In ms
                Dim p = TryCast(tr.GetObject(id, OpenMode.ForRead), BlockReference)
                ' Only live SURVEYPT references count, so erased symbols and other blocks are left
                ' out; the function returns their insertion positions.
                If p IsNot Nothing AndAlso Not p.IsErased AndAlso p.Name = "SURVEYPT" Then found.Add(p.Position)
            Next
        End Using
        Return found
    End Function

    ''' <summary>Answers the CAD prompts in turn.</summary>
    Private Shared Sub Answer(ParamArray answers As String())
        ' Each call of PromptAnswer takes the next answer in order and returns Nothing once they
        ' run out. Calling Answer again replaces the hook and drops any answers left.
        Dim queue As New Queue(Of String)(answers)
        Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) If(queue.Count > 0, queue.Dequeue(), Nothing)
    End Sub

End Class
