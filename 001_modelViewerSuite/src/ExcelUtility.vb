Imports OfficeOpenXml
Imports System.IO

Public Class ExcelUtility
    Private workbook As ExcelPackage
    Private worksheet As ExcelWorksheet

    ''' <summary>
    ''' The file at filePath is opened if it exists. A new "Sheet1" is always added, and EPPlus
    ''' throws if the workbook already has a sheet with that name.
    ''' </summary>
    Public Sub New(ByVal filePath As String)
        ' Set the license context of the .NET library
        ' ExcelPackage.LicenseContext = LicenseContext.Commercial: EPPlus 5+ only; 4.5.3.3 (LGPL) takes no licence context

        ' Initialize the workbook
        workbook = New ExcelPackage(New FileInfo(filePath))

        ' Add a new worksheet
        worksheet = workbook.Workbook.Worksheets.Add("Sheet1")
    End Sub

    ''' <summary>
    ''' row and col are 1-based EPPlus indices, so (1, 1) is cell A1.
    ''' </summary>
    Public Sub AddHeading(ByVal heading As String, ByVal col As Integer, ByVal row As Integer)

        ' Add the heading to the given cell of the worksheet
        With worksheet.Cells
            .Item(row, col).Value = heading
        End With

    End Sub

    Public Sub AddRow(ByVal data As List(Of String), ByVal startCol As Integer, startRow As Integer)
        ' Add the data to the given row of the worksheet
        With worksheet.Cells
            For i = 0 To data.Count - 1
                .Item(startRow, startCol + i).Value = data(i)

            Next
        End With
    End Sub

    ''' <summary>
    ''' The package is disposed after saving, so this object can't be used again after Save.
    ''' </summary>
    Public Sub Save()
        ' Save the workbook
        workbook.Save()
        workbook.Dispose()
    End Sub
End Class
