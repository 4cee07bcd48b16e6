' Describes a projection from a source position to a calculated insertion point. The source is an
' AJEBPositionWrapper together with a SourceID string, and the result is held as an AJEBIP in
' CalculatedPoint. The projection angle is either stored directly or, when
' ProjectionAngleFromSource is set, flagged to come from the source. RegionID ties the line to a
' feature line region by id. Vertical and horizontal reference types record how it is referenced.
Imports ardLibraries

Public Class AJEBProjectionLine

    ''' <summary>
    ''' Nothing until a caller assigns CalculatedPoint, so readers must check it before use.
    ''' </summary>
    Private _calculatedPoint As AJEBIP
    Private _sourcePoint As AJEBPositionWrapper
    ''' <summary>
    ''' Read and written through the TransitionType property; no property is named after this field.
    ''' </summary>
    Private _projectionType As AJEBProjectionType
    Private _sourceID As String
    Private _projectionAngle As Double
    ''' <summary>
    ''' False by default, so _projectionAngle is the value in force until a caller sets this flag.
    ''' </summary>
    Private _projectionAngleFromSource As Boolean = False
    Private _verticalReferenceType As AJEBVerticalReferenceType
    Private _horizontalReferenceType As AJEBHorizontalReferenceType
    ''' <summary>
    ''' A string id, like AJEBIP's _regionID, rather than a reference to the region object, so
    ''' finding the region needs a lookup by id.
    ''' </summary>
    Private _regionID As String


    Property CalculatedPoint As AJEBIP
        Get
            Return _calculatedPoint
        End Get
        Set(value As AJEBIP)
            _calculatedPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets _projectionType, so TransitionType and the projection type are one value.
    ''' </summary>
    Property TransitionType As AJEBProjectionType
        Get
            Return _projectionType
        End Get
        Set(value As AJEBProjectionType)
            _projectionType = value
        End Set
    End Property

    Property SourceID As String
        Get
            Return _sourceID
        End Get
        Set(value As String)
            _sourceID = value
        End Set
    End Property

    Property ProjectionAngle As Double
        Get
            Return _projectionAngle
        End Get
        Set(value As Double)
            _projectionAngle = value
        End Set
    End Property
    Property ProjectionAngleFromSource As Boolean
        Get
            Return _projectionAngleFromSource
        End Get
        Set(value As Boolean)
            _projectionAngleFromSource = value
        End Set
    End Property
    Property VerticalReferenceType As AJEBVerticalReferenceType
        Get
            Return _verticalReferenceType
        End Get
        Set(value As AJEBVerticalReferenceType)
            _verticalReferenceType = value
        End Set
    End Property

    Property RegionID As String
        Get
            Return _regionID
        End Get
        Set(value As String)
            _regionID = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so SourcePoint is Nothing until assigned, unlike the inner parts of a new
    ''' AJEBPositionWrapper.
    ''' </summary>
    Property SourcePoint As AJEBPositionWrapper
        Get
            Return _sourcePoint
        End Get
        Set(value As AJEBPositionWrapper)
            _sourcePoint = value
        End Set
    End Property
    Property HorizontalReferenceType As AJEBHorizontalReferenceType
        Get
            Return _horizontalReferenceType
        End Get
        Set(value As AJEBHorizontalReferenceType)
            _horizontalReferenceType = value
        End Set
    End Property
    Public Sub calculate()
    End Sub
End Class
