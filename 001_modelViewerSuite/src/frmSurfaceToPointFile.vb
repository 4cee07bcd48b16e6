' Dialog that exports a surface's points to a point file in a chosen format. On load it reads the
' point-format, point-style, point-group and code-list data, fills the format and surface combo
' boxes, and preselects defaultSurface when one is given. The export click asks for a file name
' and passes the surface name, the path and the format to the export routine.
Imports System.IO
Imports ardLibraries.modPublics

Public Class frmSurfaceToPointFile

    Private defaultSurface As String
    Public Sub New(Optional defaultSurface As String = "")
        InitializeComponent()

        Me.defaultSurface = defaultSurface

    End Sub
    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        Try


            ' With no format chosen, nothing happens and the form stays open.
            If Me.cboFileFormat.Text <> "" Then
                Dim fileFormat = BELVETECPointFileFormatManager.returnFileFormat(Me.cboFileFormat.Text)

                Me.SaveFileDialog1.Title = "Export Point File"

                Dim defaultExt = "." & fileFormat.fileExtension


                ' The filter is set only when the format has an extension; for "csv" it reads
                ' "Point File (*.csv*)|*.csv".
                If fileFormat.fileExtension <> "" Then

                    Me.SaveFileDialog1.DefaultExt = defaultExt
                    Me.SaveFileDialog1.Filter = "Point File (*" & defaultExt & "*)|*" & defaultExt

                End If

                If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then

                    Call BELVETECSurfaceUtilities.outputPointFileFromSurface(Me.cboSurface.Text, Me.SaveFileDialog1.FileName, fileFormat)


                End If


                ' Runs whether the save dialog was confirmed or cancelled.
                Me.Close()
            End If


        Catch ex As Exception

        End Try

    End Sub
    Private Sub frmSurfaceToPointFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call BELVETECPointFileFormatManager.read()

        Call BELVETECCogoPointStyleManager.read(False)

        ' The file names are appended to datafolder as they stand, so that path must end with a
        ' separator.
        Call BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)

        Call BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")

        Call BELVETECCogoPointUtilities.populateFileFormats(Me.cboFileFormat, False)

        Call LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(Me.cboSurface, False)

        ' Set after the surface list is filled, so the given name sits over the loaded entries.
        If Me.defaultSurface <> "" Then

            Me.cboSurface.Text = Me.defaultSurface

        End If


    End Sub
End Class
