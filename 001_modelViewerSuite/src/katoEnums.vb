' Declares enumerations for grips, vertices and their references, selection, flow and surface
' data, view and transparent command states, logging and status. Outside the module it also
' declares the IP, leg input and viewer object types. Most members take implicit values counted
' from zero. Where a value is set explicitly, the count resumes from that value, which leaves
' gaps. The mark-up members of MVSType also have second names that hold the same numbers.
Option Explicit On
Option Strict On
Option Infer On

''' <summary>
''' Types nested in a Module are promoted to the namespace, so they can be named with or without
''' the jalvotecEnums prefix.
''' </summary>
Public Module jalvotecEnums


    Public Enum gripType
        gripMoveable
        elevationPoint
        raiseLower
    End Enum

    Public Enum vertexType
        standard
        elevationPoint
        nullVertex
    End Enum

    Public Enum katoSelObjectType
        noSelection
        katoStringType
        katoGripType
        kato3dModel
    End Enum

    Public Enum vertexReferenceType
        noReference
        fromString
        fromVertex
        fromSurfaceCoordinate
        fromFixedCoordinate
        fromTwoVerticesGrade
        fromTwoVerticesOffset
        fromTwoFixedCoordinates
        fromSurfaceVertex
        fromVertexOffset
        fromFixedCoordinateOffset
        fromStringOffset
        fromTwoFixedCoordinatesOffset = 7
    End Enum

    Public Enum vertexReferenceCategory
        fromNothing
        fromString
        fromVertex
        fromSurface
        fromSurfaceAndVertex
        fromTwoVertices
    End Enum

    Public Enum vertexProjectionAngleType
        fromParentStringNextSegment
        fromParentStringLastSegment
        fromReferenceString
    End Enum

    Public Enum flowType
        hecRAS
        tuFlow
    End Enum

    Public Enum flowDisplayType
        materialGroup
        analysis
    End Enum
    Public Enum flowAnalysisType
        waterDepth
        shearStress
        velocity
    End Enum

    ''' <summary>
    ''' The values are explicit and skip 2: none is 0, low 1, medium 3, high 4 and veryHigh 5.
    ''' </summary>
    Public Enum surfaceFilterType
        none
        low = 1
        medium = 3
        high = 4
        veryHigh = 5
    End Enum

    ''' <summary>
    ''' The count runs landXML 0 to dwg3DFaces 7, then jumps to esriASCII1 at 9, so 8 is unused and
    ''' hecRasTerrainFlowData ends at 17.
    ''' </summary>
    Public Enum surfaceDataType
        landXML
        pointCloud
        xyzDelimited
        dem
        satelliteSurface
        civilSiteDesign
        combinedSurface
        dwg3DFaces
        esriASCII1 = 9
        esriASCII2
        esriBinary1
        tif
        tiff
        dxf
        geometry
        hecRasTerrain
        hecRasTerrainFlowData
    End Enum

    Public Enum surfaceDisplayType
        materialGroup
        drapedImage
        analysis
    End Enum

    Public Enum waterDropStyle
        none
        steepness
        depth
        poly2d
        poly3d
    End Enum

    Public Enum geometryGroupDataType
        shapeFile
        dwgFile
    End Enum

    Public Enum view3dStatus
        standard
        transparentCommand
    End Enum

    Public Enum view3DSelection
        nothingSelected
        stringSelected
        gripSelected
    End Enum

    ''' <summary>
    ''' noTrans is 0, so an unassigned transCommand field reads as no transparent command in
    ''' progress.
    ''' </summary>
    Public Enum transCommand
        noTrans
        selectingString
        selectingVertex
        selectingChainage
        selectingStringMultiple
        selectingVertexMultiple
        selectingChainageMultiple
    End Enum

    Public Enum dwgImportType
        surface
        geometryGroup
    End Enum

    Public Enum contraintType
        level
        offset
        chainage
    End Enum

    Public Enum logType
        standardEvent
        errorEvent
        completeEvent
        modellingEvent
    End Enum

    ''' <summary>
    ''' good is 0, so a status field that is never assigned reads as good rather than failed.
    ''' </summary>
    Public Enum status
        good
        failed
    End Enum


End Module

Public Enum IPType
    Straight
    Curve
End Enum

Public Enum LegInputType
    DirectionDistance
    TwoPoints
End Enum

Public Enum MVSType
    DesignSurface
    LanterixString
    Alignment
    SurveyLine
    CatchmentAnalysis
    Pipe
    SurveyPoint
    Loft
    StringAnalysis
    ModelBrep
    Pit
    Extrusions
    BaseSurface
    ''' <summary>
    ''' Ifc is set to 14, so 13 is unused, and the members after it count on from 15, ending with
    ''' MVSExaggeration at 22.
    ''' </summary>
    Ifc = 14
    Cad
    LineMarking
    ModelStrings
    SightDistance
    MVSLabel
    MVSPen
    MVSMeasurement
    MVSExaggeration
    ' The names the stand-alone viewer (part 002) gives the same four mark-up types.
    EXAGGERATION = MVSExaggeration
    ''' <summary>
    ''' Each alias holds the same number as its MVS-prefixed member, so the two names compare equal
    ''' and convert without mapping. Enum.ToString on a shared value may return either name.
    ''' </summary>
    LABEL = MVSLabel
    MEASUREMENT = MVSMeasurement
    INK = MVSPen
End Enum
