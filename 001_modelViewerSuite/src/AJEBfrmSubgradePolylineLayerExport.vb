' Dialog that collects a prefix, suffix, four item choices and a separator for subgrade polyline
' layer export, and hands them to the caller as a SubgradeLayerExportStyle. On load it restores
' the last values from a pipe-delimited settings file. Clicking export builds the style, clears
' Cancelled, writes the values back and closes, so callers read Cancelled and Style after the form
' closes.
Imports ardLibraries

Public Class AJEBfrmSubgradePolylineLayerExport
    ''' <summary>
    ''' Stays True unless the export button is clicked, so closing the form any other way reads as
    ''' cancelled.
    ''' </summary>
    Public Cancelled As Boolean = True
    Public Style As SubgradeLayerExportStyle
    Private Sub btnExportPolylines_Click(sender As Object, e As EventArgs) Handles btnExportPolylines.Click
        Cancelled = False
        Style = New SubgradeLayerExportStyle(txtPrefix.Text, txtSuffix.Text, cboItem1.Text, cboItem2.Text, cboItem3.Text, cboItem4.Text, txtSeperator.Text)
        SaveSettings()
        Me.Close()
    End Sub
    Private Sub SaveSettings()
        Dim path = zdat.filePaths.datafolder + "SubgradeLayerExportSettings.dat"
        ' Fields are joined with "|" in the order LoadSettings reads them; a "|" typed into any
        ' field changes the split count, and the saved file is then skipped on the next load.
        Dim savestring = $"{txtPrefix.Text}|{txtSuffix.Text}|{cboItem1.Text}|{cboItem2.Text}|{cboItem3.Text}|{cboItem4.Text}|{txtSeperator.Text}"
        Try
            IO.File.WriteAllText(path, savestring)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub LoadSettings()
        Dim path = zdat.filePaths.datafolder + "SubgradeLayerExportSettings.dat"
        If IO.File.Exists(path) Then
            Try
                Dim value = IO.File.ReadAllText(path)
                Dim values = value.Split("|"c)
                ' Only an exact seven-part split is applied; otherwise the controls keep their
                ' designer values.
                If values.Length = 7 Then
                    txtPrefix.Text = values(0)
                    txtSuffix.Text = values(1)
                    cboItem1.Text = values(2)
                    cboItem2.Text = values(3)
                    cboItem3.Text = values(4)
                    cboItem4.Text = values(5)
                    txtSeperator.Text = values(6)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub AJEBfrmSubgradePolylineLayerExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()
    End Sub
End Class
