' Dialog for choosing a code set and a code set conversion table file. On load it fills the
' code-set combo and builds the conversion folder path under the common folder, then lists that
' folder's tables and translates the form. The editor button runs its modal dialog and then
' reloads the list, so tables added there appear without reopening this form. The caller reads
' cancelled, which only the Select button sets to False.
Imports ardLibraries
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Application

Public Class AJEBfrmSelectCodeSetConverterFile
    Public cancelled As Boolean = True

    Dim conversionTableDirectory As String = ""

    Private Sub AJEBfrmSelectCodeSetConverterFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RescaleButtonImages(Me)

        BELVETECCogoPointUtilities.populateCodeSets(cboCodeSet)

        conversionTableDirectory = zdat.filePaths.commonFolder & "Code Set Conversion\"

        Call LoadConversionTables()

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub LoadConversionTables()
        Try
            Dim dirInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(conversionTableDirectory)
            Dim fileInfo() As System.IO.FileInfo = dirInfo.GetFiles
            Dim file As System.IO.FileInfo
            Dim i As Integer = 0

            cboConversionFile.Items.Clear()
            For Each file In fileInfo
                If file.Name.Length > 4 Then
                    ' The last four characters of each name are cut off, so "Points.csv" shows as
                    ' "Points". Names of four characters or fewer are skipped.
                    cboConversionFile.Items.Add(file.Name.ToString.Substring(0, file.Name.ToString.Length - 4))
                End If
            Next
        Catch eBase As System.Exception

        End Try

        ' An exception while listing the folder leaves the combo holding only the entries added
        ' before it.
        If cboConversionFile.Items.Count > 0 Then
            cboConversionFile.Text = cboConversionFile.Items.Item(0)
        End If
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        cancelled = False

        Me.Close()
    End Sub

    Private Sub btnConversionEditor_Click(sender As Object, e As EventArgs) Handles btnConversionEditor.Click
        Dim frm As New AJEBfrmCodeSetConverter

        AcApp.ShowModalDialog(frm)

        Call LoadConversionTables()
    End Sub
End Class
