''' <summary>
''' To hold all the info relating to a colour scheme
''' </summary>
''' <remarks></remarks>
Public Class katoColourScheme

    ' The name of the colour scheme
    Public name As String
    Public colorRanges As New List(Of colorSchemeRange) ' a list of values (Single) and the colour to represent the value

    ''' <summary>
    ''' Builds a scheme from grid rows: column 0 holds the value and the back colour of column 1
    ''' holds the range colour.
    ''' </summary>
    Public Sub New(_name As String, dgvData As DataGridView)
        name = _name
        colorRanges.Clear()
        For Each cRow As DataGridViewRow In dgvData.Rows
            Dim newRange As New colorSchemeRange
            newRange.value = CSng(cRow.Cells(0).Value)
            newRange.rangeColor = cRow.Cells(1).Style.BackColor
            colorRanges.Add(newRange)
        Next
    End Sub

    ''' <summary>
    ''' Create a new instance to save later
    ''' </summary>
    ''' <param name="_name"></param>
    ''' <remarks></remarks>
    Public Sub New(_name As String)
        name = _name
    End Sub

    ''' <summary>
    ''' Save (or update) the colour scheme
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub save()
        Dim itemadded As Boolean = False
        ' Every stored scheme with this name gets these ranges, and this instance is appended only
        ' when no name matched.
        For Each colourScheme As katoColourScheme In jalvotecColourSchemeContainer.colourSchemes
            If colourScheme.name = name Then
                ' The stored scheme now shares this instance's list object, so a later change to
                ' either list shows in both.
                colourScheme.colorRanges = colorRanges
                itemadded = True
            End If
        Next
        If itemadded = False Then jalvotecColourSchemeContainer.colourSchemes.Add(Me)
    End Sub

    ''' <summary>
    ''' Type to store value associated with a colour
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure colorSchemeRange
        Public value As Single
        Public rangeColor As Color
    End Structure
End Class
