' The check of stubs/Host: its command dispatch on the sample. The sample's drawing and data folder were written by
' the plug-in through this host (five points typed into AJEBfrmCogoPointCreate, group "Survey" of all points, a
' survey string per code from AJEBfrmCreateSurveyStrings; then the style Default given its block and property list in
' the point style editor and the points redrawn with it, two REF points typed, group "Refs" of code REF, and two Civil
' 3D points imported from a JobXML file into Civil 3D's group "_All Points", left unlinked); the project is the host
' platform's plain project file.
Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class HostTests

    ''' <summary>A copy of the sample in a temporary folder of the test's own.</summary>
    Private Shared Function CopySample() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "host-test-" & Guid.NewGuid().ToString("N"))
        Dim sample = Path.Combine(AppContext.BaseDirectory, "sample")
        For Each f In Directory.GetFiles(sample, "*", SearchOption.AllDirectories)
            Dim target = Path.Combine(dir, f.Substring(sample.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        Return dir
    End Function

    ''' <summary>The console's writer before a shell sent it to its pane.</summary>
    Private Shared ReadOnly console0 As TextWriter = Console.Out

    ''' <summary>Gives the console its writer back, closes the windows a test left open and deletes its copy of the sample.</summary>
    Private Shared Sub CloseFormsAndDelete(dir As String)
        Console.SetOut(console0)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub Host_RunsEntryPointsOnTheSampleAndListsTheRest()
        Dim dir = CopySample()
        Dim out As New Text.StringBuilder()
        Dim typed As New Queue(Of String)
        Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s), .ReadLine = Function(m) If(typed.Count > 0, typed.Dequeue(), Nothing)}
        Try
            shell.Open(Path.Combine(dir, "sample.dwgtxt"), Path.Combine(dir, "sample.project"))
            Assert.Equal(5, LANTERIXApi.LanterixProject.Strings("KERB-L").X.Count)

            Assert.False(shell.Run("NOSUCHCOMMAND 1 2"))
            Assert.Contains("Unknown command NOSUCHCOMMAND", out.ToString())
            Assert.Contains("arduv7AJEBCOGOPointGroups", out.ToString())
            Assert.Contains("BELVETECStringTheoryLoader.loadStringTheory()", out.ToString())
            ' A command the plug-in sends (SendStringToExecute) goes through the same command line.
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.SendStringToExecute("NOSUCHSENT ", True, False, False)
            Assert.Contains("Unknown command NOSUCHSENT", out.ToString())

            ' 001-01: the survey strings manager opens on the sample's point group.
            Assert.True(shell.Run("BELVETECStringTheoryLoader.loadStringTheory"))
            Application.DoEvents()
            Dim manager = modelViewerSuite.formManager.frmStringTheory
            Assert.True(manager.Visible, out.ToString())
            Assert.Equal("Survey", manager.Controls.Find("cboPointGroups", True)(0).Text)
            Assert.Equal("KB", DirectCast(manager.Controls.Find("dgvStrings", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow)().Single().Cells(0).Value)
            manager.Close()

            ' 001-23: with style Default picked (the form keeps code KB and elevation 100), a point typed at the command
            ' line lands in the saved drawing.
            Assert.True(shell.Run("AJEBfrmCogoPointCreate"))
            Dim create = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "AJEBfrmCogoPointCreate")
            create.Controls.Find("cboDefaultPointStyle", True)(0).Text = "Default"
            typed.Enqueue("1150,5045")
            DirectCast(create.Controls.Find("btnCreatePoint", True)(0), Button).PerformClick()
            create.Close()
            shell.Save()
            Dim saved = File.ReadAllLines(Path.Combine(dir, "sample.dwgtxt"))
            Assert.Single(saved, Function(l) l.Contains("BlockReference") AndAlso l.Contains("_Position=[1150,5045,100]") AndAlso l.Contains("AJEBCSDCOGOPOINT"))
        Finally
            CloseFormsAndDelete(dir)
        End Try
    End Sub

    ''' <summary>The host's window as a user types at it: a line typed while a plug-in's message box waits is refused
    ''' and the host goes on; a prompt gives the command line the keys, wherever they were.</summary>
    <Fact>
    Public Sub Host_ALineTypedWhileAMessageBoxWaitsIsRefusedAndAPromptTakesTheKeys()
        Dim dir = CopySample()
        Try
            Dim w As New Host.HostWindow()
            w.Shell.Open(Path.Combine(dir, "sample.dwgtxt"), Path.Combine(dir, "sample.project"))
            w.Show()
            Dim boxes = w.Controls.OfType(Of TextBox)().ToList()
            Dim commandLine = boxes.Single(Function(t) Not t.Multiline), pane = boxes.Single(Function(t) t.Multiline)
            Dim type = Sub(line As String)
                           commandLine.Text = line
                           GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(commandLine, {New KeyEventArgs(Keys.Enter)})
                       End Sub
            ' 001-81's check on the sample (no attribute database) shows a message box; "exit" typed then is refused.
            Dim typable As Boolean
            Using d = Dialogs.Working(Of Form)(Sub(box)
                                                   typable = w.Enabled
                                                   type("exit")
                                                   box.DialogResult = DialogResult.OK
                                               End Sub)
                w.Shell.Run("StringerAttributeManager.IsDatabaseSetup")
                Assert.Equal({"Database Not Setup"}, d.Captions)
            End Using
            Assert.True(typable)
            Assert.Contains("> exit" & vbCrLf & "*Refused: a dialog box waits; answer it first*", pane.Text)
            Assert.True(w.Visible)
            ' A missing argument is asked for while the keys are in the output pane: the command line has them.
            pane.Focus()
            Dim focused As Boolean
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       t.Stop()
                                       focused = commandLine.Focused
                                       type("")
                                   End Sub
                t.Start()
                w.Shell.Run("BELVETECUtilities.rebuildBELVETECSurfaceFromFile")
            End Using
            Assert.True(focused)
            Assert.EndsWith("*Cancel*" & vbCrLf, pane.Text)
        Finally
            CloseFormsAndDelete(dir)
        End Try
    End Sub

    ''' <summary>001-77 HEC-RAS GeoTIFF typed at the host in a new session: the lists that the call fills are the host's
    ''' own, and the viewer's offsets come from the data folder's modelViewer.dat (1000, 5027).</summary>
    <Fact>
    Public Sub Job001_77_HecRasOutputTypedAtTheHostGivesNaturalsLevelsInPlace()
        Dim dir = CopySample()
        Dim out As New Text.StringBuilder()
        Try
            modelViewerSuite.BELVETECVisLocalMVSettings.XTransform = -9999 : modelViewerSuite.BELVETECVisLocalMVSettings.YTransform = 0
            Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s)}
            shell.Open(Path.Combine(dir, "sample.dwgtxt"), Path.Combine(dir, "sample.project"))
            Dim tif = Path.Combine(dir, "natural.tif")
            Assert.True(shell.Run("BELVETECUtilities.HecRasOutput NATURAL """" - 0,0 10,10 5 - """ & tif & """"))
            ' The viewer's (0, 10) is (1000, 5037). NATURAL's triangle (990,4990,99.5) (990,5045,100.1) (1030,5035,99)
            ' holds z = 99.5 - 0.024773 (x - 990) + 0.010909 (y - 4990): 99.765 there, 99.5866 at (1005, 5032).
            Assert.Equal({"5", "0.0000000000", "0.0000000000", "-5", "1000", "5037"}, File.ReadAllLines(Path.ChangeExtension(tif, "tfw")))
            Using image = BitMiracle.LibTiff.Classic.Tiff.Open(tif, "r")
                Dim row(7) As Byte
                image.ReadScanline(row, 0)
                Assert.Equal(99.765, BitConverter.ToSingle(row, 0), 3)
                image.ReadScanline(row, 1)
                Assert.Equal(99.5866, BitConverter.ToSingle(row, 4), 3)
            End Using
        Finally
            CloseFormsAndDelete(dir)
        End Try
    End Sub

    ''' <summary>A control of a plug-in form, by its name.</summary>
    Private Shared Function Find(Of T As Control)(f As Form, name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>001-69 COGO Point Setout as a user runs it on the sample: road MC02 given a base layer in the road-design
    ''' program (a line of the test's own copy of the project), the subgrade manager opened from the host on a new sub
    ''' model, and Setout with a code set made in its own code set editor (001-40).</summary>
    <Fact>
    Public Sub Host_SubgradeSetoutMakesACodedPointAtEachLayerCorner()
        Dim dir = CopySample()
        File.AppendAllLines(Path.Combine(dir, "sample.project"), {"LAYER MC02 L2 R2 0.3 BASE"})
        Dim out As New Text.StringBuilder()
        Try
            Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s)}
            shell.Open(Path.Combine(dir, "sample.dwgtxt"), Path.Combine(dir, "sample.project"))
            Dim before = modelViewerSuite.BELVETECCogoPointManager.pointList.Count
            ' Create Sub Model keeps its defaults (the total model on NATURAL); Setout keeps code SUB with the suffix.
            Using d = Dialogs.Working(Of Form)(
                    Sub(f)
                        Select Case f.GetType().Name
                            Case "AJEBfrmSubExportCogoPoints"
                                Find(Of Button)(f, "btnEditCodeStyleTables").PerformClick()
                                Find(Of Button)(f, "btnCreatePoint").PerformClick()
                            Case "AJEBfrmCodeSetTable"
                                Find(Of Button)(f, "btnAdd").PerformClick()
                                Find(Of TextBox)(f, "txtName").Text = "Subgrade"
                                Find(Of ComboBox)(f, "cboDefaultFormat").SelectedIndex = 0
                                Find(Of Button)(f, "btnClose").PerformClick()
                            Case Else
                                f.DialogResult = DialogResult.OK
                        End Select
                    End Sub)
                Assert.True(shell.Run("AJEBfrmSubgradeEditor"))
                Dim viewer = Application.OpenForms.OfType(Of modelViewerSuite.AJEBfrmSubgradeEditor)().Single()
                Dim items = Find(Of Ribbon)(viewer, "Ribbon1").Tabs.SelectMany(Function(t) t.Panels).SelectMany(Function(p) p.Items).ToList()
                items.First(Function(i) i.Text = "Create Sub Model").PerformClick()
                items.First(Function(i) i.Text = "COGO Point Setout").PerformClick()
                Assert.Equal({"Create Sub Model", "Create Cogo Points", " Code Sets"}, d.Captions)
            End Using
            ' A point at each of the layer's bottom corners at MC02's five sections, 0.3 under L2 and R2 (3.5 m either
            ' side at -3 %): at chainage 0, 100 - 0.105 - 0.3.
            Dim made = modelViewerSuite.BELVETECCogoPointManager.pointList.Skip(before).Select(Function(p) p.pointDetails).ToList()
            Assert.Equal(10, made.Count)
            Assert.Equal({"SUB-L2", "SUB-R2"}, made.Select(Function(p) p.code).Distinct().OrderBy(Function(c) c))
            Dim corner = made.Single(Function(p) p.code = "SUB-L2" AndAlso Math.Abs(p.X - 1000) < 0.001)
            Assert.Equal({5023.5, 99.595}, {Math.Round(corner.Y, 3), Math.Round(corner.Z, 3)})
        Finally
            CloseFormsAndDelete(dir)
        End Try
    End Sub

    ''' <summary>001-79 / 001-81 as a user runs them: the attribute database set up (001-80) in one host session on a
    ''' copy of the sample, then a new host session on the same drawing, and the attribute jobs typed there.</summary>
    <Fact>
    Public Sub Host_AttributeJobsRunInANewSessionOnTheSetUpDrawing()
        Dim dir = CopySample()
        Dim out As New Text.StringBuilder()
        Dim drawing = Path.Combine(dir, "sample.dwgtxt"), project = Path.Combine(dir, "sample.project")
        Try
            Dim first As New Host.Shell With {.Output = Sub(s) out.Append(s)}
            first.Open(drawing, project)
            ' 001-80: table Kerbs made in the schema editor, codes KB* mapped to it, then the project settings' OK (the
            ' input boxes answered with the table's and the map's names).
            Using typist As New Dialogs("Kerbs", "Kerb codes")
                Using editor As New modelViewerSuite.frmStringerSchemaEditor()
                    editor.Show()
                    Find(Of Button)(editor, "btnAddTable").PerformClick()
                    Find(Of DataGridView)(editor, "dgvColumns").Rows.Add("Type", "TEXT", "", "barrier", "None")
                    Find(Of Button)(editor, "btnSaveTable").PerformClick()
                End Using
                Using codeMap As New modelViewerSuite.frmStringerAttributesObjectCodeMap(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\CogoPointObjectMapping.json")
                    codeMap.Show()
                    Find(Of Button)(codeMap, "btnAddTable").PerformClick()
                    Find(Of DataGridView)(codeMap, "dgvCodeMap").Rows.Add("KB*", "Kerbs")
                    Find(Of Button)(codeMap, "btnOK").PerformClick()
                End Using
                Using settings As New modelViewerSuite.frmStringerAttributesProjectSettings()
                    settings.Show()
                    Find(Of Button)(settings, "btnOK").PerformClick()
                End Using
            End Using
            first.Save()

            ' A new session: the plug-in as a new host process starts it, with no data folder read and no attribute
            ' project yet; opening the drawing has it load them.
            modelViewerSuite.BELVETECCogoPointManager.currentDataFolder = ""
            modelViewerSuite.StringerAttributeManager.ProjectSettings = Nothing
            Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s)}
            shell.Open(drawing, project)
            Dim backup = Path.Combine(dir, "backup.db")
            shell.Run("StringerAttributeManager.BackupDatabase """ & backup & """")
            Assert.True(File.Exists(backup), out.ToString())

            ' 001-79: the table viewer lists the five kerb points' records; point 1's type is edited in its grid.
            Assert.True(shell.Run("frmStringerAttributesTableViewer"))
            Using viewer = Application.OpenForms.OfType(Of modelViewerSuite.frmStringerAttributesTableViewer)().Single()
                Assert.Equal("Kerbs", Find(Of ComboBox)(viewer, "cboTables").Text)
                Dim rows = Find(Of DataGridView)(viewer, "dgvTable").Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
                Assert.Equal({"1", "2", "3", "4", "5"}, rows.Select(Function(r) CStr(r.Cells("PointNumber").Value)).OrderBy(Function(n) n))
                Assert.All(rows, Sub(r) Assert.Equal("barrier", CStr(r.Cells("Type").Value)))
                rows.Single(Function(r) CStr(r.Cells("PointNumber").Value) = "1").Cells("Type").Value = "flush"
            End Using

            ' 001-81: the records go to the points' blocks as XData; an edit there comes back to the database.
            shell.Run("StringerAttributeManager.SyncToXData")
            Dim point1 = modelViewerSuite.BELVETECCogoPointManager.pointList.Single(Function(p) p.pointNumber = 1)
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Using tr = db.TransactionManager.StartTransaction()
                Dim block = DirectCast(tr.GetObject(point1.objectIDBlock, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.Entity)
                Dim values = block.GetXDataForApplication("Kerbs")?.AsArray().Select(Function(v) CStr(v.Value)).ToList()
                Assert.True(values IsNot Nothing, out.ToString())
                Assert.Equal("flush", values(values.IndexOf("Type") + 1))
                values(values.IndexOf("Type") + 1) = "mountable"
                block.XData = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(values.Select(Function(v, i) New Autodesk.AutoCAD.DatabaseServices.TypedValue(If(i = 0, 1001, 1000), v)).ToArray())
                tr.Commit()
            End Using
            shell.Run("StringerAttributeManager.SyncFromXData")
            Dim shp = Path.Combine(dir, "export.shp")
            Using g As New Dialogs()
                shell.Run("StringerAttributeManager.ExportSHPByTable """ & shp & """")
            End Using
            Dim feature = NetTopologySuite.IO.Esri.Shapefile.ReadAllFeatures(Path.Combine(dir, "export_Kerbs_Points.shp")).Single(Function(f) f.Geometry.Coordinate.X = 1000)
            Assert.Equal(5004.0, feature.Geometry.Coordinate.Y)
            Assert.Equal({"mountable", "Kerbs"}, {CStr(feature.Attributes("Type")), CStr(feature.Attributes("DBTable"))})

            ' The backup restored: a table's CSV export and the points' own properties have the set-up's values again.
            shell.Run("StringerAttributeManager.RestoreDatabase """ & backup & """")
            Dim csv = Path.Combine(dir, "kerbs.csv")
            shell.Run("StringerAttributeManager.ExportAttributesToCSV Kerbs """ & csv & """")
            Dim lines = File.ReadAllLines(csv), type = lines(0).Split(","c).ToList().IndexOf("Type")
            Assert.Equal(Enumerable.Repeat("barrier", 5), lines.Skip(1).Select(Function(l) l.Split(","c)(type)))
            shell.Run("StringerAttributeManager.UpdateAllCogoPointProperties")
            Assert.Equal("barrier", point1.style.returnPropertyValue("Type"))
        Finally
            modelViewerSuite.StringerAttributeManager.ProjectSettings = Nothing
            CloseFormsAndDelete(dir)
        End Try
    End Sub

End Class
