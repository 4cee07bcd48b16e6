' Describes a region along a feature line. The region points to its line by the FeatureLineID
' string, not by object reference, and bounds itself with StartChainage and EndChainage, each a
' full AJEBPositionWrapper with horizontal and vertical parts. A source is given the same way, as
' an id plus an AJEBPositionWrapper. A projection angle can be stored directly or, with
' ProjectionAngleFromSource set, flagged to come from the source. Vertical and horizontal
' reference types record how the region is tied to its references.
Imports ardLibraries
Imports LANTERIXApi

Public Class AJEBFeatureLineRegion

    Private _name As String

    Private _id As String

    ''' <summary>
    ''' Links the region to its feature line by id, so a region can be stored and loaded apart from
    ''' the line object; it is Nothing until assigned.
    ''' </summary>
    Private _FeatureLineID As String
    Private _style As AJEBFeatureLineRegionStyle
    Private _regionType As AJEBRegionType
    ''' <summary>
    ''' Double with no initializer, so it reads 0 until SampleRate is set.
    ''' </summary>
    Private _sampleRate As Double
    ''' <summary>
    ''' No initializer, unlike the inner wrappers of AJEBPositionWrapper: StartChainage and
    ''' EndChainage stay Nothing until a caller assigns them, so code that reads their Horizontal or
    ''' Vertical parts must check for Nothing first.
    ''' </summary>
    Private _startChainage As AJEBPositionWrapper
    Private _endChainage As AJEBPositionWrapper

    ''' <summary>
    ''' Source is named by id string and placed by SourcePosition; the two are set independently and
    ''' nothing here keeps them consistent.
    ''' </summary>
    Private _sourceID As String
    Private _sourcePosition As AJEBPositionWrapper
    Private _verticalReferenceType As AJEBVerticalReferenceType
    Private _horizontalReferenceType As AJEBHorizontalReferenceType
    Private _projectionAngle As Double
    ''' <summary>
    ''' False by default, so _projectionAngle is the value in force until a caller sets this flag.
    ''' </summary>
    Private _projectionAngleFromSource As Boolean = False


    ''' <summary>
    ''' The horizontal reference type is optional and defaults to AJEBHorizontalReferenceType.none,
    ''' so callers need pass only name, style and vertical type.
    ''' </summary>
    Public Sub New(name As String, style As AJEBFeatureLineRegionStyle, verticalReferenceType As AJEBVerticalReferenceType, Optional horizontalReferenceType As AJEBHorizontalReferenceType = AJEBHorizontalReferenceType.none)
    End Sub

    Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    Property Id As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    Property FeatureLineID As String
        Get
            Return _FeatureLineID
        End Get
        Set(value As String)
            _FeatureLineID = value
        End Set
    End Property

    Property Style As AJEBFeatureLineRegionStyle
        Get
            Return _style
        End Get
        Set(value As AJEBFeatureLineRegionStyle)
            _style = value
        End Set
    End Property

    Property RegionType As AJEBRegionType
        Get
            Return _regionType
        End Get
        Set(value As AJEBRegionType)
            _regionType = value
        End Set
    End Property

    Property SampleRate As Double
        Get
            Return _sampleRate
        End Get
        Set(value As Double)
            _sampleRate = value
        End Set
    End Property
    Property StartChainage As AJEBPositionWrapper
        Get
            Return _startChainage
        End Get
        Set(value As AJEBPositionWrapper)
            _startChainage = value
        End Set
    End Property
    Property EndChainage As AJEBPositionWrapper
        Get
            Return _endChainage
        End Get
        Set(value As AJEBPositionWrapper)
            _endChainage = value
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
    Property SourcePosition As AJEBPositionWrapper
        Get
            Return _sourcePosition
        End Get
        Set(value As AJEBPositionWrapper)
            _sourcePosition = value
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
    Property HorizontalReferenceType As AJEBHorizontalReferenceType
        Get
            Return _horizontalReferenceType
        End Get
        Set(value As AJEBHorizontalReferenceType)
            _horizontalReferenceType = value
        End Set
    End Property

    Public Sub update()
    End Sub
End Class
