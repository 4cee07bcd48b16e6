''' <summary>
''' Keeps a list of cogo point property names with a visible flag, saved as a text file in the data
''' folder. The file holds a count line followed by one name line and one True/False line per item.
''' populateAllProperties reloads that file, gathers the distinct property names of every point in
''' pointList, and adds one grid row per name, with the visible flag in cell 0 and the name in cell
''' 1. updateFromDataGridView reads those same two cells back into the list and overwrites the file.
''' Names with no saved record count as visible.
''' </summary>
Public Class BELVETECPropertyDisplayManager

    Public Shared propertyDisplayList As List(Of AJEBAPropertyDisplayItem) = New List(Of AJEBAPropertyDisplayItem)


    Public Shared Sub write()
        Dim strFileName = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointPropertyDisplay.dat"
        Dim file As System.IO.StreamWriter
        file = New System.IO.StreamWriter(strFileName)

        ' The leading count tells read how many name/visibility pairs to expect.
        file.WriteLine(propertyDisplayList.Count)

        For Each pdi As AJEBAPropertyDisplayItem In propertyDisplayList
            file.WriteLine(pdi.PropertyName)
            file.WriteLine(pdi.Visible)
        Next

        file.Close()

        file = Nothing
    End Sub

    Public Shared Sub read()
        ' The list is replaced before the existence check, so a missing file leaves it empty and
        ' every property then counts as visible.
        propertyDisplayList = New List(Of AJEBAPropertyDisplayItem)
        Dim strFilename = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointPropertyDisplay.dat"

        If System.IO.File.Exists(strFilename) Then

            Dim file As System.IO.StreamReader

            file = New System.IO.StreamReader(strFilename)

            Dim numPDI = CType(file.ReadLine, Integer)

            For i = 0 To numPDI - 1
                Dim pn As String = file.ReadLine
                Dim vis As Boolean = Convert.ToBoolean(file.ReadLine)

                propertyDisplayList.Add(New AJEBAPropertyDisplayItem(pn, vis))
            Next

            file.Close()

            file = Nothing
        End If


    End Sub


    Public Shared Sub updateFromDataGridView(curDGV As System.Windows.Forms.DataGridView)
        propertyDisplayList.Clear()

        For Each row As System.Windows.Forms.DataGridViewRow In curDGV.Rows
            ' The cell order matches populateAllProperties, with the name in cell 1 and the flag
            ' in cell 0.
            propertyDisplayList.Add(New AJEBAPropertyDisplayItem(row.Cells(1).Value, row.Cells(0).Value))
        Next

        write()
    End Sub

    Public Shared Function isPropertyVisible(propertyName As String) As Boolean
        For Each pdi As AJEBAPropertyDisplayItem In propertyDisplayList
            ' The first record with a matching name decides the result.
            If pdi.PropertyName = propertyName Then
                Return pdi.Visible
            End If
        Next

        Return True 'if no record default to true
    End Function

    Public Shared Sub populateAllProperties(ByRef curDGV As System.Windows.Forms.DataGridView)
        read()

        'build the list
        Dim allProperties As List(Of String) = New List(Of String)
        For Each point As BELVETECCogoPoint In BELVETECCogoPointManager.pointList
            ' Every point in pointList needs a style; a point with a Nothing style throws here.
            For Each prop As BELVETECCogoPointTypes.pointProperty In point.style.propertyList
                If Not allProperties.Contains(prop.propertyName) Then
                    allProperties.Add(prop.propertyName)
                End If
            Next
        Next

        'populate the list
        For Each prop As String In allProperties

            ' Properties with an empty name get no grid row.
            If Not prop = "" Then

                ' The placeholder text is overwritten just below, once the new last row has been
                ' fetched.
                curDGV.Rows.Add("Blank")

                Dim row = curDGV.Rows(curDGV.RowCount - 1)

                row.Cells(0).Value = isPropertyVisible(prop)
                row.Cells(1).Value = prop

            End If
        Next

    End Sub

End Class

Public Class AJEBAPropertyDisplayItem
    Private _propertyName As String
    ''' <summary>
    ''' Defaults to True, though both constructor arguments always set the value explicitly.
    ''' </summary>
    Private _visible As Boolean = True

    Public Sub New(propertyName As String, visible As Boolean)
        Me.PropertyName = propertyName
        Me.Visible = visible
    End Sub

    Public Property PropertyName As String
        Get
            Return _propertyName
        End Get
        Set(value As String)
            _propertyName = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            _visible = value
        End Set
    End Property

End Class
