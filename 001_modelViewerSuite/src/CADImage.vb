''' <summary>
''' A raster image placed in the drawing: its file, insertion point and size in drawing units,
''' rotation in degrees and a colour (A, R, G, B from 0 to 255). GetRasterImageProperties fills
''' it from a picked CAD raster; the settings files store each value by name.
''' </summary>
Public Class CADImage
    Public Path As String = ""
    Public X As Double = 0
    Public Y As Double = 0
    Public Width As Double = 0
    Public Height As Double = 0
    Public Rotation As Double = 0
    Public ColorA As Integer = 255
    Public ColorR As Integer = 255
    Public ColorG As Integer = 255
    Public ColorB As Integer = 255
End Class
