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

    <Fact>
    Public Sub Host_RunsEntryPointsOnTheSampleAndListsTheRest()
        Dim dir = Path.Combine(Path.GetTempPath(), "host-test-" & Guid.NewGuid().ToString("N"))
        Dim sample = Path.Combine(AppContext.BaseDirectory, "sample")
        For Each f In Directory.GetFiles(sample, "*", SearchOption.AllDirectories)
            Dim target = Path.Combine(dir, f.Substring(sample.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        Dim out As New Text.StringBuilder()
        Dim typed As New Queue(Of String)
        Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s), .ReadLine = Function(m) If(typed.Count > 0, typed.Dequeue(), Nothing)}
        Dim console0 = Console.Out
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
            Console.SetOut(console0)
            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                f.Dispose()
            Next
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
