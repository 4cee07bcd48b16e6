Imports System.Drawing
Imports System.Windows.Forms
Imports devDept.Eyeshot.Control
Imports devDept.Geometry

''' <summary>
''' Drags the selected measurement point onto the surface under the cursor or along one world
''' axis. Points are kept in true coordinates and exaggerated only for WorldToScreen.
''' </summary>
Public Class PointManipulator

    ' Reference to the form that hosts the design.
    Private ReadOnly hostForm As Form1
    ' Reference to the host design.
    Private ReadOnly host As devDept.Eyeshot.Control.Design

    ' Reference to the existing measurement manager.
    Private ReadOnly measurer As DistanceMeasurer

    ' State flags.
    Private isDragging As Boolean = False
    Private dragAxis As Axis = Axis.None  ' will store the axis that was clicked on

    ' Choice of how to manipulate the point (toggleable by the user at will)
    Public Property UseSurfaceSnapMode As Boolean = True

    ' To be used for when we are going to be using the SurfaceSnapMode
    Private startPointWorld As Point3D
    Private currentDragWorld As Point3D
    Private mouseDownScreen As Point

    ' Axis line length (in world units). Adjust as needed.
    Private Const AXIS_LENGTH As Double = 50.0
    Private Const AXIS_PICK_TH As Integer = 8 ' pixel threshold for axis hit-testing

    Private screenAxisVec As PointF
    Private screenAxisLenSquared As Single
    Private dragAxisDir As Vector3D

    Private Enum Axis
        None = 0
        XAxis = 1
        YAxis = 2
        ZAxis = 3
    End Enum

    Public Sub New(hostForm As Form1, dm As DistanceMeasurer)
        Me.hostForm = hostForm
        Me.host = Me.hostForm.MainDesign
        Me.measurer = dm
    End Sub

    Private Function Exaggerate(p As Point3D) As Point3D
        Return New Point3D(p.X, p.Y, p.Z * hostForm.zExaggeration)
    End Function

    ''' <summary>
    ''' Returns p unchanged when zExaggeration is 0, so no division by zero. With ze 2, a
    ''' display Z of 10 becomes 5.
    ''' </summary>
    Private Function DeExaggerate(p As Point3D) As Point3D
        Dim ze = hostForm.zExaggeration
        If ze = 0 Then Return p
        Return New Point3D(p.X, p.Y, p.Z / ze)
    End Function


    ' Event that is raised when a drag operation starts.
    Public Event DragStarted As EventHandler
    ' Event that is raised when a drag operation ends.
    Public Event DragEnded As EventHandler
    ''' <summary>
    ''' Call once. These handlers run alongside DistanceMeasurer's on the same events.
    ''' </summary>
    Public Sub Attach()
        ' Attach events from the design.
        AddHandler host.MouseDown, AddressOf OnHostMouseDown
        AddHandler host.MouseMove, AddressOf OnHostMouseMove
        AddHandler host.MouseUp, AddressOf OnHostMouseUp
    End Sub

    ' Checks if a mouse down is near the selected point and, if so, initiates dragging.
    Private Sub OnHostMouseDown(sender As Object, e As MouseEventArgs)
        ' If we don't have a valid selection from the List <Measurement>; dont bother.
        Dim mi = measurer.selectedMeasurementIndex
        Dim pi = measurer.selectedPointIndex

        ' A drag starts only with a single point selected and no drag already running.
        If mi < 0 OrElse pi < 0 Then Return
        If isDragging Then Return

        ' Convert the selected point (3D) to screen coordinates.
        Dim pt3D = measurer.GetSelectedPoint
        If pt3D Is Nothing Then Return
        Dim sp3D = host.WorldToScreen(Exaggerate(pt3D))
        Dim sx = sp3D.X
        ' Screen Y is flipped to top-down to compare with e.Y.
        Dim sy = host.ClientSize.Height - sp3D.Y

        ' Get mouse screen coordinates.
        Dim mx = e.X
        Dim my = e.Y

        ' If our choice is to manipulate the point using the surface snap mode (UseSurfaceSnapMode),
        '   then we can just check if the user is clicking on the point, then we can drag the point
        '   and snap it to the surface of the model.
        If UseSurfaceSnapMode Then
            Dim ddx = sx - mx
            Dim ddy = sy - my
            Dim distSquared = ddx * ddx + ddy * ddy
            ' 64 is 8 px squared, the same radius as AXIS_PICK_TH.
            If distSquared > 64 Then
                Return
            Else
                StartDrag(Axis.None, pt3D)
            End If

            ' If our choice is to manipulate the point using the by dragging/hooking the axis lines
            ' (UseSurfaceSnapMode = False), then we need to check if the user is clicking on the axis lines.
        Else
            'Create the world endpoints for the axis lines
            Dim xEnd = pt3D + New Vector3D(AXIS_LENGTH, 0, 0)
            Dim yEnd = pt3D + New Vector3D(0, AXIS_LENGTH, 0)
            Dim zEnd = pt3D + New Vector3D(0, 0, AXIS_LENGTH)

            'Convert to screen coordinates
            Dim spX = host.WorldToScreen(Exaggerate(xEnd))
            Dim spY = host.WorldToScreen(Exaggerate(yEnd))
            Dim spZ = host.WorldToScreen(Exaggerate(zEnd))

            'Convert to screen x,y coordinates with proper y flip.
            Dim sx1 = spX.X
            Dim sy1 = host.ClientSize.Height - spX.Y

            Dim sx2 = spY.X
            Dim sy2 = host.ClientSize.Height - spY.Y

            Dim sx3 = spZ.X
            Dim sy3 = host.ClientSize.Height - spZ.Y

            'Starting with the X-axis
            Dim dX = DistancePointToLine(mx, my, CType(sx, Integer), CType(sy, Integer), CType(sx1, Integer), CType(sy1, Integer))
            If dX <= AXIS_PICK_TH * AXIS_PICK_TH Then
                StartDrag(Axis.XAxis, pt3D)
                Return
            End If

            'Starting with the Y-axis
            Dim dY = DistancePointToLine(mx, my, CType(sx, Integer), CType(sy, Integer), CType(sx2, Integer), CType(sy2, Integer))
            If dY <= AXIS_PICK_TH * AXIS_PICK_TH Then
                StartDrag(Axis.YAxis, pt3D)
                Return
            End If


            'Starting with the Z-axis
            Dim dZ = DistancePointToLine(mx, my, CType(sx, Integer), CType(sy, Integer), CType(sx3, Integer), CType(sy3, Integer))
            If dZ <= AXIS_PICK_TH * AXIS_PICK_TH Then
                StartDrag(Axis.ZAxis, pt3D)
                Return
            End If
        End If
    End Sub

    ' Begins the drag operation: set dragging state, record starting positions, and raise DragStarted.
    Private Sub StartDrag(selectedAxis As Axis, startPtWorldCoord As Point3D)
        isDragging = True
        dragAxis = selectedAxis
        ' mouseDownScreen and later cursor reads both come from Cursor.Position via
        ' PointToClient, so the offset is in one top-down client space.
        startPointWorld = startPtWorldCoord
        'bit of a cheap hack but it works for us now so stick with it..
        mouseDownScreen = host.PointToClient(Cursor.Position)


        ' 2. Determine axis direction and endpoint A in world space
        Select Case dragAxis
            Case Axis.XAxis
                dragAxisDir = New Vector3D(1, 0, 0)
            Case Axis.YAxis
                dragAxisDir = New Vector3D(0, 1, 0)
            Case Axis.ZAxis
                dragAxisDir = New Vector3D(0, 0, 1)
            Case Else
                dragAxisDir = New Vector3D(0, 0, 0)
        End Select

        ' 3. Project both the original point A and A + dragAxisDir * 1 unit
        Dim projectA = host.WorldToScreen(Exaggerate(startPointWorld))
        ' Construct world point for “1 unit along axis”
        Dim pointAPlus1 As New Point3D(startPointWorld.X + dragAxisDir.X * 1.0,
                                        startPointWorld.Y + dragAxisDir.Y * 1.0,
                                        startPointWorld.Z + dragAxisDir.Z * 1.0)
        Dim projectAPlus1 = host.WorldToScreen(Exaggerate(pointAPlus1))

        '3.5 We have to convert our incorrectly formatted screen coordinates to the proper
        '    screen coordinate system. It would be faster to just flip the axis in between,
        '    however, keeping incorrect vectors in that format is problematic when doing
        '    more complex math later.
        Dim screenH = host.ClientSize.Height
        ' Y is flipped to top-down so the vector matches mouse offsets taken from
        ' PointToClient.
        Dim screenPointA As New PointF(CType(projectA.X, Single), screenH - CType(projectA.Y, Single))
        Dim screenPointAP As New PointF(CType(projectAPlus1.X, Single), screenH - CType(projectAPlus1.Y, Single))

        ' 4. Compute 2D vector in screen space: AB = B - A
        screenAxisVec = New PointF(screenPointAP.X - screenPointA.X,
                                   screenPointAP.Y - screenPointA.Y)
        screenAxisLenSquared = screenAxisVec.X * screenAxisVec.X +
                                screenAxisVec.Y * screenAxisVec.Y

        ' 5. Set the drag point
        currentDragWorld = startPointWorld

        ' Raise the DragStarted event.
        RaiseEvent DragStarted(Me, EventArgs.Empty)

        ' Update the model view.
        host.Invalidate()
    End Sub

    ' Handles mouse movement: if dragging is active, project the selected axis onto screen space
    ' and compute a new world point. Then, update the measurement point.
    Private Sub OnHostMouseMove(sender As Object, e As MouseEventArgs)
        If Not isDragging Then Return

        ' In surface mode the point under the cursor is de-exaggerated and replaces the
        ' selected point. With no hit the point is left where it was.
        If UseSurfaceSnapMode Then
            ' Our strategy is to convert the mouse location in screen coordinates to the world coordinate system
            ' then place the measurement point there.
            Dim pt = host.ScreenToWorld(New Point() {New Point(e.X, e.Y)})
            If pt.Length = 0 Then Return
            If pt(0) Is Nothing Then Return
            Dim p0 = DeExaggerate(pt(0))
            measurer.UpdatePoint(measurer.selectedMeasurementIndex, measurer.selectedPointIndex, p0)
            ' Record the new point in world space after deexaggeration.
            currentDragWorld = p0
            host.Invalidate()

            Return
        End If
        ' Guard: if AB projects to almost zero, then axis is nearly perpendicular to view
        If screenAxisLenSquared < 0.0001 Then Return

        ' Step A) get current mouse position in screen coords
        Dim msScreen As Point = host.PointToClient(Cursor.Position)

        ' Step B) offset of the mouse from the mouse-down position (screen space)
        Dim mePt = New PointF(msScreen.X - mouseDownScreen.X, msScreen.Y - mouseDownScreen.Y)

        ' Step C) project mePt onto the AB vector
        Dim dotProduct As Single = (mePt.X * screenAxisVec.X) +
                                    (mePt.Y * screenAxisVec.Y)

        ' Step D) Normalize to get t
        Dim t As Double = dotProduct / screenAxisLenSquared

        ' Step E) Convert param t back into world coords: P = A + t*dragAxis
        Dim newWorldPt = New Point3D(startPointWorld.X + t * dragAxisDir.X,
                                     startPointWorld.Y + t * dragAxisDir.Y,
                                     startPointWorld.Z + t * dragAxisDir.Z)

        ' Update the measurement point using the measurement manager.
        measurer.UpdatePoint(measurer.selectedMeasurementIndex, measurer.selectedPointIndex, newWorldPt)
        currentDragWorld = newWorldPt
        host.Invalidate()
    End Sub

    ' On mouse up, end the drag operation.
    Private Sub OnHostMouseUp(sender As Object, e As MouseEventArgs)
        ' Ends the drag on any button release and raises DragEnded once per drag.
        If isDragging Then
            isDragging = False
            dragAxis = Axis.None
            RaiseEvent DragEnded(Me, EventArgs.Empty)
            host.Invalidate()
        End If
    End Sub

    ' Utility function: Compute the squared distance from point (px,py) to the segment from (x1,y1) to (x2,y2).
    Private Function DistancePointToLine(px As Integer, py As Integer,
                                           x1 As Integer, y1 As Integer,
                                           x2 As Integer, y2 As Integer) As Double
        ' Vector from (x1,y1) to (x2,y2)
        Dim dx As Integer = x2 - x1
        Dim dy As Integer = y2 - y1
        ' Vector from (x1,y1) to (px,py)
        Dim p1x As Integer = px - x1
        Dim p1y As Integer = py - y1

        Dim dotProduct As Integer = dx * p1x + dy * p1y
        If dotProduct <= 0 Then
            ' Closest to the first endpoint.
            Return p1x * p1x + p1y * p1y
        End If

        Dim segLenSquared As Integer = dx * dx + dy * dy
        If segLenSquared <= dotProduct Then
            ' Closest to second endpoint.
            Dim dx2 = px - x2
            Dim dy2 = py - y2
            Return dx2 * dx2 + dy2 * dy2
        End If

        ' Otherwise, compute perpendicular distance to the line.
        Dim t As Double = CDbl(dotProduct) / segLenSquared
        Dim projX As Double = x1 + t * dx
        Dim projY As Double = y1 + t * dy
        Dim dxProj As Double = px - projX
        Dim dyProj As Double = py - projY
        Return dxProj * dxProj + dyProj * dyProj
    End Function

End Class
