''' <summary>
''' Holds a named location and target pair of 3D points, with a sight-distance flag and a target
''' height.
''' </summary>
Public Class PathPoint
    Public Location As devDept.Geometry.Point3D
    Public Target As devDept.Geometry.Point3D
    Public Name As String
    Public isSightDistance As Boolean
    Public TargetHeight As Double

    Public maintainVector As Boolean

    ''' <summary>
    ''' maintainVector defaults to True when the caller omits it, and every other field is assigned
    ''' straight from its argument.
    ''' </summary>
    Public Sub New(_Location As devDept.Geometry.Point3D, _Target As devDept.Geometry.Point3D, _Name As String, _IsSightDistance As Boolean, _TargetHeight As Double, Optional ByVal maintainVector As Boolean = True)
        Location = _Location
        Target = _Target
        Name = _Name
        TargetHeight = _TargetHeight
        Me.isSightDistance = _IsSightDistance
        Me.maintainVector = maintainVector
    End Sub
End Class
