''' <summary>
''' Stores a breakline tied to a parent breakline by GUID. It applies over a chainage span, and its
''' slope and offset are each given by a type and a value. Every instance made through the
''' constructor gets a new GUID from BELVETECUtilities.GenerateGUID, so two breaklines with
''' identical settings can still be told apart. The properties are plain get/set wrappers over the
''' private fields and do no validation.
''' </summary>
<Serializable()>
Public Class BELVETECUserSubBreakline

    Public Sub New(code As String, parentSubBreaklineGUID As String, startChainage As Double, endChainage As Double, slopeType As BELVETECSubEnums.slopeType, offsetType As BELVETECSubEnums.offsetType, slopeValue As Double, offsetValue As Double)
        _code = code
        _parentSubBreaklineGUID = parentSubBreaklineGUID
        _startChainage = startChainage
        _endChainage = endChainage
        _slopeType = slopeType
        _offsetType = offsetType
        _slopeValue = slopeValue
        _offsetValue = offsetValue
        ' GUID is the only value not taken from the arguments, so calling the constructor twice
        ' with the same arguments gives two different GUIDs.
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Private _code As String = "USER"
    Private _parentSubBreaklineGUID As String
    Private _startChainage As Double = -1000
    Private _endChainage As Double = 10000
    Private _slopeType As BELVETECSubEnums.slopeType = BELVETECSubEnums.slopeType.fixedValue
    Private _offsetType As BELVETECSubEnums.offsetType = BELVETECSubEnums.offsetType.fixedValue
    Private _slopeValue As Double = 0
    Private _offsetValue As Double = 0
    ''' <summary>
    ''' _GUID has no initializer; only the constructor and the GUID setter assign it.
    ''' </summary>
    Private _GUID As String

    Property Code As String
        Get
            Return _code
        End Get
        Set(ByVal Value As String)
            _code = Value
        End Set
    End Property

    Property ParentSubBreaklineGUID As String
        Get
            Return _parentSubBreaklineGUID
        End Get
        Set(ByVal Value As String)
            _parentSubBreaklineGUID = Value
        End Set
    End Property

    Property SlopeType As BELVETECSubEnums.slopeType
        Get
            Return _slopeType
        End Get
        Set(ByVal Value As BELVETECSubEnums.slopeType)
            _slopeType = Value
        End Set
    End Property

    Property OffsetType As BELVETECSubEnums.offsetType
        Get
            Return _offsetType
        End Get
        Set(ByVal Value As BELVETECSubEnums.offsetType)
            _offsetType = Value
        End Set
    End Property

    Property SlopeValue As Double
        Get
            Return _slopeValue
        End Get
        Set(ByVal Value As Double)
            _slopeValue = Value
        End Set
    End Property

    Property OffsetValue As Double
        Get
            Return _offsetValue
        End Get
        Set(ByVal Value As Double)
            _offsetValue = Value
        End Set
    End Property

    ''' <summary>
    ''' These setters do not require StartChainage to be less than EndChainage; the values are
    ''' stored exactly as given.
    ''' </summary>
    Property StartChainage As Double
        Get
            Return _startChainage
        End Get
        Set(ByVal Value As Double)
            _startChainage = Value
        End Set
    End Property

    Property EndChainage As Double
        Get
            Return _endChainage
        End Get
        Set(ByVal Value As Double)
            _endChainage = Value
        End Set
    End Property

    Property GUID As String
        Get
            Return _GUID
        End Get
        Set(ByVal Value As String)
            _GUID = Value
        End Set
    End Property

End Class
