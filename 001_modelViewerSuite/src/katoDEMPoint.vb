Imports devDept.Geometry

''' <summary>
''' Holds new points for name DEM
''' </summary>
''' <remarks></remarks>
Public Class jalvotecDEMPoint

    ''' <summary>
    ''' Current point location
    ''' </summary>
    ''' <remarks></remarks>
    Public curPoint As Point3D

    ''' <summary>
    ''' X index of the grid lines for interpolation
    ''' </summary>
    ''' <remarks></remarks>
    Public gridX As Integer

    ''' <summary>
    ''' Y index of the grid lines for interpolation
    ''' </summary>
    ''' <remarks></remarks>
    Public gridY As Integer

End Class
