' Stores named section styles, each a dictionary of code-pair styles keyed by code 1, code 2 and
' layer index. GetCodePairStyle finds the style for a pair, falling back to a DEFAULT entry and
' then to built-in defaults. Styles are built from, and shown in, the section style form's grid. A
' shared manager list holds every style and is loaded from and saved to subgradeSectionStyles.dat
' in the common folder as one binary-serialized list.
Imports ardLibraries.modPublics

<Serializable()>
Public Class BELVETECSubgradeSectionStyle
    Private _styleName As String
    ''' <summary>
    ''' Keys take the form Code1|Code2|LayerIndex, for example AB|CD|2.
    ''' </summary>
    Private _sectionStyles As New Dictionary(Of String, BELVETECSubCodePairStyle)
    Private _includeBottomOnlyOnFirstLoad As Boolean = True
    Private _checkSectionIntersects As Boolean = False
    Private _onlyProcessListedCodePairs As Boolean = False
    Private _addTopBreaklinesForDisconnectedSections As Boolean = True

    Private _GUID As String

    Public Sub New(styleName As String)
        Me.StyleName = styleName
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    ''' <summary>
    ''' Builds a style from the form's grid; unlike the name-only constructor, this one does not
    ''' assign a GUID.
    ''' </summary>
    Public Sub New(styleName As String, sectionStylesDGV As DataGridView, includeBottomOnlyOnFirstLoad As Boolean, checkSectionIntersects As Boolean)
        Me.StyleName = styleName
        Me.IncludeBottomOnlyOnFirstLoad = includeBottomOnlyOnFirstLoad
        Me.CheckSectionIntersects = checkSectionIntersects
        UpdateSectionStyles(sectionStylesDGV)
    End Sub

    Public Property StyleName() As String
        Get
            Return _styleName
        End Get
        Set(value As String)
            _styleName = value
        End Set
    End Property

    Public Property SectionStyles() As Dictionary(Of String, BELVETECSubCodePairStyle)
        Get
            Return _sectionStyles
        End Get
        Set(value As Dictionary(Of String, BELVETECSubCodePairStyle))
            _sectionStyles = value
        End Set
    End Property

    Public Property IncludeBottomOnlyOnFirstLoad() As Boolean
        Get
            Return _includeBottomOnlyOnFirstLoad
        End Get
        Set(value As Boolean)
            _includeBottomOnlyOnFirstLoad = value
        End Set
    End Property

    Public Property CheckSectionIntersects() As Boolean
        Get
            Return _checkSectionIntersects
        End Get
        Set(value As Boolean)
            _checkSectionIntersects = value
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

    Public Property OnlyProcessListedCodePairs() As Boolean
        Get
            Return _onlyProcessListedCodePairs
        End Get
        Set(value As Boolean)
            _onlyProcessListedCodePairs = value
        End Set
    End Property

    Public Property AddTopBreaklinesForDisconnectedSections() As Boolean
        Get
            Return _addTopBreaklinesForDisconnectedSections
        End Get
        Set(value As Boolean)
            _addTopBreaklinesForDisconnectedSections = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the dictionary from scratch, so pairs removed from the grid are dropped. A row is
    ''' skipped whenever converting or adding it throws. Because Dictionary.Add throws on an
    ''' existing key, a second row with the same codes and layer index is skipped too, and the first
    ''' such row wins.
    ''' </summary>
    Public Sub UpdateSectionStyles(sectionStylesDGV As DataGridView)
        _sectionStyles.Clear()
        For Each row As DataGridViewRow In sectionStylesDGV.Rows
            Try
                Dim csp As New BELVETECSubCodePairStyle(row)
                SectionStyles.Add((csp.Code1 & "|" & csp.Code2 & "|" & csp.LayerIndex), csp)
            Catch ex As Exception
                'Dont add rows without codes
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Clears the grid and sets the option boxes. Then, for each pair, it adds a placeholder row
    ''' and overwrites that last row through SetToRow, so rows appear in the dictionary's
    ''' enumeration order.
    ''' </summary>
    Public Sub SetToForm(ByRef curForm As AJEBfrmSubgradeSectionStyle)
        curForm.dgvSectionStyles.Rows.Clear()
        curForm.chkCheckSectionIntersects.Checked = CheckSectionIntersects
        curForm.chkIncludeBottomLayerOnly.Checked = IncludeBottomOnlyOnFirstLoad
        curForm.chkOnlyProcessListed.Checked = OnlyProcessListedCodePairs
        curForm.chkAddTopBreaklinesForDisconnected.Checked = AddTopBreaklinesForDisconnectedSections
        For Each kvp As KeyValuePair(Of String, BELVETECSubCodePairStyle) In SectionStyles
            curForm.dgvSectionStyles.Rows.Add("Blank")
            Dim curRow As DataGridViewRow = curForm.dgvSectionStyles.Rows(curForm.dgvSectionStyles.RowCount - 1)
            kvp.Value.SetToRow(curRow)
        Next
    End Sub

    ''' <summary>
    ''' Finds the style for a code pair in up to three steps: an exact key match; then, when
    ''' unlisted pairs are allowed, the DEFAULT|DEFAULT|0 entry; then a newly built style that is
    ''' not stored. found is True only for the first two steps. Example: ab, cd and layer 2 probe
    ''' AB|CD|2.
    ''' </summary>
    Public Function GetCodePairStyle(code1 As String, code2 As String, layerIndex As Integer, Optional ByRef found As Boolean = False) As BELVETECSubCodePairStyle
        Dim tempCodePairStyle As BELVETECSubCodePairStyle
        Dim checkID As String = code1.ToUpper & "|" & code2.ToUpper & "|" & layerIndex
        If SectionStyles.TryGetValue(checkID, tempCodePairStyle) = True Then
            found = True
            Return tempCodePairStyle
        Else
            If OnlyProcessListedCodePairs = False Then
                'check old medthod for defaults for all layers or one layer
                checkID = "DEFAULT|DEFAULT|" & 0
                ' The fallback key always uses layer index 0, so a default entry saved under any
                ' other layer index is not found here.
                If SectionStyles.TryGetValue(checkID, tempCodePairStyle) = True Then
                    found = True
                    Return tempCodePairStyle
                End If
            End If
        End If
        ' The last two constructor arguments set the omitted bottom and top defaults. Both are
        ' True when only listed pairs are processed or when bottom-only loading is off, and both
        ' are False when bottom-only loading is on.
        found = False
        If OnlyProcessListedCodePairs = True Then
            Return New BELVETECSubCodePairStyle("", "", BELVETECViewerSession.curSubStyles.GetLineStyle("Default"), BELVETECViewerSession.curSubStyles.GetLineStyle("Default_Omitted"), False, True, True)
        Else
            If IncludeBottomOnlyOnFirstLoad = True Then
                Return New BELVETECSubCodePairStyle("", "", BELVETECViewerSession.curSubStyles.GetLineStyle("Default"), BELVETECViewerSession.curSubStyles.GetLineStyle("Default_Omitted"), False, False, False)
            Else
                Return New BELVETECSubCodePairStyle("", "", BELVETECViewerSession.curSubStyles.GetLineStyle("Default"), BELVETECViewerSession.curSubStyles.GetLineStyle("Default_Omitted"), False, True, True)
            End If
        End If
    End Function
