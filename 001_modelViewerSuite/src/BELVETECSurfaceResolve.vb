''' <summary>
''' Holds the settings for resolving to a surface: the surface name (default "TotalModel"), the
''' slope to the surface and a depth offset. Clone returns a member-wise copy, and IsSame compares
''' the three values.
''' </summary>
<Serializable>
Public Class BELVETECSurfaceResolve

    Public Sub New()

    End Sub

    Public Sub New(surfaceName As String, slopeToSurface As Double, depthOffset As Double)
        Me.SurfaceName = surfaceName
        Me.SlopeToSurface = slopeToSurface
        Me.DepthOffset = depthOffset
    End Sub

    Property SurfaceName As String = "TotalModel"
    Property SlopeToSurface As Double = 0
    Property DepthOffset As Double = 0
    Public Function Clone() As BELVETECSurfaceResolve
        Dim newResolve As BELVETECSurfaceResolve = Me.MemberwiseClone()
        Return newResolve
    End Function
    ''' <summary>
    ''' Uses exact equality, so doubles that differ only by rounding count as different; a Nothing
    ''' argument gives False.
    ''' </summary>
    Public Function IsSame(otherResolve As BELVETECSurfaceResolve) As Boolean
        If otherResolve Is Nothing Then
            Return False
        ElseIf otherResolve.SurfaceName <> SurfaceName Then
            Return False
        ElseIf otherResolve.SlopeToSurface <> SlopeToSurface Then
            Return False
        ElseIf otherResolve.DepthOffset <> DepthOffset Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
