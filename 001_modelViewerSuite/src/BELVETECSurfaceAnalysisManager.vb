' Keeps the shared list of analysis settings for each surface, looks items up by surface name, and
' saves the whole list to dtm\surfaceAnalysis.dat in the data folder through SurfaceAnalysisIO.
Imports ardLibraries
Public Class BELVETECSurfaceAnalysisManager
    Public Shared surfaceAnalysisList As New List(Of BELVETECSurfaceAnalysisItem)
    ''' <summary>
    ''' Adds an item for a new surface or updates the existing one, then rewrites the whole file;
    ''' for an existing surface only the range list is replaced and colourScheme is not used.
    ''' </summary>
    Public Shared Sub UpdateSurfaceAnalysis(ByVal surfaceName As String, ByVal analysisList As List(Of jalvotecAnalysisRange), ByVal colourScheme As String)

        Dim curAnalysis As BELVETECSurfaceAnalysisItem =
                BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(surfaceName)

        If curAnalysis Is Nothing Then
            curAnalysis = New BELVETECSurfaceAnalysisItem(
                    surfaceName, analysisList, colourScheme)

            BELVETECSurfaceAnalysisManager.surfaceAnalysisList.Add(curAnalysis)
        Else
            curAnalysis.AnalysisList = analysisList
        End If

        BELVETECSurfaceAnalysisManager.Write()
    End Sub
    ''' <summary>
    ''' Both names go through ToUpper, so "Ground" and "GROUND" match; Nothing comes back when no
    ''' item has the name.
    ''' </summary>
    Public Shared Function GetSurfaceAnalysis(
            ByVal surfaceName As String) As BELVETECSurfaceAnalysisItem

        For Each surfaceAnalysis In BELVETECSurfaceAnalysisManager.surfaceAnalysisList

            If surfaceAnalysis.SurfaceName.ToUpper = surfaceName.ToUpper Then
                Return surfaceAnalysis
            End If

        Next

        Return Nothing
    End Function
    Public Shared Sub Write()
        Dim datFile As String = zdat.filePaths.datafolder & "dtm\surfaceAnalysis.dat"
        SurfaceAnalysisIO.Write(datFile,
                BELVETECSurfaceAnalysisManager.surfaceAnalysisList)
    End Sub
    Public Shared Sub Read()
        Dim datFile As String = zdat.filePaths.datafolder & "dtm\surfaceAnalysis.dat"
        ' Replaces the whole list: an empty list when the file is missing, Nothing if reading
        ' failed.
        BELVETECSurfaceAnalysisManager.surfaceAnalysisList =
                SurfaceAnalysisIO.Read(datFile)
    End Sub

End Class
