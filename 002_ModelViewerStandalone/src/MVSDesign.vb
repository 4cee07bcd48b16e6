' Draws a per-frame overlay on an Eyeshot Design control: a mouse coordinate readout, distance
' measurements, ink strokes and labels. DrawOverlay clears TempEntities, then each helper either
' draws points straight through the render context or queues lines and paths into TempEntities,
' and text goes through DrawText. Data comes from the shared ObjectStorage fields. Every world
' point is displayed with its Z multiplied by MainForm.zExaggeration, while the coordinate readout
' divides it back out. If any step throws, the exception is swallowed and the base overlay is
' still drawn.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Drawing

Public Class MVSDesign
    Inherits Design

    Dim radius As Double = 12
    Public MaterialTransparency As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' When True, DrawOverlay calls only the base implementation, so no readout, measurements, ink
    ''' or labels are drawn.
    ''' </summary>
    Public DisableDrawOverlay As Boolean = False
    ''' <summary>
    ''' When True only the mouse readout is left out; measurements, ink and labels still draw.
    ''' </summary>
    Public SkipMouseCoordinates As Boolean = False

    Protected Overrides Sub DrawOverlay(ByVal data As DrawSceneParams)
        'full overrides
        If DisableDrawOverlay Then MyBase.DrawOverlay(data) : Exit Sub
        Try
            ' Cleared at the start of every frame so entities queued by the helpers don't pile up
            ' from one frame to the next.
            TempEntities.Clear()

            If Not SkipMouseCoordinates Then
                'Always draw mouse coordinates at current mouse location

                Dim mousePos As Drawing.Point = System.Windows.Forms.Control.MousePosition
                ' MousePosition is in screen coordinates; PointToClient turns it into coordinates
                ' relative to this control.
                Dim mouseClient As Drawing.Point = PointToClient(mousePos)
                Dim mouseWorld As Point3D = ScreenToWorld(mouseClient)
                ' Y measured up from the bottom of the control: with a client height of 600 and a
                ' cursor Y of 100, flippedY is 500.
                Dim flippedY As Integer = ClientSize.Height - mouseClient.Y

                ' ScreenToWorld can give Nothing, in which case no readout is drawn this frame.
                If mouseWorld IsNot Nothing Then
                    DrawCoordinates(mouseWorld, mouseClient, flippedY)
                End If

            End If

            ' Measurements, then ink, then labels, all before the base call at the end.
            DrawMeasurements()

            DrawInk()

            DrawLabels()

            MyBase.DrawOverlay(data)
        Catch ex As Exception
            ' Any exception from the helpers is dropped here, and the base overlay is still drawn
            ' so the frame completes.
            MyBase.DrawOverlay(data)
        End Try
    End Sub

    Private Sub DrawLabels()

        Dim ch = ClientSize.Height
        Dim zExag As Double = ObjectStorage.MainForm.zExaggeration
        Dim camPos = Camera.Location

        'keep in a copy
        Dim labels As List(Of LabelItem) = ObjectStorage.LabelMgr.labels.OrderByDescending(Function(li)
                                                                                                ' Sorts farthest-first by the camera's distance to
                                                                                                ' each exaggerated anchor, so nearer labels are
                                                                                                ' drawn later and their text lands on top; ToList
                                                                                                ' makes a copy, so the manager's own list keeps its
                                                                                                ' order.
                                                                                                Dim py As Point3D = New Point3D(li.WorldPos.X, li.WorldPos.Y, li.WorldPos.Z * zExag)
                                                                                                Dim dst = py.DistanceTo(camPos)
                                                                                                Return dst
                                                                                            End Function).ToList
        For Each label In labels
            If Not label.Visible Then Continue For
            Dim pyramid As Point3D = New Point3D(label.WorldPos.X, label.WorldPos.Y, label.WorldPos.Z * zExag)
            Dim zAdd As Double
            ' Dividing by zExag means the leader ends up exactly lineHeight long in displayed
            ' units once Z is multiplied back: Z 10, lineHeight 20, zExag 4 gives anchor Z 40 and
            ' tip Z (10+5)*4 = 60. When zExag is 0 the division is avoided, though both ends then
            ' get Z 0.
            If Not zExag = 0 Then zAdd = label.lineHeight / zExag Else zAdd = label.lineHeight
            Dim py As Point3D = New Point3D(label.WorldPos.X, label.WorldPos.Y, (label.WorldPos.Z + zAdd) * zExag)

            Dim screenPy As Point3D = WorldToScreen(pyramid)
            Dim sX As Single = screenPy.X
            Dim sY As Single = screenPy.Y
            Dim screenPts() As Point3D = {screenPy}
            Dim renderCtx As RenderContextBase = RenderContext
            ' The push and pop around the point keep the colour, point size and XOR changes from
            ' leaking into later drawing.
            renderCtx.PushRasterizerState()
            Dim pointColour As Color = If(label.isSelected, label.selectedColour, label.unselectedColour)
            renderCtx.EnableXOR(False)
            renderCtx.SetColorMaterial(pointColour, False)
            renderCtx.SetPointSize(CSng(Settings.DESIRED_RADIUS), True, False)
            renderCtx.DrawPoints(screenPts)
            renderCtx.PopRasterizerState()

            'so the line is drawing better order
            Dim line As New Line(pyramid, py)
            ' byEntity makes the line use its own Color and LineWeight rather than inherited ones.
            line.ColorMethod = colorMethodType.byEntity
            line.LineWeightMethod = colorMethodType.byEntity
            line.Color = label.lineColour
            line.LineWeight = label.lineWidth

            TempEntities.Add(line)

            Dim screenCirclePosition As Point3D = WorldToScreen(py)
            Dim camTar As Point3D = Camera.Target
            ' Despite its name this is the viewing direction, from the camera location towards its
            ' target.
            Dim camLoc As Vector3D = New Vector3D(camTar - camPos)

            Dim pyVect As Vector3D = New Vector3D(py - camPos)
            Dim dotProd As Double = Vector3D.Dot(camLoc, pyVect)
            ' A positive dot product means the tip lies in front of the camera, so text is skipped
            ' for tips behind the viewer.
            If dotProd > 0 Then
                Dim cX As Single = screenCirclePosition.X
                Dim cY As Single = screenCirclePosition.Y
                ' backgroundTransparency is read as a 0–100 percentage: 0 gives alpha 255
                ' (opaque), 50 gives 127.5 rounded to 128, and 100 gives 0. Values outside that
                ' range give an alpha outside 0–255, which Color.FromArgb rejects with an
                ' exception caught in DrawOverlay.
                Dim alpha As Integer = CInt(255 - label.backgroundTransparency * 2.55)
                Dim scaledFont As Font = CreateDpiIndependentFont(label.LabelFont)
                DrawText(cX, cY, label.Text, scaledFont, label.LabelColour, Color.FromArgb(alpha, label.backgroundColour), ContentAlignment.MiddleLeft)
                ' A new font is built per label per frame and disposed straight after use.
                scaledFont.Dispose()
            End If
        Next
    End Sub

    Private Sub DrawInk()
        Dim zExag As Double = ObjectStorage.MainForm.zExaggeration
        Dim ch = ClientSize.Height

        ' Draw completed strokes first
        Dim strokes As List(Of InkStroke) = ObjectStorage.InkMgr.strokes

        ' Loops by index because the selected stroke is identified by its position in the list.
        For i As Integer = 0 To strokes.Count - 1

            Dim stroke As InkStroke = strokes(i)

            If Not stroke.isVisible Then Continue For
            ' A path needs at least two points, so single-point strokes are skipped.
            If stroke.Points.Count < 2 Then Continue For
            ' The selected stroke is drawn twice as thick, 4 against 2.
            Dim lineWidth As Integer = If(i = ObjectStorage.InkMgr.selectedStrokeIndex, 4, 2)

            ' Create a polyline for the stroke

            Dim linPath As LinearPath = New LinearPath(stroke.Points.Select(Function(p) New Point3D(p.X, p.Y, p.Z * zExag)).ToArray())
            linPath.Color = stroke.Color
            linPath.LineWeightMethod = colorMethodType.byEntity
            linPath.LineWeight = lineWidth
            TempEntities.Add(linPath)
        Next

        ' Draw current stroke if there is one
        If ObjectStorage.InkMgr.currentStroke IsNot Nothing AndAlso ObjectStorage.InkMgr.currentStroke.Points.Count > 1 Then

            ' The stroke still being drawn goes on last, with the same two-point minimum and
            ' always at width 2.
            Dim linPath As LinearPath = New LinearPath(ObjectStorage.InkMgr.currentStroke.Points.Select(Function(p) New Point3D(p.X, p.Y, p.Z * zExag)).ToList)
            linPath.Color = ObjectStorage.InkMgr.currentStroke.Color
            linPath.LineWeightMethod = colorMethodType.byEntity
            linPath.LineWeight = 2
            TempEntities.Add(linPath)
        End If
    End Sub

    Private Sub DrawMeasurements()

        ' When hidden, neither the measurements nor the axis indicator below are drawn.
        If Not ObjectStorage.DistanceMeasurer.IsVisible Then Return
        For i As Integer = 0 To ObjectStorage.DistanceMeasurer.measurements.Count - 1
            Dim measurement As Measurement = ObjectStorage.DistanceMeasurer.measurements(i)
            Dim points As List(Of Point3D) = measurement.Points
            Dim isSelected As Boolean = (i = ObjectStorage.DistanceMeasurer.selectedMeasurementIndex)

            ' Draw the points
            Dim displayPoints() As Point3D = points.Select(Function(p) New Point3D(p.X, p.Y, p.Z * ObjectStorage.MainForm.zExaggeration)).ToArray()

            For j As Integer = 0 To displayPoints.Length - 1

                Dim pointColor As Color

                ' The selected point of the selected measurement is lime green, its other points
                ' orange, and the points of every other measurement red.
                If isSelected AndAlso j = ObjectStorage.DistanceMeasurer.selectedPointIndex Then
                    ' Highlight the selected point
                    pointColor = Color.LimeGreen
                ElseIf isSelected Then
                    pointColor = Color.Orange
                Else
                    'default
                    pointColor = Color.Red
                End If

                Dim screenPos As Point3D = WorldToScreen(displayPoints(j))
                Dim sX As Single = screenPos.X
                Dim sY As Single = screenPos.Y
                Dim screenPts() As Point3D = {screenPos}
                Dim renderCtx As RenderContextBase = RenderContext
                ' Same push, draw, pop pattern as the label points.
                renderCtx.PushRasterizerState()
                renderCtx.EnableXOR(False)
                renderCtx.SetColorMaterial(pointColor, False)
                renderCtx.SetPointSize(CSng(Settings.DESIRED_RADIUS), True, False)
                renderCtx.DrawPoints(screenPts)
                renderCtx.PopRasterizerState()

            Next

            ' Draw the line between points if there are two points
            If displayPoints.Length = 2 Then
                ' Only a measurement with exactly two points gets a connecting line and a distance
                ' label; any other count shows its points alone.
                Dim p1 As Point3D = displayPoints(0)
                Dim p2 As Point3D = displayPoints(1)
                Dim lineColor As Color = If(isSelected, Color.Orange, Color.Blue)
                Dim lineWidth As Integer = If(isSelected, 3, 2)

                Dim tempLine As Line = New Line(p1, p2)
                tempLine.Color = lineColor
                tempLine.LineWeightMethod = colorMethodType.byEntity
                tempLine.LineWeight = lineWidth
                TempEntities.Add(tempLine)

                Dim point1 As Point3D = points(0)
                Dim point2 As Point3D = points(1)
                ' Measured between the stored points, not the exaggerated ones, so exaggeration
                ' never changes the value; TwoD drops Z, so (0,0,0) to (3,4,12) reads 13 in 3D and
                ' 5 in 2D.
                Dim distance As Double = point1.DistanceTo(point2)
                If ObjectStorage.MainForm.distanceType = Constants.MeasurementType.TwoD Then
                    ' Calculate the distance in 2D with X and Y
                    distance = Math.Sqrt((point1.X - point2.X) * (point1.X - point2.X) + (point1.Y - point2.Y) * (point1.Y - point2.Y))
                End If

                ' Two decimals in the current culture, so 13 becomes "13.00".
                Dim distText As String = $"{distance:F2}"

                ' Midpoint of the displayed, exaggerated ends, so the text sits on the drawn line.
                Dim midPt As Point3D = New Point3D((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2, (p1.Z + p2.Z) / 2)
                Dim screenMid As Point3D = WorldToScreen(midPt)

                Dim camPos As Point3D = Camera.Location
                Dim camTarget As Point3D = Camera.Target
                Dim camDir As Vector3D = New Vector3D(camTarget - camPos)
                Dim toMidPt As Vector3D = New Vector3D(midPt - camPos)
                Dim dotProduct = Vector3D.Dot(camDir, toMidPt)

                ' Same in-front-of-camera test as for the labels.
                If dotProduct > 0 Then
                    Dim scaledWorkspaceFont As Font = CreateDpiIndependentFont(Font)
                    DrawText(screenMid.X, screenMid.Y, distText, scaledWorkspaceFont, Color.Black, Color.FromArgb(200, Color.White),
                         ContentAlignment.MiddleCenter)
                    scaledWorkspaceFont.Dispose()
                End If
            End If
        Next

        Dim selectedMeasureIndex As Integer = ObjectStorage.DistanceMeasurer.selectedMeasurementIndex
        Dim selectedPointIndex As Integer = ObjectStorage.DistanceMeasurer.selectedPointIndex

        ' The axis indicator needs both a selected measurement and a selected point within it.
        If selectedMeasureIndex >= 0 AndAlso selectedPointIndex >= 0 Then
            ' Draw the coordinate system indicator only when not in surface snap mode
            If Not ObjectStorage.PointManipulator Is Nothing Then

                If Not ObjectStorage.PointManipulator.UseSurfaceSnapMode Then

                    Dim selectedPoint As Point3D = ObjectStorage.DistanceMeasurer.GetSelectedPoint()

                    If Not selectedPoint Is Nothing Then
                        ' The axes start at the exaggerated point and are a fixed 50 units long
                        ' along each axis, Z included, whatever the exaggeration.
                        Dim p As Point3D = New Point3D(selectedPoint.X, selectedPoint.Y, selectedPoint.Z * ObjectStorage.MainForm.zExaggeration)

                        ' X-axis in red
                        Dim xUnitVectPt As Point3D = New Point3D(p.X + 50, p.Y, p.Z)
                        Dim xAxis As Line = New Line(p, xUnitVectPt)
                        xAxis.Color = Color.Red
                        xAxis.LineWeightMethod = colorMethodType.byEntity
                        xAxis.LineWeight = 2
                        TempEntities.Add(xAxis)

                        ' Y-axis in green
                        Dim yUnitVectPt As Point3D = New Point3D(p.X, p.Y + 50, p.Z)
                        Dim yAxis As Line = New Line(p, yUnitVectPt)
                        yAxis.Color = Color.LimeGreen
                        yAxis.LineWeightMethod = colorMethodType.byEntity
                        yAxis.LineWeight = 2
                        TempEntities.Add(yAxis)

                        ' Z-axis in blue
                        Dim zUnitVectorPt As Point3D = New Point3D(p.X, p.Y, p.Z + 50)
                        Dim zAxis As Line = New Line(p, zUnitVectorPt)
                        zAxis.Color = Color.Blue
                        zAxis.LineWeightMethod = colorMethodType.byEntity
                        zAxis.LineWeight = 2
                        TempEntities.Add(zAxis)
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub DrawCoordinates(mouseWorld As Point3D, mouseClient As Drawing.Point, flippedY As Integer)

        Dim xTxt As Double = mouseWorld.X
        Dim yTxt As Double = mouseWorld.Y
        ' Undoes the exaggeration so the readout shows the data's own Z: a displayed Z of 40 with
        ' zExag 4 reads Z=10.00.
        Dim zTxt As Double = mouseWorld.Z / ObjectStorage.MainForm.zExaggeration
        Dim coordText As String = $"X={xTxt:F2}, Y={yTxt:F2}, Z={zTxt:F2}"

        Dim X = mouseClient.X
        Dim Y = flippedY
        ' A cursor left of the control, or below it (negative flippedY), is nudged 5 pixels, on
        ' top of the 5-pixel offset added when drawing.
        If X < 0 Then X = mouseClient.X + 5
        If Y < 0 Then Y = flippedY + 5

        Dim backgroundColor As Color = Color.FromArgb(200, Color.White)

        ' Disposed straight after drawing, as at every call site of CreateDpiIndependentFont.
        Dim scaledFont As Font = CreateDpiIndependentFont(Font)
        DrawText(X + 5, Y - 10, coordText, scaledFont, Color.Black, Color.FromArgb(200, Color.White), ContentAlignment.TopLeft)
        scaledFont.Dispose()
    End Sub

    Private Function Exaggerate(p As Point3D) As Point3D
        Dim zExag As Double = ObjectStorage.MainForm.zExaggeration
        Return New Point3D(p.X, p.Y, p.Z * zExag)
    End Function

    Private Function DeExaggerate(p As Point3D) As Point3D
        Dim zExag As Double = ObjectStorage.MainForm.zExaggeration
        ' With zExag 0 the point comes back unchanged instead of dividing by zero.
        If Not zExag = 0 Then Return New Point3D(p.X, p.Y, p.Z / zExag) Else Return p
    End Function


    ''' <summary>
    ''' Converts a point-size font to a pixel size at 96/72, so a 9 pt font becomes 12 px and is not
    ''' scaled again by the display DPI; the caller owns and must dispose the returned font.
    ''' </summary>
    Private Function CreateDpiIndependentFont(originalFont As Font) As Font
        ' Convert original font from points to pixels based on 96 DPI standard
        ' Then the font will look the same across different DPI settings (100% vs 125% vs 150%)
        Dim fontSizeInPixels As Single = originalFont.Size * 96.0F / 72.0F

        ' Create new font with GraphicsUnit.Pixel to bypass DPI scaling
        Return New Font(originalFont.FontFamily, fontSizeInPixels, originalFont.Style, GraphicsUnit.Pixel)
    End Function


End Class
