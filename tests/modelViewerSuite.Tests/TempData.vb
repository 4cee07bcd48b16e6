Imports System.IO

' Test set-up: a temporary folder of the test's own holding the project's data folder (data) and common folder
' (common), and, when lines are given, a design loaded from them as the host loads its project file. Dispose drops
' the surfaces that the job made in the host, gives the common folder back to its default and deletes the folder.
Public Class TempData
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "p001-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly surfacesBefore As List(Of String) = ardLibraries.modPublics.zdat.mysurface.surfaces.Select(Function(e) e.name).ToList()

    Public Sub New(ParamArray design As String())
        Directory.CreateDirectory(Folder)
        ardLibraries.modPublics.zdat.filePaths.datafolder = Path.Combine(Folder, "data")
        ardLibraries.modPublics.zdat.filePaths.commonFolder = Path.Combine(Folder, "common")
        If design.Length > 0 Then LoadDesign(design)
    End Sub

    ''' <summary>Loads a design: the host platform's project file, written from the lines given.</summary>
    Public Sub LoadDesign(ParamArray lines As String())
        Dim project = Path.Combine(Folder, "design.project")
        File.WriteAllLines(project, lines)
        LANTERIXApi.LanterixProject.Load(project)
    End Sub

    ''' <summary>Opens the Model Viewer as the host does (New, Init, Show -> LoadModelViewer) on a site design: road
    ''' MC01 over the existing surface EXIST, and the lines given.</summary>
    Public Function OpenViewer(ParamArray more As String()) As modelViewerSuite.AJEBfrmVisualisation
        ShippedCommon.Fill()
        LoadDesign({"ALIGNMENT MC01 1 0", "V 1000 5000 100", "V 1060 5000 100.6", "V 1120 5030 101.2",
                    "SURFACE EXIST", "S 990 4990 99", "S 1130 4990 100", "S 1130 5040 101", "S 990 5040 100", "S 1060 5010 99.5",
                    "EXISTING EXIST"}.Concat(more).ToArray())
        Dim form As New modelViewerSuite.AJEBfrmVisualisation()
        form.Init()
        Using g As New Dialogs()
            form.Show()
            Windows.Forms.Application.DoEvents()
        End Using
        Return form
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ardLibraries.modPublics.zdat.mysurface.surfaces.RemoveAll(Function(e) Not surfacesBefore.Contains(e.name) AndAlso Not LANTERIXApi.LanterixProject.Surfaces.Contains(e.name))
        ardLibraries.modPublics.zdat.filePaths.commonFolder = Nothing
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

End Class

''' <summary>The Model Viewer's ribbon as the viewer tests press it.</summary>
Module ViewerRibbon
    ''' <summary>The item of a ribbon tab by its text.</summary>
    Function Item(form As modelViewerSuite.AJEBfrmVisualisation, tab As String, text As String) As Windows.Forms.RibbonItem
        Return form.Ribbon1.Tabs.First(Function(t) t.Text = tab).Panels.SelectMany(Function(p) p.Items).First(Function(x) x.Text = text)
    End Function

    ''' <summary>Line Marking > Marking Style: a new style "Broken" of 3 m lines with 9 m gaps, 0.1 wide.</summary>
    Sub AddBrokenMarkingStyle(form As modelViewerSuite.AJEBfrmVisualisation)
        Using d = Dialogs.Working(Of modelViewerSuite.AJEbfrmVisLMStyle)(Sub(f)
                                                                              f.btnAddNew.PerformClick()
                                                                              f.txtLineLength.Text = "3" : f.txtGapLength.Text = "9" : f.txtWidth.Text = "0.1"
                                                                              f.btnSave.PerformClick()
                                                                          End Sub, "Broken")
            DirectCast(Item(form, "Line Marking", "Marking Style"), Windows.Forms.RibbonButton).PerformClick()
        End Using
    End Sub
End Module
