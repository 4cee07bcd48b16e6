Imports ardLibraries

''' <summary>
''' Holds the title, style, font and column settings of the sight distance report. The columns pass
''' between the XML file and the settings form's data grid view.
''' </summary>
Public Class SightDistanceReport
    ' Stores all the columns
    Public Headings As List(Of SightTableEntry)
    ' Main Table Title
    Public TableTitle As String
    ' Table Style
    Public TableStyle As String
    ' Table Font
    Public TableFont As String
    ''' <summary>
    ''' Standard Constructor for the Class. Establishes the collection in the class.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        ' Created here so that LoadReport and AddfromFrom can clear and refill the list without a
        ' null check.
        Headings = New List(Of SightTableEntry)
    End Sub
    ''' <summary>
    ''' Saves the Parameters of the Report to the Common Folder using an XML File (SightDistanceReport.xml)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveReport()
        ' Set Filename
        Dim filename As String = zdat.filePaths.commonFolder & "Visualisation\SightDistanceReport.xml"
        Dim index As Integer = 0
        Try
            ' Write Title of the Report
            XMLHelper.Write_XML_Value(filename, "/Report", "TableTitle", Me.TableTitle)
            ' Write Style
            XMLHelper.Write_XML_Value(filename, "/Report", "TableStyle", Me.TableStyle)
            ' Write Font
            XMLHelper.Write_XML_Value(filename, "/Report", "TableFont", Me.TableFont)
            ' Each column goes under its own node, Heading0, Heading1 and so on. The node number
            ' is the column's position in Headings, not its Index field, so the list order decides
            ' which node each column is written to.
            For Each curItem In Headings
                XMLHelper.Write_XML_Value(filename, "/Report/Heading" & index, "Heading", curItem.Heading)
                XMLHelper.Write_XML_Value(filename, "/Report/Heading" & index, "DisplayName", curItem.DisplayName)
                XMLHelper.Write_XML_Value(filename, "/Report/Heading" & index, "Visible", CStr(curItem.Visible))
                XMLHelper.Write_XML_Value(filename, "/Report/Heading" & index, "DecimalPlaces", CStr(curItem.DecimalPlaces))
                XMLHelper.Write_XML_Value(filename, "/Report/Heading" & index, "ColumnWidth", CStr(curItem.ColumnWidth))
                index += 1
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads each column by reading from the xml file (SightDistanceReport.xml)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadReport()
        ' Set Filename
        Dim filename As String = zdat.filePaths.commonFolder & "Visualisation\SightDistanceReport.xml"
        Dim index As Integer = 0
        ' Clear Structure
        Headings.Clear()
        Try
            ' Read Title of report
            Me.TableTitle = XMLHelper.Read_XML_Value(filename, "/Report", "TableTitle")
            ' Read Table Style
            Me.TableStyle = XMLHelper.Read_XML_Value(filename, "/Report", "TableStyle")
            ' Read Table Font
            Me.TableFont = XMLHelper.Read_XML_Value(filename, "/Report", "TableFont")
            ' Read Individual Column settings
            For index = 0 To 13
                ' Exactly fourteen columns, Heading0 to Heading13, are read whatever the file
                ' holds. This matches the fourteen grid rows that AddfromFrom reads.
                Dim curHeading As String = XMLHelper.Read_XML_Value(filename, "/Report/Heading" & index, "Heading")
                Dim curDisplayName As String = XMLHelper.Read_XML_Value(filename, "/Report/Heading" & index, "DisplayName")
                ' The stored strings convert implicitly to Boolean and Integer. A value that fails
                ' to convert jumps to the catch, leaving Headings with only the columns read
                ' before it.
                Dim curVisibile As Boolean = XMLHelper.Read_XML_Value(filename, "/Report/Heading" & index, "Visible")
                Dim curDecimal As Integer = XMLHelper.Read_XML_Value(filename, "/Report/Heading" & index, "DecimalPlaces")
                Dim curWidth As Integer = XMLHelper.Read_XML_Value(filename, "/Report/Heading" & index, "ColumnWidth")
                ' Entries loaded from the file take their Index from the node number, so they are
                ' numbered from 0.
                Dim curTableEntry As SightTableEntry = New SightTableEntry(index, curHeading, curDisplayName, curVisibile, curDecimal, curWidth)
                Headings.Add(curTableEntry)
            Next
        Catch ex As Exception
            MsgBox("error loading headings")
        End Try


    End Sub
    ''' <summary>
    ''' Transfers the Report Settings from the data grid view to the report entries Class.
    ''' </summary>
    ''' <param name="myForm"></param>
    ''' <remarks></remarks>
    Public Sub AddfromFrom(ByVal myForm As AJEBfrmVisSightReportSettings)
        ' Entries built from the grid are numbered from 1, so row i gets Index i + 1.
        Dim index As Integer = 1
        Dim i As Integer
        ' Set the Title of the Report
        Me.TableTitle = myForm.txtTableTitle1.Text
        ' Set the Table Style
        Me.TableStyle = myForm.cboTableStyle1.Text
        ' Set the Table Font
        Me.TableFont = myForm.cboTableFont1.Text
        ' Clear Structure
        Me.Headings.Clear()
        ' The grid needs at least fourteen rows. Cell 0 is the visible tick box, 1 the heading, 2
        ' the display name, 3 the decimal places and 4 the column width.
        For i = 0 To 13
            Dim curHeading As String = myForm.dgvSightDistance.Rows(i).Cells(1).Value
            Dim curDisplayName As String = myForm.dgvSightDistance.Rows(i).Cells(2).Value
            Dim curVisibile As Boolean = myForm.dgvSightDistance.Rows(i).Cells(0).Value
            Dim curDecimal As Integer = myForm.dgvSightDistance.Rows(i).Cells(3).Value
            Dim curWidth As Integer = myForm.dgvSightDistance.Rows(i).Cells(4).Value
            Dim curTableEntry As SightTableEntry = New SightTableEntry(index, curHeading, curDisplayName, curVisibile, curDecimal, curWidth)
            Me.Headings.Add(curTableEntry)
            index = index + 1
        Next
    End Sub
    ''' <summary>
    ''' Populates the Data Grid View with the table entries.
    ''' </summary>
    ''' <param name="myDGV"></param>
    ''' <remarks></remarks>
    Public Sub AddtoDGV(ByVal myDGV As System.Windows.Forms.DataGridView)
        Dim index As Integer = 0
        myDGV.Rows.Clear()
        For Each curEntry In Headings
            ' The placeholder first value is overwritten straight away by the Visible flag in cell
            ' 0. The index counter matches the new row only because the grid was cleared above.
            myDGV.Rows.Add("Blank")
            With myDGV.Rows(index)
                .Cells(1).Value = curEntry.Heading
                .Cells(2).Value = curEntry.DisplayName
                .Cells(3).Value = curEntry.DecimalPlaces
                .Cells(4).Value = curEntry.ColumnWidth
                If curEntry.Visible Then
                    .Cells(0).Value = True
                Else
                    .Cells(0).Value = False
                End If

            End With
            index += 1
        Next

    End Sub
End Class
''' <summary>
''' Base Class for a Single Column in a report
''' </summary>
''' <remarks></remarks>
Public Class SightTableEntry
    Public Index As Integer
    ' Heading name
    Public Heading As String
    ' Column Text name
    Public DisplayName As String
    ' Is the column Visible
    Public Visible As Boolean
    ' What is the decimal place
    Public DecimalPlaces As Integer
    ' What is the column width
    Public ColumnWidth As Integer

    Public Sub New(ByVal _Index As Integer, ByVal _Heading As String, ByVal _DisplayName As String, ByVal _Visible As Boolean, ByVal _DecimalPlaces As Integer, ByVal _ColumnWidth As Integer)
        Me.Index = _Index
        Me.Heading = _Heading
        Me.DisplayName = _DisplayName
        Me.Visible = _Visible
        Me.DecimalPlaces = _DecimalPlaces
        Me.ColumnWidth = _ColumnWidth
    End Sub
End Class
