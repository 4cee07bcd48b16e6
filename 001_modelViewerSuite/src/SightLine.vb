' Holds the result of one sight check along a road at a given chainage: eye and target points, any
' clash point, computed offsets and check distance, validity flags and a display style, plus
' optional drawing entities and pixel statistics. write and read store and restore the record as
' one value per line in a fixed order, so the two must change together. Clone returns a copy with
' fresh point objects.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.IO


Public Class SightLine

    Public RoadName As String
    Public Chainage As Double
    Public Obstructed As Boolean = False
    Public Description As String

    Public mySegment As Segment3D
    Public myLinearPath As LinearPath
    Public StartPoint As New Point3D
    Public EndPoint As New Point3D

    Public ClashPoint As New Point3D
    Public calculatedEyeOffset As Double
    Public calculatedTargetOffset As Double
    Public ActualCheckDistance As Double

    ''' <summary>
    ''' Kept apart from Obstructed; the animation draws a NotValid sight grey whatever Obstructed
    ''' holds.
    ''' </summary>
    Public NotValid As Boolean = False

    ''' <summary>
    ''' Only the style's name is saved, and read looks it up again by that name.
    ''' </summary>
    Public Style As New SightStyle

    ''' <summary>
    ''' These pixel fields and imageLocation are not written by write and not copied by Clone.
    ''' </summary>
    Public totalPixelArea As Double
    Public totalPixelsFound As Double
    Public imageLocation As String
    ''' <summary>
    ''' Emits eighteen lines per sight: four header values, nine coordinates, three measures,
    ''' NotValid and the style name. mySegment and myLinearPath are not saved, so they are Nothing
    ''' after read.
    ''' </summary>
    Public Sub write(ByVal objWriter As StreamWriter)
        objWriter.WriteLine(RoadName)
        objWriter.WriteLine(Chainage)
        objWriter.WriteLine(Obstructed)
        objWriter.WriteLine(Description)

        objWriter.WriteLine(StartPoint.X)
        objWriter.WriteLine(StartPoint.Y)
        objWriter.WriteLine(StartPoint.Z)


        objWriter.WriteLine(EndPoint.X)
        objWriter.WriteLine(EndPoint.Y)
        objWriter.WriteLine(EndPoint.Z)

        objWriter.WriteLine(ClashPoint.X)
        objWriter.WriteLine(ClashPoint.Y)
        objWriter.WriteLine(ClashPoint.Z)

        objWriter.WriteLine(calculatedEyeOffset)
        objWriter.WriteLine(calculatedTargetOffset)
        objWriter.WriteLine(ActualCheckDistance)
        objWriter.WriteLine(NotValid)

        objWriter.WriteLine(Style.StyleName)

    End Sub
    ''' <summary>
    ''' Must consume lines in exactly the order write produced them. Numeric lines go through
    ''' implicit string-to-Double conversion, and the flags use Convert.ToBoolean, which accepts the
    ''' "True"/"False" text WriteLine wrote.
    ''' </summary>
    Public Sub read(ByVal objReader As StreamReader)

        RoadName = objReader.ReadLine
        Chainage = objReader.ReadLine
        Obstructed = Convert.ToBoolean(objReader.ReadLine)
        Description = objReader.ReadLine

        ' x, y and z are reused for all three points, each read as its own triple.
        Dim x As Double = objReader.ReadLine
        Dim y As Double = objReader.ReadLine
        Dim z As Double = objReader.ReadLine
        StartPoint = New Point3D(x, y, z)

        x = objReader.ReadLine
        y = objReader.ReadLine
        z = objReader.ReadLine
        EndPoint = New Point3D(x, y, z)

        x = objReader.ReadLine
        y = objReader.ReadLine
        z = objReader.ReadLine
        ClashPoint = New Point3D(x, y, z)

        calculatedEyeOffset = objReader.ReadLine
        calculatedTargetOffset = objReader.ReadLine
        ActualCheckDistance = objReader.ReadLine
        NotValid = Convert.ToBoolean(objReader.ReadLine)
        Dim _styleName As String = objReader.ReadLine
        Style = AJEBsightTableManager.returnSightStyle(_styleName)

    End Sub

    Public Function Clone() As SightLine
        Dim s As New SightLine

        s.RoadName = Me.RoadName
        s.Chainage = Me.Chainage
        s.Obstructed = Me.Obstructed
        s.Description = Me.Description
        s.calculatedEyeOffset = Me.calculatedEyeOffset
        s.calculatedTargetOffset = Me.calculatedTargetOffset
        s.ActualCheckDistance = Me.ActualCheckDistance
        s.NotValid = Me.NotValid
        ' New Point3D objects mean that moving a point on the copy leaves the original's points
        ' unchanged.
        s.StartPoint = New Point3D(Me.StartPoint.X, Me.StartPoint.Y, Me.StartPoint.Z)
        s.EndPoint = New Point3D(Me.EndPoint.X, Me.EndPoint.Y, Me.EndPoint.Z)
        s.ClashPoint = New Point3D(Me.ClashPoint.X, Me.ClashPoint.Y, Me.ClashPoint.Z)

        If Not Style Is Nothing Then s.Style = Me.Style.Clone
        If Not mySegment Is Nothing Then s.mySegment = New Segment3D(Me.mySegment.P0, Me.mySegment.P1)
        If Not myLinearPath Is Nothing Then
            ' The path is rebuilt from a new list of its vertices. Colour and lineweight settings
            ' are copied one by one because the constructor takes only the points.
            Dim points As List(Of Point3D) = New List(Of Point3D)(Me.myLinearPath.Vertices)
            s.myLinearPath = New LinearPath(points)
            s.myLinearPath.ColorMethod = Me.myLinearPath.ColorMethod
            s.myLinearPath.Color = Me.myLinearPath.Color
            s.myLinearPath.LineWeightMethod = Me.myLinearPath.LineWeightMethod
            s.myLinearPath.LineWeight = Me.myLinearPath.LineWeight
        End If

        Clone = s
    End Function

End Class
