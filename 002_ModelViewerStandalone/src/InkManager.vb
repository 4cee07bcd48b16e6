' Records freehand ink strokes on an Eyeshot Design control and lets the user select, recolour,
' delete and hide them. While drawing is enabled, the mouse down, move and up handlers convert the
' cursor to world coordinates, divide out the form's vertical exaggeration, and append points to a
' pending stroke that is committed on mouse up. Attach hooks the click and double-click handlers,
' which act only while drawing is off. They hit-test strokes in screen space to set the selected
' index or to open a colour picker. The class stores points, colours, visibility flags and the
' selection, and requests repaints by invalidating the control.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports System.Drawing.Drawing2D

''' <summary>
''' Represents an ink stroke drawn by the user.
''' </summary>
Public Class InkStroke
    ''' <summary>
    ''' Per-stroke visibility flag; ToggleInkVisibility overwrites it on every stroke at once.
    ''' </summary>
    Public isVisible As Boolean = True

    ''' <summary>
    ''' The colour of the ink.
    ''' </summary>
    Public Property Color As Color

    ''' <summary>
    ''' The World (3D) geometry points defining the stroke.
    ''' </summary>
    Public Property Points As New List(Of Point3D)

    ''' <summary>
    ''' Constructs a new InkStroke with a given color.
    ''' </summary>
    ''' <param name="c">The stroke colour.</param>
    Public Sub New(c As Color)
        Color = c
    End Sub

End Class

