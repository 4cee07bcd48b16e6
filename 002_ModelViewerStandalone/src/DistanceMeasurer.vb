Imports System.Drawing
Imports System.Windows.Forms
Imports CSD.BIM
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Control
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.Collections.Generic
Imports Newtonsoft.Json.Linq

''' <summary>
''' Holds the two-point measurements, toggles measuring mode, hit-tests points and segments for
''' selection, and fills the info label. Clicked points are stored with Z divided by the
''' vertical exaggeration.
''' </summary>
Public Class DistanceMeasurer

    Private ReadOnly host As devDept.Eyeshot.Control.Design
    Private ReadOnly hostForm As Form1

    ' List of measurements. Each measurement can have up to 2 points.
    Public measurements As New List(Of Measurement)
    Private isMeasuring As Boolean

    ' Current measurement being created.
    Private currentMeasurement As Measurement

    ' Variables for dragging a point.
    Private dragMI As Integer = -1 ' Index of measurement being dragged.
    Private dragPI As Integer = -1 ' Index of point within the measurement.
    Private Const DRAG_TH As Integer = 6 ' Pixel threshold for grabbing a point.


    ' Visibility toggle for all measurement labels.
    Private _visible As Boolean = True
    Public selectedMeasurementIndex As Integer = -1
    Public selectedPointIndex As Integer = -1 '-1 means no point is selected, 0 means the first point is selected, 1 means the second point is selected, etc.
    ' These properties will be used to set the snapping preference.
    Public Property SnapToVertex As Boolean = False
    Public Property SnapToEdge As Boolean = False
    Public infoText As String = ""
    Private friendText As String = ""
    Public Sub New(hostForm As Form1)
        Me.hostForm = hostForm
        Me.host = Me.hostForm.MainDesign
    End Sub

    ''' <summary>
    ''' Call once. Each call adds another set of handlers, so a second call would run every
    ''' handler twice.
    ''' </summary>
    Public Sub Attach()
        ' Hook mouse events.
        AddHandler host.MouseClick, AddressOf OnMouseClick
        AddHandler host.MouseDown, AddressOf OnMouseDown
        AddHandler host.MouseMove, AddressOf OnMouseMove
        AddHandler host.MouseUp, AddressOf OnMouseUp
        AddHandler host.MouseWheel, AddressOf OnHostMouseWheel
        ' Both MouseUp handlers clear drag state; this one does so for any button, OnMouseUp
        ' only for the left.
        AddHandler host.MouseUp, AddressOf OnHostMouseUp

    End Sub

    ' Starts the measurement process.
    Public Sub StartMeasure()
        ' Toggle measurement mode.
        If isMeasuring Then
            ' Leaving measuring mode keeps only measurements with two points. The field is
            ' given a new list, so any reference to the old list held elsewhere will not see
            ' the removal.
            isMeasuring = False
            hostForm.addDistanceMeasurement.Checked = False
            currentMeasurement = Nothing

            ' Remove any incomplete measurement (only 1 point)
            Dim validMeasurements As New List(Of Measurement)
            For Each m In measurements
                If m.Points.Count = 2 Then
                    validMeasurements.Add(m)
                End If
            Next
            measurements = validMeasurements

            host.ActionMode = actionType.SelectByBox
            hostForm.Cursor = Cursors.Default
            host.Invalidate()
        Else
            isMeasuring = True
            ' The empty measurement is appended at once and filled by clicks. The cancel paths
            ' remove it while it has fewer than two points.
            currentMeasurement = New Measurement()
            measurements.Add(currentMeasurement)

            ' PointManipulator reads these selection indexes on mouse down. Clearing them
            ' keeps it from starting a drag while new points are placed.
            selectedMeasurementIndex = -1
            selectedPointIndex = -1
            dragMI = -1
            dragPI = -1

            host.ActionMode = actionType.None
            host.Cursor = Cursors.Cross
            host.Invalidate()
        End If
    End Sub

    Public Sub SwitchVisibleStatus()
        ' Toggle visibility.
        _visible = Not _visible
        host.Invalidate()
        host.Update()
        host.Refresh()
    End Sub

    ' New public property to expose visibility.
    Public ReadOnly Property IsVisible() As Boolean
        Get
            Return _visible
        End Get
    End Property

    ''' <summary>
    ''' Indexes after the removed item shift down, so the selection is cleared rather than left
    ''' pointing at another measurement.
    ''' </summary>
    Public Sub DeleteSelectedMeasurement()
        If selectedMeasurementIndex >= 0 AndAlso selectedMeasurementIndex < measurements.Count Then
            measurements.RemoveAt(selectedMeasurementIndex)
            selectedMeasurementIndex = -1
            selectedPointIndex = -1
            host.Invalidate()
            host.Update()
            host.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Out-of-range indexes, including the -1 meaning no selection, are ignored without error.
    ''' </summary>
    Public Sub UpdatePoint(measurementIdx As Integer, ptIdx As Integer, newPos As Point3D)
        If measurementIdx < 0 OrElse measurementIdx >= measurements.Count Then Return
        Dim meas = measurements(measurementIdx)
        If ptIdx < 0 OrElse ptIdx >= meas.Points.Count Then Return

        meas.Points(ptIdx) = newPos
        host.Invalidate()
    End Sub

    Private Sub OnPaintOverlay(sender As Object, e As PaintEventArgs)
        ' IMPORTANT: Do not convert your 3D world coordinates.
        ' We work in true world coordinates (as defined by DeExaggerate).
        ' All operations (picking, dragging, label placement, etc.) are done using these true coordinates.
        ' Temporary conversions to screen coordinates (via WorldToScreen) must use Exaggerate before conversion,
        ' and then revert using DeExaggerate afterward if a change is needed.
    End Sub

    ' Handles mouse clicks to add a measurement point.
    Private Sub OnMouseClick(sender As Object, e As MouseEventArgs)

        ' I want to check if the mouse click is within the toolbar area.
        ' I'm going to just return if it is, so that the toolbar can handle it.
        If e.Button = MouseButtons.Left Then
            ' A left click on the viewport toolbar cancels measuring, drops a last measurement
            ' with fewer than two points, and is not processed further.
            If host.ActiveViewport.ToolBar.Contains(e.Location) Then

                ' If we are in the middle of measuring, cancel the measurement.
                If isMeasuring Then
                    isMeasuring = False
                    hostForm.addDistanceMeasurement.Checked = False

                    If measurements.Count > 0 Then
                        Dim lastMeasurement = measurements(measurements.Count - 1)
                        If lastMeasurement.Points.Count < 2 Then
                            measurements.RemoveAt(measurements.Count - 1)
                        End If
                    End If

                    currentMeasurement = Nothing
                    hostForm.Cursor = Cursors.Default
                    host.Invalidate()
                End If
                Return
            End If
        End If

        If e.Button = MouseButtons.Left Then
            If isMeasuring Then
                ' Ensure a left-click has been detected before allowing point addition
                Dim m = host.ScreenToWorld(New List(Of Point)() From {New Point(e.X, e.Y)})
                If m.Length = 0 Then Return

                Dim ptWorld = m(0)

                ' Apply snapping if enabled
                If SnapToVertex Then
                    ptWorld = SnapUtil.SnapToVertex(host, ptWorld)
                End If

                If SnapToEdge Then
                    ptWorld = SnapUtil.SnapToEdge(host, ptWorld)
                End If

                ' The picked point is in exaggerated display space, so Z is divided to store
                ' the true height. For example, with zEx 3 a picked Z of 30 is stored as 10.
                ' With zEx 0 the point is kept as picked, and if the division fails no point
                ' is added.
                Dim zEx = hostForm.zExaggeration
                If zEx <> 0 Then
                    Try
                        ptWorld = New Point3D(ptWorld.X, ptWorld.Y, ptWorld.Z / zEx)
                    Catch
                        Return
                    End Try
                End If

                ' Add the measurement point
                currentMeasurement.Points.Add(ptWorld)

                ' Setting isMeasuring to False first makes StartMeasure take its start branch.
                ' That opens a new empty measurement, so measuring mode stays on until the
                ' user toggles it off.
                If currentMeasurement.Points.Count = 2 Then
                    ' Complete the measurement
                    isMeasuring = False
                    currentMeasurement = Nothing
                    StartMeasure() ' Reset measurement mode automatically
                End If

                host.Invalidate()
            Else
                ' Handle selecting points if not in measurement mode
                SelectMeasurementOrPointAt(e.X, e.Y)
                ShowMeasurementInfo()
                host.Invalidate()
            End If
        End If

    End Sub

    ' Handles the Paint event for the panInfo control.
    ' It clears the pan and draws the text by centering it both horizontally and vertically.
    Private Sub OnPanInfoPaint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim font = host.Font
        ' When infoText is empty the panel is left as it was, without clearing. friendText is
        ' reset after every paint.
        If String.IsNullOrEmpty(infoText) Then
            Return
        End If

        g.Clear(Color.White)

        Using brush As New SolidBrush(Color.Black)
            Dim displayText = If(infoText <> "", infoText, friendText)
            g.DrawString(displayText, font, brush, 0, 0)
            friendText = ""

        End Using
    End Sub


    ''' <summary>
    ''' With no selection, the label falls back to labelMgr.infoText, kept in friendText. If
    ''' that text is empty, friendText keeps whatever it last held.
    ''' </summary>
    Private Sub ShowMeasurementInfo()
        If selectedMeasurementIndex < 0 Then
            'but if the hostForm.labelMgr.infoText is not empty, I want to keep it as the friendText so i can show it again later.
            If hostForm.labelMgr.infoText <> "" Then
                friendText = hostForm.labelMgr.infoText
            End If
            infoText = ""

            Dim displayText = If(infoText <> "", infoText, friendText)
            hostForm.lblMeasureLabelInfo.Text = displayText

            Return
        End If

        ' If just a point is selected:
        If selectedPointIndex >= 0 Then
            Dim pt = measurements(selectedMeasurementIndex).Points(selectedPointIndex)
            infoText = $"Point: x = {pt.X:F2}, y = {pt.Y:F2}, z = {pt.Z:F2}"
        Else
            ' Otherwise, there must be a whole measurement. Should have 2 points.
            Dim p0 = measurements(selectedMeasurementIndex).Points(0)
            Dim p1 = measurements(selectedMeasurementIndex).Points(1)
            ' I could get this by using p0.DistanceTo(p1); and that works but it doesnt get a true 
            ' slope calculation because the z values are measured in a different unit than the x and y values.

            Dim d3D As Double = p0.DistanceTo(p1)
            ' First, get just the 2d distance between the two points:
            Dim d2d As Double = Math.Sqrt((p0.X - p1.X) * (p0.X - p1.X) + (p0.Y - p1.Y) * (p0.Y - p1.Y))

            ' And now calculate slope based just of z difference and d2d;
            Dim slope As Double = Math.Abs((p0.Z - p1.Z) / d2d)

            infoText = $"P1: x={p0.X:F2}, y={p0.Y:F2}, z={p0.Z:F2}; {vbTab}" &
                       $"P2: x={p1.X:F2}, y={p1.Y:F2}, z={p1.Z:F2}; {vbTab}" &
                       $"2D dist = {d2d:F2}; {vbTab}" &
                       $"3D dist = {d3D:F2}; {vbTab}" &
                       $"Slope = {slope:F2}"
        End If

        hostForm.lblMeasureLabelInfo.Text = infoText
    End Sub

    ' Hit-test the measuring points at (mouseX, mouseY) to select the closest point.
    Private Sub SelectMeasurementOrPointAt(mouseX As Integer, mouseY As Integer)
        ' Reset previous selection.
        selectedMeasurementIndex = -1
        selectedPointIndex = -1

        ' Set up a tolerance threshold for picking.
        Dim minDist As Integer = DRAG_TH * DRAG_TH ' store squared threshold

        For i As Integer = 0 To measurements.Count - 1
            Dim points = measurements(i).Points
            Dim pointSelected = -1

            ' Check if any individual point is within the threshold
            For p As Integer = 0 To points.Count - 1
                Dim wp = points(p)
                ' Z is exaggerated before WorldToScreen, and the resulting Y is counted from
                ' the bottom. It is flipped against ClientSize.Height to compare with the
                ' top-down mouse Y.
                Dim pointExaggerated As New Point3D(wp.X, wp.Y, wp.Z * hostForm.zExaggeration)
                Dim sp = host.WorldToScreen(pointExaggerated)
                Dim dy = (host.ClientSize.Height - sp.Y)

                Dim dx = sp.X - mouseX
                Dim dyDiff = dy - mouseY
                Dim distSquared = dx * dx + dyDiff * dyDiff ' Avoid expensive sqrt()

                If distSquared <= minDist Then
                    minDist = CInt(distSquared)
                    selectedMeasurementIndex = i
                    selectedPointIndex = p
                    pointSelected = p
                End If
            Next

            ' If no individual point is selected, check if the entire measurement is within the threshold
            If pointSelected < 0 AndAlso points.Count = 2 Then
                Dim p1 = points(0)
                Dim p2 = points(1)

                Dim p1Exaggerated As New Point3D(p1.X, p1.Y, p1.Z * hostForm.zExaggeration)
                Dim p2Exaggerated As New Point3D(p2.X, p2.Y, p2.Z * hostForm.zExaggeration)

                Dim sp1 = host.WorldToScreen(p1Exaggerated)
                Dim sp2 = host.WorldToScreen(p2Exaggerated)

                Dim sp1X = sp1.X
                Dim sp1Y = host.ClientSize.Height - sp1.Y

                Dim sp2X = sp2.X
                Dim sp2Y = host.ClientSize.Height - sp2.Y

                Dim distSquared = DistanceSquaredPointToSegment(mouseX, mouseY, sp1X, sp1Y, sp2X, sp2Y)

                If distSquared <= minDist Then
                    minDist = CInt(distSquared)
                    selectedMeasurementIndex = i
                    selectedPointIndex = -1 ' No specific point is selected
                End If
            End If
        Next
    End Sub

    ' Squared distance from a point to a segment.
    Private Function DistanceSquaredPointToSegment(px As Double, py As Double, x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        ' Squared distance to the segment, with the projection clamped to the endpoints. For
        ' example, segment (0,0)-(10,0) and point (5,3) give dot 50, lenSq 100, t 0.5, result
        ' 9. A zero-length segment yields dot 0 and takes the first return, so there is no
        ' division by zero.
        Dim dx = x2 - x1
        Dim dy = y2 - y1
        Dim dx1 = px - x1
        Dim dy1 = py - y1

        Dim dotProduct = dx * dx1 + dy * dy1
        If dotProduct <= 0 Then
            Return dx1 * dx1 + dy1 * dy1
        End If

        Dim lenSq = dx * dx + dy * dy

        If lenSq <= dotProduct Then
            Dim dx2 = px - x2
            Dim dy2 = py - y2
            Return dx2 * dx2 + dy2 * dy2
        End If

        Dim t = dotProduct / lenSq
        Dim projX = x1 + t * dx
        Dim projY = y1 + t * dy
        Dim dx3 = px - projX
        Dim dy3 = py - projY

        Return dx3 * dx3 + dy3 * dy3
    End Function


    ' Handles mouse down to initiate drag.
    Private Sub OnMouseDown(sender As Object, e As MouseEventArgs)
        ' Drag state is cleared on every left press. Outside measuring mode nothing is grabbed
        ' here.
        If e.Button <> MouseButtons.Left Then Return

        ' Reset drag state.
        dragMI = -1
        dragPI = -1

        If Not isMeasuring Then Return

        ' Convert mouse position.
        Dim mx = e.X
        ' Mouse Y is flipped to the bottom-up Y that WorldToScreen returns.
        Dim my = host.ClientSize.Height - e.Y

        ' Loop through measurements and points to find the closest one.
        Dim minD As Integer = DRAG_TH * DRAG_TH
        For i As Integer = 0 To measurements.Count - 1
            Dim pts = measurements(i).Points
            For p As Integer = 0 To pts.Count - 1
                Dim sp = host.WorldToScreen(measurements(i).Points(p))
                Dim dx = sp.X - mx
                Dim dy = sp.Y - my
                Dim d = dx * dx + dy * dy
                If d <= minD Then
                    minD = CInt(d)
                    dragMI = i
                    dragPI = p
                End If
            Next
        Next
    End Sub

    ' Handles mouse move for dragging an existing measurement point.
    Private Sub OnMouseMove(sender As Object, e As MouseEventArgs)
        ' A point moves only while the left button is held in measuring mode with a grabbed
        ' point. When nothing lies under the cursor, the point stays where it is.
        If e.Button <> MouseButtons.Left Then Return
        If Not isMeasuring Then Return

        If dragMI < 0 OrElse dragPI < 0 Then
            Return
        End If

        ' We have to convert the mouse location to world coordinate system then place the measurement point there.
        Dim pt = host.ScreenToWorld(New Point() {New Point(e.X, e.Y)})
        If pt.Length = 0 Then Return
        measurements(dragMI).Points(dragPI) = pt(0)
        host.Invalidate()

    End Sub

    ' Ends drag operation.
    Private Sub OnMouseUp(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        dragMI = -1
        dragPI = -1
        host.Invalidate()
    End Sub

    ' Triggered when the mouse wheel scrolls on the main design.
    Private Sub OnHostMouseWheel(sender As Object, e As MouseEventArgs)
        ' Repaints on zoom only when there is something to draw.
        If measurements.Count > 0 Then
            host.Invalidate()
        End If
    End Sub

    ' Triggered when the mouse button is released on the main design.
    Private Sub OnHostMouseUp(sender As Object, e As MouseEventArgs)
        dragMI = -1
        dragPI = -1
        host.Invalidate()
    End Sub

    ''' <summary>
    ''' Returns Nothing unless a single point is selected, including when a whole measurement is
    ''' selected.
    ''' </summary>
    Public Function GetSelectedPoint() As Point3D
        If selectedMeasurementIndex >= 0 AndAlso selectedPointIndex >= 0 Then
            Return measurements(selectedMeasurementIndex).Points(selectedPointIndex)
        End If
        Return Nothing
    End Function

End Class

''' <summary>
''' Points holds two entries once complete; zero or one only while the measurement is being
''' built.
''' </summary>
Public Class Measurement
    Public Points As New List(Of Point3D)()
End Class
