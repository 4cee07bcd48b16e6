' Declares option sets for feature line drawing, region and reference types, IP calculation,
' section datum and volume settings, projection direction, source object kinds, table columns and
' text alignment. No member sets an explicit value, so each enum numbers its members from zero in
' declared order, and the first member is the value of an unassigned field.
Option Explicit On
Option Strict On
Option Infer On


Public Enum AJEBFeatureLineDrawType
    all
    cadOnly
    modelViewerOnly
End Enum

Public Enum AJEBRegionType
    verticalReference
    horizontalReference
    both
End Enum

Public Enum AJEBVerticalReferenceType
    none
    projectGrade
    projectElevation
    useElevation
End Enum

Public Enum AJEBHorizontalReferenceType
    none
    offset
End Enum

Public Enum AJEBIPCalculationType
    horizontalOnly
    verticalOnly
    horizontalAndVertical
End Enum

Public Enum AJEBHorizontalCalculationType
    userControlled
    calculatedAlongFeatureLine
    AJEBPosition
    projectionLine
End Enum

Public Enum AJEBVerticalCalculationType
    userControlled
    calculatedAlongFeatureLine
    AJEBPosition
    projectionLine
End Enum


Public Enum AJEBSectionDatumSetting
    onlyEndAtSubgradeWhenNoResolves
    alwaysEndAtSubgrade
End Enum

Public Enum BELVETECSectionVolumeMethod
    averageEndArea
    prismoidal
End Enum

Public Enum AJEBProjectionType
    vertical
    horizontal
    both
End Enum

Public Enum AJEBSourceType
    featureLine
    alignment
    lanterixString
    polyLine
    lanterixCogoPoint
    cadPoint

End Enum

Public Enum BELVETECSectionSide
    left
    right
End Enum

Public Enum BELVETECSectionPointType
    design
    subbase
End Enum

''' <summary>
''' Members run from 0 (codeName) to 20 (symbolLinework), so inserting or reordering one shifts the
''' integer value of every member after it.
''' </summary>
Public Enum BELVETECTableColType
    codeName
    description
    blockSymbol
    lineStyle
    pointCount
    stringCount
    minPointElevation
    maxPointElevation
    averagePointElevation
    minStringLength
    maxStringLength
    averageStringLength
    pointStyle
    pointLayer
    stringSet
    string2dLayer
    string3dLayer
    isBreakline
    codeSet
    descFormat
    symbolLinework
End Enum

Public Enum BELVETECTextAlign
    left
    center
    right
End Enum
