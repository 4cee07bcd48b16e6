''' <summary>
''' Holds one survey point (coordinates, point number, codes, scale, rotation, style, and
''' dynamic-position and multi-symbol data) and keeps its core values mirrored in its style's
''' property list. The parameterless constructor and the (pointDetails, style) constructor register
''' the point nowhere. The X/Y/Z constructor can add the point to
''' BELVETECCogoPointManager.pointList. The numbered constructors queue it in pointsToBeCreated
''' instead. Values flow both ways: setupCoreProperties copies fields into style.propertyList,
''' setupCoreFromProperties reads them back, and updateDynamicPosProperties writes dynamic-position
''' values through setPropertyValue. Multi-symbol member handles sit in a list that is created on
''' first use, so callers never see Nothing.
''' </summary>
Public Class BELVETECCogoPoint

    Public pointNumber As Long
    Public name As String
    Public scale As Double
    Public rotation As Double
    Public currentRotation As Double
    Public codeString As String
    ''' <summary>
    ''' Starts at -9999 and keeps that value until some caller assigns a string number.
    ''' </summary>
    Public stringNumber As Integer = -9999
    Public overrideLayerName As String
    Public overrideLayer As Boolean = False
    Public firstCode As String = ""
    Public secondCode As String = ""
    Public secondCodeStringNumber As Integer
    Public thirdCode As String = ""
    Public thirdCodeStringNumber As Integer
    Public fourthCode As String = ""
    Public fourthCodeStringNumber As Integer
    ''' <summary>
    ''' MemberwiseClone in clone copies only this reference, so a clone and its original share one
    ''' group list.
    ''' </summary>
    Public pointGroupGUIDS As List(Of String) = New List(Of String)
    Public pointDetails As ardLibraries.BELVETECGeom.point
    Public GUID As String
    Public style As BELVETECCogoPointStyle
    Public lineNumber As Integer
    Public objectIDBlock As Autodesk.AutoCAD.DatabaseServices.ObjectId
    Public objectIDPoint As Autodesk.AutoCAD.DatabaseServices.ObjectId
    Public useDynamicPosition As Boolean = False
    Public dynamicPosition As BELVETECPosition = New BELVETECPosition
    Public useDynamicPositionSecondElevation As Boolean = False
    Public dynamicPositionSecondElevation As BELVETECPosition = New BELVETECPosition
    Public pointFound As Boolean = True 'for dynamic pos points
    Public rotateText As Boolean = False
    Public rowID As String = ""
    Public codeFormat As BELVETECPointFileFormat
    Public geneStatus As enumGeneStatus = enumGeneStatus.notSet
    Public geneDecision As enumGeneDecision = enumGeneDecision.notSet
    Public pointParameter1 As BELVETECEnums.cogoPointParameter = BELVETECEnums.cogoPointParameter.standard
    Public pointParameter2 As BELVETECEnums.cogoPointParameter = BELVETECEnums.cogoPointParameter.standard
    Public pointParameter3 As BELVETECEnums.cogoPointParameter = BELVETECEnums.cogoPointParameter.standard
    Public pointParameter4 As BELVETECEnums.cogoPointParameter = BELVETECEnums.cogoPointParameter.standard
    Public surfaceIndex As Integer = -9999 'when there is no surface defined
    Public pointWasMoved As Boolean = False
    Public multiSymbolName As String = ""
    Public isCivil3D As Boolean = False



    Enum enumGeneStatus
        good
        causedIntersect
        wasIntersectedByOtherSegment
        wasStartOfPoorSegmentRegion
        notSet
    End Enum

    Enum enumGeneDecision
        closest
        secondClosest
        thirdClosest
        nextPointNumber
        randomRemaining
        notSet
    End Enum

    '' ===== Multi-Symbol fields =====
    Private _multiSymbolHandles As List(Of String)

    Public Sub New()
        'points added using this ctor do not get added to the pointList and so are never drawn.
        GUID = BELVETECUtilities.GenerateGUID
    End Sub

    ''' <summary>
    ''' The Object arguments are converted to the field types at run time, so a wrong type throws
    ''' InvalidCastException. Unlike the other constructors, this one does not call
    ''' setupCoreProperties.
    ''' </summary>
    Public Sub New(pointDetails As Object, style As Object)
        'points added using this ctor do not get added to the pointList and so are never drawn.
        Me.pointDetails = pointDetails
        Me.style = style
        GUID = BELVETECUtilities.GenerateGUID
    End Sub


    ''' <summary>
    ''' A Nothing style is allowed here: the field stays Nothing and setupCoreProperties then does
    ''' nothing. Any other style is cloned, so writing property values never changes the style
    ''' object passed in.
    ''' </summary>
    Public Sub New(X As Double, Y As Double, Z As Double, style As BELVETECCogoPointStyle, Optional addToPointList As Boolean = True)
        pointDetails = New ardLibraries.BELVETECGeom.point(X, Y, Z)
        If Not style Is Nothing Then
            Me.style = style.clone
        End If
        GUID = BELVETECUtilities.GenerateGUID

        setupCoreProperties()
        If addToPointList Then
            BELVETECCogoPointManager.pointList.Add(Me)
        End If
    End Sub

    ''' <summary>
    ''' Here style.clone is called without a Nothing check, so a Nothing style throws
    ''' NullReferenceException. The point is queued for creation rather than added to pointList.
    ''' </summary>
    Public Sub New(PN As Long, x As Double, y As Double, z As Double, code As String, scale As Double, rotation As Double, style As BELVETECCogoPointStyle)
        pointDetails = New ardLibraries.BELVETECGeom.point(x, y, z)
        Me.scale = scale
        Me.rotation = rotation
        Me.style = style.clone
        pointNumber = PN
        pointDetails.code = code
        GUID = BELVETECUtilities.GenerateGUID

        setupCoreProperties()
        BELVETECCogoPointManager.pointsToBeCreated.Add(Me)
    End Sub

    ''' <summary>
    ''' Same as the overload above, except scale and rotation keep their default of 0, and 0 is what
    ''' setupCoreProperties writes into the Scale and Rotation properties.
    ''' </summary>
    Public Sub New(PN As Long, x As Double, y As Double, z As Double, code As String, style As BELVETECCogoPointStyle)
        pointDetails = New ardLibraries.BELVETECGeom.point(x, y, z)
        Me.style = style.clone
        Me.pointNumber = PN
        pointDetails.code = code
        GUID = BELVETECUtilities.GenerateGUID
        setupCoreProperties()
        BELVETECCogoPointManager.pointsToBeCreated.Add(Me)
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies every field, so style stays a shared reference. Only pointDetails and
    ''' the handle list become new objects, and value.setupCoreProperties then writes the clone's
    ''' values into the property list of that shared style.
    ''' </summary>
    Public Function clone() As BELVETECCogoPoint
        Dim value = DirectCast(MemberwiseClone(), BELVETECCogoPoint)

        'Clone the points
        value.pointDetails = Me.pointDetails.clone
        Me.dynamicPosition.clone(value.dynamicPosition)
        Me.dynamicPositionSecondElevation.clone(value.dynamicPositionSecondElevation)

        '' ===== Multi-Symbol: clone the handle list =====
        If Me._multiSymbolHandles IsNot Nothing Then
            value._multiSymbolHandles = New List(Of String)(Me._multiSymbolHandles)
        Else
            value._multiSymbolHandles = New List(Of String)()
        End If
        ' ================================================

        ' ===== Multi-Symbol: ensure name is cloned (it's an immutable String so copy by value) =====
        value.multiSymbolName = Me.multiSymbolName
        ' ================================================

        value.setupCoreProperties()

        Return value
    End Function


    '' ===== Multi-Symbol methods (inside BELVETECCogoPoint class) =====

    ''' <summary>
    ''' Stores AutoCAD Handles (hex strings) of member points in a multi-symbol.
    ''' </summary>
    Public Property multiSymbolHandles As List(Of String)
        Get
            ' Created on demand, so every multi-symbol method can use the list without a Nothing
            ' check.
            If _multiSymbolHandles Is Nothing Then _multiSymbolHandles = New List(Of String)()
            Return _multiSymbolHandles
        End Get
        Set(value As List(Of String))
            ' Assigning Nothing resets the field to an empty list. Any other list is stored by
            ' reference, so later changes the caller makes to that list show here.
            If value Is Nothing Then
                _multiSymbolHandles = New List(Of String)()
            Else
                _multiSymbolHandles = value
            End If
        End Set
    End Property

    Public Sub SetMultiSymbolHandles([handles] As IEnumerable(Of String))
        ' Clearing comes before the Nothing check, so passing Nothing empties the list. Blank or
        ' whitespace entries are skipped, e.g. {"1A3", "", "2B"} stores two handles.
        multiSymbolHandles.Clear()
        If [handles] Is Nothing Then Exit Sub
        For Each h As String In [handles]
            If Not String.IsNullOrWhiteSpace(h) Then multiSymbolHandles.Add(h)
        Next
    End Sub

    Public Sub AddMultiSymbolHandle(handleHex As String)
        If String.IsNullOrWhiteSpace(handleHex) Then Exit Sub
        multiSymbolHandles.Add(handleHex)
    End Sub

    Public Sub ClearMultiSymbolHandles()
        multiSymbolHandles.Clear()
    End Sub

    Public Function HasMultiSymbol() As Boolean
        ' The result depends only on multiSymbolName, not on whether any handles are stored.
        Return Not String.IsNullOrWhiteSpace(multiSymbolName)
    End Function

    ' ===============================

    Public Sub setupCoreFromProperties(dontSetPosition As Boolean)
        ' Each matching property's value is converted to the target field's type, so a non-numeric
        ' X throws. With dontSetPosition True, X, Y and Z are left alone and only the point number
        ' and code are read. If a name occurs twice, the later entry wins.
        For Each prop As BELVETECCogoPointTypes.pointProperty In style.propertyList
            If Not dontSetPosition Then
                If prop.propertyName = "X" Then
                    pointDetails.X = prop.value
                End If

                If prop.propertyName = "Y" Then
                    pointDetails.Y = prop.value
                End If

                If prop.propertyName = "Elevation" Then
                    pointDetails.Z = prop.value
                End If
            End If


            If prop.propertyName = "Point Number" Then
                pointNumber = prop.value
            End If

            If prop.propertyName = "Code" Then
                pointDetails.code = prop.value
            End If

            If prop.propertyName = "Scale" Then
            End If

            If prop.propertyName = "Rotation" Then
            End If

        Next
    End Sub


    Public Sub updateDynamicPosProperties()
        ' Only AutoCAD runtime exceptions are caught and ignored. Properties already written
        ' before the failure keep their new values.
        Try
            If useDynamicPosition Then
                setPropertyValue("Alignment", dynamicPosition.horizontal.referenceAlignment)
                ' The stored value is the sum, e.g. chainage 100 plus addedChainage 5 gives "105".
                ' Offset is summed the same way.
                setPropertyValue("Chainage", CStr(dynamicPosition.horizontal.chainage + dynamicPosition.horizontal.addedChainage))
                setPropertyValue("Offset", CStr(dynamicPosition.horizontal.offset + dynamicPosition.horizontal.addedOffset))
                setPropertyValue("String", dynamicPosition.vertical.referenceString)
                setPropertyValue("Surface", dynamicPosition.vertical.referenceSurface)
                setPropertyValue("String Code", dynamicPosition.horizontal.referenceCode)

                ' The horizontal reference code takes priority; the vertical code is written only
                ' when the horizontal code is empty.
                If dynamicPosition.horizontal.referenceCode = "" Then
                    setPropertyValue("String Code", dynamicPosition.vertical.referenceCode)
                End If

                ' Crossfall needs both a vertical code and a vertical string, and it is taken at
                ' the point's current X and Y.
                If Not (dynamicPosition.vertical.referenceCode = "") And Not (dynamicPosition.vertical.referenceString = "") Then
                    'set crossfall between string and code
                    Dim cf As Double = BELVETECUtilities.returnCrossfall(dynamicPosition.vertical.referenceString, dynamicPosition.vertical.referenceCode, pointDetails.X, pointDetails.Y)
                    setPropertyValue("Code Crossfall", CStr(cf))
                End If
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub

    Public Sub setPropertyValue(propertyName As String, value As String)
        ' Every property with a matching name is set, not just the first one. A name with no match
        ' changes nothing.
        For Each prop As BELVETECCogoPointTypes.pointProperty In style.propertyList
            If prop.propertyName = propertyName Then
                prop.value = value
            End If
        Next
    End Sub


    ''' <summary>
    ''' Returns at the first match. When no property matches, retProperty keeps whatever the caller
    ''' passed in.
    ''' </summary>
    Public Function doesPropertyExists(propertyName As String, Optional ByRef retProperty As BELVETECCogoPointTypes.pointProperty = Nothing) As Boolean
        For Each prop As BELVETECCogoPointTypes.pointProperty In style.propertyList
            If prop.propertyName = propertyName Then
                retProperty = prop
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns display names rather than property names, and an empty list when there is no style.
    ''' </summary>
    Public Function getPropertiesList() As List(Of String)
        Dim retList As New List(Of String)

        If Not style Is Nothing Then
            For Each prop As BELVETECCogoPointTypes.pointProperty In style.propertyList
                retList.Add(prop.displayName)
            Next
        End If

        Return retList
    End Function

    Public Function getUDPList() As ardLibraries.AJEBCSDUDPList
        Dim retList As New List(Of ardLibraries.AJEBCSDUDP)
        ' retList is handed to the AJEBCSDUDPList constructor while it is still empty, and is
        ' filled afterwards.
        Dim udplist As New ardLibraries.AJEBCSDUDPList(GUID, retList)

        If Not style Is Nothing Then
            For Each prop As BELVETECCogoPointTypes.pointProperty In style.propertyList
                retList.Add(New ardLibraries.AJEBCSDUDP(prop.displayName, prop.value))
            Next
        End If

        Return udplist
    End Function


    ''' <summary>
    ''' This is the reverse of setupCoreFromProperties. X, Y and Elevation come from pointDetails,
    ''' and Elevation2 comes from the second-elevation dynamic position. Format is written only when
    ''' a codeFormat has been assigned.
    ''' </summary>
    Public Sub setupCoreProperties()
        If Not style Is Nothing Then
            For Each prop As BELVETECCogoPointTypes.pointProperty In style.propertyList
                If prop.propertyName = "X" Then
                    prop.value = pointDetails.X
                End If

                If prop.propertyName = "Y" Then
                    prop.value = pointDetails.Y
                End If

                If prop.propertyName = "Elevation" Then
                    prop.value = pointDetails.Z
                End If

                If prop.propertyName = "Point Number" Then
                    prop.value = pointNumber
                End If

                If prop.propertyName = "Code" Then
                    prop.value = pointDetails.code
                End If

                If prop.propertyName = "Scale" Then
                    prop.value = scale
                End If

                If prop.propertyName = "Rotation" Then
                    prop.value = rotation
                End If

                If prop.propertyName = "Elevation2" Then
                    prop.value = dynamicPositionSecondElevation.vertical.elevation
                End If

                If prop.propertyName = "Style" And Not style Is Nothing Then
                    prop.value = style.styleName
                End If

                If prop.propertyName = "Format" And Not codeFormat Is Nothing Then
                    prop.value = codeFormat.name
                End If
            Next
        End If
    End Sub
End Class
