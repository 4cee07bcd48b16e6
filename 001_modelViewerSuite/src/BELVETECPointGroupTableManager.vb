''' <summary>
''' Keeps process-wide shared lists of point group tables and table styles, with name-based lookup
''' and deletion, and fills WinForms combo boxes, list boxes and grid cells from them. Converters
''' map the display strings shown in those controls to the alignment and column type enums and back,
''' so text chosen in a control can be turned into an enum value and shown again. checkLayers
''' creates any drawing layer named by a style that does not exist yet. outputTestTable builds a
''' fixed style in memory, asks the user for a location and draws a table for one point group.
''' </summary>
<Serializable()>
Public Class BELVETECPointGroupTableManager
    Public Const objectName As String = "AJEBPOINTLEGENDTABLE"
    ''' <summary>
    ''' Shared by every caller in the process. Names are not checked for uniqueness, so duplicates
    ''' can exist: getTable returns the first match and deleteTable removes all of them.
    ''' </summary>
    Public Shared pointGroupTables As New List(Of BELVETECPointGroupTable)
    Public Shared tableStyles As New List(Of BELVETECPointGroupTableStyle)

    ''' <summary>
    ''' Gathers the four layer names (column linework, column text, heading linework, heading text)
    ''' from each style without duplicates. It then checks each name once. For example, two styles
    ''' that both use "0" for all four layers give a single name to check.
    ''' </summary>
    Public Shared Sub checkLayers()
        Dim curLayerNames As New List(Of String)
        For Each curStyle In tableStyles
            If curLayerNames.Contains(curStyle.ColumnStyle.LineWorkLayer) = False Then curLayerNames.Add(curStyle.ColumnStyle.LineWorkLayer)
            If curLayerNames.Contains(curStyle.ColumnStyle.TextLayer) = False Then curLayerNames.Add(curStyle.ColumnStyle.TextLayer)
            If curLayerNames.Contains(curStyle.HeadingStyle.LineWorkLayer) = False Then curLayerNames.Add(curStyle.HeadingStyle.LineWorkLayer)
            If curLayerNames.Contains(curStyle.HeadingStyle.TextLayer) = False Then curLayerNames.Add(curStyle.HeadingStyle.TextLayer)
        Next
        ' Missing names are gathered first so createLayers gets one batch. If every layer already
        ' exists, it is not called at all.
        Dim missingLayers As New List(Of String)
        For Each curName In curLayerNames
            If AJEBCADUtilities.layerExist(curName) = False Then missingLayers.Add(curName)
        Next
        If missingLayers.Count > 0 Then AJEBCADUtilities.createLayers(missingLayers)
    End Sub

    ''' <summary>
    ''' Refills the combo with style names in list order and sets its text to the first name. With
    ''' an empty list the combo is only cleared, and its text is left as it was.
    ''' </summary>
    Public Shared Sub populateTableStyles(ByRef curCombo As ComboBox)
        Dim setText As Boolean = True
        curCombo.Items.Clear()
        For Each curStyle In tableStyles
            curCombo.Items.Add(curStyle.Name)
            ' The flag lets only the first style set the combo text, so the default shown is the
            ' earliest style in the list.
            If setText = True Then
                curCombo.Text = curStyle.Name
                setText = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The ListBox overload only lists the table names and selects nothing.
    ''' </summary>
    Public Shared Sub populateTables(ByRef curList As ListBox)
        Dim setText As Boolean = True
        curList.Items.Clear()
        For Each curTable In pointGroupTables
            curList.Items.Add(curTable.Name)
        Next
    End Sub

    ''' <summary>
    ''' The ComboBox overload works like populateTableStyles: the text is set to the first table's
    ''' name, or left as it was when no tables exist.
    ''' </summary>
    Public Shared Sub populateTables(ByRef curCombo As ComboBox)
        Dim setText As Boolean = True
        curCombo.Items.Clear()
        For Each curTable In pointGroupTables
            curCombo.Items.Add(curTable.Name)
            If setText = True Then
                curCombo.Text = curTable.Name
                setText = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches are gathered before any removal because removing from pointGroupTables while For
    ''' Each enumerates it would throw InvalidOperationException. Every table with the given name is
    ''' removed, and an unknown name changes nothing.
    ''' </summary>
    Public Shared Sub deleteTable(name As String)
        Dim tablesToRemove As New List(Of BELVETECPointGroupTable)
        For Each curTable In pointGroupTables
            If curTable.Name = name Then tablesToRemove.Add(curTable)
        Next
        For Each curTable In tablesToRemove
            pointGroupTables.Remove(curTable)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same two-pass approach as deleteTable, for the same enumeration reason, and removes
    ''' every style with the given name.
    ''' </summary>
    Public Shared Sub deleteTableStyle(name As String)
        Dim stylesToDelete As New List(Of BELVETECPointGroupTableStyle)
        For Each curStyle In tableStyles
            If curStyle.Name = name Then stylesToDelete.Add(curStyle)
        Next
        For Each curTable In stylesToDelete
            tableStyles.Remove(curTable)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first style whose name matches, skipping Nothing entries in the list, and
    ''' returns Nothing when no style matches.
    ''' </summary>
    Public Shared Function getTableStyle(name As String) As BELVETECPointGroupTableStyle
        For Each curStyle In tableStyles
            If curStyle IsNot Nothing Then
                If curStyle.Name = name Then Return curStyle
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first table with a matching name, or Nothing when none matches.
    ''' </summary>
    Public Shared Function getTable(name As String) As BELVETECPointGroupTable
        For Each curTable In pointGroupTables
            If curTable.Name = name Then Return curTable
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Produces the same three strings that populateAlignCombo lists, so a stored alignment can be
    ''' shown as combo text. Any other value falls through and returns Nothing.
    ''' </summary>
    Public Shared Function getAlignTypeText(align As BELVETECTextAlign) As String
        If align = BELVETECTextAlign.left Then
            Return "Left"
        ElseIf align = BELVETECTextAlign.center Then
            Return "Center"
        ElseIf align = BELVETECTextAlign.right Then
            Return "Right"
        Else
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The inverse of getAlignTypeText. An unrecognised string returns Nothing, which Visual Basic
    ''' converts to the enum's zero value. A caller therefore cannot tell a bad string apart from
    ''' whichever member has value zero.
    ''' </summary>
    Public Shared Function getAlignType(align As String) As BELVETECTextAlign
        If align = "Left" Then
            Return BELVETECTextAlign.left
        ElseIf align = "Center" Then
            Return BELVETECTextAlign.center
        ElseIf align = "Right" Then
            Return BELVETECTextAlign.right
        Else
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' These item strings must match the ones getAlignType compares against exactly, or a selection
    ''' will not convert back.
    ''' </summary>
    Public Shared Sub populateAlignCombo(ByRef curCombo As ComboBox)
        curCombo.Items.Clear()
        curCombo.Items.Add("Left")
        curCombo.Items.Add("Center")
        curCombo.Items.Add("Right")
    End Sub

    ''' <summary>
    ''' Adds 21 display names, each matching a Case in getColType and a return in getColTypeText. A
    ''' name added here needs entries in both functions, or it converts to the enum's zero value.
    ''' </summary>
    Public Shared Sub populateTypeCombo(ByRef curCombo As DataGridViewComboBoxCell)
        curCombo.Items.Clear()
        curCombo.Items.Add("Code Name")
        curCombo.Items.Add("Average Point Elevation")
        curCombo.Items.Add("Average String Length")
        curCombo.Items.Add("Symbol / Linework")
        curCombo.Items.Add("Block Symbol")
        curCombo.Items.Add("Code Set")
        curCombo.Items.Add("Desc. Format")
        curCombo.Items.Add("Description")
        curCombo.Items.Add("Is Breakline?")
        curCombo.Items.Add("Line Style")
        curCombo.Items.Add("Max. Point Elevation")
        curCombo.Items.Add("Max. String Length")
        curCombo.Items.Add("Min. Point Elevation")
        curCombo.Items.Add("Min. String Length")
        curCombo.Items.Add("Point Count")
        curCombo.Items.Add("Point Layer")
        curCombo.Items.Add("Point Style")
        curCombo.Items.Add("String 2d Layer")
        curCombo.Items.Add("String 3d Layer")
        curCombo.Items.Add("String Count")
        curCombo.Items.Add("String Set")
        ' Sets the default cell value to "Code Name". The value must be one of the items added
        ' above for the grid to accept it.
        curCombo.Value = "Code Name"
    End Sub

    ''' <summary>
    ''' Turns a grid or combo display string into the column type enum. An unmatched string leaves
    ''' the Select and returns Nothing, which becomes the enum's zero value.
    ''' </summary>
    Public Shared Function getColType(curType As String) As BELVETECTableColType
        Select Case curType
            Case "Average Point Elevation"
                Return BELVETECTableColType.averagePointElevation
            Case "Average String Length"
                Return BELVETECTableColType.averageStringLength
            Case "Block Symbol"
                Return BELVETECTableColType.blockSymbol
            Case "Code Name"
                Return BELVETECTableColType.codeName
            Case "Code Set"
                Return BELVETECTableColType.codeSet
            Case "Desc. Format"
                Return BELVETECTableColType.descFormat
            Case "Description"
                Return BELVETECTableColType.description
            Case "Is Breakline?"
                Return BELVETECTableColType.isBreakline
            Case "Line Style"
                Return BELVETECTableColType.lineStyle
            Case "Max. Point Elevation"
                Return BELVETECTableColType.maxPointElevation
            Case "Max. String Length"
                Return BELVETECTableColType.maxStringLength
            Case "Min. Point Elevation"
                Return BELVETECTableColType.minPointElevation
            Case "Min. String Length"
                Return BELVETECTableColType.minStringLength
            Case "Point Count"
                Return BELVETECTableColType.pointCount
            Case "Point Layer"
                Return BELVETECTableColType.pointLayer
            Case "Point Style"
                Return BELVETECTableColType.pointStyle
            Case "String 2d Layer"
                Return BELVETECTableColType.string2dLayer
            Case "String 3d Layer"
                Return BELVETECTableColType.string3dLayer
            Case "String Count"
                Return BELVETECTableColType.stringCount
            Case "String Set"
                Return BELVETECTableColType.stringSet
            Case "Symbol / Linework"
                Return BELVETECTableColType.symbolLinework
            Case Else
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The inverse of getColType. An enum value with no Case returns Nothing, so the caller gets no
    ''' text.
    ''' </summary>
    Public Shared Function getColTypeText(curType As BELVETECTableColType) As String
        Select Case curType
            Case BELVETECTableColType.averagePointElevation
                Return "Average Point Elevation"
            Case BELVETECTableColType.averageStringLength
                Return "Average String Length"
            Case BELVETECTableColType.blockSymbol
                Return "Block Symbol"
            Case BELVETECTableColType.codeName
                Return "Code Name"
            Case BELVETECTableColType.codeSet
                Return "Code Set"
            Case BELVETECTableColType.descFormat
                Return "Desc. Format"
            Case BELVETECTableColType.description
                Return "Description"
            Case BELVETECTableColType.isBreakline
                Return "Is Breakline?"
            Case BELVETECTableColType.lineStyle
                Return "Line Style"
            Case BELVETECTableColType.maxPointElevation
                Return "Max. Point Elevation"
            Case BELVETECTableColType.maxStringLength
                Return "Max. String Length"
            Case BELVETECTableColType.minPointElevation
                Return "Min. Point Elevation"
            Case BELVETECTableColType.minStringLength
                Return "Min. String Length"
            Case BELVETECTableColType.pointCount
                Return "Point Count"
            Case BELVETECTableColType.pointLayer
                Return "Point Layer"
            Case BELVETECTableColType.pointStyle
                Return "Point Style"
            Case BELVETECTableColType.string2dLayer
                Return "String 2d Layer"
            Case BELVETECTableColType.string3dLayer
                Return "String 3d Layer"
            Case BELVETECTableColType.stringCount
                Return "String Count"
            Case BELVETECTableColType.stringSet
                Return "String Set"
            Case BELVETECTableColType.symbolLinework
                Return "Symbol / Linework"
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a style and table only in memory and draws the table. Neither object is added to
    ''' tableStyles or pointGroupTables, so getTable and the populate methods will not list them.
    ''' </summary>
    Public Shared Sub outputTestTable(curPointGroup As BELVETECCogoPointGroup)
        Dim colStyle As New BELVETECPointGroupColumnStyle(100, 25, "Standard", 5, "0", "0", 0.1, 0.95, BELVETECTextAlign.left, 1)
        Dim headStyle As New BELVETECPointGroupHeadingStyle(50, "Standard", 7, "0", "0", BELVETECTextAlign.center, 0.1)
        ' The three lists are parallel: entry i of types, titles and formats together describe
        ' column i, so they must stay the same length and order. Titles can differ from the
        ' getColTypeText strings, for example "Min. Elevation" against "Min. Point Elevation".
        ' Every format is empty.
        Dim colTypes As New List(Of BELVETECTableColType)
        Dim colTitles As New List(Of String)
        Dim colFormats As New List(Of String)
        colTypes.Add(BELVETECTableColType.codeName)
        colTitles.Add("Code Name")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.description)
        colTitles.Add("Description")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.blockSymbol)
        colTitles.Add("Symbol")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.lineStyle)
        colTitles.Add("Line Style")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.pointCount)
        colTitles.Add("Point Count")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.stringCount)
        colTitles.Add("String Count")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.minPointElevation)
        colTitles.Add("Min. Elevation")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.maxPointElevation)
        colTitles.Add("Max. Elevation")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.averagePointElevation)
        colTitles.Add("Avg. Elevation")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.minStringLength)
        colTitles.Add("Min. String Length")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.maxStringLength)
        colTitles.Add("Max. String Length")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.averageStringLength)
        colTitles.Add("Avg. String Length")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.pointStyle)
        colTitles.Add("Point Style")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.pointLayer)
        colTitles.Add("Point Layer")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.stringSet)
        colTitles.Add("String Set")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.string2dLayer)
        colTitles.Add("String 2D Layer")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.string3dLayer)
        colTitles.Add("String 3D Layer")
        colFormats.Add("")
        colTypes.Add(BELVETECTableColType.isBreakline)
        colTitles.Add("Is Breakline?")
        colFormats.Add("")
        ' The style is named "Default" and gets the 18 column types listed above. Symbol /
        ' Linework, Code Set and Desc. Format are not included.
        Dim curStyle As New BELVETECPointGroupTableStyle("Default", 0.5, 4, headStyle, colStyle, colTypes, colTitles, colFormats, True, True)
        ' The user's on-screen 2D pick becomes the table's insertion point.
        Dim insPoint As ardLibraries.BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Table Location: ")
        ' The point group name is passed as both of the first two arguments, and the group's GUID
        ' ties the table to that group.
        Dim curTable As New BELVETECPointGroupTable(curPointGroup.name, curPointGroup.name, insPoint, curStyle, curPointGroup.GUID, "Import Points (Alpha)", "Alpha Codes", "Description (Code1 Code2)")
        ' Draws the table using the style and insertion point built above.
        curTable.drawTable()
    End Sub

End Class
