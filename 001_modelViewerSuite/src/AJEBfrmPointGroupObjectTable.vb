' Edits a table that links point codes to 3D model files and PNG cut-out images, with one grid row
' per code. On load the form is rescaled and translated, then BELVETECPointToObjectMVManager reads
' the stored table and fills dgvCodeList. Grid edits are copied back with setFromForm before each
' write. Close saves to the data folder, and Set As saves to the common Visualisation folder.
Imports ardLibraries
Imports ardLibraries.modPublics
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Autodesk.AutoCAD.ApplicationServices
Imports TermReplacer
Imports System.Security.Cryptography

Public Class AJEBfrmPointGroupObjectTable

    Private Sub grpDetails_Enter(sender As Object, e As EventArgs) Handles grpDetails.Enter

    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so nothing is added then. The new row gets
    ''' eleven cells: the code, empty text cells, "..." in button columns 3 and 8, and "1" in the
    ''' scale-like columns 4–6, 9 and 10.
    ''' </summary>
    Private Sub btnAddCodeEntry_Click(sender As Object, e As EventArgs) Handles btnAddCodeEntry.Click
        Dim st As String = InputBox("Enter Code:")
        If st <> "" Then
            dgvCodeList.Rows.Add("Blank")
            With dgvCodeList.Rows(dgvCodeList.RowCount - 1)
                .Cells(0).Value = st
                .Cells(1).Value = ""
                .Cells(2).Value = ""
                .Cells(3).Value = "..."
                .Cells(4).Value = "1"
                .Cells(5).Value = "1"
                .Cells(6).Value = "1"
                .Cells(7).Value = ""
                .Cells(8).Value = "..."
                .Cells(9).Value = "1"
                .Cells(10).Value = "1"
            End With
        End If
    End Sub

    ''' <summary>
    ''' read must run before setToForm so the grid shows the freshly loaded table rather than
    ''' whatever the manager held before.
    ''' </summary>
    Private Sub AJEBfrmPointGroupObjectTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)
        BELVETECPointToObjectMVManager.read()
        BELVETECPointToObjectMVManager.setToForm(dgvCodeList)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' setFromForm runs first so that write stores the grid as it stands now, including unsaved
        ' edits and deletions.
        BELVETECPointToObjectMVManager.setFromForm(dgvCodeList)
        BELVETECPointToObjectMVManager.write(zdat.filePaths.datafolder & "\pointsToObjects.dat")
        Me.Close()
    End Sub

    Private Sub btnSetAs_Click(sender As Object, e As EventArgs) Handles btnSetAs.Click
        ' The dialog result is converted to an integer and then held as a string. It still matches
        ' vbYes because DialogResult.Yes and vbYes share the value 6.
        Dim st As String = CInt(MessageBox.Show("Are you sure you want to the current table as default?", "Set As Default", MessageBoxButtons.YesNo))
        If st = vbYes Then
            BELVETECPointToObjectMVManager.setFromForm(dgvCodeList)
            BELVETECPointToObjectMVManager.write(zdat.filePaths.commonFolder & "Visualisation\pointsToObjects.dat")
        End If
    End Sub

    Private Sub btnDeleteCodeEntry_Click(sender As Object, e As EventArgs) Handles btnDeleteCodeEntry.Click
        ' The answer is handled the same way as in btnSetAs_Click, comparing against vbYes.
        Dim st As String = CInt(MessageBox.Show("Are you sure you want to delete selected entries?", "Delete Entries", MessageBoxButtons.YesNo))
        If st = vbYes Then
            For Each r As DataGridViewRow In dgvCodeList.SelectedRows
                dgvCodeList.Rows.Remove(r)
            Next
        End If
        ' This runs whether or not rows were removed, so the manager always mirrors the grid.
        ' Nothing reaches disk until Close or Set As writes it.
        BELVETECPointToObjectMVManager.setFromForm(dgvCodeList)
    End Sub

    ''' <summary>
    ''' A click on column 3 picks a 3D model, and a click on column 8 picks a PNG cut-out. Requiring
    ''' RowIndex &gt;= 0 ignores header clicks, which report -1.
    ''' </summary>
    Private Sub dgvCodeList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCodeList.CellClick
        Dim localMVs As Boolean
        Dim runLocal As String
        If e.ColumnIndex = 3 AndAlso e.RowIndex >= 0 Then
            ' Only AutoCAD runtime exceptions are swallowed here, leaving the row unchanged. Any
            ' other exception propagates.
            Try
                ' RunLocally decides whether the model browser starts in the local data folder or
                ' the shared common folder.
                If BELVETECVisLocalMVSettings.RunLocally Then
                    runLocal = zdat.filePaths.datafolder & "Visualisation\Objects"
                Else
                    runLocal = zdat.filePaths.commonFolder & "Visualisation\Objects"
                End If
                Dim dataFileString As String
                Dim scaleX As Double
                Dim scaleY As Double
                Dim scaleZ As Double
                Call BELVETECUtilities.open3dModelFile(localMVs, dataFileString, scaleX, scaleY, scaleZ, runLocal)
                ' The row changes only when localMVs is False after the call. Cell 2 receives the
                ' returned file string, and cells 4, 5 and 6 receive the X, Y and Z scales.
                If localMVs = False Then
                    dgvCodeList.Rows(e.RowIndex).Cells(2).Value = dataFileString
                    dgvCodeList.Rows(e.RowIndex).Cells(4).Value = scaleX
                    dgvCodeList.Rows(e.RowIndex).Cells(5).Value = scaleY
                    dgvCodeList.Rows(e.RowIndex).Cells(6).Value = scaleZ

                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        End If
        If e.ColumnIndex = 8 AndAlso e.RowIndex >= 0 Then
            Try

                Dim runLocalCutOut As String
                If BELVETECVisLocalMVSettings.RunLocally Then
                    runLocalCutOut = zdat.filePaths.datafolder & "Visualisation\Cut-outs"
                Else
                    runLocalCutOut = zdat.filePaths.commonFolder & "Visualisation\Cut-outs"
                End If
                ' Clearing FileName stops the previous pick from being preselected.
                ' RestoreDirectory puts the working directory back after the dialog closes.
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.InitialDirectory = runLocalCutOut
                OpenFileDialog1.Filter = "PNG |*.png"
                OpenFileDialog1.Title = "Import Image"
                OpenFileDialog1.RestoreDirectory = True
                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' The full chosen path goes into cell 7, the text column beside the column 8
                    ' button.
                    dgvCodeList.Rows(e.RowIndex).Cells(7).Value = OpenFileDialog1.FileName
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Appends one row per entry of a code set chosen in a modal dialog, using the same defaults as
    ''' a manual add. Existing rows are not checked, so repeated codes can appear.
    ''' </summary>
    Private Sub btnStringerSTBImport_Click(sender As Object, e As EventArgs) Handles btnStringerSTBImport.Click
        Dim st As String = CInt(MessageBox.Show("Are you sure you want to populate entries by referencing a Code Set?", "Code Set", MessageBoxButtons.YesNo))
        If st = vbYes Then
            Dim f As New AJEBfrmSelectCodeSetTable
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
            ' An empty combo text means no code set was chosen. A name that returnCodeSet cannot
            ' resolve comes back as Nothing, and in both cases no rows are added.
            If f.cboCodeSets.Text <> "" Then
                Dim cs As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(f.cboCodeSets.Text)
                If cs IsNot Nothing Then
                    For Each csp As BELVETECPointCodeSetEntry In cs.codeList
                        dgvCodeList.Rows.Add()
                        With dgvCodeList.Rows(dgvCodeList.RowCount - 1)
                            .Cells(0).Value = csp.code
                            .Cells(1).Value = ""
                            .Cells(2).Value = ""
                            .Cells(3).Value = "..."
                            .Cells(4).Value = "1"
                            .Cells(5).Value = "1"
                            .Cells(6).Value = "1"
                            .Cells(7).Value = ""
                            .Cells(8).Value = "..."
                            .Cells(9).Value = "1"
                            .Cells(10).Value = "1"
                        End With
                    Next
                End If
            End If
        End If

    End Sub
End Class
