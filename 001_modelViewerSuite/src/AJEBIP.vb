' Holds one insertion point: its x, y and z, the horizontal calculation type, and for arcs the
' radius, direction, end point and, optionally, the centre. Three constructors pick the form: a
' plain point, an arc with end point and radius, or an arc that also gives its centre. Fields a
' constructor does not set keep their defaults (0, False or Nothing). The vertical type, elevation
' flag, curve length, region fields and projection angles are never set by any constructor.
Imports ardLibraries

<Serializable()>
Public Class AJEBIP

    Private _id As String
    Private _horizontalType As AJEBHorizontalCalculationType
    Private _verticalType As AJEBVerticalCalculationType

    Private _x As Double
    Private _y As Double
    Private _z As Double
    ''' <summary>
    ''' Starts False and no constructor sets it, even though every constructor stores a z.
    ''' </summary>
    Private _elevationSet As Boolean = False

    Private _curveRadius As Double
    Private _curveLength As Double
    Private _isAlwaysTangentCurve As Boolean = False
    Private _isCurveClockWise As Boolean

    Private _curveCenterX As Double
    Private _curveCenterY As Double

    Private _curveEndX As Double
    Private _curveEndY As Double
    Private _curveEndZ As Double

    'Insertion points from regions
    Private _isFromRegion As Boolean
    Private _regionID As String

    Private _ProjectAngleLastSegment As Double
    Private _ProjectAngleNextSegment As Double
    Private _ProjectAnglePerpendicular As Double

    ''' <summary>
    ''' Plain point form: every curve field stays 0 and _isCurveClockWise stays False.
    ''' </summary>
    Public Sub New(x As Double, y As Double, z As Double, horizontalType As AJEBHorizontalCalculationType)
        _x = x
        _y = y
        _z = z
        _horizontalType = horizontalType
    End Sub

    ''' <summary>
    ''' Arc form without a centre: _curveCenterX and _curveCenterY stay 0, so code needing the
    ''' centre has to work from start, end, radius and direction instead.
    ''' </summary>
    Public Sub New(startX As Double, startY As Double, startZ As Double,
                   endX As Double, endY As Double, endZ As Double,
                   radius As Double, isCurveClockwise As Boolean, horizontalType As AJEBHorizontalCalculationType)
        _x = startX
        _y = startY
        _z = startZ

        _curveEndX = endX
        _curveEndY = endY
        _curveEndZ = endZ

        _curveRadius = radius
        _isCurveClockWise = isCurveClockwise

        _horizontalType = horizontalType
    End Sub

    ''' <summary>
    ''' Arc form with the centre given; identical to the previous overload apart from storing
    ''' centerX and centerY.
    ''' </summary>
    Public Sub New(startX As Double, startY As Double, startZ As Double,
                   endX As Double, endY As Double, endZ As Double,
                   centerX As Double, centerY As Double,
                   radius As Double, isCurveClockwise As Boolean, horizontalType As AJEBHorizontalCalculationType)
        _x = startX
        _y = startY
        _z = startZ

        _curveEndX = endX
        _curveEndY = endY
        _curveEndZ = endZ
        _curveRadius = radius
        _curveCenterX = centerX
        _curveCenterY = centerY
        _isCurveClockWise = isCurveClockwise

        _horizontalType = horizontalType
    End Sub


End Class
