Imports devDept.Geometry

''' <summary>
''' Class to store the boundary of a surface
''' </summary>
''' <remarks></remarks>
Public Class katoSurfaceBoundary

    ''' <summary>
    ''' Line segments of the boundary
    ''' </summary>
    ''' <remarks></remarks>
    Public bdySegments As New List(Of Segment3D)

End Class
