''' <summary>
''' Enums of the Model Viewer, COGO points and positions (also named AJEBEnums). Unless a value is
''' given, members are numbered from 0 in declaration order; settings files store those numbers.
''' </summary>
Public Class BELVETECEnums

    Public Enum cogoPointParameter
        standard
        line
        arc
        arcByDirection
        closedString
        rectangle
        box
        surfaceExclude
        dontString
    End Enum

    Public Enum elevationReferenceType
        staticZ
        fromSurface
        fromCOGOPoint
        fromString
        fromStringCode
        fromPolyline2d
        fromPolyline3d
        fromDesignXSect
    End Enum

    Public Enum positionReferenceType
        staticXY
        fromAlignment
        fromTwoAlignments
        fromCOGOPoint
        fromStringCode
        fromTwoStringCodes
        fromPolyline2d
        fromPolyline3d
    End Enum

    Public Enum lightType
        directional
        point
        spot
    End Enum

    ''' <summary>
    ''' Starts at 1: a region whose type is 0 has had no type assigned at all.
    ''' </summary>
    Public Enum laneMarkingType
        NothingAssigned = 1
        bothDirectionsObstructed
        bothDirectionsUnObstructed
        forwardObstructedReverseUnobstructed
        forwardUnobstructedReverseObstructed
        noSightDistanceApplied
    End Enum

    Public Enum pointCloudDisplay
        plain
        colour
        intensity
        classfication
        image
    End Enum

    Public Enum regionContainType
        NotAnything
        containedObstruction
        forwardPlusObstruction
        forwardNegativeObstruction
        forwardPlusNegativeObstruction
    End Enum

    Public Enum designDataEditType
        template
        batter
        variation
        subgradeVary
    End Enum

    Public Enum surveyPointSize
        small
        standard
        large
    End Enum

    Public Enum objectImportType
        singleObject
        singleChainage
        chainageRangeInterval
        bySections
        fromSpeedTable
    End Enum

    Public Enum positionEditType
        both
        horizontalOnly
        verticalOnly
    End Enum

    Public Enum antiAliasing
        x4
        x8
        x16
    End Enum

    Public Enum shadowQuality
        low
        medium
        high
    End Enum

    Public Enum eyeshotModelType
        modelViewer
        subgradeEditor
    End Enum

    ''' <summary>
    ''' What made a surface, told by its name (BELVETECUtilities.setSurfaceType).
    ''' </summary>
    Public Enum surfaceType
        nonBELVETEC
        satelliteSurface
        volumeSurface
        pasteSurface
        editedSurface
        pointCloudSurface
        stringerSurface
        lanterixConversion
    End Enum

    ''' <summary>
    ''' The cloth ground filter reads the value as its rigidness: 1 steep, 2 relief, 3 flat.
    ''' </summary>
    Public Enum pointCloudFilterType
        mountainArea = 1
        complexArea = 2
        highRiseBuildings = 3
    End Enum

    Public Enum pickChainageType
        singleChainage
        chainageRange
        chainageRangeNoInterval
    End Enum

    ''' <summary>
    ''' Column codes of a text point cloud format (BELVETECPointCloudFormat.returnColType).
    ''' </summary>
    Public Enum PointCloudColumnTemplate
        X = 2
        Y = 3
        Z = 4
        R = 5
        G = 6
        B = 7
        EndofRow = 8
        Skip = 9
    End Enum

End Class
