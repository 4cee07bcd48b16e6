' Drives the survey string manager end to end through its forms, ribbon buttons and host commands,
' and checks the strings, point orders, codes, files and drawings that result. xUnit builds a
' fresh instance per test, so the constructor and Dispose bracket each test around shared static
' managers. The constructor clears those managers, makes eleven coded points in one all-points
' group, and writes a string set table "Roads" into the temporary data folder held by the TempData
' field. Most tests call CreateStrings to build one string per code, then OpenManager to load the
' manager form. They then click or pick through helpers that fire the 3D view's protected mouse
' and key handlers by reflection.
Imports modelViewerSuite
Imports System.IO
Imports System.Windows.Forms

' 001-A Survey strings: the Survey Strings Manager (frmMain) and its dialogs, run as the host starts them.
Public Class SurveyStringJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Field initialisers run before the constructor body, so the temporary data and common folders
    ''' are already in place when the constructor writes the string set file.
    ''' </summary>
    Private ReadOnly data As New TempData()
    ''' <summary>
    ''' The single point group every test reads strings and point orders from; it is filled in the
    ''' constructor.
    ''' </summary>
    Private group As BELVETECCogoPointGroup

    Public Sub New()
        ' The point and group managers are shared statics, so they are emptied first to keep
        ' points from an earlier test out of this one.
        BELVETECCogoPointManager.pointList.Clear()
        BELVETECCogoPointManager.pointGroupList.Clear()
        ' Strings start shown, so clicking ribChkShowStrings in Job001_03 must turn the setting
        ' off.
        viewerSettings.showStrings = True
        ' The only point style; every point is created with it.
        Dim style As New BELVETECCogoPointStyle With {.styleName = "Default", .layerName = "0"}
        BELVETECCogoPointStyleManager.cogoPointStyles.Clear()
        BELVETECCogoPointStyleManager.cogoPointStyles.Add(style)
        ' Point descriptions as a point file gives them: up to two codes split by a blank.
        Dim description As New BELVETECPointFileFormat With {.delimitedByChar = " "}
        ' Two columns of kind "Code" let a description carry a second code after the blank
        ' delimiter.
        description.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty("Code", "Code"))
        description.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty("Code 2", "Code"))
        ' With includeAllPoints set, the group is expected to take every point without adding them
        ' one by one; Job001_14 expects all eleven numbers.
        group = New BELVETECCogoPointGroup("Survey") With {.includeAllPoints = True}
        ' Kerb points 1-5 (numbered out of order: 2 lies beyond 3, so 1-2 crosses 3-4), edge points 6-9, and a drain
        ' 10-11 that crosses the kerb only.
        For Each p In {({1, 0, 0, 10, "KB"}), ({2, 20, 1, 10.2, "KB"}), ({3, 10, 1, 10.4, "KB"}), ({4, 30, 0.2, 10.6, "KB"}), ({5, 40, 0, 10.8, "KB"}),
                       ({6, 0, 5, 10, "EB"}), ({7, 10, 5, 10.1, "EB"}), ({8, 20, 5, 10.2, "EB"}), ({9, 30, 5, 10.3, "EB"}),
                       ({10, 35, -2, 10, "DR"}), ({11, 35, 7, 10, "DR"})}
            ' The array row is (number, X, Y, Z, code), so the indexes start at 1 for the
            ' coordinates.
            Dim pt As New BELVETECCogoPoint(CDbl(p(1)), CDbl(p(2)), CDbl(p(3)), style)
            pt.pointNumber = CLng(p(0))
            description.setPropertyValuesFromCode(CStr(p(4)), pt)
            ' The code is also written directly into the point details, which the code-editing
            ' tests read back.
            pt.pointDetails.code = CStr(p(4))
        Next
        BELVETECCogoPointManager.pointGroupList.Add(group)
        ' Refreshes the group's contents once all points exist and the group is registered.
        group.update(Nothing, False)
        Dim table As New BELVETECSurveyStringSetTable With {.Name = "Roads"}
        For Each c In {"KB*", "EB*", "DR*"}
            ' The wildcard codes match KB, EB and DR. They also match derived names such as KB1
            ' and EB2 that later tests create. Each string is marked as a breakline, which the
            ' crossing report and the surface build rely on.
            table.SurveyStringsList.Add(New BELVETECSurveyStringStyle With {.Code = c, .AddAsBreakline = True, .Layer2D = "0", .Layer3D = "0"})
        Next
        BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Clear()
        BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Add(table)
        ' The path is built from the data folder that TempData just set, so the file lands in this
        ' test's own temporary folder.
        BELVETECSurveyStringSetTableManager.write(ardLibraries.modPublics.zdat.filePaths.datafolder & "surveyStringsSets.dat")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot first, because disposing a form removes it from OpenForms while
        ' the loop would still be enumerating it.
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' Runs after the forms close, so no form still holds files in the folder that is about to
        ' be deleted.
        data.Dispose()
    End Sub

    Private Sub CreateStrings()
        Using g As New Dialogs()
            ' The creation dialog is driven as a user would use it, inside a Dialogs scope that is
            ' active for the duration of the click.
            Using f As New AJEBfrmCreateSurveyStrings()
                ' Show comes before setting the combo boxes, so the form's Load handling runs
                ' before the selections are made.
                f.Show()
                f.cboPointGroups.Text = "Survey"
                f.cboStringSetTable.Text = "Roads"
                f.btnCreateSurveryStrings.PerformClick()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_02_CreateStringsJoinsCodedPointsIntoOneStringPerCode()
        CreateStrings()
        ' Codes are sorted before comparing, so the test does not depend on the order in which
        ' strings are stored.
        Assert.Equal({"DR", "EB", "KB"}, group.surveyStringsList.Select(Function(s) s.Code).OrderBy(Function(c) c).ToArray())
        ' Without any reordering, the kerb string keeps ascending point numbers, even though that
        ' path crosses itself (1-2 crosses 3-4).
        Assert.Equal({1L, 2L, 3L, 4L, 5L}, group.returnSurveyString("KB").PointList.Select(Function(p) p.pointNumber).ToArray())
    End Sub

    Private Function OpenManager() As frmMain
        CreateStrings()
        ' Needs strings to exist; otherwise the loader asks to create them, as the test after next
        ' shows.
        BELVETECStringTheoryLoader.loadStringTheory()
        ' Lets pending window messages run, so the manager form has shown and filled its grids
        ' before the tests read them.
        Application.DoEvents()
        Return formManager.frmStringTheory
    End Function

    Private Function Cells(dgv As DataGridView, col As Integer) As String()
        ' Skips the grid's new-row placeholder. CStr turns each cell value into text, so numbers
        ' come back as "1", "2" and so on.
        Return dgv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray()
    End Function

    <Fact>
    Public Sub Job001_01_LoaderOpensOneManagerOnTheGroupWithStrings()
        Using g As New Dialogs()
            ' The manager is expected to select the only group that has strings.
            Dim f = OpenManager()
            Assert.True(f.Visible)
            Assert.Equal("Survey", f.cboPointGroups.Text)
            Assert.Equal({"DR", "EB", "KB"}, Cells(f.dgvStrings, 0).OrderBy(Function(c) c).ToArray())
            ' A second start while it is open leaves the one window.
            BELVETECStringTheoryLoader.loadStringTheory()
            ' A second load must leave the same form instance in place, not create another.
            Assert.Same(f, formManager.frmStringTheory)
            ' Neither load showed any dialog, so the Dialogs scope has collected no captions.
            Assert.Equal(New String() {}, g.Captions.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Job001_01_WithoutStringsTheLoaderOffersToCreateThem()
        ' Strings are never created here. The Dialogs scope is built with No, the expected answer
        ' to the offer to create survey lines.
        Using g As New Dialogs(DialogResult.No)
            BELVETECStringTheoryLoader.loadStringTheory()
            Assert.Equal({"Create Survey Lines"}, g.Captions.ToArray())
            ' Declining the offer leaves the manager unloaded.
            Assert.False(BELVETECStringTheoryLoader.IsStringTheoryLoaded())
        End Using
    End Sub

    <Fact>
    Public Sub Job001_03_PickingAStringListsItsPointsAndShowsItAlone()
        Using g As New Dialogs()
            Dim f = OpenManager()
            Dim kb = f.dgvStrings.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "KB")
            ' Clearing first makes KB the only selected row, and that selection is what fills
            ' dgvPoints.
            f.dgvStrings.ClearSelection()
            kb.Selected = True
            Assert.Equal({"1", "2", "3", "4", "5"}, Cells(f.dgvPoints, 0))
            f.btnStringDisplay.PerformClick()
            ' Drawn strings are tagged with their string's GUID text in EntityData, so visible
            ' entities with string tags identify the strings on screen.
            Dim shown = f.Model1.Entities.Where(Function(e) e.Visible AndAlso TypeOf e.EntityData Is String).Select(Function(e) CStr(e.EntityData)).ToList()
            Assert.Contains(group.returnSurveyString("KB").GUID, shown)
            Assert.DoesNotContain(group.returnSurveyString("EB").GUID, shown)
            ' The show-strings checkbox changes the shared viewer setting, not only this form's
            ' display.
            f.ribChkShowStrings.PerformClick()
            Assert.False(viewerSettings.showStrings)
            ' Point labels: hidden until the view is zoomed in past LabelZoomRate with the mouse wheel.
            Assert.Equal(0, LabelPixels(f, 3))
            ' The centre of the view, in client pixels, is where the wheel event is aimed.
            Dim centre = New Drawing.Point(f.Model1.ClientSize.Width \ 2, f.Model1.ClientSize.Height \ 2)
            ' A delta of 120 is one standard wheel notch; the test expects a single notch to zoom
            ' past the label threshold.
            Raise(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, centre.X, centre.Y, 120))
            Assert.True(f.curZoomLevel > SurveyStringManager.Settings.LabelZoomRate)
            Assert.True(LabelPixels(f, 3) > 0)
        End Using
    End Sub

    ' Light (label text) pixels drawn just above and right of a point in the manager's view (blue, black linework).
    Private Function LabelPixels(f As frmMain, pointNumber As Long) As Integer
        ' Works from the point's stored drawing coordinates, not from the grid.
        Dim p = BELVETECCogoPointManager.returnPoint(pointNumber).pointDetails
        ' The viewer stores geometry shifted by the viewer transform, so it is subtracted here
        ' before projecting to screen.
        Dim s = f.Model1.WorldToScreen(New devDept.Geometry.Point3D(p.X - viewerSettings.xTransform, p.Y - viewerSettings.yTransform, 0))
        Using bmp As New Drawing.Bitmap(f.Model1.Width, f.Model1.Height)
            f.Model1.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, bmp.Width, bmp.Height))
            ' Screen Y from WorldToScreen counts up from the bottom, and bitmap rows count down
            ' from the top, so Y is flipped against the client height.
            Dim x0 = CInt(s.X), y0 = f.Model1.ClientSize.Height - CInt(s.Y)
            ' Scans a 40 by 40 pixel box whose lower-left corner sits at the point, rows y0-40 to
            ' y0-1. It counts in-bounds pixels whose red channel is above 128, because blue and
            ' black linework stay at or below that level. For example, a point projected to (200,
            ' 150) is scanned over x 200-239 and y 110-149.
            Return (From x In Enumerable.Range(x0, 40) From y In Enumerable.Range(y0 - 40, 40)
                    Where x >= 0 AndAlso y >= 0 AndAlso x < bmp.Width AndAlso y < bmp.Height AndAlso bmp.GetPixel(x, y).R > 128).Count()
        End Using
    End Function

    Private Sub Raise(f As frmMain, handler As String, args As EventArgs)
        ' Protected On... handlers on Control are found by name and invoked on the view. Invoke
        ' dispatches to the view's own overrides, so its handlers run as for real input.
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Model1, {args})
    End Sub

    ' A user's left click on the label of a point in the manager's 3D view.
    Private Sub Pick(f As frmMain, pointNumber As Long)
        Dim p = BELVETECCogoPointManager.returnPoint(pointNumber).pointDetails
        ' Picks at the point's own position, which is where its label is placed.
        Pick(f, p.X, p.Y)
    End Sub

    Private Sub Pick(f As frmMain, x As Double, y As Double)
        Dim s = f.Model1.WorldToScreen(New devDept.Geometry.Point3D(x - viewerSettings.xTransform, y - viewerSettings.yTransform, 0))
        ' The event uses a left button with a click count of 1 at the projected spot, with the
        ' same bottom-to-top flip as LabelPixels.
        Dim at As New MouseEventArgs(MouseButtons.Left, 1, CInt(s.X), f.Model1.ClientSize.Height - CInt(s.Y), 0)
        ' Move, down and up are sent in that order, so the view first hovers over the spot and
        ' then registers a complete click.
        For Each m In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Model1, {at})
        Next
    End Sub

    Private Function Order(s As String) As Long()
        ' Reads the string's current point order straight from the group, bypassing the form's
        ' grids.
        Return group.returnSurveyString(s).PointList.Select(Function(p) p.pointNumber).ToArray()
    End Function

    Private Function SelectString(f As frmMain, code As String) As frmMain
        f.dgvStrings.ClearSelection()
        f.dgvStrings.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = code).Selected = True
        ' Returns the form so the helper can be chained in the calls that follow.
        Return f
    End Function

    <Fact>
    Public Sub Job001_04_OrderByDistanceFromAPickedPointResetThenByManualSelect()
        Using g As New Dialogs()
            Dim f = SelectString(OpenManager(), "KB")
            Assert.Equal({1L, 2L, 3L, 4L, 5L}, Order("KB"))
            ' Arms the distance-ordering mode; the next pick supplies the start point.
            f.ribBtnOrderByDistanceToNext.PerformClick()
            Pick(f, 1)
            ' Traced from point 1 at (0,0), point 3 at about 10.05 is nearer than 2 at about
            ' 20.02. From 3, point 2 is 10 away. From 2, point 4 is about 10.04 away, and then 5
            ' follows. That gives 1,3,2,4,5.
            Assert.Equal({1L, 3L, 2L, 4L, 5L}, Order("KB"))
            ' The points grid must follow the new order too.
            Assert.Equal({"1", "3", "2", "4", "5"}, Cells(f.dgvPoints, 0))
            ' Reset returns the string to its original order, 1 to 5.
            f.ribBtnReset.PerformClick()
            Assert.Equal({1L, 2L, 3L, 4L, 5L}, Order("KB"))
            ' Manual select: points 4 and 3 clicked one after the other lead the string; ESC ends it.
            f.ribBtnOrderByManualSelect.PerformClick()
            Pick(f, 4)
            Pick(f, 3)
            Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            ' The picked points lead in pick order, and the rest keep their previous relative
            ' order, 1,2,5.
            Assert.Equal({4L, 3L, 1L, 2L, 5L}, Order("KB"))
        End Using
    End Sub

    Private Function DrawnVertices(f As frmMain, code As String) As Integer
        Dim guid = group.returnSurveyString(code).GUID
        ' Equals(Object, Object) tolerates entities whose EntityData is Nothing. The vertex count
        ' grows when an arc is drawn as many chords.
        Return f.Model1.Entities.Where(Function(e) Equals(e.EntityData, guid)).Sum(Function(e) e.Vertices.Length)
    End Function

    <Fact>
    Public Sub Job001_05_ArcTagOnAPickedPointCurvesTheString()
        Using g As New Dialogs()
            Dim f = SelectString(OpenManager(), "EB")
            ' The vertex count of the straight edge string, taken before tagging, is the baseline
            ' for the arc check.
            Dim before = DrawnVertices(f, "EB")
            ' A click on point 7 in the view selects it and brings up the Point Edit tab.
            Pick(f, 7)
            ' The pick alone is expected to switch the ribbon to the Point Edit tab.
            Assert.Same(f.ribPnlPointEdit, f.Ribbon1.ActiveTab)
            f.ribBtnArc.PerformClick()
            ' The arc tag is appended to the code after a dot, giving "EB.F"; the arc tag is
            ' removed again two lines down.
            Assert.Equal("EB.F", BELVETECCogoPointManager.returnPoint(7).firstCode)
            ' A curved string is drawn with more vertices than its four-point straight version.
            Assert.True(DrawnVertices(f, "EB") > before)
            f.ribBtnRemoveParam.PerformClick()
            Assert.Equal("EB", BELVETECCogoPointManager.returnPoint(7).firstCode)
        End Using
    End Sub

    <Fact>
    Public Sub Job001_06_AISolverUntanglesACrossingString()
        Dim f As frmMain
        ' This scope ends before the solver opens, because the solver's form is handled by its own
        ' Working scope below.
        Using g As New Dialogs()
            f = OpenManager()
        End Using
        Dim listed As String() = Nothing
        ' The callback receives the solver form. It records the string codes listed in column 1
        ' and then presses Solve.
        Using d = Dialogs.Working(Of frmAISolver)(Sub(s)
                                                      listed = Cells(s.dgvAISolver, 1)
                                                      s.btnSolve.PerformClick()
                                                  End Sub)
            f.ribBtnAISolve.PerformClick()
        End Using
        ' Only the kerb crosses itself; the edge string is straight and the drain has two points.
        Assert.Equal({"KB"}, listed)
        ' The untangled order matches the distance order, which removes the 1-2 / 3-4 crossing.
        Assert.Equal({1L, 3L, 2L, 4L, 5L}, Order("KB"))
        ' An independent recount on the solved point list confirms that no intersections remain.
        Assert.Equal(0, New AIString(group.returnSurveyString("KB").PointList, 0, False).intersectionCount)
    End Sub

    <Fact>
    Public Sub Job001_07_SplitAtAPickedPointThenJoinBack()
        Using g As New Dialogs()
            Dim f = SelectString(OpenManager(), "KB")
            ' Split mode takes the next pick as the split point.
            f.ribBtnSplitString.PerformClick()
            Pick(f, 3)
            ' Point 3 ends the first part and also starts the new string KB1, so it appears in
            ' both.
            Assert.Equal({1L, 2L, 3L}, Order("KB"))
            Assert.Equal({3L, 4L, 5L}, Order("KB1"))
            ' Join: the current string KB, then a pick on KB1 between points 4 and 5 (clear of the drain).
            SelectString(f, "KB").ribBtnJoinStrings.PerformClick()
            ' (38, 0.1) lies on KB1's 4-5 segment from (30,0.2) to (40,0). That is away from the
            ' drain at x = 35, so the pick hits only the kerb.
            Pick(f, 38, 0.1)
            Assert.Equal({1L, 2L, 3L, 4L, 5L}, Order("KB"))
            ' After the join, looking up KB1 returns Nothing.
            Assert.Null(group.returnSurveyString("KB1"))
        End Using
    End Sub

    Private Function SelectPoint(f As frmMain, pointNumber As Long) As frmMain
        f.dgvPoints.ClearSelection()
        ' Cells are read with CLng, so the match is by point number rather than by text.
        f.dgvPoints.Rows.Cast(Of DataGridViewRow)().First(Function(r) CLng(r.Cells(0).Value) = pointNumber).Selected = True
        Return f
    End Function

    <Fact>
    Public Sub Job001_08_EditedCodeMovesThePointToThatString()
        Dim f As frmMain
        Using g As New Dialogs()
            ' Selects EB and then point 9 in the points grid; the edit dialog acts on that
            ' selection.
            f = SelectPoint(SelectString(OpenManager(), "EB"), 9)
        End Using
        ' The callback types the new code into the edit form and confirms it with its only button.
        Using d = Dialogs.Working(Of frmEditCode)(Sub(x)
                                                      x.txtCode1.Text = "KB"
                                                      x.Button1.PerformClick()
                                                  End Sub)
            f.ribBtnEditCode.PerformClick()
        End Using
        Assert.Equal("KB", BELVETECCogoPointManager.returnPoint(9).pointDetails.code)
        ' Point 9 leaves the edge string.
        Assert.Equal({6L, 7L, 8L}, Order("EB"))
        ' The moved point is appended after the existing kerb points.
        Assert.Equal({1L, 2L, 3L, 4L, 5L, 9L}, Order("KB"))
    End Sub

    Private Function Editor() As frmGlobalEditor
        ' Single fails the test unless exactly one code editor form is open.
        Return Application.OpenForms.OfType(Of frmGlobalEditor)().Single()
    End Function

    <Fact>
    Public Sub Job001_09_CodeEditorGivesPointsANewStringNumber()
        Using g As New Dialogs()
            Dim f = OpenManager()
            f.ribCodeEditor.PerformClick()
            Dim ed = Editor()
            ed.dgvPoints.ClearSelection()
            ' Rows 8 and 9 are selected by their point-number text in column 0.
            For Each r In ed.dgvPoints.Rows.Cast(Of DataGridViewRow)().Where(Function(x) {"8", "9"}.Contains(CStr(x.Cells(0).Value)))
                r.Selected = True
            Next
            ' Replaces the string number rather than the code, so the points keep EB and gain the
            ' suffix 2.
            ed.cboReplaceOption.Text = "String Number"
            ed.txtReplace.Text = "2"
            ed.btnApplyReplace.PerformClick()
            Assert.Equal({6L, 7L}, Order("EB"))
            ' Points 8 and 9 now form their own string, EB2, in the same order.
            Assert.Equal({8L, 9L}, Order("EB2"))
            ' Codes without a string number are written back unchanged.
            Assert.Equal("KB", BELVETECCogoPointManager.returnPoint(1).pointDetails.code)
            ' The kerb string is left intact by the edit.
            Assert.Equal({1L, 2L, 3L, 4L, 5L}, Order("KB"))
        End Using
    End Sub

    <Fact>
    Public Sub Job001_09_ConversionTableAddedInTheEditorRecodesThePoints()
        ' A Dialogs scope is not opened here; each step below opens its own scope.
        ShippedCommon.Fill()
        Dim f = OpenManager()
        ' Add New "Kerbs", a row KB -> KERB, Save; then Replace Codes with that table.
        Using d = Dialogs.Working(Of AJEBfrmCodeSetConverter)(Sub(x)
                                                                  x.btnAddNew.PerformClick()
                                                                  x.dgvCodeConversion.Rows.Add("KB", "KERB")
                                                                  x.btnSaveTable.PerformClick()
                                                                  x.Close()
                                                              End Sub, "Kerbs")
            ' The converter form is handled inside the callback. It adds a table, enters the row
            ' KB to KERB, saves and closes.
            f.ribBtnCodeConvertEditor.PerformClick()
        End Using
        ' The Yes result answers the confirmation, and Also drives the table picker to choose
        ' "Kerbs".
        Using d = New Dialogs(DialogResult.Yes).Also(Of AJEBfrmSelectCodeSetConverterFile)(Sub(x)
                                                                                             x.cboConversionFile.Text = "Kerbs"
                                                                                             x.btnSelect.PerformClick()
                                                                                         End Sub)
            f.ribBtnReplaceCodes.PerformClick()
        End Using
        Assert.Equal("KERB", BELVETECCogoPointManager.returnPoint(1).pointDetails.code)
        ' The table has only a KB row, so edge codes are untouched.
        Assert.Equal("EB", BELVETECCogoPointManager.returnPoint(6).pointDetails.code)
    End Sub

    <Fact>
    Public Sub Job001_14_HostCodeEditorListsThePickedGroupsPoints()
        Using g As New Dialogs()
            ' Here the host loads the code editor directly, without the manager form or any
            ' created strings.
            BELVETECStringTheoryLoader.loadCodeEditor()
            Dim ed = Editor()
            ' Both lists are sorted numerically, because text order would put "10" before "2".
            Assert.Equal(Enumerable.Range(1, 11).Select(Function(n) CStr(n)).ToArray(), Cells(ed.dgvPoints, 0).OrderBy(Function(n) CInt(n)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Job001_10_CrossingBreaklinesAreReportedAndMarked()
        Using g As New Dialogs()
            Dim f = SelectString(OpenManager(), "KB")
            f.ribBtnStringIntersect.PerformClick()
            ' Crossing markers appear as image-only labels on the active viewport.
            Dim marks = f.Model1.ActiveViewport.Labels.OfType(Of devDept.Eyeshot.Control.Labels.ImageOnly)().ToList()
            ' The drain at x = 35 crosses the kerb segment 4-5 there. The edge string ends at x =
            ' 30, so the drain misses it and only one marker is expected.
            Assert.Equal(35.0, marks.Single().AnchorPoint.X, 6)
            f.ribBtnCrossingBreaklinesReport.PerformClick()
            Dim report = Application.OpenForms.OfType(Of frmCrossingBreaklines)().Single()
            ' Three cells of the first row are sorted before comparing, so the check does not
            ' depend on column order.
            Assert.Equal({"35.00", "DR", "KB"}, {CStr(report.dgvCrossingBreaklines.Rows(0).Cells(0).Value), CStr(report.dgvCrossingBreaklines.Rows(0).Cells(1).Value), CStr(report.dgvCrossingBreaklines.Rows(0).Cells(2).Value)}.OrderBy(Function(x) x).ToArray())
            ' Exactly one data row is expected, so the kerb's own 1-2 / 3-4 crossing is not among
            ' the rows.
            Assert.Equal(1, report.dgvCrossingBreaklines.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        End Using
    End Sub

    <Fact>
    Public Sub Job001_11_SurfaceBuiltFromPointsAndStringsIsShownAsTriangles()
        Using g As New Dialogs()
            Dim f = OpenManager()
            ' The group's surface name sets the surface name that the build is expected to use,
            ' and the name read back below.
            group.surfaceName = "SURVEY-TIN"
            ' Surface updating is switched on before the build.
            f.ribChkUpdateSurface.PerformClick()
            f.ribBtnBuildSurface.PerformClick()
            Dim tList As New List(Of ardLibraries.BELVETECGeom.triangle), pList As New List(Of ardLibraries.BELVETECGeom.point)
            ' Fills both lists from the named surface in the host.
            LANTERIXApi.Surfaces.returnSurfaceData("SURVEY-TIN", tList, pList)
            ' Every survey point is a vertex; crossing strings meet at added vertices.
            Assert.True(group.pointList.All(Function(p) pList.Any(Function(q) q.X = p.pointDetails.X AndAlso q.Y = p.pointDetails.Y)))
            ' Eleven points need at least nine triangles.
            Assert.True(tList.Count >= 9)
            f.ribChkShowTriangles.PerformClick()
            Dim tin = f.Model1.Entities.Single(Function(e) Equals(e.EntityData, "SURFACE"))
            ' The display is expected to hold six vertices for each triangle.
            Assert.Equal(6 * tList.Count, tin.Vertices.Length)
            ' Removes the surface from the shared surface list so later tests do not see it.
            ardLibraries.modPublics.zdat.mysurface.surfaces.RemoveAll(Function(x) x.name = "SURVEY-TIN")
        End Using
    End Sub

    <Fact>
    Public Sub Job001_15_HostCommandsOnAPickedPointReorderTagAndRewriteThePointFile()
        Using g As New Dialogs()
            CreateStrings()
            Dim p4 = BELVETECCogoPointManager.returnPoint(4)
            ' The host command orders from point 1, giving the same trace as Job001_04: 1,3,2,4,5.
            BELVETECStringTheoryCommands.OrderDistanceToNext(BELVETECCogoPointManager.returnPoint(1))
            Assert.Equal({1L, 3L, 2L, 4L, 5L}, Order("KB"))
            ' Tags point 4 with the close tag, which appears as the code KB.C.
            BELVETECStringTheoryCommands.SetClose(p4)
            ' The point file in the data folder is rewritten with the tagged code (the points have no CAD
            ' blocks here, so the file is checked as text: reading drops points without a block).
            Dim pointFile = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat"
            ' Contains checks for a whole line equal to the code, so the tagged code must be
            ' written on a line of its own.
            Assert.Contains("KB.C", File.ReadAllLines(pointFile))
            BELVETECStringTheoryCommands.RemoveParameter(p4)
            ' Removing the parameter restores the plain code, both on the point and in the file.
            Assert.Equal("KB", p4.firstCode)
            Assert.DoesNotContain("KB.C", File.ReadAllLines(pointFile))
            ' Delete segment 4 -> 5, picked between them: point 5 goes to KB1, the string and its drawn polyline end at 4.
            BELVETECStringTheoryCommands.DeleteSegment(p4, New ardLibraries.BELVETECGeom.point(35, 0.1))
            ' The cut-off point takes the new string name KB1.
            Assert.Contains("KB1", File.ReadAllLines(pointFile))
            ' No line reads KB11, so the suffix is not applied twice.
            Assert.DoesNotContain("KB11", File.ReadAllLines(pointFile))
            ' The kerb keeps its earlier distance order, now ending at point 4.
            Assert.Equal({1L, 3L, 2L, 4L}, Order("KB"))
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Dim found As Boolean
            Using tr = db.TransactionManager.StartTransaction()
                ' The string stores the handle of its 2D polyline. The helper resolves that handle
                ' to an object id and reports through found whether it succeeded.
                Dim pl As Autodesk.AutoCAD.DatabaseServices.Polyline = tr.GetObject(AJEBCADUtilities.returnObjectID(group.returnSurveyString("KB").Poly2dHandle, found), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                ' The drawn polyline must be shortened along with the string.
                Assert.Equal(4, pl.NumberOfVertices)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Job001_13_ManagerSettingsAreSavedToTheDataFolder()
        Dim f As frmMain
        Using g As New Dialogs()
            f = OpenManager()
        End Using
        ' The callback changes two settings and confirms them with OK.
        Using d = Dialogs.Working(Of frmSettings)(Sub(x)
                                                      x.txtArcToChordRate.Text = "0.25"
                                                      x.chkShowPointCode.Checked = False
                                                      x.btnOK.PerformClick()
                                                  End Sub)
            f.ribBtnSettings.PerformClick()
        End Using
        ' The settings are saved to StringerSettings.dat in the temporary data folder.
        Assert.True(File.Exists(ardLibraries.modPublics.zdat.filePaths.datafolder & "StringerSettings.dat"))
        Dim saved = SettingsIO.Read()
        ' Reading the file back gives the values entered in the dialog.
        Assert.Equal(0.25, saved.ArcToChordRate)
        Assert.False(saved.ShowPointCode)
        ' The manager opened again starts from the saved settings.
        Call New Launcher().initSettings()
        ' After initSettings, the shared manager settings hold the saved rate.
        Assert.Equal(0.25, SurveyStringManager.Settings.ArcToChordRate)
    End Sub

    <Fact>
    Public Sub Job001_12_AerialImagePickedInTheDrawingLiesUnderTheStrings()
        Dim png = Path.Combine(data.Folder, "aerial.png")
        ' An empty 80 by 40 bitmap, which gives the test known pixel dimensions.
        Using bmp As New Drawing.Bitmap(80, 40)
            bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' The photo placed in the drawing 40 × 20 units from (0, -5), as the program places images.
        AJEBCADUtilities.insertImage(New devDept.Geometry.Point2D(0, -5), 40, 20, png)
        ' The drawing database is read to find the raster image that was just inserted.
        Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim handle As String
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord = tr.GetObject(db.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            ' The last raster image in the current space is the one just inserted, and its handle
            ' is what the manager's pick prompt must return.
            handle = ms.Cast(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)().Select(Function(id) tr.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)).OfType(Of Autodesk.AutoCAD.DatabaseServices.RasterImage)().Last().Handle.ToString()
        End Using
        ' The current prompt answer is kept so the Finally block can restore it for later tests.
        Dim answer0 = Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer
        ' Every editor prompt is answered with the image's handle, which stands in for the user's
        ' pick.
        Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) handle
        Try
            Using g As New Dialogs()
                Dim f = OpenManager()
                f.ribAddImage.PerformClick()
                Assert.True(f.Visible)
                Dim photo = f.Model1.Entities.OfType(Of devDept.Eyeshot.Entities.Picture)().Single(Function(e) Equals(e.EntityData, "aerialImage"))
                ' The photo cannot be selected, so picks in the view pass through to the strings
                ' above it.
                Assert.False(photo.Selectable)
                Dim box = photo.Vertices
                ' The raster's place and size in drawing units (80 × 40 pixels, half a unit each), faded.
                Assert.Equal({0 - viewerSettings.xTransform, -5 - viewerSettings.yTransform}, {box.Min(Function(v) v.X), box.Min(Function(v) v.Y)})
                ' The picture spans 40 units in X, the inserted width.
                Assert.Equal(40.0, box.Max(Function(v) v.X) - box.Min(Function(v) v.X), 6)
                ' The picture spans 20 units in Y, the inserted height.
                Assert.Equal(20.0, box.Max(Function(v) v.Y) - box.Min(Function(v) v.Y), 6)
                ' An alpha below 255 at the first pixel shows the image has been made partly
                ' transparent.
                Assert.True(photo.Image.GetPixel(0, 0).A < 255)
            End Using
        Finally
            ' Restored even when an assertion fails, so the handle answer never reaches another
            ' test.
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = answer0
        End Try
    End Sub

End Class
