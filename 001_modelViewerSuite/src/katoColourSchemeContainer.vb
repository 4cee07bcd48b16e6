' Keeps the colour schemes in one shared list and moves them between that list, an XML file, a
' combo box and a grid. loadFromFile replaces the list from the folder's ColourSchemes.xml, and
' saveToFile writes the whole list back, so removeColourScheme edits the list and then rewrites
' the file. Counts are stored as the last index rather than the count, and both the writer and the
' loader rely on that. saveToFile, loadFromFile, addListtoCombo and loadIntoForm each catch and
' ignore exceptions, so work done before a failure stays in place.
Imports modelViewerSuite.katoColourScheme
''' <summary>
''' Class to hold the list of colour schemes
''' </summary>
''' <remarks></remarks>
Public Class jalvotecColourSchemeContainer

    ''' <summary>
    ''' One list shared by every caller: getColourScheme, katoColourScheme.save and the file
    ''' routines all read or change it, and loadFromFile clears it.
    ''' </summary>
    Public Shared colourSchemes As New List(Of katoColourScheme) ' the colour schemes available

    ''' <summary>
    ''' Return the named colour scheme if it exists
    ''' </summary>
    ''' <param name="curName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getColourScheme(curName As String) As katoColourScheme
        ' Linear search: when several schemes share a name the first one wins, and Nothing is
        ' returned when none matches or the list is empty.
        For Each colourScheme As katoColourScheme In colourSchemes
            If colourScheme.name = curName Then
                Return colourScheme
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Remove a named colour scheme
    ''' </summary>
    ''' <param name="curName"></param>
    ''' <remarks></remarks>
    Public Shared Sub removeColourScheme(curName As String, saveFolder As String)
        ' Matches are gathered first and removed afterwards because removing from colourSchemes
        ' inside its own For Each would throw an InvalidOperationException. Every scheme with the
        ' name is removed, not only the first.
        Dim colourSchemesToremove As New List(Of katoColourScheme)
        For Each colourScheme As katoColourScheme In colourSchemes
            If colourScheme.name = curName Then
                colourSchemesToremove.Add(colourScheme)
            End If
        Next
        For Each colourScheme As katoColourScheme In colourSchemesToremove
            colourSchemes.Remove(colourScheme)
        Next
        saveToFile(saveFolder)
    End Sub

    Public Shared Sub saveToFile(saveFolder As String)
        ' saveFolder is concatenated directly, so it must already end with a path separator.
        Dim fName As String = saveFolder & "ColourSchemes.xml"
        Try
            ' Stores the last index, not the count. Three schemes are written as 2 and an empty
            ' list as -1, which loadFromFile's inclusive 0 To n loop turns back into three schemes
            ' and zero schemes.
            XMLHelper.Write_XML_Value(fName, "/ColourSchemes", "ColourSchemesCount", CStr(colourSchemes.Count - 1))
            Dim colourSchemeIndex As Integer
            For Each colourScheme As katoColourScheme In colourSchemes
                ' Each scheme is written under its own node, Name0, Name1 and so on, in list
                ' order.
                XMLHelper.Write_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "Name", colourScheme.name)
                XMLHelper.Write_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "RangeCount", CStr(colourScheme.colorRanges.Count - 1))
                Dim colourIndex As Integer = 0
                For Each schemeRange As colorSchemeRange In colourScheme.colorRanges
                    XMLHelper.Write_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "Range" & CStr(colourIndex), CStr(schemeRange.value))
                    ' Only red, green and blue are written, so alpha is lost and schemes reload as
                    ' opaque colours.
                    XMLHelper.Write_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "R" & CStr(colourIndex), CStr(schemeRange.rangeColor.R))
                    XMLHelper.Write_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "G" & CStr(colourIndex), CStr(schemeRange.rangeColor.G))
                    XMLHelper.Write_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "B" & CStr(colourIndex), CStr(schemeRange.rangeColor.B))
                    colourIndex += 1
                Next
                colourSchemeIndex += 1
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Combo populated with list of colour scheme, and set with a saved style
    ''' </summary>
    ''' <param name="curCombo">Combo to populate</param>
    ''' <param name="openFolder">Folder containing file to open</param>
    ''' <param name="setStyle">If a style name is sent, then set it as current.</param>
    ''' <remarks></remarks>
    Public Shared Sub addListtoCombo(curCombo As ComboBox, openFolder As String, setStyle As String)
        Try
            ' The combo is emptied and the shared list is reloaded from disk, so schemes held only
            ' in memory are discarded.
            curCombo.Items.Clear()
            loadFromFile(openFolder)
            Dim addDefaultLayer As Boolean = True
            For Each colourScheme As katoColourScheme In colourSchemes
                curCombo.Items.Add(colourScheme.name)
                ' The first scheme loaded becomes the default selection, and a non-empty setStyle
                ' then overrides it.
                If addDefaultLayer Then
                    curCombo.Text = colourScheme.name
                    addDefaultLayer = False
                End If
            Next
            If setStyle <> "" Then curCombo.Text = setStyle
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub loadIntoForm(curDGV As DataGridView, name As String)
        ' Rows are cleared outside the Try, so the grid is emptied even when no scheme has the
        ' name.
        curDGV.Rows.Clear()
        Try
            For Each colourScheme As katoColourScheme In colourSchemes
                If colourScheme.name = name Then
                    For Each schemeRange As colorSchemeRange In colourScheme.colorRanges
                        ' Uses the same layout that katoColourScheme's grid constructor reads
                        ' back: the value in column 0 and the colour as the back colour of column
                        ' 1.
                        curDGV.Rows.Add("Blank")
                        Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                        curRow.Cells(0).Value = schemeRange.value
                        curRow.Cells(1).Style.BackColor = schemeRange.rangeColor
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Load saved colour schemes from file
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub loadFromFile(openFolder As String)
        ' The list is cleared before reading, so if a read or conversion throws, it keeps only the
        ' schemes completed before the failure.
        colourSchemes.Clear()
        Dim fName As String = openFolder & "ColourSchemes.xml"
        Dim newScheme As katoColourScheme
        Try
            Dim nColourSchemes As Integer = CInt(XMLHelper.Read_XML_Value(fName, "/ColourSchemes", "ColourSchemesCount"))
            For colourSchemeIndex As Integer = 0 To nColourSchemes
                Dim curName As String = XMLHelper.Read_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "Name")
                newScheme = New katoColourScheme(curName)

                Dim nRanges As Integer = CInt(XMLHelper.Read_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "RangeCount"))
                For index As Integer = 0 To nRanges
                    Dim newRange As New colorSchemeRange
                    newRange.value = CSng(XMLHelper.Read_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "Range" & CStr(index)))
                    Dim nR As Integer = CInt(XMLHelper.Read_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "R" & CStr(index)))
                    Dim nG As Integer = CInt(XMLHelper.Read_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "G" & CStr(index)))
                    Dim nB As Integer = CInt(XMLHelper.Read_XML_Value(fName, "/ColourSchemes/Name" & CStr(colourSchemeIndex), "B" & CStr(index)))
                    newRange.rangeColor = Color.FromArgb(nR, nG, nB)
                    newScheme.colorRanges.Add(newRange)
                Next
                ' A scheme is added only after all its ranges are read, so a scheme that fails
                ' midway is dropped rather than added half built.
                colourSchemes.Add(newScheme)
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
