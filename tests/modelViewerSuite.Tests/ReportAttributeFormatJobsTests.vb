' Drives the conformance report, attribute database, label-collection form, design-data editor,
' standards check and Model Review file format end to end, through their forms and static
' managers. Tests that change shared static state restore it in Finally blocks so later tests
' start clean. That state includes point groups, points, attribute project settings, the upload
' address and the prompt answer. SetUpAttributes and EndAttributes bracket both attribute tests:
' the first parks the current points in otherPoints, and the second must follow it to put them
' back. Results are checked in what the code writes: saved drawing text, CSV, TSV, workbook and
' serialized files.
Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Serialization
Imports devDept.Eyeshot.Translators

' 001-78 .. 001-85: conformance report, attribute database, other features and the Model Review file format.
' 001-79 and 001-81's host commands run in a new host session after the set-up: tests/Host.Tests.
Public Class ReportAttributeFormatJobsTests

    <Fact>
    Public Sub Job001_78_PointToSurfaceReportComputesLevelsAgainstTheDesign()
        Dim data As New TempData()
        Dim group As New BELVETECCogoPointGroup("Kerb survey") With {.includeAllPoints = True}
        Dim points As New List(Of BELVETECCogoPoint)
        Try
            ' The alignment runs east along y = 50. The surface is a plane rising from 100 at x =
            ' 0 to 101 at x = 100, so its level is 100 + x/100.
            data.LoadDesign("ALIGNMENT MC01 1 0", "V 0 50 100", "V 100 50 101",
                            "SURFACE DESIGN", "S 0 0 100", "S 100 0 101", "S 100 100 101", "S 0 100 100")
            For Each p In {({10.0, 40.0, 100.15}), ({60.0, 55.0, 100.5})}
                ' Point numbers come from the list's length, so the two points become 101 and 102.
                points.Add(New BELVETECCogoPoint(p(0), p(1), p(2), Nothing) With {.pointNumber = 101 + points.Count})
            Next
            group.pointList.AddRange(points)
            BELVETECCogoPointManager.pointGroupList.Add(group)

            ' The outputs' dialogs: the column for the labels, the labels' layer and height, and the Excel columns
            ' (all but Easting and Northing) written to a new workbook.
            Dim csv = Path.Combine(data.Folder, "report.csv"), xlsx = Path.Combine(data.Folder, "report.xlsx")
            ' The test later reads the CSV and the workbook from exactly the two paths passed
            ' here.
            Dim answers = Dialogs.Working(Of AJEBfrmDGVColSelect)(Sub(f)
                                                                        f.cboCol.Text = "Elevation Difference"
                                                                        f.btnSelect.PerformClick()
                                                                    End Sub, csv, xlsx)
            answers.Also(Of AJEBfrmTextOutput)(Sub(f)
                                                   f.cboLayer.Text = "LEVELS" : f.txtHeight.Text = "0.5"
                                                   f.btnClose.PerformClick()
                                               End Sub)
            answers.Also(Of AJEBfrmExcelConnect)(Sub(f)
                                                     f.btnNewFile.PerformClick()
                                                     ' With rows 1 and 2 unticked, cells B2 and C2 of the
                                                     ' workbook must come back empty.
                                                     f.dgvData.Rows(1).Cells(0).Value = False
                                                     f.dgvData.Rows(2).Cells(0).Value = False
                                                     f.btnCreateUpdate.PerformClick()
                                                     f.btnClose.PerformClick()
                                                 End Sub)
            ' Disposing answers together with the form ends the queued dialog handlers once the
            ' report is done.
            Using g = answers, form As New AJEBfrmConformanceReport()
                form.Show()
                form.lstReports.SelectedItem = "Point to Surface"
                ' The panel's inputs: point group, surface and alignment.
                Dim inputs = BELVETECConformanceReportManager.getReport("Point to Surface").displayPanel.Controls(0).Controls.OfType(Of ComboBox)().ToList()
                ' The order of the combo boxes is point group, then surface, then alignment.
                inputs(0).SelectedItem = "Kerb survey"
                inputs(1).SelectedItem = "DESIGN"
                inputs(2).SelectedItem = "MC01"
                form.btnCompute.PerformClick()
                Dim rows = form.dgvReport.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
                Assert.Equal(2, rows.Count)
                ' Point 101 at (10, 40) meets the surface at 100 + 10/100 = 100.100, so the
                ' difference is 100.150 − 100.100 = 0.050. Its chainage is 10 along the eastward
                ' alignment. It lies 10 south of y = 50, on the right, and that gives a positive
                ' offset.
                Assert.Equal({"101", "10.000", "40.000", "100.150", "100.100", "0.050", "10.000", "10.000"}, rows(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
                ' Skipping four cells starts at Surface Elevation. Point 102 at x = 60 meets the
                ' surface at 100.600, so the difference is 100.5 − 100.6 = −0.100. It lies 5 north
                ' of the line, on the left, so its offset is −5.
                Assert.Equal({"100.600", "-0.100", "60.000", "-5.000"}, rows(1).Cells.Cast(Of DataGridViewCell)().Skip(4).Select(Function(c) CStr(c.Value)))
                ' The rows go to a table in the drawing at the picked point, to a CSV file, as labels of the chosen
                ' column at the compared points, and to Excel.
                Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) "500,600"
                ' The table goes where the editor prompt answers, which the line above sets to
                ' 500,600.
                form.btnOutputTable.PerformClick()
                form.btnExportCSV.PerformClick()
                ' Labels use the column picked in the column dialog, on the layer and at the
                ' height typed into the text output dialog.
                form.btnTextOutput.PerformClick()
                form.btnExcelConnect.PerformClick()
            End Using
            Dim drawing = Path.Combine(data.Folder, "report.dwg")
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SaveDrawing(drawing)
            ' The saved drawing is searched as text: one line per entity, holding its type
            ' followed by a tab. Single requires exactly one table at the picked point.
            Dim table = File.ReadAllLines(drawing).Single(Function(l) l.Contains("DatabaseServices.Table" & vbTab) AndAlso l.Contains("[500,600,0]"))
            Assert.Contains("[Point to Surface,,,,,,,],[Point Number,Easting,Northing,Elevation,Surface Elevation,Elevation Difference,Alignment Chainage,Alignment Offset],[101,10.000,40.000,", table)
            ' Index 2 is point 102's row, after the two lines above it.
            Assert.Equal("102,60.000,55.000,100.500,100.600,-0.100,60.000,-5.000", File.ReadAllLines(csv)(2))
            Dim labels = File.ReadAllLines(drawing).Where(Function(l) l.Contains("DatabaseServices.DBText" & vbTab) AndAlso l.Contains("_layer=LEVELS")).ToList()
            Assert.Equal(2, labels.Count)
            ' Each label stands at its compared point and shows the chosen column's value, here
            ' 0.050 for point 101.
            Assert.Contains(labels, Function(l) l.Contains("[10,40,") AndAlso l.Contains("=0.050" & vbTab))
            Using book As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
                Dim sheet = book.Workbook.Worksheets("Sheet1")
                ' Row 2 holds point 102. B and C are empty because those columns were unticked. D
                ' holds the elevation and F the elevation difference.
                Assert.Equal({102.0, Nothing, Nothing, 100.5, -0.1}, {"A2", "B2", "C2", "D2", "F2"}.Select(Function(a) sheet.Cells(a).Value))
            End Using
        Finally
            ' Clearing the prompt answer stops later tests from getting the same picked point.
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
            BELVETECCogoPointManager.pointGroupList.Remove(group)
            ' Each test point is also taken out of the shared point list, so later tests do not
            ' see these points.
            For Each p In points : BELVETECCogoPointManager.pointList.Remove(p) : Next
            data.Dispose()
        End Try
    End Sub

    ''' <summary>The attribute database as a user sets it up (001-80): a table "Trees" made in the schema editor,
    ''' codes TR* mapped to it, then the project settings' OK, which copies the schema into the data folder and
    ''' gives each mapped point a record with the defaults. Returns the tree point.</summary>
    Private Shared Function SetUpAttributes() As BELVETECCogoPoint
        ' The existing points are parked before the list is cleared, so the tree is the only point
        ' the mapping can give a record.
        otherPoints = BELVETECCogoPointManager.pointList.ToList()
        BELVETECCogoPointManager.pointList.Clear()
        ' The project settings are reset so nothing from an earlier set-up leaks into this one.
        StringerAttributeManager.ProjectSettings = Nothing
        ' Point number 7 and code TREE1 are what the later record and property-set checks look
        ' for.
        Dim tree As New BELVETECCogoPoint(10, 20, 5, New BELVETECCogoPointStyle()) With {.pointNumber = 7}
        tree.pointDetails.code = "TREE1"
        ' Typed answers for the InputBoxes (table name, map name); a message box is answered OK.
        Using typist As New Dialogs("Trees", "Survey codes")
            Using editor As New frmStringerSchemaEditor()
                editor.Show()
                editor.btnAddTable.PerformClick()
                ' The fourth cell is the default value. Each new record must carry "gum" and "0"
                ' from here.
                editor.dgvColumns.Rows.Add("Species", "TEXT", "", "gum", "None")
                editor.dgvColumns.Rows.Add("Height", "REAL", "", "0", "None")
                editor.btnSaveTable.PerformClick()
            End Using
            Using codeMap As New frmStringerAttributesObjectCodeMap(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\CogoPointObjectMapping.json")
                codeMap.Show()
                ' Order matters: the table must exist before a code map can point at it, and the
                ' map before the settings' OK creates records.
                codeMap.btnAddTable.PerformClick()
                ' The TR* pattern matches the tree's code TREE1.
                codeMap.dgvCodeMap.Rows.Add("TR*", "Trees")
                codeMap.btnOK.PerformClick()
            End Using
            Using settings As New frmStringerAttributesProjectSettings()
                settings.Show()
                settings.btnOK.PerformClick()
            End Using
        End Using
        Return tree
    End Function

    ''' <summary>
    ''' Only one set of parked points fits here, so SetUpAttributes cannot run twice before
    ''' EndAttributes.
    ''' </summary>
    Private Shared otherPoints As New List(Of BELVETECCogoPoint)

    ''' <summary>Gives back the points of the other tests and forgets the attribute project.</summary>
    Private Shared Sub EndAttributes(data As TempData)
        ' The list is cleared first so the tree and any set-up points do not stay next to the
        ' restored ones.
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointList.AddRange(otherPoints)
        StringerAttributeManager.ProjectSettings = Nothing
        data.Dispose()
    End Sub

    <Fact>
    Public Sub Job001_80_DatabaseSetupGivesEachMappedPointARecordWithTheDefaults()
        Dim data As New TempData()
        Try
            Dim tree = SetUpAttributes()
            Assert.True(File.Exists(ardLibraries.modPublics.zdat.filePaths.datafolder & "DefaultSchema.db"))
            ' Reloading from disk shows the settings were saved, not just held in memory.
            StringerAttributeManager.ProjectSettings = Nothing
            StringerAttributeManager.LoadProjectSettings()
            Assert.Equal({"DefaultSchema", "Survey codes"}, {StringerAttributeManager.ProjectSettings.SchemaFileName, StringerAttributeManager.ProjectSettings.CogoPointsTableMapping})
            Assert.Equal("Trees", StringerAttributeManager.GetTable(tree.GUID))
            ' The condition is passed as an operator and value string, and Single requires exactly
            ' one match.
            Dim record = StringerAttributeManager.GetRecordsWhere("Trees", "Code", "= TREE1").Single()
            ' PointNumber 7 comes from the tree point itself. Species and Height hold the schema's
            ' defaults.
            Assert.Equal({"gum", "0", "7"}, {record("Species").AsString, record("Height").AsString, record("PointNumber").AsString})
            ' One object's attributes, edited from its point (the point editor's attributes button).
            Using typist As New Dialogs(""), edit As New frmStringerAttributesObjectEdit(tree.GUID)
                edit.Show()
                Assert.Equal("gum", CStr(edit.dgvTable.Rows(0).Cells("Species").Value))
                edit.dgvTable.Rows(0).Cells("Height").Value = "12.5"
                edit.btnSave.PerformClick()
            End Using
            ' Finding the record by its new height, with the species unchanged, shows that Save
            ' changed only the edited cell.
            Assert.Equal("gum", StringerAttributeManager.GetRecordsWhere("Trees", "Height", "= 12.5").Single()("Species").AsString)
        Finally
            EndAttributes(data)
        End Try
    End Sub

    ''' <summary>The values of the entity's (only) property set by property name, and the set's definition name.</summary>
    Private Shared Function PropertyValues(tr As Autodesk.AutoCAD.DatabaseServices.Transaction, ent As Autodesk.AutoCAD.DatabaseServices.Entity, ByRef setName As String) As Dictionary(Of String, Autodesk.Aec.PropertyData.DatabaseServices.PropertySetData)
        ' Single throws unless the entity carries exactly one property set.
        Dim ps As Autodesk.Aec.PropertyData.DatabaseServices.PropertySet = tr.GetObject(Autodesk.Aec.PropertyData.DatabaseServices.PropertyDataServices.GetPropertySets(ent).Cast(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)().Single(), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
        Dim def As Autodesk.Aec.PropertyData.DatabaseServices.PropertySetDefinition = tr.GetObject(ps.PropertySetDefinition, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
        setName = def.Name
        ' Property data refer to their definitions by id, so the ids are mapped to names first.
        Dim names = def.Definitions.Cast(Of Autodesk.Aec.PropertyData.DatabaseServices.PropertyDefinition)().ToDictionary(Function(d) d.Id, Function(d) d.Name)
        ' The result is keyed by property name. Duplicate names in one definition would make
        ' ToDictionary throw.
        Return ps.PropertySetData.ToDictionary(Function(d) names(d.Id))
    End Function

    <Fact>
    Public Sub Job001_81_StringAndCivil3DPointAttributesGoToPropertySetsAndEditsBack()
        Dim data As New TempData()
        Dim group As New BELVETECCogoPointGroup("Attribute strings")
        Try
            Dim tree = SetUpAttributes()
            Dim common = ardLibraries.modPublics.zdat.filePaths.commonFolder
            Dim map As New StringerAttributesObjectMapping()
            ' Strings coded HEDGE* are mapped to the same Trees table, under a separate map named
            ' "String codes".
            map.ObjectMaps.Add(New StringerAttributeObjectMap("String codes", New Dictionary(Of String, String) From {{"HEDGE*", "Trees"}}))
            map.SaveToFile(common & "Connect\SurveyStringObjectMapping.json")
            ' The project settings must name this map before the string set-up runs, or no string
            ' would be matched.
            StringerAttributeManager.ProjectSettings.SurveyStringsTableMapping = "String codes"
            ' A hedge line drawn through the tree as a 2D polyline; the tree itself as a Civil 3D point.
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Dim line As New Autodesk.AutoCAD.DatabaseServices.Polyline()
            line.AddVertexAt(0, New Autodesk.AutoCAD.Geometry.Point2d(10, 20), 0, 0, 0)
            line.AddVertexAt(1, New Autodesk.AutoCAD.Geometry.Point2d(30, 20), 0, 0, 0)
            Using tr = db.TransactionManager.StartTransaction()
                Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(db.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                ms.AppendEntity(line)
                tr.AddNewlyCreatedDBObject(line, True)
                tr.Commit()
            End Using
            ' The Civil 3D point reuses number 7, which is how the next line finds it.
            ardLibraries.AJEBC3DCogoPointUtils.createCivil3DPoints(New List(Of ardLibraries.BELVETECGeom.point) From {New ardLibraries.BELVETECGeom.point(10, 20, 5) With {.pointNumber = 7}})
            Dim c3dTreeId = ardLibraries.AJEBC3DCogoPointUtils.GetC3DPointObjectIdByValue(7)
            ' Flagging the tree as Civil 3D makes the Civil 3D point pass below treat it as one.
            tree.isCivil3D = True
            ' The handle ties the string to the drawn polyline, and its property set is read from
            ' that polyline.
            Dim hedge As New BELVETECSurveyString("HEDGE", Nothing, Nothing) With {.Poly2dHandle = line.Handle.ToString()}
            hedge.PointList.Add(tree)
            group.surveyStringsList.Add(hedge)
            BELVETECCogoPointManager.pointGroupList.Add(group)

            ' Order matters: records are made first, and the property sets are then built from
            ' them for strings and for Civil 3D points.
            StringerAttributeManager.SetupAttributesForAllSurveyStrings()
            StringerAttributeManager.CreateOrUpdatePropertySetsForSurveyStrings()
            StringerAttributeManager.CreateOrUpdatePropertySetsForCivil3DPoints()
            Using tr = db.TransactionManager.StartTransaction()
                Dim setName As String = Nothing
                ' The string's record takes its first point's attributes and the string's own code.
                Dim hedgeValues = PropertyValues(tr, line, setName)
                Assert.Equal({"Trees", "gum", "HEDGE"}, {setName, hedgeValues("Species").GetData(), hedgeValues("Code").GetData()})
                ' Both edits are made in the drawing and committed before the sync, so the sync
                ' has to read them back from the property sets.
                hedgeValues("Species").SetData("lilly pilly")
                Dim treeValues = PropertyValues(tr, tr.GetObject(c3dTreeId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), setName)
                Assert.Equal({"Trees", "7", "TREE1"}, {setName, treeValues("PointNumber").GetData(), treeValues("Code").GetData()})
                treeValues("Height").SetData("9")
                tr.Commit()
            End Using
            ' The sync copies property-set values back into the attribute records. The two lookups
            ' below see the edits made in the drawing.
            StringerAttributeManager.SyncFromPropertySets()
            Assert.Equal("lilly pilly", StringerAttributeManager.GetRecordsWhere("Trees", "Code", "= HEDGE").Single()("Species").AsString)
            Assert.Equal("9", StringerAttributeManager.GetRecordsWhere("Trees", "Code", "= TREE1").Single()("Height").AsString)
        Finally
            BELVETECCogoPointManager.pointGroupList.Remove(group)
            EndAttributes(data)
        End Try
    End Sub

    <Fact>
    Public Sub Job001_82_SubmittedLabelsAreSavedUploadedAndLabelTheRoadWhenTheFormOpensAgain()
        Dim data As New TempData()
        ' The upload goes to an FTP receiver on this machine.
        Dim receiver As New FtpReceiver.Server(0, Path.Combine(data.Folder, "received"))
        mlDataCollection.UploadAddress = receiver.Address
        Try
            data.LoadDesign("ALIGNMENT MC01 1 0", "V 0 0 10", "V 100 0 11", "ALIGNMENT KB01 2 0", "V 0 5 10", "V 100 5 11",
                            "ALIGNMENT GR-100 1 0", "V 0 9 10", "V 100 9 11", "TEMPLATE URB", "C C.L. 0 0", "C EB 3.5 -0.03",
                            "TEMPLATE RUR", "C C.L. 0 0", "USETEMPLATE MC01 URB")
            ' The country file feeds the first field of each saved line.
            File.WriteAllText(ardLibraries.modPublics.zdat.filePaths.commonFolder & "country.txt", "Australia")
            Using d As New Dialogs(), form As New frmMLCollectData()
                form.Show()
                Assert.Equal({"URB", "RUR"}, form.dgvTemplates.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                ' A grading string ("GR-...") is no road to label.
                Assert.Equal({"MC01", "KB01"}, form.dgvAlignments.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                ' A road that has not been labelled starts with "None of these options".
                Assert.Equal("None of these options", form.dgvAlignments.Rows(0).Cells(1).Value)
                form.dgvTemplates.Rows(0).Cells(1).Value = "Urban"
                form.dgvAlignments.Rows(1).Cells(1).Value = "Road edge or kerb control"
                form.btnSubmit.PerformClick()
                ' No captured message box means the submit went through without raising any
                ' prompt.
                Assert.Empty(d.Captions)
            End Using
            ' Each labelled road a line: country, name, start chainage, northing, easting, length in km, label letter.
            Dim tsv = Directory.GetFiles(ardLibraries.modPublics.zdat.filePaths.datafolder, "*_mlAlignmentData.tsv").Single()
            ' Each road's start supplies the next fields: MC01 starts at (0, 0) and KB01 at (0,
            ' 5). That is why only KB01's line carries 5.
            Assert.Equal({"Australia|MC01|0|0|0|0|A|", "Australia|KB01|0|5|0|0|C|"}, File.ReadAllLines(tsv).Select(Function(l) l.Replace(vbTab, "|")))
            ' The upload must arrive byte for byte under htdocs/MLAlignments in the receiver's
            ' folder.
            Assert.Equal(File.ReadAllBytes(tsv), File.ReadAllBytes(Path.Combine(receiver.Folder, "htdocs", "MLAlignments", Path.GetFileName(tsv))))
            ' Reopening shows that the labels were saved and are read back.
            Using form As New frmMLCollectData()
                form.Show()
                Assert.Equal({"Urban", "None of these options"}, form.dgvTemplates.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)))
                ' MC01 uses template URB, labelled Urban, so the road now shows as "Urban road
                ' string".
                Assert.Equal("Urban road string", form.dgvAlignments.Rows(0).Cells(1).Value)
            End Using
        Finally
            mlDataCollection.UploadAddress = Nothing
            receiver.Dispose()
            data.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Job001_83_DesignDataEditorListsTheRoadsSettingsAndBuildsTheTemplateEditor()
        Using data As New TempData()
            ' Each SETTING line names the road, a setting, a start and end chainage, and its
            ' values.
            data.LoadDesign("ALIGNMENT MC01 1 0", "V 0 0 10", "V 100 0 11", "SETTING MC01 Dat01 0 60 T1", "SETTING MC01 Var068 40 100 2.5 KERB")
            ' The platform opens the editor on the road (its openDesignDataForm), as the host example does.
            LANTERIXApi.OpenLANTERIXCommand.openDesignDataForm("MC01")
            ' The command opens the form itself. Single requires exactly one such form to be open.
            Using form = Application.OpenForms.OfType(Of MIROVANBfrmVisDesignDataEdit)().Single()
                ' Each row reads as setting, start − end, then its values joined by commas.
                Assert.Equal({"Dat01 0 - 60: T1", "Var068 40 - 100: 2.5, KERB"}, form.flexPanel.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                Assert.Equal(2, form.Panel1.Controls.Count)
                Assert.Equal(1, form.findTabNum("Dat01"))
                Assert.Equal("Templates", form.GroupBox3.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_84_StandardsCheckOpensAsAnEmptyShell()
        Using form As New frmStandardsCheck()
            form.Show()
            Assert.True(form.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Ranges are matched on the absolute value, and the first one that fits wins.
    ''' </summary>
    <Fact>
    Public Sub ConformanceColoursByTheFirstMatchingRangeOnAbsoluteValues()
        Dim ranges As New List(Of jalvotecAnalysisRange) From {
            New jalvotecAnalysisRange(0, 0.05, Drawing.Color.Green, True), New jalvotecAnalysisRange(0.05, 0.1, Drawing.Color.Orange, True)}
        ' |−0.05| = 0.05 fits the first range, which ends at 0.05, so the second range is never
        ' reached.
        Assert.Equal(Drawing.Color.Green, AJEBfrmConformanceReport.returnColorFromRange(-0.05F, ranges))
        Assert.Equal(Drawing.Color.Orange, AJEBfrmConformanceReport.returnColorFromRange(0.07F, ranges))
        ' |−0.2| fits no range, so the colour falls back to White.
        Assert.Equal(Drawing.Color.White, AJEBfrmConformanceReport.returnColorFromRange(-0.2F, ranges))
    End Sub

    <Fact>
    Public Sub Job001_85_ModelReviewFileKeepsEntitiesAndTheirMVSData()
        Dim file = Path.GetTempFileName()
        Try
            Dim doc As New Document()
            doc.Layers.Add(New Layer("Design", Drawing.Color.Red))
            doc.Materials.Add(New Material() With {.Name = "Asphalt", .Diffuse = Drawing.Color.DarkGray, .Transparency = 0.25F})
            Dim mesh As New Mesh({New Point3D(0, 0, 1), New Point3D(10, 0, 2), New Point3D(0, 10, 3)}, {New IndexTriangle(0, 1, 2)})
            mesh.LayerName = "Design" : mesh.MaterialName = "Asphalt"
            ' This ID is empty. On reading it comes back 36 characters long, while the line's
            ' "id-7" is kept as given.
            mesh.EntityData = New MVSBase("DESIGN", "Design surface", MVSType.DesignSurface, "Design", "", "cut=2")
            Dim line As New LinearPath({New Point3D(0, 0, 0), New Point3D(5, 5, 0)})
            ' With no user data given, the line's UserData comes back empty.
            line.EntityData = New MVSBase("MC01", "Road centre", MVSType.Alignment, "Design", "id-7")
            doc.Entities.AddRange({mesh, line})
            Dim params As New WriteFileParams(doc, contentType.GeometryAndTessellation, serializationType.WithLengthPrefix, False, True, False)
            Call New WriteFile(params, file, New MVSFileSerializer()).DoWork()

            ' Reading uses the same serializer, so the custom entity data can be restored.
            Dim reader As New ReadFile(file, New MVSFileSerializer(), False)
            reader.DoWork()
            Assert.True(reader.Result)
            Dim m = Assert.IsType(Of Mesh)(reader.Entities(0))
            Assert.Equal(3.0, m.Vertices(2).Z)
            Assert.Equal("Design", m.LayerName)
            Dim data = Assert.IsType(Of MVSBase)(m.EntityData)
            Assert.Equal({"DESIGN", "Design surface", "Design", "cut=2"}, {data.Name, data.Description, data.Layer, data.UserData})
            Assert.Equal(MVSType.DesignSurface, data.Type)
            Assert.Equal(36, data.ID.Length)
            Dim lineData = Assert.IsType(Of MVSBase)(reader.Entities(1).EntityData)
            Assert.Equal({"MC01", "id-7", ""}, {lineData.Name, lineData.ID, lineData.UserData})
            Assert.Equal(MVSType.Alignment, lineData.Type)
            ' Colours are compared as ARGB values.
            Assert.Equal(Drawing.Color.Red.ToArgb(), reader.Layers("Design").Color.ToArgb())
            Assert.Equal(0.25F, reader.Materials("Asphalt").Transparency)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
