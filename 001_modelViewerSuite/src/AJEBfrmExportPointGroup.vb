' Dialog that exports a chosen point group to a file in a chosen point file format. On load it
' fills both lists, picks the first format and the project's default group. Export resolves both
' selections by their displayed text, asks for a path, writes the file and opens it through the
' shell. Format editing runs modally, so the format list can be refilled and the prior choice
' restored once the editor closes.
Option Explicit On

Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports ardLibraries

Public Class AJEBfrmExportPointGroup
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub AJEBfrmExportPointGroup_Load(sender As Object, e As EventArgs) Handles Me.Load

        RescaleButtonImages(Me)
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, False)
        BELVETECCogoPointUtilities.populateFileFormats(cboFormat, False)

        ' Guards against an empty format list, which would otherwise throw on Items(0).
        If cboFormat.Items.Count > 0 Then
            cboFormat.Text = cboFormat.Items.Item(0).ToString
        End If
        cboPointGroups.Text = mellavikProjectStylesDefault.GetDefaultPointGroup
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click

        Dim selPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(cboPointGroups.Text)
        Dim selFileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(cboFormat.Text)
        ' If either name matches nothing, nothing happens and the form stays open so the user can
        ' correct the choice.
        If selPointGroup IsNot Nothing And selFileFormat IsNot Nothing Then

            SaveFileDialog1.Filter = ("Point File|*." & selFileFormat.fileExtension)
            SaveFileDialog1.Title = ("Export Point File")

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                If selPointGroup IsNot Nothing And selFileFormat IsNot Nothing Then
                    selFileFormat.exportPointFile(selPointGroup, SaveFileDialog1.FileName, True)
                    Dim myProcess As New System.Diagnostics.ProcessStartInfo With {
                        .FileName = SaveFileDialog1.FileName,
                        .UseShellExecute = True
                    }
                    ' UseShellExecute lets the operating system open the exported file in whatever
                    ' application is associated with its extension.
                    Process.Start(myProcess)
                End If
            End If
            ' Closes whether the save dialog was confirmed or cancelled.
            Me.Close()
        End If

    End Sub

    Private Sub btnEditFileFormats_Click(sender As Object, e As EventArgs) Handles btnEditFileFormats.Click

        Dim prevString As String = cboFormat.Text
        Dim qForm As New AJEBfrmPointFileFormat
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(qForm)

        BELVETECCogoPointUtilities.populateFileFormats(cboFormat, False)

        Try
            ' Keeps the user's previous format if it still exists after editing; otherwise falls
            ' back to the first entry, and an empty list ends in the Catch, leaving the text
            ' unchanged.
            If cboFormat.Items.Contains(prevString) Then
                cboFormat.Text = prevString
            Else
                cboFormat.Text = cboFormat.Items(0).text
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEditPointGroups_Click(sender As Object, e As EventArgs) Handles btnEditPointGroups.Click
        Dim qForm As New AJEBfrmCogoPointGroups
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(qForm)
    End Sub
End Class
