' Holds one breakline of a subgrade model: its points, code, region key, flags and separate cut
' and fill surface-resolve settings, with each instance tagged by a new GUID when it is built.
' Three constructors cover sectional breaklines with or without explicit resolve settings, and
' user-defined breaklines that point back to a parent definition. Derived keys come from Code and
' RegionID, and left-side regions are reordered so pairs read in one direction. Edits come in from
' a grid row or a single-field editor, a properties panel built from the session's current
' sub-model displays the values, and all of these go through the lazily created resolve objects.
Imports ardLibraries.BELVETECGeom
Imports LANTERIXApi

<Serializable()> Public Class BELVETECSubBreakline
    Private _stringName As String
    ''' <summary>
    ''' Set only by the user-defined constructor; when true, UserDefinedDefinition holds the
    ''' definition and IsSubBreaklineOuterCode skips its code-based rule.
    ''' </summary>
    Private _isUserDefined As Boolean = False
    Private _userDefinedDefinition As BELVETECUserSubBreakline
    ''' <summary>
    ''' Child definitions searched by GetUserBreakline; the list starts empty and is replaced only
    ''' through its property.
    ''' </summary>
    Private _userBreaklineDefinitions As New List(Of BELVETECUserSubBreakline)
    Private _code As String
    ''' <summary>
    ''' Stays -1 for breaklines built by the user-defined constructor, which takes no index.
    ''' </summary>
    Private _creationIndex As Integer = -1
    Private _isOuterCode As Boolean = False
    ''' <summary>
    ''' Pipe-separated key; GetCodePairKey expects at least three parts when it starts with L, and
    ''' GetPropertiesPanel looks it up through GetRegionUsingID.
    ''' </summary>
    Private _regionID As String
    Private _pointsList As New List(Of point)
    Private _isOmitted As Boolean = False
    Private _isBottomBreakline As Boolean = False
    Private _isResovesToSurface As Boolean = False
    ''' <summary>
    ''' Cut and fill resolves start as fresh objects so SetFromDGV and SetFromEditor can write to
    ''' them without a null check.
    ''' </summary>
    Private _cutSurfaceResolve As New BELVETECSurfaceResolve
    Private _fillSurfaceResolve As New BELVETECSurfaceResolve
    Private _linearPathLength As Double
    ''' <summary>
    ''' Defaults to true and is not changed by any constructor.
    ''' </summary>
    Private _includeInSurface As Boolean = True
    Private _GUID As String

    Public Sub New(stringName As String, code As String, creationIndex As Integer, isOuterCode As Boolean, regionID As String, pointsList As List(Of point),
                 isOmitted As Boolean, isBottomBreakline As Boolean, cutSurfaceResolve As BELVETECSurfaceResolve, fillSurfaceResolve As BELVETECSurfaceResolve, isResovesToSurface As Boolean)

        ' A Nothing argument keeps the default resolve object from the field initialiser instead
        ' of clearing it.
        If cutSurfaceResolve IsNot Nothing Then _cutSurfaceResolve = cutSurfaceResolve
        If fillSurfaceResolve IsNot Nothing Then _fillSurfaceResolve = fillSurfaceResolve

        _stringName = stringName
        _creationIndex = creationIndex
        _code = code
        _isOuterCode = isOuterCode
        ' The caller's list is stored by reference, so later changes to that list are seen through
        ' PointsList.
        _pointsList = pointsList
        _regionID = regionID
        _isOmitted = isOmitted
        _isBottomBreakline = isBottomBreakline
        _isResovesToSurface = isResovesToSurface
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub
    ''' <summary>
    ''' Leaves resolve-to-surface false and both resolves at their defaults.
    ''' </summary>
    Public Sub New(stringName As String, code As String, creationIndex As Integer, isOuterCode As Boolean, regionID As String, pointsList As List(Of point),
                 isOmitted As Boolean, isBottomBreakline As Boolean)

        _stringName = stringName
        _creationIndex = creationIndex
        _code = code
        _isOuterCode = isOuterCode
        _pointsList = pointsList
        _regionID = regionID
        _isOmitted = isOmitted
        _isBottomBreakline = isBottomBreakline
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub
    ''' <summary>
    ''' User-defined breaklines are always outer, never omitted, have no region and keep
    ''' CreationIndex at -1.
    ''' </summary>
    Public Sub New(stringName As String, code As String, pointsList As List(Of point), userDefinition As BELVETECUserSubBreakline)

        _stringName = stringName
        _isUserDefined = True
        _code = code
        _isOuterCode = True
        _pointsList = pointsList
        _isOmitted = False
        _userDefinedDefinition = userDefinition
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Property GUID() As String
        Get
            Return _GUID
        End Get
        Set(ByVal Value As String)
            _GUID = Value
        End Set
    End Property

    Public Property PointsList() As List(Of point)
        Get
            Return _pointsList
        End Get
        Set(ByVal Value As List(Of point))
            _pointsList = Value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal Value As String)
            _code = Value
        End Set
    End Property
    Public Property IsOmitted() As Boolean
        Get
            Return _isOmitted
        End Get
        Set(ByVal Value As Boolean)
            _isOmitted = Value
        End Set
    End Property
    Public Property IsUserDefined() As Boolean
        Get
            Return _isUserDefined
        End Get
        Set(ByVal Value As Boolean)
            _isUserDefined = Value
        End Set
    End Property
    Public Property RegionID() As String
        Get
            Return _regionID
        End Get
        Set(ByVal Value As String)
            _regionID = Value
        End Set
    End Property
    Public Property IsOuterCode() As Boolean
        Get
            Return _isOuterCode
        End Get
        Set(ByVal Value As Boolean)
            _isOuterCode = Value
        End Set
    End Property
    Public Property IsBottomBreakline() As Boolean
        Get
            Return _isBottomBreakline
        End Get
        Set(ByVal Value As Boolean)
            _isBottomBreakline = Value
        End Set
    End Property
    Public Property StringName() As String
        Get
            Return _stringName
        End Get
        Set(ByVal Value As String)
            _stringName = Value
        End Set
    End Property
    Public Property CreationIndex() As Integer
        Get
            Return _creationIndex
        End Get
        Set(ByVal Value As Integer)
            _creationIndex = Value
        End Set
    End Property

    Public Property IsResovesToSurface() As Boolean
        Get
            Return _isResovesToSurface
        End Get
        Set(ByVal Value As Boolean)
            _isResovesToSurface = Value
        End Set
    End Property
    Public Property CutSurfaceResolve() As BELVETECSurfaceResolve
        Get
            ' The setter accepts Nothing, so the getter rebuilds a default object and callers
            ' never dereference Nothing.
            If _cutSurfaceResolve Is Nothing Then _cutSurfaceResolve = New BELVETECSurfaceResolve
            Return _cutSurfaceResolve
        End Get
        Set(ByVal Value As BELVETECSurfaceResolve)
            _cutSurfaceResolve = Value
        End Set
    End Property
    Public Property FillSurfaceResolve() As BELVETECSurfaceResolve
        Get
            If _fillSurfaceResolve Is Nothing Then _fillSurfaceResolve = New BELVETECSurfaceResolve
            Return _fillSurfaceResolve
        End Get
        Set(ByVal Value As BELVETECSurfaceResolve)
            _fillSurfaceResolve = Value
        End Set
    End Property
    Public Property UserBreaklineDefinitions() As List(Of BELVETECUserSubBreakline)
        Get
            Return _userBreaklineDefinitions
        End Get
        Set(value As List(Of BELVETECUserSubBreakline))
            _userBreaklineDefinitions = value
        End Set
    End Property
    Public Property UserDefinedDefinition() As BELVETECUserSubBreakline
        Get
            Return _userDefinedDefinition
        End Get
        Set(value As BELVETECUserSubBreakline)
            _userDefinedDefinition = value
        End Set
    End Property
    Public Property IncludeInSurface() As Boolean
        Get
            Return _includeInSurface
        End Get
        Set(value As Boolean)
            _includeInSurface = value
        End Set
    End Property
    Public Property LinearPathLength() As Double
        Get
            Return _linearPathLength
        End Get
        Set(value As Double)
            _linearPathLength = value
        End Set
    End Property
    ''' <summary>
    ''' For sectional breaklines whose code starts with L the stored outer flag is inverted,
    ''' otherwise it is returned as is; for example code L2 with IsOuterCode True gives False, while
    ''' C2 with True gives True. User-defined breaklines take the empty branch and return the
    ''' Boolean default False. Code must be non-empty or Substring throws.
    ''' </summary>
    Public Function IsSubBreaklineOuterCode() As Boolean
        If IsUserDefined = False Then
            If Code.Substring(0, 1) = "L" Then
                If IsOuterCode = True Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return IsOuterCode
            End If
        Else

        End If
    End Function
    ''' <summary>
    ''' Linear scan that returns the first definition whose Code equals the argument, or Nothing
    ''' when none does, including when the list is empty.
    ''' </summary>
    Public Function GetUserBreakline(code As String) As BELVETECUserSubBreakline
        For Each bl In UserBreaklineDefinitions
            If bl.Code = code Then
                Return bl
            End If
        Next

        Return Nothing
    End Function
    Public Function GetID() As String
        Dim retString As String
        ' Booleans concatenate as True or False and RegionID already contains pipes, so a key
        ' looks like C1|A|B|X|False|True; two breaklines share it only when code, region and both
        ' flags match.
        retString = Me.Code & "|" & Me.RegionID & "|" & Me.IsBottomBreakline & "|" & Me.IsOuterCode
        Return retString
    End Function
    Public Function GetPropertiesPanel() As Object
        ' Region lookup depends on the session's current sub-model holding a sub-string with this
        ' breakline's StringName; if it does not, the region label is left blank.
        Dim subString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetSubString(Me.StringName)
        Dim subRegion As BELVETECSubRegion

        If subString Is Nothing = False Then
            subRegion = subString.GetRegionUsingID(Me.RegionID)
        End If

        ' The whole editor form is built but only its breakline panel is returned, and both
        ' surface combos are filled before their text is set.
        Dim retPanel As New AJEBfrmSubgradeEditorPanels
        With retPanel
            PopulateControls.PopulateSurfaceListCombo(.cboLBCutSurface, False)
            PopulateControls.PopulateSurfaceListCombo(.cboLBFillSurface, False)
            .lblLBStringName.Text = Me.StringName
            .lblLBCode.Text = Me.Code
            If subRegion Is Nothing = False Then
                .lblRegion.Text = subRegion.Code1 & "-" & subRegion.Code2
            Else
                .lblRegion.Text = ""
            End If
            If Me.IsUserDefined Then
                ' For user-defined breaklines the region label is reused to show the parent
                ' breakline's code, found by the parent GUID in the current sub-model.
                Dim sBL As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetSubBreakline(Me.UserDefinedDefinition.ParentSubBreaklineGUID)

                .Label20.Text = "Parent:"
                .lblRegion.Text = sBL.Code & " (User)"
            End If
            .lblLBRegionBottom.Text = Me.IsBottomBreakline
            .chkLBOmitted.Checked = Me.IsOmitted
            .chkLBResolveToSurface.Checked = Me.IsResovesToSurface
            ' These reads go through the lazy getters, so a missing resolve shows default values
            ' rather than failing.
            .cboLBCutSurface.Text = Me.CutSurfaceResolve.SurfaceName
            .txtLBCutGradeToSurface.Text = Me.CutSurfaceResolve.SlopeToSurface
            .txtLBCutDepthOffset.Text = Me.CutSurfaceResolve.DepthOffset
            .cboLBFillSurface.Text = Me.FillSurfaceResolve.SurfaceName
            .txtLBFillGradeToSurface.Text = Me.FillSurfaceResolve.SlopeToSurface
            .txtLBFillDepthOffset.Text = Me.FillSurfaceResolve.DepthOffset
        End With
        Return retPanel.pnlLB
    End Function
    ''' <summary>
    ''' For a region ID starting with L the first two parts are swapped and all parts uppercased, so
    ''' l1|c2|x gives C2|L1|X; any other ID is only uppercased. Parts after the third are dropped in
    ''' the swapped form.
    ''' </summary>
    Public Function GetCodePairKey() As String
        Dim retKey As String

        retKey = Me.RegionID

        ' adjust direction of left-based REGIONS so they are consistent with actual direction
        If retKey.Substring(0, 1).ToUpper = "L" Then
            Dim codes() As String = retKey.Split("|")
            retKey = codes(1).ToUpper & "|" & codes(0).ToUpper & "|" & codes(2).ToUpper
            Return retKey
        Else
            Return retKey.ToUpper
        End If

    End Function
    ''' <summary>
    ''' Columns 2 to 9 map in fixed order to omitted and resolve-to-surface, then surface, slope and
    ''' depth offset for cut and then for fill; cells are assigned by implicit conversion, so each
    ''' must hold a value convertible to its target type.
    ''' </summary>
    Public Sub SetFromDGV(curRow As DataGridViewRow)

        Me.IsOmitted = curRow.Cells(2).Value
        Me.IsResovesToSurface = curRow.Cells(3).Value
        Me.CutSurfaceResolve.SurfaceName = curRow.Cells(4).Value
        Me.CutSurfaceResolve.SlopeToSurface = curRow.Cells(5).Value
        Me.CutSurfaceResolve.DepthOffset = curRow.Cells(6).Value
        Me.FillSurfaceResolve.SurfaceName = curRow.Cells(7).Value
        Me.FillSurfaceResolve.SlopeToSurface = curRow.Cells(8).Value
        Me.FillSurfaceResolve.DepthOffset = curRow.Cells(9).Value

    End Sub
    ''' <summary>
    ''' The string value is converted implicitly to the target property type, so omitted and
    ''' resolvesToSurface expect text such as True or False and the numeric fields expect numeric
    ''' text; only the branch matching editType has an effect.
    ''' </summary>
    Public Sub SetFromEditor(value As String, editType As BELVETECSubEnums.subBreaklineParamEditType)

        If editType = BELVETECSubEnums.subBreaklineParamEditType.depthOffsetCut Then
            Me.CutSurfaceResolve.DepthOffset = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.depthOffsetFill Then
            Me.FillSurfaceResolve.DepthOffset = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.gradeCut Then
            Me.CutSurfaceResolve.SlopeToSurface = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.gradeFill Then
            Me.FillSurfaceResolve.SlopeToSurface = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.omitted Then
            Me.IsOmitted = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.resolvesToSurface Then
            Me.IsResovesToSurface = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.surfaceCut Then
            Me.CutSurfaceResolve.SurfaceName = value
        End If

        If editType = BELVETECSubEnums.subBreaklineParamEditType.surfaceFill Then
            Me.FillSurfaceResolve.SurfaceName = value
        End If

    End Sub

End Class