''' <summary>
''' Manages mouse input and the list of ink strokes.
''' </summary>
Public Class InkManager

    Private ReadOnly hostForm As Form1
    Private ReadOnly host As devDept.Eyeshot.Control.Design

    ''' <summary>
    ''' Committed strokes in drawing order; selectedStrokeIndex points into this list, so removing
    ''' an item shifts the indices that follow it.
    ''' </summary>
    Public strokes As New List(Of InkStroke)
    ''' <summary>
    ''' Set by a left mouse down while drawing and cleared by mouse up or by a press on the toolbar;
    ''' the move handler appends points only while it is set.
    ''' </summary>
    Public currentStroke As InkStroke = Nothing

    Public Property InkColour As Color = Color.Red

    ''' <summary>
    ''' Manager-wide visibility state that ToggleInkVisibility flips; it starts True, matching each
    ''' stroke's default.
    ''' </summary>
    Dim isVisible As Boolean = True

    ''' <summary>
    ''' Guards Enable and Disable so the drawing handlers are added or removed only once; added
    ''' twice, each event would append every point twice.
    ''' </summary>
    Dim _enabled As Boolean = False

    ''' <summary>
    ''' -1 means no stroke is selected.
    ''' </summary>
    Public selectedStrokeIndex As Integer = -1
    ''' <summary>
    ''' Pick radius in pixels; FindStrokeAt compares squared distances, so 6 becomes 36.
    ''' </summary>
    Const PICK_TH = 6

    Public Sub New(form As Form1)
        hostForm = form
        host = hostForm.MainDesign
    End Sub

    ''' <summary>
    ''' Hooks up event handlers onto the Design control.
    ''' </summary>
    Public Sub Attach()
        ' The click handlers stay attached in both modes and check _enabled themselves, so Attach
        ' is needed only once.
        AddHandler host.MouseClick, AddressOf OnHostMouseClick
        AddHandler host.MouseDoubleClick, AddressOf OnHostMouseDoubleClick
    End Sub

    Public Sub Enable()
        If _enabled Then Return
        _enabled = True

        host.Cursor = Cursors.Cross

        AddHandler host.MouseDown, AddressOf OnHostMouseDown
        AddHandler host.MouseMove, AddressOf OnHostMouseMove
        AddHandler host.MouseUp, AddressOf OnHostMouseUp

    End Sub

    Public Sub Disable()
        If Not _enabled Then Return
        _enabled = False

        host.Cursor = Cursors.[Default]

        RemoveHandler host.MouseDown, AddressOf OnHostMouseDown
        RemoveHandler host.MouseMove, AddressOf OnHostMouseMove
        RemoveHandler host.MouseUp, AddressOf OnHostMouseUp

        host.Invalidate()

    End Sub

    ''' <summary>
    ''' Applies the hostForm.zExaggeration multiplier to the ink vertices so as to match
    ''' how the plan is drawn.  Necesary because the ink coordinates are pre-exaggeration. 
    ''' </summary>
    ''' <param name="p">The geometry point to exaggerate.</param>
    ''' <returns>The post-exaggeration point.</returns>
    Private Function Exaggerate(p As Point3D) As Point3D

        ' With coef 2, a stored Z of 5 is projected at Z 10, which lines the ink up with the
        ' scaled plan.
        Dim coef As Double = hostForm.zExaggeration

        Return New Point3D(p.X, p.Y, p.Z * coef)
    End Function
    ''' <summary>
    ''' Inverse of Exaggerate (Z 10 with coef 2 is stored as 5); a zero multiplier returns the point
    ''' unchanged to avoid dividing by zero.
    ''' </summary>
    Private Function DeExaggerate(p As Point3D) As Point3D

        Dim coef As Double = hostForm.zExaggeration

        If coef = 0 Then
            Return p
        Else
            Return New Point3D(p.X, p.Y, p.Z / coef)
        End If

    End Function

    Private Sub OnHostMouseDown(sender As Object, e As MouseEventArgs)

        ' A press on the viewport toolbar leaves ink mode. It does what Disable does, and also
        ' unchecks the form's button and drops the pending stroke.
        If host.ActiveViewport.ToolBar.Contains(e.Location) Then
            ' The toolbar is over this location. Don't do anything here.
            If _enabled Then

                _enabled = False
                hostForm.addInkButton.Checked = False


                host.Cursor = Cursors.[Default]

                currentStroke = Nothing

                RemoveHandler host.MouseDown, AddressOf OnHostMouseDown
                RemoveHandler host.MouseMove, AddressOf OnHostMouseMove
                RemoveHandler host.MouseUp, AddressOf OnHostMouseUp

                host.Invalidate()
            End If
            Return
        End If


        If _enabled AndAlso e.Button = MouseButtons.Left Then
            ' An empty result means the cursor did not map to world geometry, so no stroke starts.
            Dim worldPt As Point3D() = host.ScreenToWorld(New List(Of Point)() From {New Point(e.X, e.Y)})
            If worldPt.Length = 0 Then
                'for example, not found because too far from 3D object.
                Return
            End If
            ' The stroke is created before the Nothing check, so a down whose point is Nothing
            ' still leaves an empty pending stroke for later moves to fill.
            currentStroke = New InkStroke(InkColour)
            If worldPt(0) Is Nothing Then
                Return

            Else
                currentStroke.Points.Add(DeExaggerate(worldPt(0)))
            End If
        Else
            Return
        End If
    End Sub

    Private Sub OnHostMouseMove(sender As Object, e As MouseEventArgs)

        If Not _enabled OrElse currentStroke Is Nothing Then
            Return
        End If

        Dim worldPt As Point3D() = host.ScreenToWorld(New List(Of Point)() From {New Point(e.X, e.Y)})
        If worldPt.Length = 0 Then
            Return
        End If

        If worldPt(0) Is Nothing Then
            Return
        End If

        ' Points are stored without exaggeration, so a later change to zExaggeration keeps
        ' existing ink aligned with the plan.
        currentStroke.Points.Add(DeExaggerate(worldPt(0)))

        host.Invalidate()
    End Sub

    Private Sub OnHostMouseUp(sender As Object, e As MouseEventArgs)

        ' Releasing any other button leaves the pending stroke open.
        If Not e.Button = MouseButtons.Left Then Return

        If Not _enabled OrElse currentStroke Is Nothing Then
            Return
        End If

        Dim worldPt As Point3D() = host.ScreenToWorld(New List(Of Point)() From {New Point(e.X, e.Y)})

        If worldPt.Length > 0 Then
            If worldPt(0) IsNot Nothing Then
                currentStroke.Points.Add(DeExaggerate(worldPt(0)))
            End If
        End If

        ' The stroke is committed even with a single point; FindStrokeAt skips strokes with fewer
        ' than two points, so such a stroke cannot be picked.
        strokes.Add(currentStroke)
        currentStroke = Nothing
        host.Invalidate()

    End Sub

    Private Sub OnHostMouseClick(sender As Object, e As MouseEventArgs)

        If _enabled Then
            Return
        End If

        ' A click away from every stroke returns -1, which clears the selection.
        selectedStrokeIndex = FindStrokeAt(e.X, e.Y)
        host.Invalidate()

    End Sub

    Private Sub OnHostMouseDoubleClick(sender As Object, e As MouseEventArgs)

        If _enabled Then
            Return
        End If

        Dim idx As Integer = FindStrokeAt(e.X, e.Y)

        If idx < 0 Then
            Return
        End If
        ' Focus goes back to the control before the modal colour dialog opens.
        host.Focus()

        Using dlg As New ColorDialog
            dlg.Color = strokes(idx).Color
            If dlg.ShowDialog() = DialogResult.OK Then
                strokes(idx).Color = dlg.Color
                host.Invalidate()
            End If
        End Using
    End Sub

    Private Sub OnHostPaintOverlay(sender As Object, e As PaintEventArgs)
    End Sub

    Private Function FindStrokeAt(px As Integer, py As Integer) As Integer
        ' Do a simple hit-test: for each stroke, check each segment distance in screen coordinates.
        Dim best = PICK_TH * PICK_TH
        Dim bestIdx = -1
        Dim clientH = host.ClientSize.Height

        For i = 0 To strokes.Count - 1
            Dim s = strokes(i)
            If s.Points.Count < 2 Then Continue For

            ' project each 3D point to screen (PointF). Note Design control returns doubles; convert to Single.
            Dim pts() As PointF = s.Points.Select(Function(wp)
                                                      Dim sp = host.WorldToScreen(Exaggerate(wp))
                                                      ' Flips Y against the client height so the projected
                                                      ' points share the top-left origin of the mouse
                                                      ' coordinates in px and py.
                                                      Return New PointF(CSng(sp.X), CSng(clientH - sp.Y))
                                                  End Function).ToArray()

            For j = 0 To pts.Length - 2
                Dim x1 = pts(j).X, y1 = pts(j).Y
                Dim x2 = pts(j + 1).X, y2 = pts(j + 1).Y
                Dim d2 = DistanceSquaredPointToSegment(px, py, x1, y1, x2, y2)
                If d2 < best Then
                    best = CInt(d2)
                    bestIdx = i
                End If
            Next
        Next

        Return bestIdx
    End Function

    ''' <summary>
    ''' Projects the point onto the segment and clamps to the ends. For segment (0,0)-(10,0) and
    ''' point (4,3): c1=40, c2=100, t=0.4, the projection is (4,0) and the result is 9. For point
    ''' (-2,1), c1=-20, so the distance to the start, 5, is returned; a zero-length segment also
    ''' takes that branch.
    ''' </summary>
    Private Function DistanceSquaredPointToSegment(px As Double, py As Double, x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Dim vx = x2 - x1, vy = y2 - y1
        Dim wx = px - x1, wy = py - y1
        Dim c1 = vx * wx + vy * wy
        If c1 <= 0 Then
            Return wx * wx + wy * wy
        End If
        Dim c2 = vx * vx + vy * vy
        If c2 <= c1 Then
            Dim dx = px - x2, dy = py - y2
            Return dx * dx + dy * dy
        End If
        Dim t = c1 / c2
        Dim projx = x1 + t * vx, projy = y1 + t * vy
        Dim ddx = px - projx, ddy = py - projy
        Return ddx * ddx + ddy * ddy
    End Function

    ''' <summary>
    ''' Clears the selection after removal because the remaining indices have shifted.
    ''' </summary>
    Public Sub DeleteSelectedStroke()
        If selectedStrokeIndex >= 0 AndAlso selectedStrokeIndex < strokes.Count Then
            strokes.RemoveAt(selectedStrokeIndex)
            selectedStrokeIndex = -1
            host.Invalidate()
            host.Update()
            host.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Overwrites every stroke's own flag with the new shared state, and reloads the button icon
    ''' from Settings.RESOURCE_PATH on each toggle.
    ''' </summary>
    Public Sub ToggleInkVisibility()
        isVisible = Not isVisible

        If isVisible Then
            ' updating the button
            hostForm.toggleInkVisibility.Text = "Ink ON"
            hostForm.toggleInkVisibility.ToolTip = "All ink sketches are now shown."

            ' changes icon
            hostForm.toggleInkVisibility.Image = Image.FromFile(Settings.RESOURCE_PATH + "OnButtonMVS.png")

            For Each stroke As InkStroke In strokes
                stroke.isVisible = True
            Next
        Else
            ' updating the button
            hostForm.toggleInkVisibility.Text = "Ink OFF"
            hostForm.toggleInkVisibility.ToolTip = "All ink sketches are now hiden."

            ' changes the icon
            hostForm.toggleInkVisibility.Image = Image.FromFile(Settings.RESOURCE_PATH + "OffButtonMVS.png")

            For Each stroke As InkStroke In strokes
                stroke.isVisible = False
            Next
        End If

        host.Invalidate()
        host.Update()
        host.Refresh()
    End Sub

End Class
