' Writes lists of string values into columns of an Excel workbook through EPPlus, updating the
' file in place. A connector is built in one of three ways: from a text file saved earlier, from a
' ready column list, or by copying every cell of a DataGridView, optionally with header texts and
' cell back colours. Each ExcelConnectColumn records its sheet, starting column letter, starting
' row and values. Save stores only the workbook path and each column's settings, so columns
' reloaded from that file carry no values. update opens the workbook once, passes it to updateCol
' for every column, then saves and disposes it.
Imports OfficeOpenXml
Imports System.IO

<Serializable()> _
Public Class AJEBDGVExcelConnector
    ''' <summary>
    ''' Turns a zero-based index into Excel column letters; subtracting 1 after each division makes
    ''' the scheme run A..Z, AA.. with no zero digit. For example, 27 gives modulo 1 "B", then
    ''' 27\26-1 = 0 gives "A", so the result is "AB"; 26 gives "AA", and a negative index returns an
    ''' empty string.
    ''' </summary>
    Private Function GetExcelColumnName(ByVal columnIndex As Integer) As String
        Dim columnName As String = String.Empty
        While columnIndex >= 0
            Dim modulo As Integer = columnIndex Mod 26
            columnName = Chr(65 + modulo) & columnName
            columnIndex = columnIndex \ 26 - 1
        End While

        Return columnName
    End Function
    ''' <summary>
    ''' Reads back the layout Save writes: the workbook path, the column count, then five lines per
    ''' column in the order name, connect flag, sheet, column letter, row. The two methods must stay
    ''' in step, and a short file or a non-numeric count or row throws.
    ''' </summary>
    Public Sub New(ByVal loadPath As String)
        Dim sr As StreamReader

        'Open the saved connector file
        sr = New StreamReader(loadPath)
        ExcelFilePath = sr.ReadLine()
        Dim colCount = CInt(sr.ReadLine())
        For i = 0 To colCount - 1
            Dim cname As String = sr.ReadLine()
            Dim connectToExcel As Boolean = Convert.ToBoolean(sr.ReadLine())
            Dim sname As String = sr.ReadLine()
            Dim col As String = sr.ReadLine()
            Dim row As Integer = CInt(sr.ReadLine())
            ' The file order (name first) differs from the constructor's parameter order (sheet
            ' before name). No data or colours are passed, so both stay Nothing.
            Dim xlColumn As ExcelConnectColumn = New ExcelConnectColumn(connectToExcel, sname, cname, col, row)
            Columns.Add(xlColumn)
        Next
        sr.Close()
    End Sub
    Public Sub New(ByVal excelFilePath As String, ByVal columns As List(Of ExcelConnectColumn))
        ' Set the license context of the .NET library
        ' ExcelPackage.LicenseContext = LicenseContext.Commercial: EPPlus 5+ only; 4.5.3.3 (LGPL) takes no licence context

        Me.ExcelFilePath = excelFilePath
        ' The caller's list object itself becomes Columns, so later changes to that list show up
        ' here.
        Me.Columns = columns
    End Sub
    ''' <summary>
    ''' Adds one connected column per grid column, all aimed at "Sheet1", with letters taken from
    ''' the grid index. With headers, a first pass adds one-cell header columns at row 1 and data
    ''' then starts at row 2. A 3-column grid with headers therefore gives 6 entries: A1..C1 for
    ''' headers and A2.., B2.., C2.. for data.
    ''' </summary>
    Public Sub New(ByVal excelFilePath As String, ByVal curDGV As DataGridView, Optional ByVal includeBackColor As Boolean = False, Optional ByVal includeColumnHeaders As Boolean = False)
        Me.ExcelFilePath = excelFilePath
        If includeColumnHeaders Then
            For i = 0 To curDGV.Columns.Count - 1
                Dim data As List(Of String) = New List(Of String)
                data.Add(curDGV.Columns.Item(i).HeaderText)
                Dim currentColumnNumber As String = GetExcelColumnName(i).ToUpper
                Dim xlColumn As ExcelConnectColumn = New ExcelConnectColumn(True, "Sheet1", curDGV.Columns.Item(i).Name, currentColumnNumber, 1, data)
                Me.Columns.Add(xlColumn)
            Next
        End If

        For i = 0 To curDGV.Columns.Count - 1
            Dim data As List(Of String) = New List(Of String)
            Dim backColors As List(Of Color) = New List(Of Color)
            Dim currentColumnNumber As String = GetExcelColumnName(i).ToUpper
            For j = 0 To curDGV.Rows.Count - 1
                ' A cell whose Value is Nothing adds Nothing rather than throwing, so the matching
                ' worksheet cell receives no text.
                data.Add(curDGV.Item(i, j).Value?.ToString())

                ' Without includeBackColor the colour list stays empty, and updateCol's count
                ' check then skips all fills.
                If includeBackColor Then
                    backColors.Add(curDGV.Item(i, j).Style.BackColor)
                End If
            Next
            Dim startRow As Integer
            ' Row 1 is left for the header cells written by the first loop.
            If includeColumnHeaders Then startRow = 2 Else startRow = 1
            Dim xlColumn As ExcelConnectColumn = New ExcelConnectColumn(True, "Sheet1", curDGV.Columns.Item(i).Name, currentColumnNumber, startRow, data, backColors)
            Me.Columns.Add(xlColumn)
        Next
    End Sub
    Private _excelFilePath As String
    Public Property ExcelFilePath As String
        Get
            Return _excelFilePath
        End Get
        Set(value As String)
            _excelFilePath = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list so that the constructors can Add to it directly.
    ''' </summary>
    Private _columns As List(Of ExcelConnectColumn) = New List(Of ExcelConnectColumn)
    Public Property Columns As List(Of ExcelConnectColumn)
        Get
            Return _columns
        End Get
        Set(value As List(Of ExcelConnectColumn))
            _columns = value
        End Set
    End Property
    ''' <summary>
    ''' Writes in exactly the order the loading constructor reads. The Boolean is written as "True"
    ''' or "False", which Convert.ToBoolean parses back. Data and back colours are not written.
    ''' </summary>
    Public Sub Save(ByVal filePath As String)
        Dim swXLConnector As StreamWriter

        'Create the new file. If it exists, it will be overwritten. 
        swXLConnector = New StreamWriter(filePath)


        'Write lines 
        swXLConnector.WriteLine(ExcelFilePath)
        swXLConnector.WriteLine(Columns.Count)
        For Each xlColumn In Columns
            swXLConnector.WriteLine(xlColumn.ColumnName)
            swXLConnector.WriteLine(xlColumn.ConnectToExcel)
            swXLConnector.WriteLine(xlColumn.SheetName)
            swXLConnector.WriteLine(xlColumn.StartCellCol)
            swXLConnector.WriteLine(xlColumn.StartCellRow)

        Next

        swXLConnector.Close()
    End Sub
    ''' <summary>
    ''' All columns are written into one open package, followed by a single save. Any exception from
    ''' opening, writing or saving is caught here and not passed on.
    ''' </summary>
    Public Sub update()
        Try
            'Open the excel document
            Dim fileInfo As New FileInfo(_excelFilePath)
            Dim curWorkbook As ExcelPackage = New ExcelPackage(fileInfo)

            'Build a list of the data to be put into excel
            For Each curCol In Columns
                'Update that column
                updateCol(curCol, curWorkbook)
            Next

            'Save changes and release workbook object
            curWorkbook.Save()
            curWorkbook.Dispose()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Skips columns whose ConnectToExcel is False. The sheet is matched by exact name, and the
    ''' last match wins if there are several. A missing sheet is created. Rows then count up from
    ''' StartCellRow.
    ''' </summary>
    Public Sub updateCol(ByVal colData As ExcelConnectColumn, ByRef curWorkbook As ExcelPackage)
        'Update that column
        If colData.ConnectToExcel Then
            'Check if worksheet exists, if it doesn't create it and keep track of it
            Dim foundWorksheet As ExcelWorksheet = Nothing
            For Each ws In curWorkbook.Workbook.Worksheets
                If ws.Name = colData.SheetName Then foundWorksheet = ws
            Next
            If foundWorksheet Is Nothing Then foundWorksheet = curWorkbook.Workbook.Worksheets.Add(colData.SheetName)

            'Loop through each row in the data of this column
            Dim currentRow As Integer = colData.StartCellRow
            For Each datum In colData.Data
                'Calculate the current index for excel output
                Dim currentCellAddress As String = colData.StartCellCol & currentRow

                'Printing to excel
                If IsNumeric(datum) Then
                    foundWorksheet.Cells(currentCellAddress).Value = CDbl(datum)
                Else
                    foundWorksheet.Cells(currentCellAddress).Value = datum
                End If

                ' The colour index is the row's distance from the start row. With StartCellRow 2
                ' and currentRow 4 the index is 2, which needs at least 3 colours. A Nothing or
                ' shorter list leaves the remaining cells unfilled.
                If Not colData.BackColors Is Nothing AndAlso colData.BackColors.Count >= currentRow - colData.StartCellRow + 1 Then
                    Dim backColor As Color = colData.BackColors(currentRow - colData.StartCellRow)
                    ' Color.Empty entries keep the cell's existing fill.
                    If backColor <> Color.Empty Then
                        foundWorksheet.Cells(currentCellAddress).Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                        foundWorksheet.Cells(currentCellAddress).Style.Fill.BackgroundColor.SetColor(backColor)
                    End If
                End If

                currentRow += 1
            Next
        End If
    End Sub
End Class
''' <summary>
''' Describes one target column: the sheet, the starting letter and one-based row, whether it is
''' written, and its values and optional per-row back colours.
''' </summary>
<Serializable()> _
Public Class ExcelConnectColumn

    ''' <summary>
    ''' When data or backColors is omitted, the property is set to Nothing, which replaces the empty
    ''' list the field started with.
    ''' </summary>
    Public Sub New(ByVal connectToExcel As Boolean, ByVal sheetName As String, ByVal columnName As String, ByVal startCellCol As String, ByVal startCellRow As Integer, Optional data As List(Of String) = Nothing, Optional ByVal backColors As List(Of Color) = Nothing)
        Me.ConnectToExcel = connectToExcel
        Me.SheetName = sheetName
        Me.ColumnName = columnName
        Me.StartCellCol = startCellCol
        Me.StartCellRow = startCellRow
        Me.Data = data
        Me.BackColors = backColors
    End Sub
    Private _connectToExcel As Boolean
    Public Property ConnectToExcel As Boolean
        Get
            Return _connectToExcel
        End Get
        Set(value As Boolean)
            _connectToExcel = value
        End Set
    End Property
    Private _sheetName As String
    Public Property SheetName As String
        Get
            Return _sheetName
        End Get
        Set(value As String)
            _sheetName = value
        End Set
    End Property
    Private _columnName As String
    Public Property ColumnName As String
        Get
            Return _columnName
        End Get
        Set(value As String)
            _columnName = value
        End Set
    End Property
    Private _startCellCol As String
    Public Property StartCellCol As String
        Get
            Return _startCellCol
        End Get
        Set(value As String)
            _startCellCol = value
        End Set
    End Property
    Private _startCellRow As Integer
    Public Property StartCellRow As Integer
        Get
            Return _startCellRow
        End Get
        Set(value As Integer)
            _startCellRow = value
        End Set
    End Property
    Private _data As List(Of String) = New List(Of String)
    Public Property Data As List(Of String)
        Get
            Return _data
        End Get
        Set(value As List(Of String))
            _data = value
        End Set
    End Property
    Private _backColors As List(Of Color) = New List(Of Color)
    Public Property BackColors As List(Of Color)
        Get
            Return _backColors
        End Get
        Set(value As List(Of Color))
            _backColors = value
        End Set
    End Property
End Class
