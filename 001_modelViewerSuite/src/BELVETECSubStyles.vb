' Holds a serializable set of display settings and named styles (line patterns, line styles, text
' styles, a name-to-material-group map) and moves them between that object, a settings form, a 3D
' viewport and a binary file. LoadForm fills the form's lists and controls from the manager, and
' the SetGeneralSettingsFromForm and SetMaterialsAndCodePairsFromForm methods copy edits back.
' SetupTextStyles and SetupLineTypes push the stored styles into a viewport's own tables.
' BELVETECSubStylesIO saves and restores the whole manager with BinaryFormatter. Text styles and
' profile styles are small serializable records kept in these lists.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports devDept.Eyeshot.Control

<Serializable()> Public Class BELVETECSubStylesManager
    ''' <summary>
    ''' Colours are kept as separate R, G and B integers. The Color properties rebuild a colour from
    ''' them, so any alpha in a colour that is set is dropped and the getter always returns an
    ''' opaque colour.
    ''' </summary>
    Private _backgroundColourR As Integer = 255
    Private _backgroundColourG As Integer = 255
    Private _backgroundColourB As Integer = 255
    Private _selectionColourR As Integer = 242
    Private _selectionColourG As Integer = 80
    Private _selectionColourB As Integer = 34
    Private _chainageLabelStyle As String = "Default"
    Private _sectionLabelStyle As String = "Default"
    Private _stringLabelStyle As String = "Default"
    Private _chainageLabelPrefix As String = "Ch: "
    ''' <summary>
    ''' The default is -15. The ChainageLabelOffset getter also falls back to this value whenever
    ''' the stored value is zero.
    ''' </summary>
    Private _chainageLabelOffset As Double = -15
    Private _sampledSurfaceLineStyleName As String = "Existing Surface"
    Private _designSurfaceLineStyleName As String = "Design Surface"
    Private _surfaceResolveLineStyle As String = "Existing Surface - Resolve"
    Private _userSubBreaklineLineStyle As String = "User Breakline"
    Private _subgradeSurfaceStyle As String = "Topsoil"
    Private _performanceMode As Boolean = True
    Private _parallelProcessing As Boolean = False
    Private _showAllSampledRegions As Boolean = False

    Private _linePatternStyles As New List(Of BELVETECSubLinePattern)
    Private _lineStyles As New List(Of BELVETECSubLineStyle)
    Private _textStyles As New List(Of BELVETECSubTextStyle)
    ''' <summary>
    ''' Maps a name, taken from column 0 of the materials grid, to a material group name, taken from
    ''' column 1. GetMaterialGroup resolves the value part.
    ''' </summary>
    Private _materialDict As New Dictionary(Of String, String)

    Public Property LinePatternStyles() As List(Of BELVETECSubLinePattern)
        Get
            Return _linePatternStyles
        End Get
        Set(value As List(Of BELVETECSubLinePattern))
            _linePatternStyles = value
        End Set
    End Property

    Public Property LineStyles() As List(Of BELVETECSubLineStyle)
        Get
            Return _lineStyles
        End Get
        Set(value As List(Of BELVETECSubLineStyle))
            _lineStyles = value
        End Set
    End Property

    Public Property TextStyles() As List(Of BELVETECSubTextStyle)
        Get
            Return _textStyles
        End Get
        Set(value As List(Of BELVETECSubTextStyle))
            _textStyles = value
        End Set
    End Property

    Public Property MaterialDict() As Dictionary(Of String, String)
        Get
            Return _materialDict
        End Get
        Set(value As Dictionary(Of String, String))
            _materialDict = value
        End Set
    End Property

    Public Property SampledSurfaceLineStyleName() As String
        Get
            Return _sampledSurfaceLineStyleName
        End Get
        Set(value As String)
            _sampledSurfaceLineStyleName = value
        End Set
    End Property

    Public Property SurfaceResolveLineStyle() As String
        Get
            Return _surfaceResolveLineStyle
        End Get
        Set(value As String)
            _surfaceResolveLineStyle = value
        End Set
    End Property

    Public Property BackgroundColour() As Color
        Get
            Return Color.FromArgb(_backgroundColourR, _backgroundColourG, _backgroundColourB)
        End Get
        Set(value As Color)
            _backgroundColourR = value.R
            _backgroundColourG = value.G
            _backgroundColourB = value.B
        End Set
    End Property

    Public Property SelectionColour() As Color
        Get
            Return Color.FromArgb(_selectionColourR, _selectionColourG, _selectionColourB)
        End Get
        Set(value As Color)
            _selectionColourR = value.R
            _selectionColourG = value.G
            _selectionColourB = value.B
        End Set
    End Property

    Public Property ChainageLabelStyle() As String
        Get
            Return _chainageLabelStyle
        End Get
        Set(value As String)
            _chainageLabelStyle = value
        End Set
    End Property

    Public Property SectionLabelStyle() As String
        Get
            Return _sectionLabelStyle
        End Get
        Set(value As String)
            _sectionLabelStyle = value
        End Set
    End Property


    Public Property StringLabelStyle() As String
        Get
            Return _stringLabelStyle
        End Get
        Set(value As String)
            _stringLabelStyle = value
        End Set
    End Property

    Public Property PerformanceMode() As Boolean
        Get
            Return _performanceMode
        End Get
        Set(value As Boolean)
            _performanceMode = value
        End Set
    End Property

    Public Property UserSubBreaklineLineStyle() As String
        Get
            ' VB string comparison treats Nothing as equal to "", so a Nothing or blank value also
            ' reads back as "User Breakline", and the field is rewritten to that value.
            If _userSubBreaklineLineStyle = "" Then
                _userSubBreaklineLineStyle = "User Breakline"
            End If

            Return _userSubBreaklineLineStyle
        End Get
        Set(value As String)
            _userSubBreaklineLineStyle = value
        End Set
    End Property

    Public Property ChainageLabelPrefix() As String
        Get
            Return _chainageLabelPrefix
        End Get
        Set(value As String)
            _chainageLabelPrefix = value
        End Set
    End Property

    Public Property ChainageLabelOffset() As Double
        Get
            ' A stored offset of exactly 0 is replaced by -15 on read. For example, setting 0 and
            ' then reading gives -15, while setting 2.5 reads back as 2.5.
            If _chainageLabelOffset = 0 Then
                _chainageLabelOffset = -15
            End If

            Return _chainageLabelOffset
        End Get
        Set(value As Double)
            _chainageLabelOffset = value
        End Set
    End Property

    Public Property SubgradeSurfaceStyle() As String
        Get
            ' As with the breakline style, a Nothing or empty value is turned into "Topsoil" on
            ' first read and stored that way.
            If _subgradeSurfaceStyle = "" Then
                _subgradeSurfaceStyle = "Topsoil"
            End If

            Return _subgradeSurfaceStyle
        End Get
        Set(value As String)
            _subgradeSurfaceStyle = value
        End Set
    End Property

    Public Property ParallelProcessing() As Boolean
        Get
            Return _parallelProcessing
        End Get
        Set(value As Boolean)
            _parallelProcessing = value
        End Set
    End Property

    Public Property DesignSurfaceLineStyleName() As String
        Get
            Return _designSurfaceLineStyleName
        End Get
        Set(value As String)
            _designSurfaceLineStyleName = value
        End Set
    End Property

    Public Property ShowAllSampledRegions() As Boolean
        Get
            Return _showAllSampledRegions
        End Get
        Set(value As Boolean)
            _showAllSampledRegions = value
        End Set
    End Property

    Public Function GetMaterialGroup(name As String) As BELVETECMaterialGroup
        Dim curMaterialGroupName As String
        ' If the name is not a key, TryGetValue leaves curMaterialGroupName as Nothing, and that
        ' Nothing is what gets passed on.
        MaterialDict.TryGetValue(name, curMaterialGroupName)

        Return AJEBclsModelStyle.returnMaterialGroup(curMaterialGroupName, False)
    End Function

    Public Sub DeleteLineStyle(name As String)
        ' Matches are collected first and removed in a second pass, because removing from a List
        ' while a For Each walks it throws InvalidOperationException. Every style with the name is
        ' removed, not just the first.
        Dim deletelist As New List(Of BELVETECSubLineStyle)

        For Each style As BELVETECSubLineStyle In LineStyles
            If style.Name = name Then
                deletelist.Add(style)
            End If
        Next

        For Each style As BELVETECSubLineStyle In deletelist
            LineStyles.Remove(style)
        Next
    End Sub

    Public Sub DeleteLinePattern(name As String)
        ' Same two-pass removal as DeleteLineStyle: every pattern with a matching name is removed.
        Dim deletelist As New List(Of BELVETECSubLinePattern)

        For Each style As BELVETECSubLinePattern In LinePatternStyles
            If style.Name = name Then
                deletelist.Add(style)
            End If
        Next

        For Each style As BELVETECSubLinePattern In deletelist
            LinePatternStyles.Remove(style)
        Next
    End Sub

    Public Sub DeleteTextStyle(name As String)
        ' Same two-pass removal: all text styles named name are deleted.
        Dim deletelist As New List(Of BELVETECSubTextStyle)

        For Each style As BELVETECSubTextStyle In TextStyles
            If style.Name = name Then
                deletelist.Add(style)
            End If
        Next

        For Each style As BELVETECSubTextStyle In deletelist
            TextStyles.Remove(style)
        Next
    End Sub


    ''' <summary>
    ''' Replaces the combo's items with the text style names in list order. The current Text is not
    ''' set here, so callers assign it afterwards, as LoadForm does.
    ''' </summary>
    Public Sub popTextStyles(ByRef curCombo As ComboBox)
        curCombo.Items.Clear()
        For Each curstyle As BELVETECSubTextStyle In TextStyles
            curCombo.Items.Add(curstyle.Name)
        Next
    End Sub

    Public Sub popLineStyles(ByRef curCombo As ComboBox)
        curCombo.Items.Clear()
        For Each curstyle As BELVETECSubLineStyle In LineStyles
            curCombo.Items.Add(curstyle.Name)
        Next
    End Sub

    ''' <summary>
    ''' Fills the pattern selector list (cboLinePatternSelect), which is a separate control from the
    ''' cboLinePatterns editor list that LoadForm fills itself.
    ''' </summary>
    Public Sub popLinePatternComboSelect(ByRef curForm As AJEBfrmSubStylesManager)
        curForm.cboLinePatternSelect.Items.Clear()
        For Each style As BELVETECSubLinePattern In LinePatternStyles
            curForm.cboLinePatternSelect.Items.Add(style.Name)
        Next
    End Sub

    Public Function GetLineStyle(name As String) As BELVETECSubLineStyle
        ' Returns the first style whose name matches exactly (case-sensitive) and returns Nothing
        ' when none does. The Get methods for text styles and patterns below follow the same rule.
        For Each curstyle As BELVETECSubLineStyle In LineStyles
            If curstyle.Name = name Then
                Return curstyle
            End If
        Next

        Return Nothing
    End Function

    Public Function GetTextStyle(name As String) As BELVETECSubTextStyle
        For Each curstyle As BELVETECSubTextStyle In TextStyles
            If curstyle.Name = name Then
                Return curstyle
            End If
        Next

        Return Nothing
    End Function

    Public Function GetLinePattern(name As String) As BELVETECSubLinePattern
        For Each style As BELVETECSubLinePattern In LinePatternStyles
            If style.Name = name Then
                Return style
            End If
        Next

        Return Nothing
    End Function

    Public Sub SetGeneralSettingsFromForm(curform As AJEBfrmSubStylesManager)
        BackgroundColour = curform.btnBackColor.BackColor
        SelectionColour = curform.btnSelectionColour.BackColor
        DesignSurfaceLineStyleName = curform.cboDesignSurfaceStyle.Text
        SampledSurfaceLineStyleName = curform.cboExistingSurfaceStyle.Text
        SurfaceResolveLineStyle = curform.cboSurfaceResolveStyle.Text
        UserSubBreaklineLineStyle = curform.cboUserBreaklineStyle.Text
        ChainageLabelStyle = curform.cboChainageLabelStyle.Text
        SectionLabelStyle = curform.cboSectionLabelStyle.Text
        StringLabelStyle = curform.cboStringLabelStyle.Text
        PerformanceMode = curform.chkPerformance.Checked
        ParallelProcessing = curform.chkParallelProcessing.Checked
        ShowAllSampledRegions = curform.chkShowAllSampledRegions.Checked
        ' The textbox string is converted implicitly to Double. Non-numeric text throws
        ' InvalidCastException here, and the later assignments in this method are then skipped.
        ChainageLabelOffset = curform.txtLabelOffset.Text
        ChainageLabelPrefix = curform.txtLabelPrefix.Text
        SubgradeSurfaceStyle = curform.cboSubgradeSurfaceStyle.Text
    End Sub

    Public Sub SetMaterialsAndCodePairsFromForm(curForm As AJEBfrmSubStylesManager)
        ' The map is rebuilt from scratch on each call. Dictionary.Add throws on a repeated or
        ' Nothing key, so grid column 0 must hold distinct, non-empty names.
        MaterialDict.Clear()
        For Each row As DataGridViewRow In curForm.dgvMaterials.Rows
            MaterialDict.Add(row.Cells(0).Value, row.Cells(1).Value)
        Next
    End Sub

    Public Sub LoadForm(ByRef curForm As AJEBfrmSubStylesManager)
        ' The loading flag is raised for the whole fill and lowered after the Try block. If any
        ' step throws, the Catch swallows it, the remaining controls keep their old contents, and
        ' the flag is still cleared.
        curForm.loading = True
        Try
            AJEBclsModelStyle.PopulateMaterialGroupList(curForm.cboSubgradeSurfaceStyle, False, False)
            curForm.cboSubgradeSurfaceStyle.Text = SubgradeSurfaceStyle

            curForm.cboTextStyles.Items.Clear()
            For Each style As BELVETECSubTextStyle In TextStyles
                curForm.cboTextStyles.Items.Add(style.Name)
            Next
            ' The first style of each list is shown in the editor and recorded as the form's
            ' current style. An empty list leaves the editor and the current style untouched.
            If TextStyles.Count > 0 Then
                TextStyles.First.SetToForm(curForm)
                curForm.curTextStyle = TextStyles.First
            End If

            curForm.cboLinePatterns.Items.Clear()
            For Each pattern As BELVETECSubLinePattern In LinePatternStyles
                curForm.cboLinePatterns.Items.Add(pattern.Name)
            Next
            If LinePatternStyles.Count > 0 Then
                LinePatternStyles.First.SetToForm(curForm)
                curForm.curLinePattern = LinePatternStyles.First
            End If

            popLinePatternComboSelect(curForm)


            curForm.cboLineStyles.Items.Clear()
            For Each style As BELVETECSubLineStyle In LineStyles
                curForm.cboLineStyles.Items.Add(style.Name)
            Next
            If LineStyles.Count > 0 Then
                LineStyles.First.SetToForm(curForm)
                curForm.curLineStyle = LineStyles.First
            End If

            curForm.dgvMaterials.Rows.Clear()
            Dim curRow As DataGridViewRow
            Dim cbCell As DataGridViewComboBoxCell
            For Each kvp In MaterialDict
                ' A row is added with a placeholder first cell, then fetched as the last row. Its
                ' combo cell's item list is filled before the cell value is set, so the stored
                ' group name can match one of the entries.
                curForm.dgvMaterials.Rows.Add("Blank")
                curRow = curForm.dgvMaterials.Rows(curForm.dgvMaterials.RowCount - 1)
                cbCell = curRow.Cells(1)
                AJEBclsModelStyle.PopulateMaterialGroupList_DGV(cbCell, False)
                curRow.Cells(0).Value = kvp.Key
                curRow.Cells(1).Value = kvp.Value
            Next

            curForm.btnBackColor.BackColor = BackgroundColour
            curForm.btnSelectionColour.BackColor = SelectionColour
            popLineStyles(curForm.cboExistingSurfaceStyle)
            popLineStyles(curForm.cboDesignSurfaceStyle)
            popLineStyles(curForm.cboSurfaceResolveStyle)
            popLineStyles(curForm.cboUserBreaklineStyle)
            popTextStyles(curForm.cboChainageLabelStyle)
            popTextStyles(curForm.cboSectionLabelStyle)
            LoadLabelStyles(curForm.cboStringLabelStyle)

            curForm.cboExistingSurfaceStyle.Text = SampledSurfaceLineStyleName
            curForm.cboDesignSurfaceStyle.Text = DesignSurfaceLineStyleName
            curForm.cboSurfaceResolveStyle.Text = SurfaceResolveLineStyle
            curForm.cboUserBreaklineStyle.Text = UserSubBreaklineLineStyle
            curForm.cboChainageLabelStyle.Text = ChainageLabelStyle
            curForm.cboSectionLabelStyle.Text = SectionLabelStyle
            curForm.cboStringLabelStyle.Text = StringLabelStyle
            curForm.chkPerformance.Checked = PerformanceMode
            curForm.chkParallelProcessing.Checked = ParallelProcessing
            ' The Double is converted implicitly to its string form. For example, -15 becomes
            ' "-15".
            curForm.txtLabelOffset.Text = ChainageLabelOffset
            curForm.txtLabelPrefix.Text = ChainageLabelPrefix
            curForm.chkShowAllSampledRegions.Checked = ShowAllSampledRegions
        Catch ex As Exception

        End Try

        curForm.loading = False
    End Sub

    Public Sub LoadLabelStyles(curCombo As ComboBox)
        Dim sightstyle As New SightStyle

        Try
            ' The folder path is built from a shared settings object. If the folder is missing,
            ' GetFiles throws before the combo is cleared, so the combo keeps whatever items it
            ' already had.
            Dim targetfolder As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
            Dim di As New IO.DirectoryInfo(targetfolder)
            Dim files = di.GetFiles
            Dim curFile As FileInfo
            Dim first As Integer = 0


            curCombo.Items.Clear()
            For Each curFile In files
                ' Each name longer than four characters has its last four characters cut off. For
                ' example, a file "Plan.abc" is listed as "Plan". Names of four characters or
                ' fewer are skipped. The first listed name becomes the combo's Text.
                If curFile.Name.Length > 4 Then
                    curCombo.Items.Add(curFile.Name.ToString.Substring(0, (curFile.Name.ToString.Length - 4)))
                    If first = 0 Then
                        curCombo.Text = curFile.Name.ToString.Substring(0, (curFile.Name.ToString.Length - 4))
                        first = 1
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Public Sub popLineStylesDGVCombo(ByRef curCombo As DataGridViewComboBoxCell)
        curCombo.Items.Clear()
        For Each curstyle As BELVETECSubLineStyle In LineStyles
            curCombo.Items.Add(curstyle.Name)
        Next
    End Sub

    Public Sub SetupTextStyles(ByRef myVP As Design)
        ' The viewport's table is cleared and rebuilt from TextStyles. The style named "Default"
        ' is updated in place by indexer rather than added, and every other style is added with a
        ' height argument of 1, so TextHeight is not passed to the viewport here.
        myVP.TextStyles.Clear()
        For Each curstyle As BELVETECSubTextStyle In TextStyles
            If curstyle.Name = "Default" Then
                myVP.TextStyles("Default").Style = curstyle.FontStyle
                myVP.TextStyles("Default").FontFamilyName = curstyle.Font
            Else
                myVP.TextStyles.Add(curstyle.Name, curstyle.Font, curstyle.FontStyle, 1)
            End If
        Next

    End Sub

    Public Sub SetupLineTypes(ByRef myVP As Design)
        myVP.LineTypes.Clear()
        For Each style As BELVETECSubLinePattern In LinePatternStyles
            ' Each pattern becomes a two-element dash array: the down length as a positive value,
            ' then the up length negated. For example, PenDownLength 5 and PenUpLength 2 give {5,
            ' -2}. Both are narrowed to Single.
            myVP.LineTypes.Add(style.Name, New Single() {CSng(style.PenDownLength), CSng(-style.PenUpLength)})
        Next
    End Sub

End Class


Public Class BELVETECSubStylesIO

    Public Shared Sub Write(filePath As String, curDataStore As BELVETECSubStylesManager)
        Try
            ' The whole manager graph, including all style lists and the material map, is written.
            ' FileMode.Create replaces an existing file. Any exception is swallowed, so the caller
            ' gets no sign of a failed save.
            Dim formatter As New BinaryFormatter
            Dim fileStream As Stream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            formatter.Serialize(fileStream, curDataStore)
            fileStream.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns a new manager if the file is not found, Nothing if reading fails.
    ''' </summary>
    Public Shared Function Read(filePath As String) As BELVETECSubStylesManager
        Try
            If File.Exists(filePath) Then
                Dim formatter As New BinaryFormatter
                ' The binder controls how type names recorded in the file are resolved to types
                ' while the graph is rebuilt.
                formatter.Binder = New SearchAssembliesBinder(Reflection.Assembly.GetExecutingAssembly, True)

                Dim fileStream As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                Dim dataStore As BELVETECSubStylesManager
                ' Deserialize returns Object. The result is converted implicitly to the manager
                ' type, so a file holding another type throws here, and the function ends with
                ' Nothing.
                dataStore = formatter.Deserialize(fileStream)
                fileStream.Close()
                Return dataStore
            Else

                Return New BELVETECSubStylesManager
            End If
        Catch ex As Exception

        End Try

    End Function

