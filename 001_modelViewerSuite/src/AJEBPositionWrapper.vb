' Describes where a point is and how its coordinates are obtained, split into a horizontal part
' and a vertical part. Each part stores a reference type enum plus the inputs that type needs:
' reference names, chainage, offsets, rotations, elevations. The constructor overload a caller
' picks sets that enum. Update on each part resolves the position through a BELVETEC reference
' object built from the wrapper itself, then copies the results back into X and Y, and for the
' vertical part Z and Elevation. Until Update runs, X, Y and Z hold only what a constructor or
' setter put there.
Imports ardLibraries

<Serializable()>
Public Class AJEBPositionWrapper
    ''' <summary>
    ''' Both parts are created eagerly with their parameterless constructors, so a new wrapper
    ''' starts as staticXY horizontally and staticZ at elevation 0 vertically. Horizontal and
    ''' Vertical are never Nothing unless a setter assigns Nothing.
    ''' </summary>
    Private _horizontal As AJEBHorizontalPositionWrapper = New AJEBHorizontalPositionWrapper
    Private _vertical As AJEBVerticalPositionWrapper = New AJEBVerticalPositionWrapper

    Property Horizontal As AJEBHorizontalPositionWrapper
        Get
            Return _horizontal
        End Get
        Set(value As AJEBHorizontalPositionWrapper)
            _horizontal = value
        End Set
    End Property
    Property Vertical As AJEBVerticalPositionWrapper
        Get
            Return _vertical
        End Get
        Set(value As AJEBVerticalPositionWrapper)
            _vertical = value
        End Set
    End Property

End Class

<Serializable()>
Public Class AJEBVerticalPositionWrapper
    Private _x As Double
    Private _y As Double
    Private _z As Double
    Private _elevation As Double
    ''' <summary>
    ''' Defaults to staticZ, matching what the parameterless constructor sets again.
    ''' </summary>
    Private _elevationType As BELVETECEnums.elevationReferenceType = BELVETECEnums.elevationReferenceType.staticZ

    Private _addedElevation As Double
    Private _referenceSurface As String
    Private _referenceSurface2 As String
    Private _referenceString As String
    Private _referenceCode As String
    Private _chainage As Double
    Private _offset As Double
    ''' <summary>
    ''' False by default; within this class only its property setter changes it.
    ''' </summary>
    Private _rotationObjectFromTriangle As Boolean = False
    ''' <summary>
    ''' True by default; no constructor changes it.
    ''' </summary>
    Private _dynamicReference As Boolean = True
    ''' <summary>
    ''' Explicitly 0; no constructor sets it.
    ''' </summary>
    Private _slope As Double = 0

    ' Constructors
    Public Sub New()
        ' Sets the same values as the field initializers, so a default instance is staticZ at
        ' elevation 0 either way.
        Me.Elevation = 0
        Me.ElevationType = BELVETECEnums.elevationReferenceType.staticZ
    End Sub

    ''' <summary>
    ''' Static elevation only; Z is not set here, so New(12.5) gives Elevation 12.5 but Z 0 until
    ''' Update copies the resolved elevation into both.
    ''' </summary>
    Public Sub New(elevation As Double)
        Me.Elevation = elevation
        Me.ElevationType = BELVETECEnums.elevationReferenceType.staticZ
    End Sub

    ''' <summary>
    ''' Handles only fromSurface and fromString. With any other refType neither block runs: the
    ''' reference and addedElevation are dropped and the object stays staticZ at elevation 0. For
    ''' example, passing fromStringCode here gives a plain staticZ wrapper.
    ''' </summary>
    Public Sub New(reference As String, addedElevation As Double, refType As BELVETECEnums.elevationReferenceType)
        If refType = BELVETECEnums.elevationReferenceType.fromSurface Then
            ' A surface reference goes into ReferenceSurface; a string reference in the next block
            ' goes into ReferenceString, so later code must read the field that matches
            ' ElevationType.
            Me.ReferenceSurface = reference
            Me.AddedElevation = addedElevation
            Me.ElevationType = refType
        End If
        If refType = BELVETECEnums.elevationReferenceType.fromString Then
            Me.ReferenceString = reference
            Me.AddedElevation = addedElevation
            Me.ElevationType = refType
        End If
    End Sub

    ''' <summary>
    ''' String-plus-code form, ending as fromStringCode. A call with two strings, such as New("s",
    ''' "c"), binds here; a call with one string and no other argument binds to the fromDesignXSect
    ''' overload below.
    ''' </summary>
    Public Sub New(referenceString As String, referenceCode As String, Optional addedElevation As Double = 0)
        Me.ReferenceString = referenceString
        Me.ReferenceCode = referenceCode
        Me.AddedElevation = addedElevation
        Me.Chainage = Me.Chainage
        Me.ElevationType = BELVETECEnums.elevationReferenceType.fromStringCode
    End Sub

    ''' <summary>
    ''' Design cross-section form: only the string name and added elevation are stored;
    ''' ReferenceCode stays Nothing.
    ''' </summary>
    Public Sub New(referenceString As String, Optional addedElevation As Double = 0)
        Me.ReferenceString = referenceString
        Me.AddedElevation = addedElevation
        Me.ElevationType = BELVETECEnums.elevationReferenceType.fromDesignXSect
    End Sub



    ' Methods
    Public Sub Update()
        ' The reference object is built from this wrapper, so every field set above, including
        ' ElevationType, must be in place before Update is called.
        Dim src As BELVETECVerticalReference = New BELVETECVerticalReference(Me)
        ' Must run before the reads below; pointLocation and elevation are read from src only
        ' after it has updated.
        src.update()
        ' X and Y are overwritten with the reference's point location, so any X and Y set before
        ' Update are replaced.
        Me.X = src.pointLocation.X
        Me.Y = src.pointLocation.Y
        ' Z and Elevation receive the same value, so after Update they always match;
        ' AddedElevation is not applied here beyond whatever src.elevation already includes.
        Me.Z = src.elevation
        Elevation = src.elevation
    End Sub

    ' Properties
    Property X As Double
        Get
            Return _x
        End Get
        Set(value As Double)
            _x = value
        End Set
    End Property
    Property Y As Double
        Get
            Return _y
        End Get
        Set(value As Double)
            _y = value
        End Set
    End Property
    Property Z As Double
        Get
            Return _z
        End Get
        Set(value As Double)
            _z = value
        End Set
    End Property
    Property Elevation As Double
        Get
            Return _elevation
        End Get
        Set(value As Double)
            _elevation = value
        End Set
    End Property
    Property ElevationType As BELVETECEnums.elevationReferenceType
        Get
            Return _elevationType
        End Get
        Set(value As BELVETECEnums.elevationReferenceType)
            _elevationType = value
        End Set
    End Property
    Property AddedElevation As Double
        Get
            Return _addedElevation
        End Get
        Set(value As Double)
            _addedElevation = value
        End Set
    End Property
    Property ReferenceSurface As String
        Get
            Return _referenceSurface
        End Get
        Set(value As String)
            _referenceSurface = value
        End Set
    End Property
    Property ReferenceSurface2 As String
        Get
            Return _referenceSurface2
        End Get
        Set(value As String)
            _referenceSurface2 = value
        End Set
    End Property
    Property ReferenceString As String
        Get
            Return _referenceString
        End Get
        Set(value As String)
            _referenceString = value
        End Set
    End Property
    Property ReferenceCode As String
        Get
            Return _referenceCode
        End Get
        Set(value As String)
            _referenceCode = value
        End Set
    End Property
    Property Chainage As Double
        Get
            Return _chainage
        End Get
        Set(value As Double)
            _chainage = value
        End Set
    End Property
    Property Offset As Double
        Get
            Return _offset
        End Get
        Set(value As Double)
            _offset = value
        End Set
    End Property
    Property RotationObjectFromTriangle As Boolean
        Get
            Return _rotationObjectFromTriangle
        End Get
        Set(value As Boolean)
            _rotationObjectFromTriangle = value
        End Set
    End Property
    Property DynamicReference As Boolean
        Get
            Return _dynamicReference
        End Get
        Set(value As Boolean)
            _dynamicReference = value
        End Set
    End Property
    Property Slope As Double
        Get
            Return _slope
        End Get
        Set(value As Double)
            _slope = value
        End Set
    End Property
End Class

<Serializable()>
Public Class AJEBHorizontalPositionWrapper
    Private _x As Double
    Private _y As Double
    ''' <summary>
    ''' Defaults to staticXY, which the group-index constructor relies on because it never sets
    ''' Positiontype.
    ''' </summary>
    Private _positiontype As BELVETECEnums.positionReferenceType = BELVETECEnums.positionReferenceType.staticXY
    Private _offset As Double
    Private _chainage As Double
    ''' <summary>
    ''' True by default; every constructor with a useAlignmentRotation parameter also defaults it to
    ''' True.
    ''' </summary>
    Private _usealignmentrotation As Boolean = True
    Private _rotation As Double
    ''' <summary>
    ''' Added chainage, rotation and offset start at 0, so an adjustment a constructor leaves out
    ''' contributes nothing.
    ''' </summary>
    Private _addedchainage As Double = 0
    Private _addedrotation As Double = 0
    Private _addedoffset As Double = 0
    Private _referencegroupguid As String
    ''' <summary>
    ''' Integer index paired with _referencegroupguid; it defaults to 0 when only the GUID is known.
    ''' </summary>
    Private _referencegroupindex As Integer
    Private _referencealignment As String
    Private _referencealignment2 As String
    Private _referencestring As String
    Private _referencecode As String
    Private _referencecode2 As String
    ''' <summary>
    ''' Polyline handle and layer name have no constructor; they are filled only through their
    ''' property setters.
    ''' </summary>
    Private _referencepolylinehandle As String
    Private _referencepolylinelayername As String
    ''' <summary>
    ''' True by default; no constructor changes it.
    ''' </summary>
    Private _dynamicreference As Boolean = True

    ' Constructors
    Public Sub New()
        Me.Positiontype = BELVETECEnums.positionReferenceType.staticXY
    End Sub

    ''' <summary>
    ''' Stores X and Y directly and keeps staticXY even though an alignment name and added angle are
    ''' given, so those extra values only take effect where code reads them for a staticXY position.
    ''' </summary>
    Public Sub New(X As Double, Y As Double, referenceAlignment As String, addedAngle As Double, Optional useAlignmentRotation As Boolean = True)
        _x = X
        _y = Y
        Me.Positiontype = BELVETECEnums.positionReferenceType.staticXY
        Me.Referencealignment = referenceAlignment
        Me.Usealignmentrotation = useAlignmentRotation
        Me.Addedrotation = addedAngle
    End Sub

    ''' <summary>
    ''' Single-alignment form: chainage and offset go into Chainage and Offset, not Addedoffset. The
    ''' two-alignment and string-code forms store their offset in Addedoffset and leave Offset at 0.
    ''' </summary>
    Public Sub New(referenceAlignment As String, chainage As Double, offset As Double, Optional useAlignmentRotation As Boolean = True, Optional addedRotation As Double = 0)
        Me.Referencealignment = referenceAlignment
        Me.Chainage = chainage
        Me.Offset = offset
        Me.Usealignmentrotation = useAlignmentRotation
        Me.Addedrotation = addedRotation
        Me.Positiontype = BELVETECEnums.positionReferenceType.fromAlignment
    End Sub

    ''' <summary>
    ''' Two-alignment form. Its optional parameters come as addedRotation then useAlignmentRotation,
    ''' the reverse of the string-code overloads, and its first four parameter types match the
    ''' string-code overload below; a fifth argument of type Double picks this overload, while a
    ''' Boolean picks that one. Naming the arguments avoids relying on position.
    ''' </summary>
    Public Sub New(referenceAlignment1 As String, referenceAlignment2 As String,
                   chainage As Double, addedOffset As Double,
                    Optional addedRotation As Double = 0, Optional useAlignmentRotation As Boolean = True)
        Me.Referencealignment = referenceAlignment1
        Me.Referencealignment2 = referenceAlignment2
        Me.Chainage = chainage
        Me.Addedoffset = addedOffset
        Me.Addedrotation = addedRotation
        Me.Usealignmentrotation = useAlignmentRotation
        Me.Positiontype = BELVETECEnums.positionReferenceType.fromTwoAlignments
    End Sub

    Public Sub New(referenceString As String, referenceCode As String,
                   chainage As Double, addedOffset As Double,
                   Optional useAlignmentRotation As Boolean = True, Optional addedRotation As Double = 0)
        ' The string name goes into both Referencealignment and Referencestring, so code reading
        ' either field finds the same value for a fromStringCode position.
        Me.Referencealignment = referenceString
        Me.Referencestring = referenceString
        Me.Referencecode = referenceCode
        Me.Chainage = chainage
        Me.Addedoffset = addedOffset
        Me.Usealignmentrotation = useAlignmentRotation
        Me.Addedrotation = addedRotation
        Me.Positiontype = BELVETECEnums.positionReferenceType.fromStringCode
    End Sub

    ''' <summary>
    ''' Two-code form: the same string and the two codes are stored as in the single-code form, plus
    ''' Referencecode2, and the type becomes fromTwoStringCodes.
    ''' </summary>
    Public Sub New(referenceString As String, referenceCode1 As String, referenceCode2 As String,
                   chainage As Double, addedoffset As Double,
                   Optional useAlignmentRotation As Boolean = True, Optional addedRotation As Double = 0)
        Me.Referencealignment = referenceString
        Me.Referencestring = referenceString
        Me.Referencecode = referenceCode1
        Me.Referencecode2 = referenceCode2
        Me.Chainage = chainage
        Me.Addedoffset = addedoffset
        Me.Usealignmentrotation = useAlignmentRotation
        Me.Addedrotation = addedRotation
        Me.Positiontype = BELVETECEnums.positionReferenceType.fromTwoStringCodes
    End Sub

    ''' <summary>
    ''' Group-entry form, identified by GUID and index; it is the only constructor that sets
    ''' Addedchainage. Positiontype is not assigned, so it stays staticXY from the field
    ''' initializer.
    ''' </summary>
    Public Sub New(groupGUID As String, groupIndex As Integer,
                   Optional addedOffset As Double = 0, Optional addedRotation As Double = 0, Optional addedChainage As Double = 0)
        Me.Referencegroupguid = groupGUID
        Me.Referencegroupindex = groupIndex
        Me.Addedoffset = addedOffset
        Me.Addedrotation = addedRotation
        Me.Addedchainage = addedChainage

    End Sub


    ' Methods
    Public Sub update()
        ' Built from this wrapper, so Positiontype and the matching reference fields must be set
        ' before update is called.
        Dim src As BELVETECHorizontalReference = New BELVETECHorizontalReference(Me)
        ' Runs before pointLocation is read below; the copied values depend on it having run
        ' first.
        src.update()
        ' Only X and Y are copied back; Rotation, Chainage and Offset keep whatever values they
        ' had before update.
        Me.X = src.pointLocation.X
        Me.Y = src.pointLocation.Y
    End Sub
    ' Properties
    Property X As Double
        Get
            Return _x
        End Get
        Set(value As Double)
            _x = value
        End Set
    End Property
    Property Y As Double
        Get
            Return _y
        End Get
        Set(value As Double)
            _y = value
        End Set
    End Property
    Property Positiontype As BELVETECEnums.positionReferenceType
        Get
            Return _positiontype
        End Get
        Set(value As BELVETECEnums.positionReferenceType)
            _positiontype = value
        End Set
    End Property
    Property Offset As Double
        Get
            Return _offset
        End Get
        Set(value As Double)
            _offset = value
        End Set
    End Property
    Property Chainage As Double
        Get
            Return _chainage
        End Get
        Set(value As Double)
            _chainage = value
        End Set
    End Property
    Property Usealignmentrotation As Boolean
        Get
            Return _usealignmentrotation
        End Get
        Set(value As Boolean)
            _usealignmentrotation = value
        End Set
    End Property
    Property Rotation As Double
        Get
            Return _rotation
        End Get
        Set(value As Double)
            _rotation = value
        End Set
    End Property
    Property Addedchainage As Double
        Get
            Return _addedchainage
        End Get
        Set(value As Double)
            _addedchainage = value
        End Set
    End Property
    Property Addedrotation As Double
        Get
            Return _addedrotation
        End Get
        Set(value As Double)
            _addedrotation = value
        End Set
    End Property
    Property Addedoffset As Double
        Get
            Return _addedoffset
        End Get
        Set(value As Double)
            _addedoffset = value
        End Set
    End Property
    Property Referencegroupguid As String
        Get
            Return _referencegroupguid
        End Get
        Set(value As String)
            _referencegroupguid = value
        End Set
    End Property
    Property Referencegroupindex As Integer
        Get
            Return _referencegroupindex
        End Get
        Set(value As Integer)
            _referencegroupindex = value
        End Set
    End Property
    Property Referencealignment As String
        Get
            Return _referencealignment
        End Get
        Set(value As String)
            _referencealignment = value
        End Set
    End Property
    Property Referencealignment2 As String
        Get
            Return _referencealignment2
        End Get
        Set(value As String)
            _referencealignment2 = value
        End Set
    End Property
    Property Referencestring As String
        Get
            Return _referencestring
        End Get
        Set(value As String)
            _referencestring = value
        End Set
    End Property
    Property Referencecode As String
        Get
            Return _referencecode
        End Get
        Set(value As String)
            _referencecode = value
        End Set
    End Property
    Property Referencecode2 As String
        Get
            Return _referencecode2
        End Get
        Set(value As String)
            _referencecode2 = value
        End Set
    End Property
    Property Referencepolylinehandle As String
        Get
            Return _referencepolylinehandle
        End Get
        Set(value As String)
            _referencepolylinehandle = value
        End Set
    End Property
    Property Referencepolylinelayername As String
        Get
            Return _referencepolylinelayername
        End Get
        Set(value As String)
            _referencepolylinelayername = value
        End Set
    End Property
    Property Dynamicreference As Boolean
        Get
            Return _dynamicreference
        End Get
        Set(value As Boolean)
            _dynamicreference = value
        End Set
    End Property

End Class
