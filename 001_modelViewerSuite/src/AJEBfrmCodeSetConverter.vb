' Edits two-column code conversion tables kept as CSV files in a "Code Set Conversion" subfolder
' of the common folder. On load the combo box lists the folder's files without their extension,
' and the first table is shown in the grid. Choosing another entry reloads the grid from that
' file. Rows come from an imported CSV, from the codes of a chosen code set (with empty targets),
' or from two typed codes. Saving writes the rows back to the file named by the combo box text.
Imports ardLibraries
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Public Class AJEBfrmCodeSetConverter

    ''' <summary>
    ''' Stays True until Load finishes, so setting the combo box during startup does not trigger a
    ''' second loadFile through SelectedIndexChanged.
    ''' </summary>
    Dim loading As Boolean = True
    Dim conversionTableDirectory As String = ""
    Private Sub AJEBfrmCodeSetConverter_Load(sender As Object, e As EventArgs) Handles Me.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)

        ' The trailing backslash matters because file names are appended to this path by plain
        ' concatenation.
        conversionTableDirectory = zdat.filePaths.commonFolder & "Code Set Conversion\"

        LoadConversionTables()
        If cboConversionFile.Items.Count > 0 Then
            loadFile(cboConversionFile.Items(0))
            cboConversionFile.Text = cboConversionFile.Items(0)
        End If
        loading = False
    End Sub

    ''' <summary>
    ''' Each parsed record adds one grid row holding its first two fields; any later fields are
    ''' ignored, and lines the parser rejects as malformed are skipped.
    ''' </summary>
    Private Sub importCSVFile(filename As String)
        Using MyReader As New TextFieldParser(filename)
            MyReader.TextFieldType = FieldType.Delimited
            MyReader.SetDelimiters(",")
            While Not MyReader.EndOfData

                Try
                    Dim currentRow As String() = MyReader.ReadFields()
                    ' The placeholder passed to Rows.Add only creates the row; both cells are
                    ' overwritten just below.
                    dgvCodeConversion.Rows.Add("Blank")
                    With dgvCodeConversion.Rows(dgvCodeConversion.RowCount - 1)
                        .Cells(0).Value = currentRow(0)
                        .Cells(1).Value = currentRow(1)
                    End With

                Catch ex As MalformedLineException
                End Try
            End While
        End Using
    End Sub
    Private Sub addCodeSetTable()
        Dim frm As New AJEBfrmSelectCodeSetTable()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)
        ' The table is extended only when a code set name was chosen and the dialog was not
        ' cancelled.
        If frm.cboCodeSets.Text <> "" And frm.cancelled = False Then
            Dim newCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(frm.cboCodeSets.Text)
            If newCodeSet IsNot Nothing Then
                For Each codeEntry As BELVETECPointCodeSetEntry In newCodeSet.codeList
                    dgvCodeConversion.Rows.Add("Blank")
                    With dgvCodeConversion.Rows(dgvCodeConversion.RowCount - 1)
                        ' Asterisks are stripped from each code, and the target cell is left empty
                        ' for the user to fill in.
                        .Cells(0).Value = codeEntry.code.Replace("*", "")
                        .Cells(1).Value = ""
                    End With
                Next

            End If

        End If
    End Sub

    Private Sub btnClearTable_Click(sender As Object, e As EventArgs) Handles btnClearTable.Click
        Dim res As Integer = MessageBox.Show("Are you sure you want to clear table?", "Clear Table", MessageBoxButtons.YesNo)
        If res = DialogResult.Yes Then
            dgvCodeConversion.Rows.Clear()
        End If
    End Sub

    Private Sub btnAddCodeSet_Click(sender As Object, e As EventArgs) Handles btnAddCodeSet.Click
        addCodeSetTable()

    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        OpenFileDialog1.Filter = "CSV Files (*.csv*)|*.csv"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Try
                importCSVFile(OpenFileDialog1.FileName)
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub btnCodeConversion_Click(sender As Object, e As EventArgs) Handles btnCodeConversion.Click
        Dim t1 As String = InputBox("Enter Code 1:")
        Dim t2 As String = InputBox("Enter Code 2:")
        dgvCodeConversion.Rows.Add("Blank")
        With dgvCodeConversion.Rows(dgvCodeConversion.RowCount - 1)
            .Cells(0).Value = t1
            .Cells(1).Value = t2
        End With

    End Sub
    ''' <summary>
    ''' Rebuilds the combo box from every file in the conversion folder; if the folder cannot be
    ''' read, the exception is swallowed.
    ''' </summary>
    Public Sub LoadConversionTables()

        Try
            Dim m_WkDir As String = conversionTableDirectory

            Dim fileEntries() As IO.FileInfo
            Dim FileEntry As IO.FileInfo


            Dim m_aDir As New IO.DirectoryInfo(m_WkDir)
            fileEntries = m_aDir.GetFiles
            Dim i As Integer = 0
            cboConversionFile.Items.Clear()

            For Each FileEntry In fileEntries
                If FileEntry.Name.Length > 4 Then
                    ' Drops the last four characters, which assumes a ".csv" extension, so
                    ' "Survey.csv" becomes "Survey"; names of four characters or fewer are
                    ' skipped.
                    cboConversionFile.Items.Add(FileEntry.Name.ToString.Substring(0, FileEntry.Name.ToString.Length - 4))
                End If

            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub loadFile(name As String)
        Dim filename As String = conversionTableDirectory & name & ".csv"
        ' The grid is cleared even when the file does not exist, so a new table name shows an
        ' empty grid.
        dgvCodeConversion.Rows.Clear()
        If System.IO.File.Exists(filename) Then
            importCSVFile(filename)

        End If
    End Sub



    Private Sub saveFile(Optional displayMSG As Boolean = True)

        If Directory.Exists(conversionTableDirectory) Then
            If cboConversionFile.Text <> "" Then
                Dim filename As String = conversionTableDirectory & cboConversionFile.Text & ".csv"
                ' The StreamWriter overwrites any existing file of the same name.
                Dim writer As New System.IO.StreamWriter(filename)


                For Each r As DataGridViewRow In dgvCodeConversion.Rows
                    ' Rows with an empty or unset code are not written, which leaves out the
                    ' grid's blank entry row.
                    If r.Cells(0).Value <> "" Then

                        writer.WriteLine(r.Cells(0).Value & "," & r.Cells(1).Value)

                    End If
                Next

                writer.Close()
                If displayMSG = True Then
                    MessageBox.Show("File saved.", "Code Set Converter")
                End If
            End If
        End If

    End Sub
    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        saveFile(True)
    End Sub

    ''' <summary>
    ''' After startup, picking a table replaces the grid contents with that table's file.
    ''' </summary>
    Private Sub cboConversionFile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboConversionFile.SelectedIndexChanged
        If loading = False Then
            loadFile(cboConversionFile.Text)
        End If

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim res As Integer = MessageBox.Show("Are you sure you want to delete table?", "Delete Table", MessageBoxButtons.YesNo)
        If res = DialogResult.Yes Then
            Dim filename As String = conversionTableDirectory & cboConversionFile.Text & ".csv"
            If File.Exists(filename) Then
                File.Delete(filename)
                cboConversionFile.Text = ""

                dgvCodeConversion.Rows.Clear()
                LoadConversionTables()
                Try
                    ' The Try covers the case where no tables remain after the deletion.
                    cboConversionFile.Text = cboConversionFile.Items(0)
                Catch ex As Exception

                End Try
            End If

        End If
    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim t1 As String = InputBox("Enter Conversion Table Name:")
        dgvCodeConversion.Rows.Clear()
        ' Items.Add returns the new index, and setting SelectedIndex fires SelectedIndexChanged;
        ' loadFile then clears the grid because the file does not exist yet.
        cboConversionFile.SelectedIndex = cboConversionFile.Items.Add(t1)
        ' Writes the new, empty table to disk without a message, so LoadConversionTables finds it
        ' on the next line.
        saveFile(False)
        LoadConversionTables()
        cboConversionFile.Text = t1
    End Sub
End Class
