Imports System.Globalization
Imports System.IO

''' <summary>
''' The viewer's own settings: read by Program.Main from Settings.ini beside the program, with these
''' values where the file or a key is missing. Folders are given relative to the program's folder
''' and end with a separator, because the callers join file names to them by concatenation.
''' </summary>
Public Class Settings
    Public Shared RESOURCE_PATH As String = FolderOf("Resources")
    Public Shared STYLE_PATH As String = FolderOf("Styles")
    Public Shared DEFAULT_BACKGROUND_COLOUR_TOP As Color = Color.FromArgb(196, 214, 234)
    Public Shared DEFAULT_BACKGROUND_COLOUR_BOT As Color = Color.White
    ''' <summary>Size in pixels of the points drawn for labels and measurements.</summary>
    Public Shared DESIRED_RADIUS As Double = 12

    ''' <summary>
    ''' Reads KEY=VALUE lines ([sections] and lines starting with ; are skipped); Nothing reads
    ''' Settings.ini in the program's folder. Colours are HTML (#RRGGBB) or colour names.
    ''' </summary>
    Public Shared Sub LoadFromIni(iniPath As String)
        If iniPath Is Nothing Then iniPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings.ini")
        If Not File.Exists(iniPath) Then Return
        For Each line In File.ReadAllLines(iniPath)
            Dim i = line.IndexOf("="c)
            If i <= 0 OrElse line.TrimStart().StartsWith(";") Then Continue For
            Dim value = line.Substring(i + 1).Trim()
            Select Case line.Substring(0, i).Trim().ToUpperInvariant()
                Case "RESOURCE_PATH" : RESOURCE_PATH = FolderOf(value)
                Case "STYLE_PATH" : STYLE_PATH = FolderOf(value)
                Case "DEFAULT_BACKGROUND_COLOUR_TOP" : DEFAULT_BACKGROUND_COLOUR_TOP = ColorTranslator.FromHtml(value)
                Case "DEFAULT_BACKGROUND_COLOUR_BOT" : DEFAULT_BACKGROUND_COLOUR_BOT = ColorTranslator.FromHtml(value)
                Case "DESIRED_RADIUS" : DESIRED_RADIUS = Double.Parse(value, CultureInfo.InvariantCulture)
            End Select
        Next
    End Sub

    Private Shared Function FolderOf(folder As String) As String
        Dim full = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder.Replace("\"c, Path.DirectorySeparatorChar))
        Return full.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
    End Function
End Class
