' The check of stubs/Host: its command dispatch on the sample drawing and project.
Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class HostTests

    <Fact>
    Public Sub Host_DispatchesEntryPointsAndListsTheRest()
        Dim dir = Path.Combine(Path.GetTempPath(), "host-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each f In Directory.GetFiles(Path.Combine(AppContext.BaseDirectory, "sample"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Dim out As New Text.StringBuilder()
        Dim shell As New Host.Shell With {.Output = Sub(s) out.Append(s), .ReadLine = Function(m) Nothing}
        Dim console0 = Console.Out
        Try
            shell.Open(Path.Combine(dir, "sample.dwgtxt"), Path.Combine(dir, "sample.project"))
            Assert.True(Directory.Exists(Path.Combine(dir, "data")))

            Assert.False(shell.Run("NOSUCHCOMMAND 1 2"))
            Assert.Contains("Unknown command NOSUCHCOMMAND", out.ToString())
            Assert.Contains("arduv7AJEBCOGOPointGroups", out.ToString())
            Assert.Contains("BELVETECStringTheoryLoader.", out.ToString())

            ' AJEBfrmRecoverPoints (001-36) is in the build: the host opens it modeless, owned by nothing here.
            Assert.True(shell.Run("AJEBfrmRecoverPoints"))
            Dim form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "AJEBfrmRecoverPoints")
            form.Close()

            shell.Save()
            Assert.StartsWith("CADSTANDIN", File.ReadAllLines(Path.Combine(dir, "sample.dwgtxt"))(0))
        Finally
            Console.SetOut(console0)
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
