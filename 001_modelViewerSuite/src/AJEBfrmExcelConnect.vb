' Lets the user map each column of a supplied DataGridView to a place in an Excel workbook, then
' writes the grid's values there through an AJEBDGVExcelConnector. The mapping sits in dgvData,
' with one row per source column holding an include flag, header text, sheet, column letter, start
' row and the source column's Name. The user picks or creates an .xlsx path shown in lblPath, and
' the placeholder "<No File Set>" blocks any connector from being built. The create/update button
' builds the connector, calls update and tries to open the workbook, while the menu items export
' the mapping through the connector's Save or read one back with loadSettings.
Imports System.IO
Imports ardLibraries

Public Class AJEBfrmExcelConnect
    ''' <summary>
    ''' Stays Nothing until setConnector runs with a path set, so every caller checks it for Nothing
    ''' before use.
    ''' </summary>
    Public retConnector As AJEBDGVExcelConnector
    Private _curDGV As DataGridView
    ''' <summary>
    ''' Supplies default column letters by position, e.g. the third source column (ctCol 2) gets
    ''' "C".
    ''' </summary>
    Const ALPHA_BET As String = "abcdefghijklmnopqrstuvwxyz"

    Public Sub New(curDGV As DataGridView)
        InitializeComponent()
        _curDGV = curDGV
    End Sub
    ''' <summary>
    ''' Matches on the column's Name, not its header text, and returns an empty list when no column
    ''' matches.
    ''' </summary>
    Private Function getColData(colName As String) As List(Of String)
        Dim retList As New List(Of String)
        For i = 0 To _curDGV.Columns.Count - 1
            If _curDGV.Columns(i).Name = colName Then
                For j = 0 To _curDGV.Rows.Count - 1
                    retList.Add(CStr(_curDGV.Item(i, j).Value))
                Next
            End If
        Next

        Return retList
    End Function
    Private Sub setConnector()
        If lblPath.Text <> "<No File Set>" Then
            Dim colList As New List(Of ExcelConnectColumn)
            For Each row As DataGridViewRow In dgvData.Rows
                ' Cell order in dgvData: 0 include, 1 header (display only, not passed), 2 sheet,
                ' 3 column letter, 4 start row, 5 source column Name, which also looks up the
                ' data.
                Dim newCol As New ExcelConnectColumn(CBool(row.Cells(0).Value), CStr(row.Cells(2).Value), CStr(row.Cells(5).Value), CStr(row.Cells(3).Value), CInt(row.Cells(4).Value), getColData(CStr(row.Cells(5).Value)), Nothing)

                colList.Add(newCol)
            Next
            ' Unchecked rows are still added, with their include flag passed along.
            retConnector = New AJEBDGVExcelConnector(lblPath.Text, colList)
        Else
            MsgBox("No file has been specified.")
        End If
    End Sub
    Private Sub displayDGVSettings()
        Dim ctCol As Integer = 0
        For Each col As DataGridViewColumn In _curDGV.Columns
            ' The row is added with a placeholder value, then every cell is overwritten through
            ' the last row.
            dgvData.Rows.Add(New Object() {"Blank"})
            Dim curRow As DataGridViewRow = dgvData.Rows(dgvData.RowCount - 1)
            curRow.Cells(0).Value = True
            curRow.Cells(1).Value = col.HeaderText
            curRow.Cells(2).Value = "Sheet1"
            curRow.Cells(3).Value = ALPHA_BET.Substring(ctCol, 1).ToUpper
            curRow.Cells(4).Value = "1"
            curRow.Cells(5).Value = col.Name

            ctCol += 1
        Next
    End Sub
    ''' <summary>
    ''' Expects a grid name line, a record count, then five lines per record: column ID, include
    ''' flag, sheet, column letter, start row; e.g. a count of 2 reads ten lines after the header
    ''' pair.
    ''' </summary>
    Private Sub loadSettings(filePath As String)
        Dim FileReader As New StreamReader(filePath)

        ' Read only to move past it; the name is not compared with the current grid.
        Dim dgvName As String = FileReader.ReadLine
        Dim ctRowSetting As Integer = CInt(FileReader.ReadLine)
        For i = 0 To ctRowSetting - 1
            Dim colID As String = FileReader.ReadLine
            Dim doInclude As Boolean = Convert.ToBoolean(FileReader.ReadLine)
            Dim sheetName As String = FileReader.ReadLine
            Dim setColName As String = FileReader.ReadLine
            Dim setRowID As Integer = CInt(FileReader.ReadLine)

            ' A record whose ID matches no row is read but leaves the grid unchanged.
            For j = 0 To dgvData.Rows.Count - 1
                If dgvData.Rows(j).Cells(5).Value = colID Then
                    dgvData.Rows(j).Cells(0).Value = doInclude
                    dgvData.Rows(j).Cells(2).Value = sheetName
                    dgvData.Rows(j).Cells(3).Value = setColName
                    dgvData.Rows(j).Cells(4).Value = setRowID
                    dgvData.Rows(j).Cells(5).Value = colID
                End If
            Next
        Next

        FileReader.Close()
    End Sub

    Private Sub AJEBfrmExcelConnect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Scaling and form evaluation run before the rows are filled.
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)

        displayDGVSettings()
    End Sub
    Private Sub btnCreateUpdate_Click(sender As Object, e As EventArgs) Handles btnCreateUpdate.Click
        If lblPath.Text <> "<No File Set>" Then
            ' setConnector rebuilds the connector from the current rows, so edits made since the
            ' last build are included.
            setConnector()

            If retConnector IsNot Nothing Then
                retConnector.update()

                ' update has already run at this point, so a failure to open the workbook is
                ' ignored without undoing the write.
                Try
                    ' Open the Excel file in Excel
                    Dim psi As New ProcessStartInfo
                    psi.FileName = retConnector.ExcelFilePath
                    psi.UseShellExecute = True

                    Process.Start(psi)
                Catch ex As Exception
                    ' Just in case the above fails
                End Try
            End If
        End If

    End Sub
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Excel Workbook (*.xlsx*)|*.xlsx"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblPath.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnNewFile_Click(sender As Object, e As EventArgs) Handles btnNewFile.Click
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = "Excel Workbook (*.xlsx*)|*.xlsx"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblPath.Text = SaveFileDialog1.FileName
        End If
    End Sub

    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        ' Building the connector first means Save writes the current rows, and nothing is saved
        ' while no workbook path is set.
        setConnector()

        If retConnector IsNot Nothing Then
            SaveFileDialog1.Filter = "Excel Connect (*.xc*)|*.xc"
            SaveFileDialog1.FileName = ""
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                retConnector.Save(SaveFileDialog1.FileName)
            End If
        End If
    End Sub

    Private Sub ImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportToolStripMenuItem.Click
        ' Importing also needs a workbook path set; loadSettings changes only dgvData, and the
        ' next create/update rebuilds the connector from it.
        setConnector()

        If retConnector IsNot Nothing Then
            OpenFileDialog1.Filter = "Excel Connect (*.xc*)|*.xc"
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                loadSettings(OpenFileDialog1.FileName)
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