End Class


''' <summary>
''' Pairs a name with two line styles, one for included and one for omitted. The constructor gives
''' each instance a GUID string from a utility generator.
''' </summary>
<Serializable()> Public Class BELVETECSubProfileStyle
    Private _name As String
    Private _includedStyle As BELVETECSubLineStyle
    Private _omittedStyle As BELVETECSubLineStyle
    Private _GUID As String

    Public Sub New(name As String, includedStyle As BELVETECSubLineStyle, omittedStyle As BELVETECSubLineStyle)
        _name = name
        _includedStyle = includedStyle
        _omittedStyle = omittedStyle
        GUID = BELVETECUtilities.GenerateGUID
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property IncludedStyle() As BELVETECSubLineStyle
        Get
            Return _includedStyle
        End Get
        Set(ByVal value As BELVETECSubLineStyle)
            _includedStyle = value
        End Set
    End Property

    Public Property OmittedStyle() As BELVETECSubLineStyle
        Get
            Return _omittedStyle
        End Get
        Set(ByVal value As BELVETECSubLineStyle)
            _omittedStyle = value
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return _GUID
        End Get
        Set(value As String)
            _GUID = value
        End Set
    End Property

End Class

''' <summary>
''' Describes one named text style: font family name, font style, height and an opaque RGB colour
''' stored as three integers. It round-trips with the text style editor through SetToForm and
''' SetFromForm.
''' </summary>
<Serializable()> Public Class BELVETECSubTextStyle
    Private _name As String
    Private _font As String
    Private _fontStyle As BELVETECSubEnums.fontStyle
    Private _textHeight As Double
    Private _r As Integer
    Private _g As Integer
    Private _b As Integer

    Public Sub New(name As String, font As String, fontStyle As BELVETECSubEnums.fontStyle, textHeight As Double, color As Color)
        _name = name
        _font = font
        _fontStyle = fontStyle
        _textHeight = textHeight
        Me.Color = color
    End Sub

    ''' <summary>
    ''' Builds a style entirely from the editor controls. Fields that SetFromForm skips keep their
    ''' defaults, for example a TextHeight of 0 when the height text is not numeric.
    ''' </summary>
    Public Sub New(curForm As AJEBfrmSubStylesManager)
        SetFromForm(curForm)
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property Font() As String
        Get
            Return _font
        End Get
        Set(ByVal value As String)
            _font = value
        End Set
    End Property

    Public Property FontStyle() As BELVETECSubEnums.fontStyle
        Get
            Return _fontStyle
        End Get
        Set(ByVal value As BELVETECSubEnums.fontStyle)
            _fontStyle = value
        End Set
    End Property

    Public Property TextHeight() As Double
        Get
            Return _textHeight
        End Get
        Set(ByVal value As Double)
            _textHeight = value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return System.Drawing.Color.FromArgb(_r, _g, _b)
        End Get
        Set(ByVal value As Color)
            _r = value.R
            _g = value.G
            _b = value.B
        End Set
    End Property

    Public Function GetFontStyleAsText() As String
        ' Maps the five known font styles to their display words. Any other enum value falls
        ' through and the function returns Nothing.
        Select Case FontStyle
            Case BELVETECSubEnums.fontStyle.standard
                Return "Standard"
            Case BELVETECSubEnums.fontStyle.bold
                Return "Bold"
            Case BELVETECSubEnums.fontStyle.italic
                Return "Italic"
            Case BELVETECSubEnums.fontStyle.underline
                Return "Underline"
            Case BELVETECSubEnums.fontStyle.strikeout
                Return "Strikeout"
        End Select
    End Function

    Public Function SetFontStyleFromText(ByVal fontStyleString As String)
        ' This is the inverse of GetFontStyleAsText and matches the words case-sensitively.
        ' Unrecognised text leaves FontStyle unchanged.
        Select Case fontStyleString
            Case "Standard"
                FontStyle = BELVETECSubEnums.fontStyle.standard
            Case "Bold"
                FontStyle = BELVETECSubEnums.fontStyle.bold
            Case "Italic"
                FontStyle = BELVETECSubEnums.fontStyle.italic
            Case "Underline"
                FontStyle = BELVETECSubEnums.fontStyle.underline
            Case "Strikeout"
                FontStyle = BELVETECSubEnums.fontStyle.strikeout
        End Select
    End Function

    Public Sub SetToForm(ByRef curForm As AJEBfrmSubStylesManager)
        curForm.cboTextStyles.Text = Name
        curForm.cboFonts.Text = Font
        curForm.cboFontStyles.Text = GetFontStyleAsText()
        ' The Double height is converted implicitly to text for the textbox.
        curForm.txtTextHeight.Text = TextHeight
        curForm.btnTextColour.BackColor = Color
    End Sub

    Public Sub SetFromForm(ByRef curForm As AJEBfrmSubStylesManager)
        Name = curForm.cboTextStyles.Text
        SetFontStyleFromText(curForm.cboFontStyles.Text)
        ' The height is only replaced when the textbox holds a number, so a non-numeric entry
        ' keeps the previous height instead of throwing.
        If IsNumeric(curForm.txtTextHeight.Text) Then
            TextHeight = curForm.txtTextHeight.Text
        End If
        Color = curForm.btnTextColour.BackColor
        Font = curForm.cboFonts.Text
    End Sub

End Class
