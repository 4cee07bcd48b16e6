''' <summary>
''' Two plain data holders: a list of DEM points that starts empty, and a set of raster output
''' settings copied straight from constructor arguments.
''' </summary>
Public Class jalvotecDEMPointContainer
    Public demPoints As List(Of jalvotecDEMPoint)

    Public Sub New()
        ' The list exists from construction, so callers can add points without a null check.
        demPoints = New List(Of jalvotecDEMPoint)
    End Sub

End Class

Public Class geoTIFFOutput

    Public fileName As String
    Public width As Integer
    Public height As Integer
    Public spacing As Double

    Public topLeftX As Double
    Public topLeftY As Double

    Public minX As Double
    Public maxY As Double

    ''' <summary>
    ''' Each argument is stored unchecked, so zero or negative sizes pass through.
    ''' </summary>
    Public Sub New(_fileName As String, _width As Integer, _height As Integer, _spacing As Double, _topLeftX As Double, _topLeftY As Double, _minX As Double, _maxY As Double)
        fileName = _fileName
        width = _width
        height = _height
        spacing = _spacing
        topLeftX = _topLeftX
        topLeftY = _topLeftY
        minX = _minX
        maxY = _maxY
    End Sub

End Class
