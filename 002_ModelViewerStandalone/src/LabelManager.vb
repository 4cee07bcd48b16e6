' Places, edits, drags and deletes text labels on the form's Eyeshot design control. Attach wires
' the mouse handlers, StartAddMode arms a single placement, and the next left click turns the
' clicked world point (optionally snapped) into a label styled through a dialog. Positions are
' stored with Z divided by the form's Z exaggeration factor and multiplied back before projecting
' to the screen, so stored coordinates stay in unexaggerated units. The isAdding and dragIdx
' fields and each item's isSelected flag are shared across the handlers, and every change ends by
' asking the control to repaint.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry

Public Class LabelManager
    Private ReadOnly hostForm As Form1
    Private ReadOnly host As Design                       ' The design control
    ''' <summary>
    ''' Starts True, so the first ToggleLabelsVisibility call hides the labels.
    ''' </summary>
    Private isVisible As Boolean = True

    Public labels As New List(Of LabelItem)             ' The list of labels
    ''' <summary>
    ''' True from StartAddMode until the next left click on the viewport or its toolbar, so each
    ''' armed mode places at most one label.
    ''' </summary>
    Private isAdding As Boolean
    ''' <summary>
    ''' Index into labels of the label being dragged, or -1 for none; OnMouseDown sets it and
    ''' OnMouseUp clears it.
    ''' </summary>
    Private dragIdx As Integer = -1

    ''' <summary>
    ''' Applied in OnMouseClick in this order, so with both on, the edge snap runs on the already
    ''' vertex-snapped point.
    ''' </summary>
    Public Property SnapToVertex As Boolean = False
    Public Property SnapToEdge As Boolean = False

    ''' <summary>
    ''' Holds the selected label's name and coordinates, built by ShowLabelInfo.
    ''' </summary>
    Public infoText As String = ""
    Private friendText As String = ""

    Public Sub New(ByVal hostForm As Form1)
        Me.hostForm = hostForm
        host = Me.hostForm.MainDesign
    End Sub

    ''' <summary>
    ''' AddHandler adds another delegate on each call, so calling Attach twice would run every
    ''' handler twice per event.
    ''' </summary>
    Public Sub Attach()
        AddHandler host.MouseClick, AddressOf OnMouseClick

        AddHandler host.MouseDown, AddressOf OnMouseDown
        AddHandler host.MouseMove, AddressOf OnMouseMove
        AddHandler host.MouseUp, AddressOf OnMouseUp
        AddHandler host.MouseDoubleClick, AddressOf OnMouseDoubleClick
    End Sub

    ''' <summary>
    ''' With a factor of 2, a stored Z of 5 is projected as 10.
    ''' </summary>
    Private Function Exaggerate(ByVal p As Point3D) As Point3D
        Dim f As Double = hostForm.zExaggeration
        Return New Point3D(p.X, p.Y, p.Z * f)
    End Function

    Private Function DeExaggerate(ByVal p As Point3D) As Point3D
        Dim f As Double = hostForm.zExaggeration
        ' A zero factor returns the point unchanged instead of dividing by zero.
        If f = 0 Then Return p
        Return New Point3D(p.X, p.Y, p.Z / f)
    End Function
    ''' <summary>
    ''' Toggles add mode. Turning it on first hands off to the measurer when distance measurement is
    ''' checked, switches ink off, leaves selection mode and clears entity and label selection.
    ''' </summary>
    Public Sub StartAddMode()
        If isAdding Then
            isAdding = False
            hostForm.addLabelButton.Checked = False
            host.ActionMode = actionType.None
            host.Cursor = Cursors.Default
        Else
            If hostForm.addDistanceMeasurement.Checked Then
                hostForm.measurer.StartMeasure()
            End If
            If hostForm.addInkButton.Checked Then
                hostForm.addInkButton.Checked = False
                hostForm.inkMgr.Disable()
            End If

            If hostForm.MainDesign.ActionMode = actionType.Selection Then
                hostForm.MainDesign.ActionMode = actionType.None
                hostForm.btnSelectMode.BackColor = Color.White

                For Each en As devDept.Eyeshot.Entities.Entity In hostForm.MainDesign.Entities
                    en.Selected = False
                Next

                ' The toolbar buttons are addressed by fixed index, so reordering the toolbar
                ' changes which buttons these lines affect.
                hostForm.MainDesign.ToolBar.Buttons(2).Pushed = False   'select mode
                hostForm.MainDesign.ToolBar.Buttons(4).Pushed = True
            End If
            isAdding = True
            For Each item As LabelItem In labels
                item.isSelected = False
            Next
            host.ActionMode = actionType.SelectVertices
            host.Cursor = Cursors.Cross
        End If
    End Sub
    ''' <summary>
    ''' Ignores any button but the left one. A click on the viewport toolbar cancels add mode.
    ''' Outside add mode a click only refreshes the info label, and in add mode it creates a label
    ''' at the clicked point.
    ''' </summary>
    Private Sub OnMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then
            Return
        End If

        If host.ActiveViewport.ToolBar.Contains(e.Location) Then
            If isAdding Then
                isAdding = False
                hostForm.addLabelButton.Checked = False
                host.Cursor = Cursors.Default
                host.Invalidate()
            End If
            Return
        ElseIf Not isAdding Then
            ShowLabelInfo()
            Return
        End If

        ' Convert mouse click location to WORLD coordinates
        Dim pt As Point3D() = host.ScreenToWorld(New List(Of Point) From {New Point(e.X, e.Y)})

        ' Add mode ends before the point is validated, so an empty hit or a cancelled dialog still
        ' needs a fresh StartAddMode.
        isAdding = False
        hostForm.addLabelButton.Checked = False
        host.Cursor = Cursors.Default

        If pt.Length = 0 Then
            Return
        End If

        Dim firstPt As Point3D = pt(0)
        If firstPt Is Nothing Then
            MessageBox.Show("Invalid point clicked. Please try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        Dim hitPosition As Point3D = firstPt

        ' Snap vertex position
        If SnapToVertex Then
            hitPosition = SnapUtil.SnapToVertex(host, hitPosition)
        End If

        ' Snap edge position
        If SnapToEdge Then
            hitPosition = SnapUtil.SnapToEdge(host, hitPosition)
        End If

        ' Snapping works on the displayed, exaggerated geometry, then the result is converted
        ' back; a clicked Z of 10 with factor 2 is stored as 5.
        hitPosition = DeExaggerate(hitPosition)

        ' Default style for a new label: empty text, the control's font and fixed colours, sizes
        ' and transparency.
        Dim f As New frmLabelStyle("", host.Font, Color.Black, Color.Red, Color.LimeGreen, Color.Black, 1, 5, Color.White, 50)
        If Not f.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            hostForm.MainDesign.ActionMode = actionType.None
        Else

            labels.Add(New LabelItem() With {
           .WorldPos = hitPosition,
           .Text = f.LabelText,
           .LabelFont = f.LabelFont,
           .LabelColour = f.LabelColor,
           .unselectedColour = f.UnselectedColour,
           .selectedColour = f.SelectedColour,
           .lineColour = f.LineColour,
           .lineWidth = f.LineWidth,
           .lineHeight = f.LineHeight,
           .backgroundColour = f.BackgroundColour,
           .backgroundTransparency = f.BackgroundTransparency
        })
            host.ActionMode = actionType.None
            host.Invalidate()
        End If


    End Sub


    ''' <summary>
    ''' Draws infoText in the top-left corner after clearing to white; an empty infoText returns
    ''' before clearing, leaving the previous drawing in place.
    ''' </summary>
    Private Sub OnPanInfoPaint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim infoFont As Font = host.Font

        If String.IsNullOrEmpty(infoText) Then Return

        g.Clear(Color.White)

        Using textBrush As New SolidBrush(Color.Black)
            Dim measureTxt As String = If(infoText = "", friendText, infoText)
            g.DrawString(measureTxt, infoFont, textBrush, 0, 0)
            friendText = ""
        End Using
    End Sub

    ''' <summary>
    ''' If several labels are flagged selected, the last one in the list wins.
    ''' </summary>
    Private Sub ShowLabelInfo()
        Dim selectedLabel As LabelItem = Nothing
        Dim isAnyItemSelected As Boolean = False
        For Each item As LabelItem In labels
            If item.isSelected Then
                isAnyItemSelected = True
                selectedLabel = item
            End If
        Next

        If Not isAnyItemSelected Then
            ' With no label selected, the measurer's text is shown instead; infoText itself is
            ' only cleared when the measurer has nothing either.
            If Not hostForm.measurer.infoText = "" Then
                friendText = hostForm.measurer.infoText
                hostForm.lblMeasureLabelInfo.Text = friendText
            Else
                infoText = ""
                hostForm.lblMeasureLabelInfo.Text = ""
            End If
        Else
            ' For a label "A" at (1.234, 5, -0.5) this gives "A: x = 1.23, y = 5.00, z = -0.50",
            ' in stored unexaggerated units.
            infoText = String.Format("{0}: ", selectedLabel.Text) +
            String.Format("x = {0:F2}, ", selectedLabel.WorldPos.X) +
            String.Format("y = {0:F2}, ", selectedLabel.WorldPos.Y) +
            String.Format("z = {0:F2}", selectedLabel.WorldPos.Z)
            hostForm.lblMeasureLabelInfo.Text = infoText
        End If
    End Sub

    Private Sub OnPaintOverlay(ByVal sender As Object, ByVal e As PaintEventArgs)
    End Sub
    ''' <summary>
    ''' Hit-tests every label by projecting its exaggerated position to the screen. Y is flipped
    ''' against the client height to match mouse coordinates. The nearest-in-order label within 6
    ''' pixels becomes the only selected one and starts a drag.
    ''' </summary>
    Private Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return

        host.Focus()
        dragIdx = -1

        Dim mouseX0 As Integer = e.X
        Dim mouseY0 As Integer = e.Y
        Dim clientH As Integer = host.ClientSize.Height
        ' Compared against squared distance to avoid a square root; a label at screen (100, 400)
        ' in a 500-high control gives ly = 100, and a click at (104, 103) gives 16 + 9 = 25 ≤ 36,
        ' a hit.
        Dim thresholdSquared As Integer = 36 '6*6
        'gets the first item near the click
        For i As Integer = 0 To labels.Count - 1
            Dim screenPt = host.WorldToScreen(Exaggerate(labels(i).WorldPos))
            Dim lx As Double = screenPt.X
            Dim ly As Double = clientH - screenPt.Y

            Dim dx As Double = lx - mouseX0
            Dim dy As Double = ly - mouseY0

            If dx * dx + dy * dy <= thresholdSquared Then
                dragIdx = i
                Exit For
            End If
        Next

        ' A hit selects only that label, and a miss clears every selection, so at most one label
        ' is selected after a press.
        If dragIdx >= 0 Then
            For Each item As LabelItem In labels
                item.isSelected = False
            Next
            labels(dragIdx).isSelected = True
            host.ActionMode = actionType.SelectVertices
            host.Cursor = Cursors.Cross
        Else
            For Each item As LabelItem In labels
                item.isSelected = False
            Next
        End If
        host.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs only while the left button is held after OnMouseDown found a label; the label follows
    ''' the world point under the cursor without snapping.
    ''' </summary>
    Private Sub OnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        If dragIdx < 0 Then Return

        Dim pt As Point3D() = host.ScreenToWorld(New List(Of Point) From {New Point(e.X, e.Y)})

        If pt.Length = 0 Then Return

        Dim firstPt As Point3D = pt(0)

        ' Check if the first element is null
        If firstPt Is Nothing Then
            Return
        End If
        ' Stored de-exaggerated so that the label reprojects under the cursor with the current
        ' factor.
        labels(dragIdx).WorldPos = DeExaggerate(pt(0))
        host.Invalidate()
    End Sub
    ''' <summary>
    ''' Ends the drag but leaves the ActionMode set by OnMouseDown in place.
    ''' </summary>
    Private Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        If dragIdx < 0 Then Return

        dragIdx = -1
        host.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes every selected label, then invalidates, updates and refreshes so the removal shows
    ''' at once.
    ''' </summary>
    Public Sub DeleteSelectedLabel()
        labels.RemoveAll(Function(li) li.isSelected)
        host.Invalidate()
        host.Update()
        host.Refresh()
    End Sub

    ''' <summary>
    ''' Reuses the press hit test, but with a local dragIdx that hides the field, so a double-click
    ''' never changes the drag state. The dialog opens with the label's current style.
    ''' </summary>
    Private Sub OnMouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If isAdding Then Return
        Dim mouseX0 As Integer = e.X
        Dim mouseY0 As Integer = e.Y
        Dim clientH As Integer = host.ClientSize.Height
        Dim thresholdSquared As Integer = 36 '6*6

        Dim dragIdx As Integer = -1

        For i As Integer = 0 To labels.Count - 1
            Dim lw3 = Exaggerate(labels(i).WorldPos)
            Dim screenPt = host.WorldToScreen(lw3)
            Dim lx As Double = screenPt.X
            Dim ly As Double = clientH - screenPt.Y

            Dim dx As Double = lx - mouseX0
            Dim dy As Double = ly - mouseY0

            If dx * dx + dy * dy <= thresholdSquared Then
                dragIdx = i
                Exit For
            End If
        Next

        If dragIdx < 0 Then Return   ' no label clicked

        Dim formerLabel As LabelItem = labels(dragIdx)
        ' The clone keeps the pre-edit values, which the bulk update compares against after the
        ' dialog has changed nothing yet.
        Dim formerLabelClone As LabelItem = formerLabel.Clone()

        Dim f As New frmLabelStyle(formerLabel.Text, formerLabel.LabelFont, formerLabel.LabelColour, formerLabel.unselectedColour, formerLabel.selectedColour, formerLabel.lineColour, formerLabel.lineWidth, formerLabel.lineHeight, formerLabel.backgroundColour, formerLabel.backgroundTransparency)
        f.btnFont.Font = formerLabel.LabelFont
        f.btnFont.Text = formerLabel.LabelFont.Name & " " & formerLabel.LabelFont.Size.ToString("F1") & "pt"

        ' A cancelled dialog leaves every label untouched.
        If Not f.ShowDialog = System.Windows.Forms.DialogResult.OK Then Return

        Dim dr As DialogResult = MessageBox.Show(
            "Do you want to also change all the labels with the same style?",
            "Change All?",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question
        )

        ' Yes copies only the style fields, never the text, to each label that LabelItem.Equals
        ' matches with the pre-edit clone.
        If dr = System.Windows.Forms.DialogResult.Yes Then
            For Each label As LabelItem In labels
                If label.Equals(formerLabelClone) Then
                    label.LabelFont = f.LabelFont
                    label.LabelColour = f.LabelColor
                    label.unselectedColour = f.UnselectedColour
                    label.selectedColour = f.SelectedColour
                    label.lineColour = f.LineColour
                    label.lineWidth = f.LineWidth
                    label.lineHeight = f.LineHeight
                    label.backgroundColour = f.BackgroundColour
                    label.backgroundTransparency = f.BackgroundTransparency
                End If
            Next
        End If


        ' update label text and style
        formerLabel.Text = f.LabelText
        ' Only the double-clicked label receives the new text along with the style.
        formerLabel.LabelFont = f.LabelFont
        formerLabel.LabelColour = f.LabelColor
        formerLabel.unselectedColour = f.UnselectedColour
        formerLabel.selectedColour = f.SelectedColour
        formerLabel.lineColour = f.LineColour
        formerLabel.lineWidth = f.LineWidth
        formerLabel.lineHeight = f.LineHeight
        formerLabel.backgroundColour = f.BackgroundColour
        formerLabel.backgroundTransparency = f.BackgroundTransparency

        host.Invalidate()
        Return

    End Sub

    ''' <summary>
    ''' Flips the shared flag and sets Visible on each existing label. The toggle button's caption,
    ''' tooltip and image are swapped, and Image.FromFile throws if the image file is missing under
    ''' Settings.RESOURCE_PATH.
    ''' </summary>
    Public Sub ToggleLabelsVisibility()
        isVisible = Not isVisible
        If isVisible Then
            hostForm.toggleLabelVisibility.Text = "Label ON"
            hostForm.toggleLabelVisibility.ToolTip = "All labels are now displayed."
            hostForm.toggleLabelVisibility.Image = Image.FromFile(Settings.RESOURCE_PATH + "OnButtonMVS.png")

            For Each label As LabelItem In labels
                label.Visible = True
            Next
        Else
            hostForm.toggleLabelVisibility.Text = "Label OFF"
            hostForm.toggleLabelVisibility.ToolTip = "All labels are now hided."
            hostForm.toggleLabelVisibility.Image = Image.FromFile(Settings.RESOURCE_PATH + "OffButtonMVS.png")

            For Each label As LabelItem In labels
                label.Visible = False
            Next
        End If

        ' Invalidate, then Update and Refresh force the repaint to happen immediately rather than
        ' on the next idle paint.
        host.Invalidate()
        host.Update()
        host.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the live list itself, so callers that add or remove items change what this manager
    ''' hit-tests and edits.
    ''' </summary>
    Public Function GetLabels() As List(Of LabelItem)
        Return labels
    End Function

    ''' <summary>
    ''' Only invalidates, so the repaint is deferred, unlike the forced repaint in
    ''' ToggleLabelsVisibility.
    ''' </summary>
    Public Sub Refresh()
        host.Invalidate()
    End Sub

End Class
