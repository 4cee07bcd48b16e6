Imports System.IO

' Test helper: the common folder filled from the one that ships beside the plug-in, as the host example fills it
' when it opens a drawing; a file that the test wrote there first stays.
Public Module ShippedCommon
    Public Sub Fill()
        Dim common = ardLibraries.modPublics.zdat.filePaths.commonFolder
        Dim shipped = Path.Combine(Path.GetDirectoryName(GetType(modelViewerSuite.BELVETECVisRibbon).Assembly.Location), "Common")
        For Each f In Directory.GetFiles(shipped, "*", SearchOption.AllDirectories)
            Dim target = common & f.Substring(shipped.Length + 1)
            If Not File.Exists(target) Then Directory.CreateDirectory(Path.GetDirectoryName(target)) : File.Copy(f, target)
        Next
        ' The ribbon's icon folder, the viewer's style folders and settings file are fixed from the common folder set
        ' when their classes are first used (in another test); the style folders as the viewer's "Run Global" sets them.
        modelViewerSuite.BELVETECVisRibbon.ImagePath = common & "Visualisation/Ribbon/"
        modelViewerSuite.AJEBclsModelStyle.MaterialGroupsPath = common & "Visualisation\MaterialGroups.xml"
        modelViewerSuite.AJEBclsModelStyle.StylesPath = common & "Visualisation\Styles\"
        modelViewerSuite.AJEBclsModelStyle.TexturesPath = common & "Visualisation/Textures/"
        modelViewerSuite.AJEBclsModelStyle.DefaultsPath = common & "Visualisation\"
        modelViewerSuite.BELVETECVisSettings.SettingsPath = common & "Visualisation\Settings.xml"
    End Sub
End Module