End Class

''' <summary>
''' Saves and loads the complete style list as a single binary-serialized file.
''' </summary>
Public Class BELVETECSubgradeSectionStylesIO

    ''' <summary>
    ''' The file is created or overwritten. Any exception while opening or serializing is caught and
    ''' dropped, so the caller gets no sign of a failed save.
    ''' </summary>
    Public Shared Sub Write(filePath As String, curDataStore As List(Of BELVETECSubgradeSectionStyle))
        Try
            Dim writer As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim file As System.IO.Stream = New System.IO.FileStream(filePath,
               System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
            writer.Serialize(file, curDataStore)
            file.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the deserialized list, or Nothing when the file is missing or reading throws.
    ''' </summary>
    Public Shared Function Read(filePath As String) As List(Of BELVETECSubgradeSectionStyle)
        Try
            If System.IO.File.Exists(filePath) Then
                Dim reader As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' Type names in the stream are resolved through SearchAssembliesBinder, which is
                ' given the executing assembly.
                reader.Binder = New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
                Dim file As System.IO.Stream = New System.IO.FileStream(filePath,
                   System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
                Dim curDataStore As List(Of BELVETECSubgradeSectionStyle) =
                  reader.Deserialize(file)
                file.Close()
                Return curDataStore
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

End Class

''' <summary>
''' Holds the application's shared list of section styles. Read must run before lookups can see
''' saved styles, and DeleteSectionStyle writes the list straight back to disk.
''' </summary>
Public Class BELVETECSubgradeSectionStylesManager
    Public Shared SectionStyles As New List(Of BELVETECSubgradeSectionStyle)

    Public Shared Sub DeleteSectionStyle(name As String)
        ' Matches are gathered first and removed in a second loop, because removing items from a
        ' List while enumerating it throws. Every style with the given name is removed.
        Dim deleteList As New List(Of BELVETECSubgradeSectionStyle)
        For Each sectionStyle As BELVETECSubgradeSectionStyle In SectionStyles
            If sectionStyle.StyleName = name Then deleteList.Add(sectionStyle)
        Next
        For Each del As BELVETECSubgradeSectionStyle In deleteList
            SectionStyles.Remove(del)
        Next
        Write()
    End Sub

    Public Shared Sub PopulateCombo(ByRef curCombo As ComboBox)
        curCombo.Items.Clear()
        For Each sectionStyle As BELVETECSubgradeSectionStyle In SectionStyles
            curCombo.Items.Add(sectionStyle.StyleName)
        Next


        ' The first style becomes the combo text; an empty list leaves the text as it was.
        If SectionStyles.Count > 0 Then curCombo.Text = SectionStyles.First.StyleName
    End Sub

    ''' <summary>
    ''' Returns the first style whose name matches exactly, or Nothing when none does.
    ''' </summary>
    Public Shared Function GetSubgradeSectionStyle(styleName As String) As BELVETECSubgradeSectionStyle
        For Each subgradeSectionStyle As BELVETECSubgradeSectionStyle In SectionStyles
            If subgradeSectionStyle.StyleName = styleName Then
                Return subgradeSectionStyle
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Compares names with exact, case-sensitive equality against the literal shown and returns
    ''' Nothing when no style matches.
    ''' </summary>
    Public Shared Function GetDefaultSubgradeSectionStyle() As BELVETECSubgradeSectionStyle
        For Each subgradeSectionStyle As BELVETECSubgradeSectionStyle In SectionStyles
            If subgradeSectionStyle.StyleName = "Default " Then
                Return subgradeSectionStyle
            End If
        Next
        Return Nothing
    End Function
    Public Shared Function GetSubgradeSectionStyleGUID(guid As String) As BELVETECSubgradeSectionStyle
        For Each subgradeSectionStyle As BELVETECSubgradeSectionStyle In SectionStyles
            If subgradeSectionStyle.GUID = guid Then
                Return subgradeSectionStyle
            End If
        Next
        Return Nothing
    End Function

    Public Shared Sub Read()
        SectionStyles = BELVETECSubgradeSectionStylesIO.Read(zdat.filePaths.commonFolder & "subgradeSectionStyles.dat")
        ' A missing or unreadable file yields an empty list rather than Nothing, so the loops in
        ' this class need no null check.
        If SectionStyles Is Nothing Then SectionStyles = New List(Of BELVETECSubgradeSectionStyle)
    End Sub

    Public Shared Sub Write()
        BELVETECSubgradeSectionStylesIO.Write(zdat.filePaths.commonFolder & "subgradeSectionStyles.dat", SectionStyles)
    End Sub

    ''' <summary>
    ''' Fills the style combo and selects the first style. The style group is enabled only when at
    ''' least one style exists; otherwise it keeps its current state.
    ''' </summary>
    Public Shared Sub SetToForm(ByRef curForm As AJEBfrmSubgradeSectionStyle)
        curForm.loading = True
        curForm.cboSubgradeSectionStyle.Items.Clear()
        For Each sectionStyle As BELVETECSubgradeSectionStyle In SectionStyles
            curForm.cboSubgradeSectionStyle.Items.Add(sectionStyle.StyleName)
        Next
        If SectionStyles.Count > 0 Then
            curForm.cboSubgradeSectionStyle.Text = SectionStyles.First.StyleName
            curForm.grpStyle.Enabled = True
        End If
    End Sub
End Class
