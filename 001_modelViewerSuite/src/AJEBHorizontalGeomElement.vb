' Serializable geometry element: an id, a horizontal calculation type, and start and end points.
Imports ardLibraries

<Serializable()>
Public Class AJEBHorizontalGeomElement
    Private _id As String
    Private _horizontalCalculationType As AJEBHorizontalCalculationType
    Private _startPoint As AJEBGeom.point
    Private _endPoint As AJEBGeom.point
End Class
