' Stores one cross-section at a chainage for earthwork quantities, holding design and base point
' lists, cut, fill, subgrade and stripping polygons, per-side resolve settings, and area, volume
' and material totals. The Calculate methods add up the areas of valid polygons into the total
' fields, so the polygon lists must be filled in first. Volumes, cumulative values and material
' figures are only stored here and are set from outside. CalculateFillArea and
' CalculateSubgradeDifferenceArea both write the fill total, so whichever runs last decides
' TotalFillArea. BELVETECVolumeSectionResolveDetails holds the cut and fill settings for one side.
Imports ardLibraries
Imports NetTopologySuite.Geometries

''' <summary>
''' Most of the class is plain state behind properties. The only computed results are the area
''' totals and the design centre level.
''' </summary>
Public Class BELVETECVolumeSection
    ''' <summary>
    ''' Defaults to True and nothing in this class changes it, so any other value comes from a
    ''' caller.
    ''' </summary>
    Public IsValid As Boolean = True
    ''' <summary>
    ''' Never assigned or read inside this class.
    ''' </summary>
    Public ExtentsPolygon As Polygon
    Private _chainage As Double
    Private _strippingPolygon As Polygon
    Private _designPoints As New List(Of BELVETECGeom.point)
    Private _basePoints As New List(Of BELVETECGeom.point)
    Private _ogBasePoints As New List(Of BELVETECGeom.point)
    Private _secondaryBasePoints As New List(Of BELVETECGeom.point)
    Private _subbaseBaseMergePoints As New List(Of BELVETECGeom.point)
    ''' <summary>
    ''' Unlike the other lists these have no initializer and start as Nothing. CutPolygons and
    ''' FillPolygons must be assigned before CalculateCutArea or CalculateFillArea runs, because For
    ''' Each over Nothing throws.
    ''' </summary>
    Private _cutPolygons As List(Of Polygon)
    Private _fillPolygons As List(Of Polygon)
    Private _subgradePolygons As New List(Of Polygon)
    Private _subgradeDifferencePolygons As New List(Of Polygon)
    Private _strippingPolygons As New List(Of Polygon)
    ''' <summary>
    ''' The constructor creates four separate instances, so changing one side's settings does not
    ''' affect the others.
    ''' </summary>
    Private _leftResolveDatum As BELVETECVolumeSectionResolveDetails
    Private _rightResolveDatum As BELVETECVolumeSectionResolveDetails
    Private _leftResolveDesign As BELVETECVolumeSectionResolveDetails
    Private _rightResolveDesign As BELVETECVolumeSectionResolveDetails
    Private _totalCutArea As Double
    Private _totalFillArea As Double
    Private _totalCutVolume As Double
    Private _totalFillVolume As Double
    Private _strippingArea As Double
    Private _strippingVolume As Double
    Private _cumulativeVolume As Double
    ''' <summary>
    ''' All three dictionaries are keyed by material name. GetMaterialList reads only the keys of
    ''' the totals dictionary.
    ''' </summary>
    Private _materialTotals As New Dictionary(Of String, Double)
    Private _materialAreas As New Dictionary(Of String, Double)
    Private _materialCumulative As New Dictionary(Of String, Double)
    Private _containsStripping As Boolean = False
    Private _isLevelOffsetStripping As Boolean = False
    ''' <summary>
    ''' Starts True and nothing here resets it, so clearing it after a recalculation is up to the
    ''' caller.
    ''' </summary>
    Private _requiresUpdate As Boolean = True
    Private _existingSurfaceSection As clsSection1

    Sub New(chainage As Double)
        _chainage = chainage
        ' All four start from the same values: resolve slopes 10000 cut and 1000 fill, extension
        ' distances 0, both extension slopes -3, and current-slope flags True. These replace the
        ' field initializers in BELVETECVolumeSectionResolveDetails; for example, the fill
        ' extension slope becomes -3 and not 3.
        _leftResolveDatum = New BELVETECVolumeSectionResolveDetails(10000, 1000, 0, 0, -3, -3, True, True)
        _rightResolveDatum = New BELVETECVolumeSectionResolveDetails(10000, 1000, 0, 0, -3, -3, True, True)
        _leftResolveDesign = New BELVETECVolumeSectionResolveDetails(10000, 1000, 0, 0, -3, -3, True, True)
        _rightResolveDesign = New BELVETECVolumeSectionResolveDetails(10000, 1000, 0, 0, -3, -3, True, True)

    End Sub
    ''' <summary>
    ''' Resets the total and then adds each polygon's area. Polygons that NetTopologySuite reports
    ''' as invalid add nothing. Example: areas 2.5 and 4.0 plus an invalid 1.0 give 6.5.
    ''' </summary>
    Public Sub CalculateCutArea()
        _totalCutArea = 0
        For Each poly As Polygon In _cutPolygons
            If poly.IsValid Then
                _totalCutArea += poly.Area
            End If
        Next
    End Sub
    Public Sub CalculateStrippingArea()
        ' Goes through the property, which writes the same backing field. An empty stripping list
        ' leaves the area at 0.
        StrippingArea = 0
        For Each poly As Polygon In _strippingPolygons
            If poly.IsValid Then
                StrippingArea += poly.Area
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the same fill-area field as CalculateFillArea and replaces its value instead of
    ''' adding to it.
    ''' </summary>
    Public Sub CalculateSubgradeDifferenceArea()

        _totalFillArea = 0
        For Each poly As Polygon In _subgradeDifferencePolygons
            If poly.IsValid Then
                _totalFillArea += poly.Area

            End If
        Next

    End Sub
    ''' <summary>
    ''' Same rule as the cut sum: reset, then add only valid polygons. The result can be replaced by
    ''' a later CalculateSubgradeDifferenceArea call.
    ''' </summary>
    Public Sub CalculateFillArea()
        _totalFillArea = 0
        For Each poly As Polygon In _fillPolygons
            If poly.IsValid Then
                _totalFillArea += poly.Area
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the Y of the first design point whose X is exactly 0; otherwise returns the mean Y
    ''' of all points, or 0 when the list is empty. Example: (-5,10),(5,12) gives 11, and
    ''' (-5,10),(0,7) gives 7. Because the test uses exact equality, X = 0.0001 counts as
    ''' off-centre.
    ''' </summary>
    Public Function GetDesignCenterPointY() As Double
        Dim totalY As Double = 0
        Dim count As Integer = 0

        For Each pt In DesignPoints
            ' When a centreline point is found, whatever has been summed so far is thrown away.
            If pt.X = 0 Then
                Return pt.Y ' Immediately return if point is centerline
            End If
            totalY += pt.Y
            count += 1
        Next
        If count > 0 Then
            Return totalY / count ' Return average Y if no point is on centerline
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Builds a new list on each call, so changing it does not touch MaterialTotals. Keys come out
    ''' in the dictionary's enumeration order.
    ''' </summary>
    Public Function GetMaterialList() As List(Of String)
        Dim matList As New List(Of String)
        For Each pair As KeyValuePair(Of String, Double) In MaterialTotals
            matList.Add(pair.Key)
        Next
        Return matList

    End Function
    Public Property Chainage As Double
        Get
            Return _chainage
        End Get
        Set(value As Double)
            _chainage = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the live list, so a caller that adds points changes this section
    ''' directly. The setter replaces the reference without copying.
    ''' </summary>
    Public Property DesignPoints As List(Of BELVETECGeom.point)
        Get
            Return _designPoints
        End Get
        Set(value As List(Of BELVETECGeom.point))
            _designPoints = value
        End Set
    End Property
    Public Property BasePoints As List(Of BELVETECGeom.point)
        Get
            Return _basePoints
        End Get
        Set(value As List(Of BELVETECGeom.point))
            _basePoints = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing here makes the next CalculateCutArea throw.
    ''' </summary>
    Public Property CutPolygons As List(Of Polygon)
        Get
            Return _cutPolygons
        End Get
        Set(value As List(Of Polygon))
            _cutPolygons = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing here makes the next CalculateFillArea throw.
    ''' </summary>
    Public Property FillPolygons As List(Of Polygon)
        Get
            Return _fillPolygons
        End Get
        Set(value As List(Of Polygon))
            _fillPolygons = value
        End Set
    End Property
    Public Property LeftResolveDatum As BELVETECVolumeSectionResolveDetails
        Get
            Return _leftResolveDatum
        End Get
        Set(value As BELVETECVolumeSectionResolveDetails)
            _leftResolveDatum = value
        End Set
    End Property
    Public Property RightResolveDatum As BELVETECVolumeSectionResolveDetails
        Get
            Return _rightResolveDatum
        End Get
        Set(value As BELVETECVolumeSectionResolveDetails)
            _rightResolveDatum = value
        End Set
    End Property
    Public Property RequiresUpdate As Boolean
        Get
            Return _requiresUpdate
        End Get
        Set(value As Boolean)
            _requiresUpdate = value
        End Set
    End Property
    ''' <summary>
    ''' CalculateCutArea overwrites any value set here.
    ''' </summary>
    Public Property TotalCutArea As Double
        Get
            Return _totalCutArea
        End Get
        Set(value As Double)
            _totalCutArea = value
        End Set
    End Property
    ''' <summary>
    ''' Both CalculateFillArea and CalculateSubgradeDifferenceArea overwrite this.
    ''' </summary>
    Public Property TotalFillArea As Double
        Get
            Return _totalFillArea
        End Get
        Set(value As Double)
            _totalFillArea = value
        End Set
    End Property
    Public Property TotalCutVolume As Double
        Get
            Return _totalCutVolume
        End Get
        Set(value As Double)
            _totalCutVolume = value
        End Set
    End Property
    Public Property TotalFillVolume As Double
        Get
            Return _totalFillVolume
        End Get
        Set(value As Double)
            _totalFillVolume = value
        End Set
    End Property
    Public Property SubgradePolygons As List(Of Polygon)
        Get
            Return _subgradePolygons
        End Get
        Set(value As List(Of Polygon))
            _subgradePolygons = value
        End Set
    End Property
    ''' <summary>
    ''' These polygons feed CalculateSubgradeDifferenceArea, which adds their valid areas into the
    ''' fill total.
    ''' </summary>
    Public Property SubgradeDifferencePolygons As List(Of Polygon)
        Get
            Return _subgradeDifferencePolygons
        End Get
        Set(value As List(Of Polygon))
            _subgradeDifferencePolygons = value
        End Set
    End Property
    Public Property SubbaseBaseMergePoints As List(Of BELVETECGeom.point)
        Get
            Return _subbaseBaseMergePoints
        End Get
        Set(value As List(Of BELVETECGeom.point))
            _subbaseBaseMergePoints = value
        End Set
    End Property
    ''' <summary>
    ''' Replacing this dictionary also changes what GetMaterialList returns.
    ''' </summary>
    Public Property MaterialTotals As Dictionary(Of String, Double)
        Get
            Return _materialTotals
        End Get
        Set(value As Dictionary(Of String, Double))
            _materialTotals = value
        End Set
    End Property
    Public Property ExistingSurfaceSection As clsSection1
        Get
            Return _existingSurfaceSection
        End Get
        Set(value As clsSection1)
            _existingSurfaceSection = value
        End Set
    End Property
    ''' <summary>
    ''' No code in this class computes this value; it only carries what the caller sets.
    ''' </summary>
    Public Property CumulativeVolume As Double
        Get
            Return _cumulativeVolume
        End Get
        Set(value As Double)
            _cumulativeVolume = value
        End Set
    End Property
    Public Property MaterialAreas As Dictionary(Of String, Double)
        Get
            Return _materialAreas
        End Get
        Set(value As Dictionary(Of String, Double))
            _materialAreas = value
        End Set
    End Property
    Public Property MaterialCumulative As Dictionary(Of String, Double)
        Get
            Return _materialCumulative
        End Get
        Set(value As Dictionary(Of String, Double))
            _materialCumulative = value
        End Set
    End Property
    Public Property OgBasePoints As List(Of BELVETECGeom.point)
        Get
            Return _ogBasePoints
        End Get
        Set(value As List(Of BELVETECGeom.point))
            _ogBasePoints = value
        End Set
    End Property
    Public Property SecondaryBasePoints As List(Of BELVETECGeom.point)
        Get
            Return _secondaryBasePoints
        End Get
        Set(value As List(Of BELVETECGeom.point))
            _secondaryBasePoints = value
        End Set
    End Property
    Public Property ContainsStripping As Boolean
        Get
            Return _containsStripping
        End Get
        Set(value As Boolean)
            _containsStripping = value
        End Set
    End Property
    ''' <summary>
    ''' The single stripping polygon is separate from StrippingPolygons, and only the list is summed
    ''' by CalculateStrippingArea.
    ''' </summary>
    Public Property StrippingPolygon As Polygon
        Get
            Return _strippingPolygon
        End Get
        Set(value As Polygon)
            _strippingPolygon = value
        End Set
    End Property
    Public Property StrippingPolygons As List(Of Polygon)
        Get
            Return _strippingPolygons
        End Get
        Set(value As List(Of Polygon))
            _strippingPolygons = value
        End Set
    End Property
    ''' <summary>
    ''' CalculateStrippingArea resets this to 0 and then adds to it through this setter.
    ''' </summary>
    Public Property StrippingArea As Double
        Get
            Return _strippingArea
        End Get
        Set(value As Double)
            _strippingArea = value
        End Set
    End Property
    Public Property StrippingVolume As Double
        Get
            Return _strippingVolume
        End Get
        Set(value As Double)
            _strippingVolume = value
        End Set
    End Property
    Public Property LeftResolveDesign As BELVETECVolumeSectionResolveDetails
        Get
            Return _leftResolveDesign
        End Get
        Set(value As BELVETECVolumeSectionResolveDetails)
            _leftResolveDesign = value
        End Set
    End Property
    Public Property RightResolveDesign As BELVETECVolumeSectionResolveDetails
        Get
            Return _rightResolveDesign
        End Get
        Set(value As BELVETECVolumeSectionResolveDetails)
            _rightResolveDesign = value
        End Set
    End Property
    Public Property IsLevelOffsetStripping As Boolean
        Get
            Return _isLevelOffsetStripping
        End Get
        Set(value As Boolean)
            _isLevelOffsetStripping = value
        End Set
    End Property


End Class
''' <summary>
''' Holds one side's settings for cut and for fill. The sole constructor sets the eight slope,
''' distance and current-slope values; the four Apply flags are set only through their properties.
''' </summary>
Public Class BELVETECVolumeSectionResolveDetails
    ''' <summary>
    ''' These initializers never survive construction, because the only constructor assigns all
    ''' eight of these fields.
    ''' </summary>
    Private _resolveSlopeCut As Double = 1000
    Private _resolveSlopeFill As Double = -1000
    Private _extensionDistanceCut As Double = 0
    Private _extensionDistanceFill As Double = 0
    Private _extensionSlopeCut As Double = -3
    Private _extensionSlopeFill As Double = 3
    Private _useCurrentSlopeCut As Boolean = True
    Private _useCurrentSlopeFill As Boolean = True
    ''' <summary>
    ''' Not constructor parameters, so every new instance starts with all four False until a caller
    ''' sets them.
    ''' </summary>
    Private _applyLeftCut As Boolean = False
    Private _applyLeftFill As Boolean = False
    Private _applyRightCut As Boolean = False
    Private _applyRightFill As Boolean = False

    ''' <summary>
    ''' Arguments come in cut/fill pairs: resolve slopes, extension distances, extension slopes,
    ''' then current-slope flags.
    ''' </summary>
    Sub New(resolveSlopeCut As Double, resolveSlopeFill As Double, extensionDistanceCut As Double, extensionDistanceFill As Double, extensionSlopeCut As Double, extensionSlopeFill As Double, useCurrentSlopeCut As Boolean, useCurrentSlopeFill As Boolean)
        _resolveSlopeCut = resolveSlopeCut
        _resolveSlopeFill = resolveSlopeFill
        _extensionDistanceCut = extensionDistanceCut
        _extensionDistanceFill = extensionDistanceFill
        _extensionSlopeCut = extensionSlopeCut
        _extensionSlopeFill = extensionSlopeFill
        _useCurrentSlopeCut = useCurrentSlopeCut
        _useCurrentSlopeFill = useCurrentSlopeFill

    End Sub
    Public Property ResolveSlopeCut As Double
        Get
            Return _resolveSlopeCut
        End Get
        Set(value As Double)
            _resolveSlopeCut = value
        End Set
    End Property
    Public Property ResolveSlopeFill As Double
        Get
            Return _resolveSlopeFill
        End Get
        Set(value As Double)
            _resolveSlopeFill = value
        End Set
    End Property
    Public Property ExtensionDistanceCut As Double
        Get
            Return _extensionDistanceCut
        End Get
        Set(value As Double)
            _extensionDistanceCut = value
        End Set
    End Property
    Public Property ExtensionDistanceFill As Double
        Get
            Return _extensionDistanceFill
        End Get
        Set(value As Double)
            _extensionDistanceFill = value
        End Set
    End Property
    Public Property ExtensionSlopeCut As Double
        Get
            Return _extensionSlopeCut
        End Get
        Set(value As Double)
            _extensionSlopeCut = value
        End Set
    End Property
    Public Property ExtensionSlopeFill As Double
        Get
            Return _extensionSlopeFill
        End Get
        Set(value As Double)
            _extensionSlopeFill = value
        End Set
    End Property
    Public Property UseCurrentSlopeCut As Boolean
        Get
            Return _useCurrentSlopeCut
        End Get
        Set(value As Boolean)
            _useCurrentSlopeCut = value
        End Set
    End Property
    Public Property UseCurrentSlopeFill As Boolean
        Get
            Return _useCurrentSlopeFill
        End Get
        Set(value As Boolean)
            _useCurrentSlopeFill = value
        End Set
    End Property

    ''' <summary>
    ''' Each Apply flag is independent of the others. Nothing in this class reads them.
    ''' </summary>
    Public Property ApplyLeftCut As Boolean
        Get
            Return _applyLeftCut
        End Get
        Set(value As Boolean)
            _applyLeftCut = value
        End Set
    End Property
    Public Property ApplyLeftFill As Boolean
        Get
            Return _applyLeftFill
        End Get
        Set(value As Boolean)
            _applyLeftFill = value
        End Set
    End Property
    Public Property ApplyRightCut As Boolean
        Get
            Return _applyRightCut
        End Get
        Set(value As Boolean)
            _applyRightCut = value
        End Set
    End Property
    Public Property ApplyRightFill As Boolean
        Get
            Return _applyRightFill
        End Get
        Set(value As Boolean)
            _applyRightFill = value
        End Set
    End Property
End Class
