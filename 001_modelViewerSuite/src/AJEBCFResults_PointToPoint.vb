''' <summary>
''' Holds the outcome of comparing two numbered points: both sets of coordinates, the easting,
''' northing and elevation differences, 2D and 3D distances, two equality flags that the constructor
''' starts at False, and each point's alignment chainage and offset.
''' </summary>
Public Class AJEBCFResults_PointToPoint
    Public Sub New()
        equals2D = False
        equals3D = False
    End Sub
    Public p1Number As Long
    Public p2Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double
    Public p2X As Double
    Public p2Y As Double
    Public P2Z As Double
    Public deltaEasting As Double
    Public deltaNorthing As Double
    Public deltaElevation As Double
    Public distance2d As Double
    Public distance3d As Double
    Public equals2D As Boolean
    Public equals3D As Boolean
    Public p1AlignmentChainage As Double
    Public p1AlignmentOffset As Double
    Public p2AlignmentChainage As Double
    Public p2AlignmentOffset As Double
End Class
