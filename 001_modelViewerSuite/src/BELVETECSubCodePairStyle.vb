''' <summary>
''' Holds the display and surface-resolve settings for one pair of codes on one layer index. A style
''' is built from a 13-column grid row, and written back to one, by cell position, so the row
''' constructor and SetToRow must keep the same column order. Profile line styles are looked up by
''' name in the session's current styles collection. SetSubBreaklineSurfaceResolve pushes the
''' resolve settings onto a breakline, taking surface names from the session's current model.
''' </summary>
<Serializable()>
Public Class BELVETECSubCodePairStyle
    Private _code1 As String
    Private _code2 As String
    ''' <summary>
    ''' Keeps 1 when the seven-argument constructor is used; the row constructor always overwrites
    ''' it from cell 2.
    ''' </summary>
    Private _layerIndex As Integer = 1 'default
    Private _cadLayer As String
    ''' <summary>
    ''' These surface, slope and selection defaults last only under the seven-argument constructor.
    ''' The row constructor always replaces surface and slope, and replaces the selection when cell
    ''' 8 holds a recognised word.
    ''' </summary>
    Private _surfaceResolveSurface As BELVETECSubEnums.surfaceResolveSurface = BELVETECSubEnums.surfaceResolveSurface.design
    Private _surfaceResolveSlope As Double = 500.0
    Private _surfaceResolveSelect As BELVETECSubEnums.surfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.outerOnly
    Private _includeSectionBreakline As Boolean = True
    Private _includedProfileStyle As BELVETECSubLineStyle
    Private _omittedProfileStyle As BELVETECSubLineStyle
    ''' <summary>
    ''' Backs the CodeResolveToSurface property, so the field name and the property name differ.
    ''' </summary>
    Private _outsideCodeResolveToSurface As Boolean = False
    Private _defaultOmittedBottom As Boolean = False
    Private _defaultOmittedTop As Boolean = False
    ''' <summary>
    ''' Only the row constructor assigns this; the seven-argument constructor leaves it Nothing.
    ''' </summary>
    Private _GUID As String

    ''' <summary>
    ''' Reads the row by fixed position, cells 0 to 12, in the order SetToRow writes them. A column
    ''' added to or moved in the grid must therefore change in both places.
    ''' </summary>
    Public Sub New(rowData As DataGridViewRow)
        Code1 = CStr(rowData.Cells(0).Value)
        Code2 = CStr(rowData.Cells(1).Value)
        LayerIndex = CInt(rowData.Cells(2).Value)
        ' Both profile styles are resolved by name through the session's current styles
        ' collection, so that collection must be loaded before rows are converted.
        IncludedProfileStyle = BELVETECViewerSession.curSubStyles.GetLineStyle(CStr(rowData.Cells(3).Value))
        OmittedProfileStyle = BELVETECViewerSession.curSubStyles.GetLineStyle(CStr(rowData.Cells(4).Value))
        CadLayer = CStr(rowData.Cells(5).Value)
        CodeResolveToSurface = CBool(rowData.Cells(6).Value)
        ' Only the exact text Sampled selects the sampled surface; any other value, including an
        ' empty cell, gives design.
        If rowData.Cells(7).Value = "Sampled" Then
            SurfaceResolveSurface = BELVETECSubEnums.surfaceResolveSurface.sampled
        Else
            SurfaceResolveSurface = BELVETECSubEnums.surfaceResolveSurface.design
        End If
        ' When cell 8 holds none of Inner, Outer or Both, the selection keeps its field default of
        ' outer only.
        If rowData.Cells(8).Value = "Inner" Then SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.innerOnly
        If rowData.Cells(8).Value = "Outer" Then SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.outerOnly
        If rowData.Cells(8).Value = "Both" Then SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.both
        SurfaceResolveSlope = CDbl(rowData.Cells(9).Value)
        DefaultOmittedBottom = CBool(rowData.Cells(10).Value)
        DefaultOmittedTop = CBool(rowData.Cells(11).Value)
        IncludeSectionBreakline = CBool(rowData.Cells(12).Value)
        ' Every conversion draws a new identifier, so rebuilding styles from the grid gives each
        ' code pair a fresh GUID.
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    ''' <summary>
    ''' Builds a style without a grid row: layer index stays 1, slope 500, surface design and
    ''' section breakline included, while CAD layer and GUID stay Nothing.
    ''' </summary>
    Public Sub New(code1 As String, code2 As String, includedProfileStyle As BELVETECSubLineStyle, omittedProfileStyle As BELVETECSubLineStyle, outsideCodeResolveToSurface As Boolean, defaultOmittedBottom As Boolean, defaultOmittedTop As Boolean)
        _code1 = code1
        _code2 = code2
        _includedProfileStyle = includedProfileStyle
        _omittedProfileStyle = omittedProfileStyle
        _outsideCodeResolveToSurface = outsideCodeResolveToSurface
        _defaultOmittedBottom = defaultOmittedBottom
        _defaultOmittedTop = defaultOmittedTop
        _surfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.outerOnly
    End Sub

    Public Property Code1() As String
        Get
            Return _code1
        End Get
        Set(value As String)
            _code1 = value
        End Set
    End Property

    Public Property Code2() As String
        Get
            Return _code2
        End Get
        Set(value As String)
            _code2 = value
        End Set
    End Property

    Public Property IncludedProfileStyle() As BELVETECSubLineStyle
        Get
            Return _includedProfileStyle
        End Get
        Set(value As BELVETECSubLineStyle)
            _includedProfileStyle = value
        End Set
    End Property

    Public Property OmittedProfileStyle() As BELVETECSubLineStyle
        Get
            Return _omittedProfileStyle
        End Get
        Set(value As BELVETECSubLineStyle)
            _omittedProfileStyle = value
        End Set
    End Property

    Public Property CodeResolveToSurface() As Boolean
        Get
            Return _outsideCodeResolveToSurface
        End Get
        Set(value As Boolean)
            _outsideCodeResolveToSurface = value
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

    Public Property LayerIndex() As Integer
        Get
            Return _layerIndex
        End Get
        Set(value As Integer)
            _layerIndex = value
        End Set
    End Property

    Public Property CadLayer() As String
        Get
            Return _cadLayer
        End Get
        Set(value As String)
            _cadLayer = value
        End Set
    End Property

    Public Property SurfaceResolveSurface() As BELVETECSubEnums.surfaceResolveSurface
        Get
            Return _surfaceResolveSurface
        End Get
        Set(value As BELVETECSubEnums.surfaceResolveSurface)
            _surfaceResolveSurface = value
        End Set
    End Property

    Public Property SurfaceResolveSlope() As Double
        Get
            Return _surfaceResolveSlope
        End Get
        Set(value As Double)
            _surfaceResolveSlope = value
        End Set
    End Property

    Public Property IncludeSectionBreakline() As Boolean
        Get
            Return _includeSectionBreakline
        End Get
        Set(value As Boolean)
            _includeSectionBreakline = value
        End Set
    End Property

    Public Property DefaultOmittedBottom() As Boolean
        Get
            Return _defaultOmittedBottom
        End Get
        Set(value As Boolean)
            _defaultOmittedBottom = value
        End Set
    End Property

    Public Property DefaultOmittedTop() As Boolean
        Get
            Return _defaultOmittedTop
        End Get
        Set(value As Boolean)
            _defaultOmittedTop = value
        End Set
    End Property

    Public Property SurfaceResolveSelect() As BELVETECSubEnums.surfaceResolveSelect
        Get
            Return _surfaceResolveSelect
        End Get
        Set(value As BELVETECSubEnums.surfaceResolveSelect)
            _surfaceResolveSelect = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the style into a grid row as the inverse of the row constructor. Each combo cell's
    ''' item list is refilled before its value is set, because the grid rejects a
    ''' DataGridViewComboBoxCell value that is not among its items when the cell is shown.
    ''' </summary>
    Public Sub SetToRow(ByRef rowData As DataGridViewRow)
        rowData.Cells(0).Value = Code1
        rowData.Cells(1).Value = Code2
        rowData.Cells(2).Value = LayerIndex
        Dim includedCell As DataGridViewComboBoxCell = rowData.Cells(3)
        Dim omittedCell As DataGridViewComboBoxCell = rowData.Cells(4)
        BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(includedCell)
        BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(omittedCell)
        ' Both profile styles must be set, since their names are read here without a check.
        rowData.Cells(3).Value = IncludedProfileStyle.Name
        rowData.Cells(4).Value = OmittedProfileStyle.Name
        Dim cadCell As DataGridViewComboBoxCell = rowData.Cells(5)
        BELVETECUtilities.PopulateCADLayersDGV(cadCell)
        rowData.Cells(5).Value = CadLayer
        rowData.Cells(6).Value = CodeResolveToSurface
        Dim surfaceCell1 As DataGridViewComboBoxCell = rowData.Cells(7)
        surfaceCell1.Items.Clear()
        surfaceCell1.Items.Add("Sampled")
        surfaceCell1.Items.Add("Design")
        ' Any surface other than sampled is shown as Design, which the row constructor reads back
        ' as design.
        If SurfaceResolveSurface = BELVETECSubEnums.surfaceResolveSurface.sampled Then
            rowData.Cells(7).Value = "Sampled"
        Else
            rowData.Cells(7).Value = "Design"
        End If
        Dim surfaceCell2 As DataGridViewComboBoxCell = rowData.Cells(8)
        surfaceCell2.Items.Clear()
        surfaceCell2.Items.Add("Inner")
        surfaceCell2.Items.Add("Outer")
        surfaceCell2.Items.Add("Both")
        If SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.innerOnly Then rowData.Cells(8).Value = "Inner"
        If SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.outerOnly Then rowData.Cells(8).Value = "Outer"
        If SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.both Then rowData.Cells(8).Value = "Both"
        rowData.Cells(9).Value = SurfaceResolveSlope
        rowData.Cells(10).Value = DefaultOmittedBottom
        rowData.Cells(11).Value = DefaultOmittedTop
        rowData.Cells(12).Value = IncludeSectionBreakline
    End Sub

    ''' <summary>
    ''' Decides whether a breakline resolves to a surface and copies one surface name and one slope
    ''' onto both its cut and fill resolve settings. Example: with selection inner only and an
    ''' outer-code breakline, isActive stays False, so the flag ends False and the names and slopes
    ''' are left as they were. With selection both, every breakline is active.
    ''' </summary>
    Public Sub SetSubBreaklineSurfaceResolve(ByRef curSubBreakline As BELVETECSubBreakline)
        ' Cleared first so that an inactive breakline does not keep a flag set by an earlier
        ' style.
        curSubBreakline.IsResovesToSurface = False
        Dim isActive As Boolean = False
        If SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.outerOnly Then
            If curSubBreakline.IsSubBreaklineOuterCode = True Then isActive = True
        End If
        If SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.innerOnly Then
            If curSubBreakline.IsSubBreaklineOuterCode = False Then isActive = True
        End If
        If SurfaceResolveSelect = BELVETECSubEnums.surfaceResolveSelect.both Then isActive = True
        If isActive Then
            ' An active breakline still does not resolve when CodeResolveToSurface is False, but
            ' its surface names and slopes are written below anyway.
            curSubBreakline.IsResovesToSurface = CodeResolveToSurface
            ' Design takes the current model's design surface name; any other setting takes its
            ' sampled surface.
            If SurfaceResolveSurface = BELVETECSubEnums.surfaceResolveSurface.design Then
                curSubBreakline.CutSurfaceResolve.SurfaceName = BELVETECViewerSession.curSubModel.GetDesignSurfaceName
                curSubBreakline.FillSurfaceResolve.SurfaceName = BELVETECViewerSession.curSubModel.GetDesignSurfaceName
            Else
                curSubBreakline.CutSurfaceResolve.SurfaceName = BELVETECViewerSession.curSubModel.SampledSurface
                curSubBreakline.FillSurfaceResolve.SurfaceName = BELVETECViewerSession.curSubModel.SampledSurface
            End If
            curSubBreakline.CutSurfaceResolve.SlopeToSurface = SurfaceResolveSlope
            curSubBreakline.FillSurfaceResolve.SlopeToSurface = SurfaceResolveSlope
        Else
            curSubBreakline.IsResovesToSurface = False
        End If
    End Sub
End Class
