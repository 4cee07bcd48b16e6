' Runs COGO point maintenance jobs through their forms and host calls, each against a new
' in-memory AutoCAD drawing. The constructor makes that drawing active with a SURVEY layer. It
' also resets the shared style and file format managers and writes out a single space-delimited
' "Description" format. The managers and point lists are shared statics, so each test clears the
' lists it fills before using them. Dispose clears them again, puts back the drawing that was
' active before and drops any prompt answer. Modal windows raised by button clicks are answered by
' Dialogs, so each PerformClick returns. Results are checked in the drawing, in the managers'
' lists and in files read back from the data or common folder.
Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices

' 001-B COGO point maintenance (jobs 001-37 to 001-41): each job run from its form or host call, on a fresh
' drawing with layers and a data folder of its own.
Public Class CogoPointMaintenanceJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Lives as long as the test instance. Job001_37 writes its symbol drawing and .msf file under
    ''' its Folder, and Dispose disposes it last, after the shared lists are cleared.
    ''' </summary>
    Private ReadOnly data As New TempData()
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this captures the drawing that was
    ''' active before the constructor replaces it; Dispose restores it only when it was not Nothing.
    ''' </summary>
    Private ReadOnly previousDocument As Document = Core.Application.DocumentManager.MdiActiveDocument

    Public Sub New()
        ShippedCommon.Fill()
        ' The first True builds the default drawing contents (layer 0, model space) and the second
        ' makes a database with no document file behind it. Once it is MdiActiveDocument,
        ' AddSymbolBlock, DrawingTexts and every job reach it through the DocumentManager.
        Dim db As New Database(True, True)
        Core.Application.DocumentManager.MdiActiveDocument = New Document(db)
        Using tr = db.TransactionManager.StartTransaction()
            Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForWrite)
            Dim layer As New LayerTableRecord With {.Name = "SURVEY"}
            lt.Add(layer)
            ' An object added to a table must also be registered with the transaction, or Commit
            ' does not keep it.
            tr.AddNewlyCreatedDBObject(layer, True)
            tr.Commit()
        End Using
        ' Each test adds only the styles it needs, so no style is left over from an earlier test.
        BELVETECCogoPointStyleManager.cogoPointStyles.Clear()
        ' As the program starts: use a working folder, none set.
        BELVETECCogoPointStyleManager.useWorkingFolder = True
        BELVETECCogoPointStyleManager.workingFolderPath = Nothing
        ' Formats are reset to the one "Description" format with a single Code column, and written
        ' out before checkDataFolder runs. Job001_37 later inserts its own format ahead of it at
        ' index 0.
        BELVETECPointFileFormatManager.fileFormats.Clear()
        Dim description As New BELVETECPointFileFormat With {.name = "Description", .delimitedByChar = " "}
        description.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty("Code", "Code"))
        BELVETECPointFileFormatManager.fileFormats.Add(description)
        BELVETECPointFileFormatManager.write()
        ' Called last, once the format file has been written.
        BELVETECCogoPointManager.checkDataFolder()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' PromptAnswer belongs to the Editor type, not to a drawing. Tests set it to a function
        ' that answers every prompt, so leaving it set would feed stale text to the next test's
        ' prompts.
        Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Nothing
        ' The other tests keep their own drawing and point lists.
        If previousDocument IsNot Nothing Then Core.Application.DocumentManager.MdiActiveDocument = previousDocument
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointGroupList.Clear()
        BELVETECCogoPointManager.codeSetTableList.Clear()
        data.Dispose()
    End Sub

    ''' <summary>The point symbol block SURVEYPT, drawn of the entities given, in the active drawing.</summary>
    Private Shared Sub AddSymbolBlock(ParamArray parts As Entity())
        ' Reads the active drawing, so it relies on the constructor's document. With no parts
        ' given, as in Job001_40, the block is made with no entities, which is enough for it to be
        ' found and picked by name.
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
            ' The name matches the blockName that Job001_41's style uses and that Job001_40
            ' expects for its picked block.
            Dim symbol As New BlockTableRecord With {.Name = "SURVEYPT"}
            bt.Add(symbol)
            tr.AddNewlyCreatedDBObject(symbol, True)
            For Each part In parts
                symbol.AppendEntity(part)
                tr.AddNewlyCreatedDBObject(part, True)
            Next
            tr.Commit()
        End Using
    End Sub

    <Fact>
    Public Sub Job001_41_DraggingAPointSymbolMovesTheCogoPointAndItsGripOffersTheEditCommand()
        ' The symbol is a circle of radius 0.5 at the block's origin; the style ties that block to
        ' the SURVEY layer under the name Default.
        AddSymbolBlock(New Autodesk.AutoCAD.DatabaseServices.Circle(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1), 0.5))
        Dim style As New BELVETECCogoPointStyle With {.styleName = "Default", .blockName = "SURVEYPT", .layerName = "SURVEY"}
        BELVETECCogoPointStyleManager.cogoPointStyles.Add(style)
        BELVETECCogoPointManager.pointList.Clear()
        ' The point starts at (10, 20, 5). The grip drag below moves it by (5, -2), so 10 + 5 = 15
        ' and 20 - 2 = 18 are the expected X and Y.
        Dim pt As New BELVETECCogoPoint With {.pointDetails = New ardLibraries.BELVETECGeom.point(10, 20, 5, "KERB")}
        BELVETECCogoPointUtilities.createStaticCOGOPoint(pt, style, Nothing, "", Nothing)
        ' pt.objectIDBlock, used for the grips below, is read only after the point has been
        ' created and drawn.
        BELVETECCogoPointManager.drawCOGOPoints()
        ' The host's start: the points' blocks are watched, and arduv7AJEBInitOverrules registers the grip overrule
        ' for blocks carrying the points' XData.
        BELVETECCogoPointManager.initialiseCOGOPoints()
        ' Passing True lets Activator use a non-public parameterless constructor.
        Dim gripOverrule = DirectCast(Activator.CreateInstance(GetType(BELVETECCogoPointGripOverrule), True), Autodesk.AutoCAD.Runtime.Overrule)
        ' With this filter the overrule applies only to block references carrying XData under that
        ' application name, not to every block reference in the drawing.
        gripOverrule.SetXDataFilter("AJEBCSDCOGOPOINT")
        Autodesk.AutoCAD.Runtime.Overrule.AddOverrule(Autodesk.AutoCAD.Runtime.RXObject.GetClass(GetType(BlockReference)), gripOverrule, False)
        Dim sent As New List(Of String)
        ' Records the global name of every command the host sends while the test runs; it is
        ' removed again in Finally.
        Dim listen As EventHandler(Of CommandEventArgs) = Sub(s, e) sent.Add(e.GlobalCommandName)
        AddHandler Core.Application.CommandSent, listen
        ' Overruling is a global switch. It is turned off again in Finally so that later tests'
        ' block references are not overruled.
        Autodesk.AutoCAD.Runtime.Overrule.Overruling = True
        Try
            Dim ed = Core.Application.DocumentManager.MdiActiveDocument.Editor
            ' The implied selection puts the point's block in the pickfirst set before its grips
            ' are read and used.
            ed.SetImpliedSelection({pt.objectIDBlock})
            ' The point's own grip comes last: its first mode runs the edit command on this point.
            Dim own = ed.Grips(pt.objectIDBlock).Count - 1
            ed.RunGripMode(pt.objectIDBlock, own, 0)
            ' Single fails if no command, or more than one, was sent. Trim drops the spacing
            ' around the sent text, so only the command name, one space and the point's GUID are
            ' compared.
            Assert.Equal("arduv7BELVETECEditCOGOPointSelect " & pt.GUID, sent.Single().Trim())
            ' Dragging a corner grip of the symbol moves the block: the point takes the new position.
            ed.MoveGrip(pt.objectIDBlock, 0, New Autodesk.AutoCAD.Geometry.Vector3d(5, -2, 0))
            ' Compared to 6 decimal places, so a tiny rounding in the move still passes.
            Assert.Equal(15.0, pt.pointDetails.X, 6)
            Assert.Equal(18.0, pt.pointDetails.Y, 6)
        Finally
            Autodesk.AutoCAD.Runtime.Overrule.Overruling = False
            RemoveHandler Core.Application.CommandSent, listen
        End Try
    End Sub

    <Fact>
    Public Sub Job001_40_PointStyleEditorAddsAStyleOnALayerWithAPickedBlockAndSavesIt()
        ' No parts: an empty SURVEYPT block, enough to appear in the drawing's block list.
        AddSymbolBlock()
        ' The user adds a style, names it, picks its layer and, from the drawing, the block SURVEYPT.
        Using d = Dialogs.Working(Of AJEBfrmSelectBlock)(Sub(s) s.btnOK.PerformClick()), f As New AJEBfrmPointStyle
            f.Show()
            f.btnAdd.PerformClick()
            f.txtName.Text = "Kerb"
            ' SURVEY exists because the constructor added it to the drawing.
            f.cboLayers.SelectedItem = "SURVEY"
            f.rdoBlockFromDWG.Checked = True
            f.btnOpen.PerformClick()
            f.btnClose.PerformClick()
        End Using
        ' The styles file holds the new style: read back from the common folder.
        BELVETECCogoPointStyleManager.cogoPointStyles.Clear()
        BELVETECCogoPointStyleManager.read()
        Dim style = BELVETECCogoPointStyleManager.returnPointStyle("Kerb")
        Assert.NotNull(style)
        Assert.Equal("SURVEY", style.layerName)
        Assert.Equal("SURVEYPT", style.blockName)
    End Sub

    <Fact>
    Public Sub Job001_39_LinkAllMakesAPointGroupOfTheCivil3DGroupsPoints()
        BELVETECCogoPointStyleManager.cogoPointStyles.Add(New BELVETECCogoPointStyle With {.styleName = "Default", .layerName = "SURVEY"})
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointGroupList.Clear()
        ' Two Civil 3D COGO points in the drawing: Civil 3D keeps them in its group "_All Points".
        ardLibraries.AJEBC3DCogoPointUtils.createCivil3DPoints(New List(Of ardLibraries.BELVETECGeom.point) From {
            New ardLibraries.BELVETECGeom.point(1, 2, 3, "KERB|g-1"), New ardLibraries.BELVETECGeom.point(4, 5, 6, "TREE|g-2")})
        ' With no queued texts, every modal window shown during the clicks is answered with OK.
        Using g As New Dialogs(), f As New AJEBfrmC3DToCSDPGManager
            f.Show()
            f.btnLinkAll.PerformClick()
            f.btnProcess.PerformClick()
        End Using
        ' The linked group takes the Civil 3D group's name with " (Civil 3D)" appended.
        Dim linked = BELVETECCogoPointManager.returnPointGroup("_All Points (Civil 3D)")
        Assert.True(linked.isCivil3D)
        ' The assertions expect each description "CODE|GUID" to come back split. For example,
        ' "TREE|g-2" gives code TREE and GUID g-2, the GUID used below to find the point whose Z
        ' is 6. Codes are sorted so that the comparison does not depend on list order.
        Assert.Equal({"KERB", "TREE"}, linked.pointList.Select(Function(p) p.pointDetails.code).OrderBy(Function(c) c).ToArray())
        Assert.Equal(6.0, linked.pointList.First(Function(p) p.GUID = "g-2").pointDetails.Z)
        ' The group is saved with the data folder's point groups.
        Assert.Contains("_All Points (Civil 3D)", File.ReadAllText(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat"))
    End Sub

    <Fact>
    Public Sub Job001_38_TableManagerDrawsTheGroupsCodesWithTheirCountsInTheDrawing()
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointGroupList.Clear()
        BELVETECCogoPointManager.codeSetTableList.Clear()
        ' One code set with KERB and TREE, three points coded KERB, KERB and TREE, and a group
        ' Kerbs whose include filter keeps Code equal to KERB. The table should therefore list
        ' KERB with count 2 and no TREE.
        Dim codes As New BELVETECCodeSetTable With {.name = "Survey"}
        codes.codeList.AddRange({New BELVETECPointCodeSetEntry With {.code = "KERB"}, New BELVETECPointCodeSetEntry With {.code = "TREE"}})
        BELVETECCogoPointManager.codeSetTableList.Add(codes)
        BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Clear()
        ' A string set named Strings must exist for cboStringSet below to select it.
        BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Add(New BELVETECSurveyStringSetTable With {.Name = "Strings"})
        For Each c In {"KERB", "KERB", "TREE"}
            Dim pt As New BELVETECCogoPoint With {.pointDetails = New ardLibraries.BELVETECGeom.point(1, 2, 3, c)}
            BELVETECCogoPointManager.pointList.Add(pt)
        Next
        Dim kerbs As New BELVETECCogoPointGroup("Kerbs")
        kerbs.includeFilters.entries.Add(New BELVETECPointFilterEntry("Code", "Equals", "KERB", Nothing))
        BELVETECCogoPointManager.pointGroupList.Add(kerbs)
        ' The style's two columns are the code name and the point count, headed Code and Count;
        ' ColumnWidths then gives one width per column.
        Dim style As New BELVETECPointGroupTableStyle("Legend", 1, 1, New BELVETECPointGroupHeadingStyle(10, "Standard", 2.5, "TABLE", "TABLE", BELVETECTextAlign.center, 0.05),
            New BELVETECPointGroupColumnStyle(40, 5, "Standard", 2, "TABLE", "TABLE", 1, 1, BELVETECTextAlign.left, 1),
            New List(Of BELVETECTableColType) From {BELVETECTableColType.codeName, BELVETECTableColType.pointCount}, New List(Of String) From {"Code", "Count"}, New List(Of String) From {"", ""}, False, False)
        style.ColumnWidths = New List(Of Double) From {40, 20}
        ' Any prompt, such as the table's insertion point, gets "100,200".
        Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) "100,200"
        Using g As New Dialogs(), f As New AJEBfrmPGTableManager
            f.Show()
            ' The table is added before any table style exists; then the style editor (which saves the style
            ' "Legend" to the shipped Connect folder) is opened from the manager and the style picked.
            f.btnAddNew.PerformClick()
            ' Written to the common folder's Connect\tableStyles.dat while the manager is open, so
            ' the style editor opened next can find "Legend".
            BELVETECPointGroupTablesIO.writeTableStyles(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\tableStyles.dat", New List(Of BELVETECPointGroupTableStyle) From {style})
            f.btnEditTableStyles.PerformClick()
            f.cboTableStyle.Text = "Legend"
            f.cboCodeSet.Text = "Survey"
            f.cboStringSet.Text = "Strings"
            f.cboPointGroup.Text = "Kerbs"
            ' Update draws the table into the active drawing and saves it; the assertions read
            ' both back.
            f.btnUpdate.PerformClick()
            f.btnClose.PerformClick()
        End Using
        Dim texts = DrawingTexts()
        Assert.Contains("Legend Table", texts)
        Assert.Contains("KERB", texts)
        ' "2" is the KERB count: two of the three points pass the Kerbs filter.
        Assert.Contains("2", texts)
        Assert.DoesNotContain("TREE", texts)
        ' The single saved table's PointGroupGUID must resolve back to the Kerbs group.
        Assert.Equal("Kerbs", BELVETECCogoPointManager.returnPointGroupGUID(BELVETECPointGroupTablesIO.readTables(ardLibraries.modPublics.zdat.filePaths.datafolder & "pointGroupTables.dat").Single().PointGroupGUID).name)
    End Sub

    ''' <summary>The texts in the drawing's model space.</summary>
    Private Shared Function DrawingTexts() As List(Of String)
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForRead)
            ' Only DBText entities are collected. ToList runs inside the Using because the LINQ
            ' query is lazy, and GetObject needs the transaction to be still open.
            Return ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of DBText).Select(Function(t) t.TextString).ToList()
        End Using
    End Function

    <Fact>
    Public Sub Job001_37_MultiSymbolDrawsTheBlockOnEachPointScaledByItsCodeParameter()
        ' A tree symbol drawing in the point styles folder, and a description format "code diameter".
        Dim symbolDb As New Database(True, True)
        Using tr = symbolDb.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(symbolDb.CurrentSpaceId, OpenMode.ForWrite)
            Dim c As New Autodesk.AutoCAD.DatabaseServices.Circle(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1), 0.5)
            ms.AppendEntity(c)
            tr.AddNewlyCreatedDBObject(c, True)
            tr.Commit()
        End Using
        ' Saved as TREE.dwg under the "Point Styles" folder inside common in data.Folder, so the
        ' row's block name TREE can be loaded from a file.
        symbolDb.SaveAs(Path.Combine(data.Folder, "common", "Point Styles", "TREE.dwg"))
        Dim treeFormat As New BELVETECPointFileFormat With {.name = "Tree", .delimitedByChar = " "}
        ' A space-delimited description such as "TREE 3" splits into Code TREE and Diameter 3.
        treeFormat.ColumnList.AddRange({New BELVETECCogoPointTypes.fileColumnProperty("Code", "Code"), New BELVETECCogoPointTypes.fileColumnProperty("Diameter", "Diameter")})
        treeFormat.propertyList.Add(New BELVETECCogoPointTypes.pointProperty("Diameter", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Diameter"))
        ' Inserted at index 0, ahead of the constructor's Description format.
        BELVETECPointFileFormatManager.fileFormats.Insert(0, treeFormat)
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointGroupList.Clear()
        ' Each pair is an X and a description: points at X 10 (TREE 3), 20 (TREE 2) and 30 (KERB),
        ' all at Y 5 and Z 1, all read with the Tree format.
        For Each xCode In {({"10", "TREE 3"}), ({"20", "TREE 2"}), ({"30", "KERB"})}
            Dim pt As New BELVETECCogoPoint With {.pointDetails = New ardLibraries.BELVETECGeom.point(CDbl(xCode(0)), 5, 1, xCode(1)), .style = New BELVETECCogoPointStyle With {.styleName = "Default"}, .codeFormat = treeFormat}
            BELVETECCogoPointManager.pointList.Add(pt)
        Next
        ' includeAllPoints puts all three points in the group. KERB gets no TREE block, so only
        ' two references are expected.
        BELVETECCogoPointManager.pointGroupList.Add(New BELVETECCogoPointGroup("Trees") With {.includeAllPoints = True})
        ' The user adds a symbol "Trees", picks the group, adds a block row (one parameter, XY scale from the diameter) and creates.
        Dim msf = Path.Combine(data.Folder, "Trees.msf")
        ' Queued texts are handed out in order. "Trees" goes to the name input box that Add New
        ' raises, then the .msf path to the save dialog and again to the load dialog.
        Using t As New Dialogs("Trees", msf, msf), f As New AJEBfrmMultiPointSymbol
            f.Show()
            f.btnAddNew.PerformClick()
            f.cboPointGroups.Text = "Trees"
            f.btnAddBlock.PerformClick()
            ' btnAddBlock adds row 0; the test writes block TREE in cell 1, format Tree in cell 3
            ' and parameter Diameter in cell 4.
            Dim row = f.dgvMultiSymbols.Rows(0)
            row.Cells(1).Value = "TREE"
            row.Cells(3).Value = "Tree"
            row.Cells(4).Value = "Diameter"
            f.btnCreateUpdate.PerformClick()
            ' Saved to an .msf and added from it again, the symbol keeps its group.
            f.btnSave.PerformClick()
            f.btnLoad.PerformClick()
            ' After the load, the symbol's PointGroupGUID still equals the GUID of the only point
            ' group.
            Assert.Equal(BELVETECCogoPointManager.pointGroupList.Single().GUID, AJEBMultiPointSymbolManager.getMultiSymbol("Trees").PointGroupGUID)
            f.btnClose.PerformClick()
        End Using
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForRead)
            ' Ordered by X, so the arrays compare the reference at 10 first.
            Dim refs = ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of BlockReference).Where(Function(b) b.Name = "TREE").OrderBy(Function(b) b.Position.X).ToList()
            Assert.Equal({10.0, 20.0}, refs.Select(Function(b) b.Position.X).ToArray())
            ' Scale factors 3 and 2 are the diameters parsed from "TREE 3" and "TREE 2".
            Assert.Equal({3.0, 2.0}, refs.Select(Function(b) b.ScaleFactors.X).ToArray())
        End Using
        ' The symbol is kept in the data folder's multiSymbols.dat.
        AJEBMultiPointSymbolManager.mutliSymbols.Clear()
        AJEBMultiPointSymbolManager.read(ardLibraries.modPublics.zdat.filePaths.datafolder & "multiSymbols.dat")
        Assert.Equal("TREE", AJEBMultiPointSymbolManager.getMultiSymbol("Trees").SymbolList.Single().BlockName)
    End Sub

End Class
