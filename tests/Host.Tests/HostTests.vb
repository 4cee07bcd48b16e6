' The check of stubs/Host: its command dispatch on the sample drawing and project.
Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class HostTests

    <Fact>
    Public Sub Host_DispatchesEntryPointsAndListsTheRest()
        Dim dir = Path.Combine(Path.GetTempPath(), "host-test-" & Guid.NewGuid().ToString("N"))
        Dim sample = Path.Combine(AppContext.BaseDirectory, "sample")
        For Each f In Directory.GetFiles(sample, "*", SearchOption.AllDirectories)
            Dim target = Path.Combine(dir, f.Substring(sample.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        Dim out As New Text.StringBuilder()
        Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s), .ReadLine = Function(m) Nothing}
        Dim console0 = Console.Out
        Try
            shell.Open(Path.Combine(dir, "sample.dwgtxt"), Path.Combine(dir, "sample.project"))
            Assert.True(Directory.Exists(Path.Combine(dir, "data")))
            Assert.Equal(5, LANTERIXApi.LanterixProject.Strings("KERB-L").X.Count)

            Assert.False(shell.Run("NOSUCHCOMMAND 1 2"))
            Assert.Contains("Unknown command NOSUCHCOMMAND", out.ToString())
            Assert.Contains("arduv7AJEBCOGOPointGroups", out.ToString())
            Assert.Contains("BELVETECStringTheoryLoader.", out.ToString())
            ' A command the plug-in sends (SendStringToExecute) goes through the same command line.
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.SendStringToExecute("NOSUCHSENT ", True, False, False)
            Assert.Contains("Unknown command NOSUCHSENT", out.ToString())

            ' AJEBfrmCogoPointCreate (001-23) is in the build: the host opens it modeless.
            Assert.True(shell.Run("AJEBfrmCogoPointCreate"))
            Assert.Contains("AJEBfrmCogoPointCreate opened.", out.ToString())
            Dim form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "AJEBfrmCogoPointCreate")
            form.Close()

            shell.Save()
            Assert.StartsWith("CADSTANDIN", File.ReadAllLines(Path.Combine(dir, "sample.dwgtxt"))(0))
        Finally
            Console.SetOut(console0)
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
