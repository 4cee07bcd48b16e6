Imports System.Globalization
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports modelViewerSuite

''' <summary>
''' Writes each finished distance measurement as a hidden marker point (like SaveLabel does for
''' labels): the MVSBase description holds its end points, "x|y|z|x|y|z" in true heights.
''' </summary>
Public Class SaveMeasurement
    Private ReadOnly host As Form1

    Public Sub New(host As Form1)
        Me.host = host
    End Sub

    ''' <summary>Measurements with fewer than two points are not written.</summary>
    Public Sub ae(markList As List(Of Entity))
        For Each m In host.measurer.measurements
            If m.Points.Count = 2 Then AddMarker(host, markList, m.Points, "Measurement", MVSType.MEASUREMENT, "")
        Next
    End Sub

    Public Shared Function ReadMeasurementData(description As String) As Measurement
        Dim m As New Measurement()
        m.Points.AddRange(ReadPoints(description))
        Return m
    End Function

    ''' <summary>
    ''' Adds an invisible point at the first of the points to the scene and to markList, with the
    ''' points as its description.
    ''' </summary>
    Friend Shared Sub AddMarker(host As Form1, markList As List(Of Entity), pts As List(Of Point3D), name As String, type As MVSType, userData As String)
        Dim text = String.Join("|", pts.SelectMany(Function(p) {p.X, p.Y, p.Z}).Select(Function(v) v.ToString("R", CultureInfo.InvariantCulture)))
        Dim marker As New Point(pts(0))
        marker.Visible = False
        marker.EntityData = New MVSBase(name, text, type, "", Guid.NewGuid().ToString(), userData)
        host.MainDesign.Entities.Add(marker)
        markList.Add(marker)
    End Sub

    Friend Shared Function ReadPoints(text As String) As List(Of Point3D)
        Dim v = text.Split("|"c).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray()
        Return Enumerable.Range(0, v.Length \ 3).Select(Function(i) New Point3D(v(3 * i), v(3 * i + 1), v(3 * i + 2))).ToList()
    End Function
End Class

''' <summary>
''' Writes each ink stroke as a hidden marker point: the description holds its points (as
''' SaveMeasurement writes them), the user data its colour (#RRGGBB or a colour name).
''' </summary>
Public Class SaveInk
    Private ReadOnly host As Form1

    Public Sub New(host As Form1)
        Me.host = host
    End Sub

    Public Sub ac(markList As List(Of Entity))
        For Each s In host.inkMgr.strokes
            If s.Points.Count > 0 Then SaveMeasurement.AddMarker(host, markList, s.Points, "Ink", MVSType.INK, ColorTranslator.ToHtml(s.Color))
        Next
    End Sub

    Public Shared Function ReadInkData(description As String, userData As String) As InkStroke
        Dim stroke As New InkStroke(ColorTranslator.FromHtml(userData))
        stroke.Points.AddRange(SaveMeasurement.ReadPoints(description))
        Return stroke
    End Function
End Class
