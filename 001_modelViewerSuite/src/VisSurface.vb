''' <summary>
''' Holds one surface's display settings, which are its name, style, type, visibility, base-trim
''' flag, line weight and an optional draped image with its placement and RGB colour. write and read
''' store these fields as plain text, one field per line in a fixed order of 18 lines per surface. A
''' file can therefore only be read back correctly by read using exactly the same sequence. Both
''' methods fill in an empty SurfaceType with "ARD", so an older or blank entry still loads with a
''' usable type.
''' </summary>
Public Class VisSurface
    Public SurfaceName As String
    Public Style As String
    Public SurfaceType As String = "ARD"
    Public Visible As Boolean
    Public TrimBase As Boolean
    Public lineWeight As Single
    Public isBaseSurface As Boolean = False

    Public imageDrape As Boolean = False
    Public imagePath As String
    Public width As Double
    Public height As Double
    Public X As Double
    Public Y As Double
    Public rotation As Double
    Public transparency As Double

    Public colourR As Integer
    Public colourG As Integer
    Public colourB As Integer

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Sets only the core surface fields. The image, colour and line-weight fields keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal _SurfaceName As String, ByVal _Style As String, _SurfaceType As String, ByVal _Visible As Boolean, _TrimBase As Boolean)
        SurfaceName = _SurfaceName
        Style = _Style
        SurfaceType = _SurfaceType
        Visible = _Visible
        TrimBase = _TrimBase
    End Sub

    ''' <summary>
    ''' The line order here defines the format that read expects, so adding, removing or reordering
    ''' a field must be done in both methods together.
    ''' </summary>
    Public Sub write(ByRef objWriter As System.IO.StreamWriter)
        If SurfaceType = "" Then
            SurfaceType = "ARD"
        End If
        objWriter.WriteLine(SurfaceName)
        objWriter.WriteLine(Style)
        objWriter.WriteLine(SurfaceType)
        ' Booleans are written as "True"/"False", which Convert.ToBoolean in read accepts.
        objWriter.WriteLine(Visible)
        objWriter.WriteLine(TrimBase)
        objWriter.WriteLine(lineWeight)
        objWriter.WriteLine(isBaseSurface)
        objWriter.WriteLine(imageDrape)
        objWriter.WriteLine(imagePath)
        objWriter.WriteLine(width)
        objWriter.WriteLine(height)
        objWriter.WriteLine(X)
        objWriter.WriteLine(Y)
        objWriter.WriteLine(rotation)
        objWriter.WriteLine(transparency)
        objWriter.WriteLine(colourR)
        objWriter.WriteLine(colourG)
        objWriter.WriteLine(colourB)
    End Sub

    Public Sub read(ByRef objReader As System.IO.StreamReader)
        ' Each ReadLine consumes one field in write's order. A missing or non-numeric line makes a
        ' conversion throw, and this method does not catch it.
        SurfaceName = objReader.ReadLine
        Style = objReader.ReadLine
        SurfaceType = objReader.ReadLine
        Visible = Convert.ToBoolean(objReader.ReadLine)
        TrimBase = Convert.ToBoolean(objReader.ReadLine)
        ' lineWeight goes through CDbl first and is then narrowed to Single, matching the Single
        ' that write stored.
        lineWeight = CType(CDbl(objReader.ReadLine()), Single)
        isBaseSurface = Convert.ToBoolean(objReader.ReadLine)

        imageDrape = Convert.ToBoolean(objReader.ReadLine)
        imagePath = CStr(objReader.ReadLine)
        width = CType(objReader.ReadLine(), Double)
        height = CType(objReader.ReadLine(), Double)
        X = CType(objReader.ReadLine(), Double)
        Y = CType(objReader.ReadLine(), Double)
        rotation = CType(objReader.ReadLine(), Double)
        transparency = CType(objReader.ReadLine(), Double)
        colourR = CType(objReader.ReadLine(), Integer)
        colourG = CType(objReader.ReadLine(), Integer)
        colourB = CType(objReader.ReadLine(), Integer)


        If SurfaceType = "" Then
            SurfaceType = "ARD"
        End If

    End Sub

End Class
