' Holds one leg of a traverse as a start and end point plus a direction and distance, and derives
' whichever pair was not supplied to the constructor. Direction is in radians counter-clockwise
' from the X axis, as produced by Math.Atan2 and consumed by Cos and Sin.
Imports ardLibraries

<Serializable>
Public Class TraverseLeg
    Public Property InputType As LegInputType
    Public Property StartPoint As BELVETECGeom.point
    Public Property EndPoint As BELVETECGeom.point
    Public Property Direction As Double
    Public Property Distance As Double
    Public Property IsStartPointFixed As Boolean
    Public Property IsEndPointFixed As Boolean
    Public Property DisplayedBearing As String
    Public Property Weight As Double = 1.0 ' Default weight for least squares adjustment
    ''' <summary>
    ''' Throws if either point is Nothing, as both are after the parameterless constructor.
    ''' </summary>
    Public ReadOnly Property DeltaE As Double
        Get
            Return EndPoint.X - StartPoint.X
        End Get
    End Property
    Public ReadOnly Property DeltaN As Double
        Get
            Return EndPoint.Y - StartPoint.Y
        End Get
    End Property
    ' Parameterless constructor
    Public Sub New()
    End Sub
    Public Sub New(startPoint As BELVETECGeom.point, direction As Double, distance As Double)
        Me.InputType = LegInputType.DirectionDistance
        Me.StartPoint = startPoint
        Me.Direction = direction
        Me.Distance = distance
        CalculateEndPoint()
    End Sub

    ''' <summary>
    ''' A two-argument call binds here rather than to the four-argument overload, because VB prefers
    ''' the candidate that needs no omitted optional arguments.
    ''' </summary>
    Public Sub New(startPoint As BELVETECGeom.point, endPoint As BELVETECGeom.point)
        Me.InputType = LegInputType.TwoPoints
        Me.StartPoint = startPoint
        Me.EndPoint = endPoint
        CalculateDirectionAndDistance()
    End Sub

    ''' <summary>
    ''' InputType is not set here, so it keeps the enum's default value.
    ''' </summary>
    Public Sub New(startPoint As BELVETECGeom.point, endPoint As BELVETECGeom.point, Optional isStartPointFixed As Boolean = False, Optional isEndPointFixed As Boolean = False)
        Me.StartPoint = startPoint
        Me.EndPoint = endPoint
        Me.IsStartPointFixed = isStartPointFixed
        Me.IsEndPointFixed = isEndPointFixed
        CalculateDirectionAndDistance()
    End Sub
    Private Sub CalculateDirectionAndDistance()
        Dim dx As Double = EndPoint.X - StartPoint.X
        Dim dy As Double = EndPoint.Y - StartPoint.Y
        Direction = Math.Atan2(dy, dx)
        Distance = Math.Sqrt(dx * dx + dy * dy)
    End Sub
    ''' <summary>
    ''' Example: start (10, 20), Direction π/2 and Distance 5 give an end of about (10, 25); Z is
    ''' copied from the start, so the leg stays level.
    ''' </summary>
    Private Sub CalculateEndPoint()
        EndPoint = New BELVETECGeom.point
        EndPoint.X = StartPoint.X + Distance * Math.Cos(Direction)
        EndPoint.Y = StartPoint.Y + Distance * Math.Sin(Direction)
        EndPoint.Z = StartPoint.Z
    End Sub
End Class
