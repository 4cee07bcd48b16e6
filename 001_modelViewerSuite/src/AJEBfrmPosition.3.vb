' The form's horizontal and vertical reference settings are copied into its controls, and the user
' can fill those controls by picking objects in the drawing. loadPositionIntoForm reads
' curPosition into the panel controls of each reference type and then calls changeDisplay.
' changeDisplay shows only the panel that matches the text of each reference combo, and the two
' reference-combo handlers call it again whenever the user changes a type. The option strings
' added in populateCombos, set in loadPositionIntoForm and tested in changeDisplay must stay
' identical for a panel to appear. Every pick handler hides the form while the user works in the
' drawing and shows it again afterwards. Cancel sets isCancelled before closing, while Apply
' closes and leaves that flag as it was.
Imports devDept.Geometry
Imports ardLibraries
Imports modelViewerSuite.BELVETECEnums

Partial Public Class AJEBfrmPosition
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each reference type has its own If block rather than ElseIf, but a position has only one
    ''' positionType and one elevationType, so at most one horizontal block and one vertical block
    ''' runs. Numeric fields are written straight into Text and rely on Visual Basic's implicit
    ''' conversion to String. A Nothing horizontal or vertical part leaves its controls as
    ''' populateCombos left them.
    ''' </summary>
    Private Sub loadPositionIntoForm()


        ' With no horizontal part, the horizontal combo keeps its initial text and no horizontal
        ' panel field is filled.
        If curPosition.horizontal IsNot Nothing Then
            If curPosition.horizontal.positionType = positionReferenceType.staticXY Then
                cboHoriozontalReference.Text = "Specify location"
                txtX.Text = curPosition.horizontal.pointLocation.X
                txtY.Text = curPosition.horizontal.pointLocation.Y
                ' For a static XY location, referenceAlignment is the alignment used for rotation,
                ' so it goes to cboAlignmentRotation rather than to an alignment panel.
                cboAlignmentRotation.Text = curPosition.horizontal.referenceAlignment
                txtPnl1AddedAngle.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If
            If curPosition.horizontal.positionType = positionReferenceType.fromAlignment Then
                cboHoriozontalReference.Text = "Reference alignment"
                cboPnl2Alignment1.Text = curPosition.horizontal.referenceAlignment
                cboPnl2Chainage1.Text = curPosition.horizontal.chainage
                ' This type shows the offset field, whereas the two-alignment and string-code
                ' types below show addedOffset, so each panel's offset box is tied to a different
                ' property.
                txtPnl2Offset1.Text = curPosition.horizontal.offset
                txtPnl2AddedAngle1.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If
            If curPosition.horizontal.positionType = positionReferenceType.fromTwoAlignments Then
                cboHoriozontalReference.Text = "Reference midway two alignments"
                cboPnl3Alignment1.Text = curPosition.horizontal.referenceAlignment
                ' referenceAlignment2 is filled only for the midway type, where the position lies
                ' between the two named alignments.
                cboPnl3Alignment2.Text = curPosition.horizontal.referenceAlignment2
                cboPnl3Chainage1.Text = curPosition.horizontal.chainage
                ' Only the chainage on the first alignment is stored for the midway case; there is
                ' no second chainage field.
                txtPnl3Offset1.Text = curPosition.horizontal.addedOffset
                txtPnl3AddedAngle1.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If
            If curPosition.horizontal.positionType = positionReferenceType.fromStringCode Then
                cboHoriozontalReference.Text = "Reference string (code)"
                cboPnl4String1.Text = curPosition.horizontal.referenceString
                cboPnl4Code1.Text = curPosition.horizontal.referenceCode
                cboPnl4Chainage1.Text = curPosition.horizontal.chainage
                txtPnl4Offset1.Text = curPosition.horizontal.addedOffset
                txtPnl4AddedAngle1.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If

            If curPosition.horizontal.positionType = positionReferenceType.fromTwoStringCodes Then
                cboHoriozontalReference.Text = "Reference string (midway two codes)"
                cboPnl5String1.Text = curPosition.horizontal.referenceString
                cboPnl5Code1.Text = curPosition.horizontal.referenceCode
                ' referenceCode2 is the second code of the midway-two-codes type; referenceString
                ' names the single string that carries both codes.
                cboPnl5Code2.Text = curPosition.horizontal.referenceCode2
                cboPnl5Chainage1.Text = curPosition.horizontal.chainage
                txtPnl5Offset1.Text = curPosition.horizontal.addedOffset
                txtPnl5AddedAngle1.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If

            If curPosition.horizontal.positionType = positionReferenceType.fromPolyline2d Then
                cboHoriozontalReference.Text = "Reference 2d polyline"
                ' The handle is shown as stored, with no check that a polyline with that handle
                ' still exists.
                pnlPolyline2DtxtPolyline.Text = curPosition.horizontal.referencePolylineHandle
                pnlPolyline2DtxtChainage.Text = curPosition.horizontal.chainage
                pnlPolyline2DtxtOffset.Text = curPosition.horizontal.offset
                pnlPolyline2DtxtAddedAngle.Text = curPosition.horizontal.addedRotation
                ' The vertex is written after the chainage, and writing it raises
                ' pnlPolyline2DtxtVertex_TextChanged. A numeric vertex such as "3" therefore
                ' leaves the loaded chainage visible but disabled.
                pnlPolyline2DtxtVertex.Text = curPosition.horizontal.vertex
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If

            If curPosition.horizontal.positionType = positionReferenceType.fromPolyline3d Then
                cboHoriozontalReference.Text = "Reference 3d polyline"
                pnlPolyline3DtxtPolyline.Text = curPosition.horizontal.referencePolylineHandle
                pnlPolyline3DtxtChainage.Text = curPosition.horizontal.chainage
                ' Same order for the 3d panel: a numeric vertex disables the chainage box that was
                ' just filled.
                pnlPolyline3DtxtVertex.Text = curPosition.horizontal.vertex
                pnlPolyline3DtxtAddedAngle.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation
            End If

            If curPosition.horizontal.positionType = positionReferenceType.fromCOGOPoint Then
                cboHoriozontalReference.Text = "Reference Cogo Point"
                ' The stored GUID is written first and then replaced below by the looked-up
                ' point's GUID or by "Not found".
                txtCogoPointH.Text = curPosition.horizontal.referenceCogoPointGUID
                txtCogoPointHAddedAngle.Text = curPosition.horizontal.addedRotation
                chkHDynamicReference.Checked = curPosition.horizontal.dynamicReference
                chkUseAlignmentRotation.Checked = curPosition.horizontal.useAlignmentRotation

                ' The point is looked up from the stored GUID so its point number can be shown. A
                ' Nothing result is handled below.
                Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curPosition.horizontal.referenceCogoPointGUID)

                If curPoint IsNot Nothing Then
                    txtCogoPointH.Text = curPoint.GUID
                    lblCogoPointNumberH.Text = "Point Number: " & curPoint.pointNumber
                Else
                    ' When the lookup fails, "Not found" replaces the stored GUID in the text box
                    ' and the point-number label keeps its previous text.
                    txtCogoPointH.Text = "Not found"
                End If
            End If

        End If

        ' The vertical part is loaded on its own, so a position can have a horizontal part, a
        ' vertical part, both or neither.
        If curPosition.vertical IsNot Nothing Then
            If curPosition.vertical.elevationType = elevationReferenceType.staticZ Then
                cboVerticalReference.Text = "Specify elevation"
                txtElevation.Text = curPosition.vertical.elevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
            End If
            If curPosition.vertical.elevationType = elevationReferenceType.fromSurface Then
                cboVerticalReference.Text = "Reference surface"
                ' An empty surface name skips both the surface and the added-level combos, so the
                ' added elevation is not shown either, even if it is set.
                If Not curPosition.vertical.referenceSurface = "" Then
                    cboPnl6Surface1.Text = curPosition.vertical.referenceSurface
                    cboPnl6AddedLevel1.Text = curPosition.vertical.addedElevation
                End If
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
            End If
            If curPosition.vertical.elevationType = elevationReferenceType.fromString Then
                cboVerticalReference.Text = "Reference string (C.L.)"
                cboPnl7String1.Text = curPosition.vertical.referenceString
                cboPnl7AddedLevel1.Text = curPosition.vertical.addedElevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
                txtPnl7Slope1.Text = curPosition.vertical.slope
            End If
            If curPosition.vertical.elevationType = elevationReferenceType.fromStringCode Then
                cboVerticalReference.Text = "Reference string (code)"
                cboPnl8String1.Text = curPosition.vertical.referenceString
                cboPnl8Code1.Text = curPosition.vertical.referenceCode
                cboPnl8AddedLevel1.Text = curPosition.vertical.addedElevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
                txtPnl8Slope1.Text = curPosition.vertical.slope
            End If
            ' The fromDesignXSect type is offered to the user as "Reference string (interpolate)",
            ' so this text, not the enum name, is what changeDisplay matches.
            If curPosition.vertical.elevationType = elevationReferenceType.fromDesignXSect Then
                cboVerticalReference.Text = "Reference string (interpolate)"
                cboPnl9String1.Text = curPosition.vertical.referenceString
                cboPnl9AddedLevel1.Text = curPosition.vertical.addedElevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
                txtPnl9Slope1.Text = curPosition.vertical.slope
            End If

            If curPosition.vertical.elevationType = elevationReferenceType.fromPolyline2d Then
                cboVerticalReference.Text = "Reference 2d polyline"
                txtPolyline2DtxtPolylineV.Text = curPosition.vertical.referencePolylineHandle
                txtPolyline2DAddedLevel.Text = curPosition.vertical.addedElevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
                txtPolyline2DSlope.Text = curPosition.vertical.slope
            End If

            If curPosition.vertical.elevationType = elevationReferenceType.fromPolyline3d Then
                cboVerticalReference.Text = "Reference 3d polyline"
                txtPolyline3DtxtPolylineV.Text = curPosition.vertical.referencePolylineHandle
                txtPolyline3DAddedLevel.Text = curPosition.vertical.addedElevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
                txtPolyline3DSlope.Text = curPosition.vertical.slope
            End If

            If curPosition.vertical.elevationType = elevationReferenceType.fromCOGOPoint Then
                cboVerticalReference.Text = "Reference Cogo Point"

                ' Unlike the horizontal case, the stored GUID is never written before the lookup,
                ' so a missing point shows only "Not found".
                Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curPosition.vertical.referenceCogoPointGUID)

                If curPoint IsNot Nothing Then
                    txtCogoPointV.Text = curPoint.GUID
                    lblCogoPointNumberV.Text = "Point Number: " & curPoint.pointNumber
                Else
                    txtCogoPointV.Text = "Not found"
                End If

                txtCogoPointAddedLevel.Text = curPosition.vertical.addedElevation
                chkVdynamicReference.Checked = curPosition.vertical.dynamicReference
                txtCogoPointSlope.Text = curPosition.vertical.slope
            End If
        End If

        ' This call must come after both combo texts are set, because changeDisplay picks the
        ' panels from those texts. It returns at once while formLoading is True.
        changeDisplay()

    End Sub

#Region "Methods relating to Horizontal"
    ''' <summary>
    ''' The form is hidden so the drawing can take the pick. The picked X and Y go straight into the
    ''' static-location boxes.
    ''' </summary>
    Private Sub btnPnl1Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl1Pick1.Click

        Dim TempPoint2d As Point2D

        Me.Hide()
        TempPoint2d = BELVETECUtilities.pickPoint("Select point: ")
        txtX.Text = TempPoint2d.X
        txtY.Text = TempPoint2d.Y

        Me.Show()

    End Sub
    ''' <summary>
    ''' The alignment closest to the picked point is found, and only its name is used. The offset
    ''' returned through the last argument is discarded.
    ''' </summary>
    Private Sub btnPnl2Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl2Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select Alignment: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl2Alignment1.Text = closestAlignmentName

        Me.Show()

    End Sub
    Private Sub btnPnl2Pick2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl2Pick2.Click

        Me.Hide()
        ' The chainage is picked along whatever alignment name the combo holds at that moment, so
        ' the alignment should be chosen before this button is used.
        cboPnl2Chainage1.Text = BELVETECUtilities.pickChainage(cboPnl2Alignment1.Text)
        Me.Show()

    End Sub
    Private Sub btnPnl2Pick3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl2Pick3.Click

        Me.Hide()
        ' The picked offset is rounded to two decimals by FormatNumber, for example 3.456 becomes
        ' "3.46". Digit grouping follows regional settings, so 1234.5 may show as "1,234.50".
        txtPnl2Offset1.Text = FormatNumber(BELVETECUtilities.pickOffset(cboPnl2Alignment1.Text, "Select offset:"), 2)
        Me.Show()

    End Sub
    ''' <summary>
    ''' This picks the first of the two alignments for the midway type, in the same way as the
    ''' single-alignment pick.
    ''' </summary>
    Private Sub btnPnl3Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl3Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select Alignment: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl3Alignment1.Text = closestAlignmentName

        Me.Show()

    End Sub
    ''' <summary>
    ''' This picks the second alignment for the midway type and writes cboPnl3Alignment2.
    ''' </summary>
    Private Sub btnPnl3Pick2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl3Pick2.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select Alignment: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl3Alignment2.Text = closestAlignmentName

        Me.Show()

    End Sub
    Private Sub btnPnl3Pick3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl3Pick3.Click

        Me.Hide()
        ' The chainage is measured along the first alignment only, matching the single chainage
        ' stored for this type.
        cboPnl3Chainage1.Text = BELVETECUtilities.pickChainage(cboPnl3Alignment1.Text)
        Me.Show()

    End Sub
    ''' <summary>
    ''' The string is chosen with the same closest-alignment search used for alignments; the found
    ''' name goes into the string combo.
    ''' </summary>
    Private Sub btnPnl4Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl4Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select String: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl4String1.Text = closestAlignmentName

        Me.Show()

    End Sub
    ''' <summary>
    ''' Button13 is the chainage pick of the string-code panel and measures along the string named
    ''' in cboPnl4String1.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        Me.Hide()
        cboPnl4Chainage1.Text = BELVETECUtilities.pickChainage(cboPnl4String1.Text)
        Me.Show()

    End Sub
    ''' <summary>
    ''' String pick for the midway-two-codes panel, using the same closest-alignment search.
    ''' </summary>
    Private Sub btnPnl5Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl5Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select String: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl5String1.Text = closestAlignmentName

        Me.Show()

    End Sub
    ''' <summary>
    ''' The chainage for the midway-two-codes type is measured along its single string.
    ''' </summary>
    Private Sub btnPnl5Pick4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl5Pick4.Click

        Me.Hide()
        cboPnl5Chainage1.Text = BELVETECUtilities.pickChainage(cboPnl5String1.Text)
        Me.Show()

    End Sub

#End Region

#Region "Methods relating to Vertical"

    ''' <summary>
    ''' The vertical string pickers use the same closest-alignment search as the horizontal ones;
    ''' each writes only its own panel's string combo.
    ''' </summary>
    Private Sub btnPnl7Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl7Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select String: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl7String1.Text = closestAlignmentName

        Me.Show()

    End Sub
    Private Sub btnPnl8Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl8Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select String: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl8String1.Text = closestAlignmentName

        Me.Show()

    End Sub
    Private Sub btnPnl9Pick1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPnl9Pick1.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select String: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboPnl9String1.Text = closestAlignmentName

        Me.Show()

    End Sub

#End Region

    ''' <summary>
    ''' On load, the button images are rescaled and evaluateForm is called for the form.
    ''' </summary>
    Private Sub AJEBfrmPosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call AJEBDPIScaling.RescaleButtonImages(Me)
        modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Horizontal and vertical panels are switched independently. Each matching branch first hides
    ''' every panel of its group and then shows one, so exactly one panel per group is visible. Text
    ''' that matches no option leaves that group's panels as they were. Labels such as "Reference
    ''' string (code)" appear in both combos, but each one is tested only against its own combo.
    ''' </summary>
    Private Sub changeDisplay()

        ' While formLoading is True no panel is switched, so combo changes made during setup do
        ' not flicker panels.
        If formLoading Then Exit Sub

        If cboHoriozontalReference.Text = "Specify location" Then
            allPanelsHVisibleOff()
            pnlSinglePoint.Visible = True
        End If

        If cboHoriozontalReference.Text = "Reference alignment" Then
            allPanelsHVisibleOff()
            pnlAlignmentOffset.Visible = True
        End If

        If cboHoriozontalReference.Text = "Reference midway two alignments" Then
            allPanelsHVisibleOff()
            pnlTwoAlignments.Visible = True
        End If

        If cboHoriozontalReference.Text = "Reference string (code)" Then
            allPanelsHVisibleOff()
            pnlFromStringCode.Visible = True
        End If

        If cboHoriozontalReference.Text = "Reference string (midway two codes)" Then
            allPanelsHVisibleOff()
            pnlFromTwoStringCodes.Visible = True
        End If

        If cboHoriozontalReference.Text = "Reference 2d polyline" Then
            allPanelsHVisibleOff()
            pnlPolyline2D.Visible = True
        End If

        If cboHoriozontalReference.Text = "Reference 3d polyline" Then
            allPanelsHVisibleOff()
            pnlPolyline3D.Visible = True

        End If

        If cboHoriozontalReference.Text = "Reference Cogo Point" Then
            allPanelsHVisibleOff()
            pnlCogoPointH.Visible = True
        End If

        If cboVerticalReference.Text = "Specify elevation" Then
            allPanelsVVisibleOff()
            pnlStaticElevation.Visible = True
        End If

        If cboVerticalReference.Text = "Reference surface" Then
            allPanelsVVisibleOff()
            pnlFromSurface.Visible = True
        End If

        If cboVerticalReference.Text = "Reference string (C.L.)" Then
            allPanelsVVisibleOff()
            pnlFromStringCL.Visible = True
        End If

        If cboVerticalReference.Text = "Reference string (code)" Then
            allPanelsVVisibleOff()
            pnlElevationFromStringCode.Visible = True
        End If

        If cboVerticalReference.Text = "Reference string (interpolate)" Then
            allPanelsVVisibleOff()
            pnlElevationFromXSect.Visible = True
        End If

        If cboVerticalReference.Text = "Reference 2d polyline" Then
            allPanelsVVisibleOff()
            pnlPolyline2DV.Visible = True
        End If

        If cboVerticalReference.Text = "Reference 3d polyline" Then
            allPanelsVVisibleOff()
            pnlPolyline3DV.Visible = True
        End If

        If cboVerticalReference.Text = "Reference Cogo Point" Then
            allPanelsVVisibleOff()
            pnlCogoPointV.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Every horizontal panel must be listed here; a panel left out would stay visible next to the
    ''' newly selected one.
    ''' </summary>
    Private Sub allPanelsHVisibleOff()

        pnlSinglePoint.Visible = False
        pnlAlignmentOffset.Visible = False
        pnlTwoAlignments.Visible = False
        pnlFromStringCode.Visible = False
        pnlFromTwoStringCodes.Visible = False
        pnlPolyline2D.Visible = False
        pnlPolyline3D.Visible = False
        pnlCogoPointH.Visible = False

    End Sub
    ''' <summary>
    ''' Same rule for the vertical panels: changeDisplay relies on this list to hide all but one.
    ''' </summary>
    Private Sub allPanelsVVisibleOff()

        pnlFromSurface.Visible = False
        pnlFromStringCL.Visible = False
        pnlElevationFromStringCode.Visible = False
        pnlElevationFromXSect.Visible = False
        pnlStaticElevation.Visible = False
        pnlPolyline2DV.Visible = False
        pnlPolyline3DV.Visible = False
        pnlCogoPointV.Visible = False

    End Sub


    ''' <summary>
    ''' In group mode, "Specify location" and "Reference Cogo Point" are left out of the horizontal
    ''' options. With surfaceOnlyReference set, "Reference surface" is the only vertical option.
    ''' Options must be added with exactly the strings that changeDisplay tests.
    ''' </summary>
    Private Sub populateCombos()

        If groupMode = False Then
            cboHoriozontalReference.Items.Add("Specify location")
        End If
        cboHoriozontalReference.Items.Add("Reference alignment")
        cboHoriozontalReference.Items.Add("Reference midway two alignments")
        cboHoriozontalReference.Items.Add("Reference string (code)")
        cboHoriozontalReference.Items.Add("Reference string (midway two codes)")
        cboHoriozontalReference.Items.Add("Reference 2d polyline")
        cboHoriozontalReference.Items.Add("Reference 3d polyline")

        If groupMode = False Then
            cboHoriozontalReference.Items.Add("Reference Cogo Point")
        End If
        cboVerticalReference.Items.Add("Reference surface")

        If Not surfaceOnlyReference Then
            cboVerticalReference.Items.Add("Specify elevation")
            cboVerticalReference.Items.Add("Reference string (C.L.)")
            cboVerticalReference.Items.Add("Reference string (code)")
            cboVerticalReference.Items.Add("Reference string (interpolate)")
            cboVerticalReference.Items.Add("Reference 2d polyline")
            cboVerticalReference.Items.Add("Reference 3d polyline")
            cboVerticalReference.Items.Add("Reference Cogo Point")
            ' The default vertical text is set only when the full list is offered. In surface-only
            ' mode the combo text is not set here.
            cboVerticalReference.Text = "Reference surface"
        End If

        ' Each panel's combo gets its own list of alignments, strings, codes or surfaces.
        ' cboAlignmentRotation is the only alignment combo filled with True as the second
        ' argument.
        BELVETECUtilities.PopulateAlignmentListCombo(cboPnl2Alignment1, False)
        BELVETECUtilities.PopulateAlignmentListCombo(cboPnl3Alignment1, False)
        BELVETECUtilities.PopulateAlignmentListCombo(cboPnl3Alignment2, False)
        BELVETECUtilities.PopulateAlignmentListCombo(cboAlignmentRotation, True)
        BELVETECUtilities.PopulateStringListCombo(cboPnl4String1, False)
        BELVETECUtilities.PopulateStringListCombo(cboPnl5String1, False)
        BELVETECUtilities.PopulateStringListCombo(cboPnl7String1, False)
        BELVETECUtilities.PopulateStringListCombo(cboPnl8String1, False)
        BELVETECUtilities.PopulateStringListCombo(cboPnl9String1, False)
        BELVETECUtilities.PopulateCodeListCombo(cboPnl4Code1)
        BELVETECUtilities.PopulateCodeListCombo(cboPnl5Code1)
        BELVETECUtilities.PopulateCodeListCombo(cboPnl5Code2)
        BELVETECUtilities.PopulateCodeListCombo(cboPnl8Code1)
        BELVETECUtilities.PopulateSurfaceListCombo(cboPnl6Surface1, False)

    End Sub


    ''' <summary>
    ''' A change of horizontal type swaps the visible horizontal panel. The vertical combo is
    ''' re-tested as well, which leaves its panel as it was.
    ''' </summary>
    Private Sub cboHoriozontalReference_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHoriozontalReference.SelectedIndexChanged

        Call changeDisplay()

    End Sub
    ''' <summary>
    ''' A change of vertical type swaps the visible vertical panel through the same routine.
    ''' </summary>
    Private Sub cboVerticalReference_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVerticalReference.SelectedIndexChanged

        Call changeDisplay()

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtElevation.TextChanged

    End Sub

    ''' <summary>
    ''' isCancelled is set before closing, so a Cancel close can be told apart from an Apply close.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        isCancelled = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Apply closes the form and leaves isCancelled unchanged.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' This fills the rotation alignment of the static-location panel from the alignment closest to
    ''' the pick.
    ''' </summary>
    Private Sub btnPnl1Pick2_Click(sender As Object, e As EventArgs) Handles btnPnl1Pick2.Click

        Dim closestAlignmentName As String
        Dim offset As Double

        Me.Hide()

        Dim cursorPos As Point2D = BELVETECUtilities.pickPoint("Select Alignment: ")

        BELVETECUtilities.returnClosestAlignment(cursorPos.X, cursorPos.Y, False, closestAlignmentName, offset)
        cboAlignmentRotation.Text = closestAlignmentName

        Me.Show()

    End Sub

    Private Sub Label49_Click(sender As Object, e As EventArgs) Handles Label49.Click

    End Sub

    Private Sub txtPnl1AddedAngle_TextChanged(sender As Object, e As EventArgs) Handles txtPnl1AddedAngle.TextChanged

    End Sub

    Private Sub cboPnl9AddedLevel1_TextChanged(sender As Object, e As EventArgs) Handles cboPnl9AddedLevel1.TextChanged

    End Sub

    Private Sub txtX_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub cboPnl9String1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPnl9String1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The 2d horizontal polyline is selected here through its own transaction. The 3d and vertical
    ''' polyline buttons use pickPolylineHandle instead.
    ''' </summary>
    Private Sub pnlPolyline2DbtnSelectPoly_Click(sender As Object, e As EventArgs) Handles pnlPolyline2DbtnSelectPoly.Click

        Me.Hide()

        Dim polyUtils As New BELVETECPolylineUtils(False)

        Try
            polyUtils.selectPolylineFromDrawing("Select Polyline:")

            ' The AutoCAD handle's text form is stored, and pickOnPolyline later passes that same
            ' text back to look up the polyline.
            pnlPolyline2DtxtPolyline.Text = polyUtils.returnCurrentPolyline2d.Handle.ToString

            polyUtils.closeTransaction(False)
        Catch ex As Exception
            ' Any failure in selecting the polyline clears the handle box, and the transaction is
            ' still closed before the form reappears.
            pnlPolyline2DtxtPolyline.Text = ""
            polyUtils.closeTransaction(False)
        End Try

        Me.Show()

    End Sub

#Region "Methods relating to polylines and COGO points"
    ''' <summary>
    ''' Picks a point in the drawing and measures it against the polyline whose handle is in the
    ''' text box: chainage and offset (2d), chainage (3d) or the nearest vertex index. An unknown
    ''' handle or a cancelled pick leaves the text boxes as they were.
    ''' </summary>
    Private Sub pickOnPolyline(handle As String, is3D As Boolean, txtChainage As TextBox, txtOffset As TextBox, txtVertex As TextBox)
        Me.Hide()
        ' The polyline helper is closed after the Try block, so its transaction is closed whether
        ' or not the pick or lookup throws.
        Dim polyUtils As New BELVETECPolylineUtils(False)
        Try
            Dim found As Boolean = False
            Dim pick As Point2D = BELVETECUtilities.pickPoint("Select point on polyline: ")
            ' The drawing pick is converted to the BELVETECGeom point type that the vertex and
            ' chainage helpers take.
            Dim curPoint As New BELVETECGeom.point(pick.X, pick.Y)
            ' Both values start at 0. The 3d branch never sets offset, so a 3d call leaves it at
            ' 0, and no 3d caller passes an offset box.
            Dim chainage As Double = 0
            Dim offset As Double = 0
            If is3D Then
                Dim curPoly As Autodesk.AutoCAD.DatabaseServices.Polyline3d = polyUtils.returnPolyLine3DFromHandle(handle, True, found)
                If found Then
                    ' The vertex is written as soon as the polyline is found, before the chainage
                    ' is computed. An exception in the chainage step therefore still leaves the
                    ' new vertex in place.
                    If txtVertex IsNot Nothing Then txtVertex.Text = polyUtils.returnClosestVertex3DPoly(curPoly, curPoint)
                    polyUtils.returnChainage3DPolyline(curPoly, curPoint, chainage)
                End If
            Else
                Dim curPoly As Autodesk.AutoCAD.DatabaseServices.Polyline = polyUtils.returnPolyLineFromHandle(handle, True, found)
                If found Then
                    If txtVertex IsNot Nothing Then txtVertex.Text = polyUtils.returnClosestVertex(curPoly, curPoint)
                    polyUtils.returnChainageOffset(curPoly, curPoint, chainage, offset)
                End If
            End If
            ' The found flag keeps an unknown handle from writing the initial 0 values into the
            ' boxes. A Nothing text box means the caller did not ask for that value.
            If found And txtChainage IsNot Nothing Then txtChainage.Text = chainage
            If found And txtOffset IsNot Nothing Then txtOffset.Text = offset
        Catch ex As Exception
        End Try
        polyUtils.closeTransaction(False)
        Me.Show()
    End Sub

    ''' <summary>
    ''' The transaction is closed before the form is shown again, so a handle is returned with
    ''' nothing left open.
    ''' </summary>
    Private Function pickPolylineHandle() As String
        Me.Hide()
        Dim polyUtils As New BELVETECPolylineUtils(False)
        Dim handle As String = polyUtils.selectPolylineHandleFromDrawing("Select Polyline:")
        polyUtils.closeTransaction(False)
        Me.Show()
        ' A Nothing handle becomes an empty string, so the handle text box is cleared rather than
        ' given Nothing.
        Return If(handle, "")
    End Function

    ''' <summary>
    ''' Stores the picked COGO point's GUID, which is what loadPositionIntoForm and the position
    ''' read back; the label shows its number.
    ''' </summary>
    Private Sub pickCogoPoint(txtGUID As TextBox, lblNumber As Label)
        Me.Hide()
        Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointUtilities.selectCOGOPoint("Select COGO point:")
        ' If the selection returns Nothing, both the GUID box and the number label keep their
        ' previous values.
        If curPoint IsNot Nothing Then
            txtGUID.Text = curPoint.GUID
            lblNumber.Text = "Point Number: " & curPoint.pointNumber
        End If
        Me.Show()
    End Sub

    ''' <summary>
    ''' The 3d horizontal polyline's handle is stored. Chainage and vertex picks on that panel then
    ''' use this text.
    ''' </summary>
    Private Sub pnlPolyline3DbtnSelectPoly_Click(sender As Object, e As EventArgs) Handles pnlPolyline3DbtnSelectPoly.Click
        pnlPolyline3DtxtPolyline.Text = pickPolylineHandle()
    End Sub
    ''' <summary>
    ''' This sets the 2d polyline handle for the vertical reference.
    ''' </summary>
    Private Sub pnlPolyline2DbtnSelectPolyV_Click(sender As Object, e As EventArgs) Handles pnlPolyline2DbtnSelectPolyV.Click
        txtPolyline2DtxtPolylineV.Text = pickPolylineHandle()
    End Sub
    ''' <summary>
    ''' Button1 sets the 3d polyline handle for the vertical reference.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        txtPolyline3DtxtPolylineV.Text = pickPolylineHandle()
    End Sub
    Private Sub pnlPolyline2DbtnSelChainage_Click(sender As Object, e As EventArgs) Handles pnlPolyline2DbtnSelChainage.Click
        ' Only the chainage box is passed, so this pick writes the chainage and nothing else.
        pickOnPolyline(pnlPolyline2DtxtPolyline.Text, False, pnlPolyline2DtxtChainage, Nothing, Nothing)
    End Sub
    Private Sub pnlPolyline2DbtnSelOffset_Click(sender As Object, e As EventArgs) Handles pnlPolyline2DbtnSelOffset.Click
        ' Only the offset box is passed, so the pick leaves the chainage and vertex as they are.
        pickOnPolyline(pnlPolyline2DtxtPolyline.Text, False, Nothing, pnlPolyline2DtxtOffset, Nothing)
    End Sub
    Private Sub pnlPolyline2DbtnSelVertex_Click(sender As Object, e As EventArgs) Handles pnlPolyline2DbtnSelVertex.Click
        ' Only the vertex box is passed. Its new text then enables or disables the chainage input
        ' through the vertex TextChanged handler.
        pickOnPolyline(pnlPolyline2DtxtPolyline.Text, False, Nothing, Nothing, pnlPolyline2DtxtVertex)
    End Sub
    Private Sub pnlPolyline3DbtnSelChainage_Click(sender As Object, e As EventArgs) Handles pnlPolyline3DbtnSelChainage.Click
        ' The 3d panel has no offset box, so only chainage or vertex can be picked on it.
        pickOnPolyline(pnlPolyline3DtxtPolyline.Text, True, pnlPolyline3DtxtChainage, Nothing, Nothing)
    End Sub
    Private Sub pnlPolyline3DbtnSelVertex_Click(sender As Object, e As EventArgs) Handles pnlPolyline3DbtnSelVertex.Click
        pickOnPolyline(pnlPolyline3DtxtPolyline.Text, True, Nothing, Nothing, pnlPolyline3DtxtVertex)
    End Sub
    ''' <summary>
    ''' The horizontal and vertical COGO panels share pickCogoPoint and differ only in the text box
    ''' and label they fill.
    ''' </summary>
    Private Sub btnSelCogoPointH_Click(sender As Object, e As EventArgs) Handles btnSelCogoPointH.Click
        pickCogoPoint(txtCogoPointH, lblCogoPointNumberH)
    End Sub
    Private Sub btnSelCogoPointV_Click(sender As Object, e As EventArgs) Handles btnSelCogoPointV.Click
        pickCogoPoint(txtCogoPointV, lblCogoPointNumberV)
    End Sub

    ''' <summary>
    ''' A numeric vertex places the position at that vertex and the chainage is then not used
    ''' (BELVETECHorizontalReference), so the chainage input is only open without one.
    ''' </summary>
    Private Sub pnlPolyline2DtxtVertex_TextChanged(sender As Object, e As EventArgs) Handles pnlPolyline2DtxtVertex.TextChanged
        ' IsNumeric("") is False, so an empty vertex keeps the chainage enabled. "3" disables it,
        ' and a non-number such as "a" leaves it enabled.
        pnlPolyline2DtxtChainage.Enabled = Not IsNumeric(pnlPolyline2DtxtVertex.Text)
        pnlPolyline2DbtnSelChainage.Enabled = pnlPolyline2DtxtChainage.Enabled
    End Sub
    Private Sub pnlPolyline3DtxtVertex_TextChanged(sender As Object, e As EventArgs) Handles pnlPolyline3DtxtVertex.TextChanged
        ' The 3d panel follows the same rule, so "2" disables its chainage box and pick button.
        pnlPolyline3DtxtChainage.Enabled = Not IsNumeric(pnlPolyline3DtxtVertex.Text)
        pnlPolyline3DbtnSelChainage.Enabled = pnlPolyline3DtxtChainage.Enabled
    End Sub
#End Region

End Class
