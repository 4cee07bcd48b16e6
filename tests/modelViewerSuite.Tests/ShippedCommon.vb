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
        ' The ribbon's icon folder is fixed from the common folder set when its class is first used (in another test).
        modelViewerSuite.BELVETECVisRibbon.ImagePath = common & "Visualisation/Ribbon/"
    End Sub
End Module
