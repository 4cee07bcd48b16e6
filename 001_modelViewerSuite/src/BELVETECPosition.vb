' Holds an actor's position as a pair of references, one horizontal and one vertical, and moves
' that pair between the position dialog, live recalculation and two saved forms. setupFromForm
' builds new reference objects from the dialog's choices. It then updates the horizontal reference
' first and hands its point to the vertical reference, which works from that plan position.
' updateReference repeats the same horizontal-then-vertical order, but only for references flagged
' as dynamic. The return functions read the stored results, recalculating first unless told not
' to. Saving uses either a line-per-field stream, written in the current layout and read by
' version-specific readers, or one pipe-delimited string kept in the drawing.
Imports ardLibraries.BELVETECGeom

''' <summary>
''' Represents a position for the actor, combination of horizontal reference and a vertical reference
''' </summary>
''' <remarks></remarks>
Public Class BELVETECPosition
    ''' <summary>
    ''' Written as the first line of every stream record; read compares the first line it finds
    ''' against this value and the older tags to pick a reader.
    ''' </summary>
    Public Const version As String = "v4"
    ''' <summary>
    ''' Replaced wholesale by setupFromForm and by every reader, so outside code should not keep a
    ''' reference to the old object across those calls.
    ''' </summary>
    Public horizontal As BELVETECHorizontalReference
    ''' <summary>
    ''' Depends on horizontal for its plan position: both setupFromForm and updateReference copy the
    ''' horizontal point into it before updating it.
    ''' </summary>
    Public vertical As BELVETECVerticalReference

    ''' <summary>
    ''' Both references exist from construction, so clone, getSaveString and write can reach their
    ''' fields on a fresh instance without null checks.
    ''' </summary>
    Sub New()
        horizontal = New BELVETECHorizontalReference()
        vertical = New BELVETECVerticalReference()
    End Sub
    ''' <summary>
    ''' The ByRef argument is overwritten with a brand-new instance, so whatever the caller passed
    ''' in is discarded, not filled. Fields are copied one by one. The computed pointLocation of
    ''' either reference is not among them, and any field added to the reference types must be added
    ''' here too.
    ''' </summary>
    Public Sub clone(ByRef newPosition As BELVETECPosition)
        newPosition = New BELVETECPosition()
        newPosition.horizontal.addedChainage = horizontal.addedChainage
        newPosition.horizontal.addedOffset = horizontal.addedOffset
        newPosition.horizontal.addedRotation = horizontal.addedRotation
        newPosition.horizontal.chainage = horizontal.chainage
        newPosition.horizontal.dynamicReference = horizontal.dynamicReference
        newPosition.horizontal.offset = horizontal.offset
        newPosition.horizontal.positionType = horizontal.positionType
        newPosition.horizontal.referenceAlignment = horizontal.referenceAlignment
        newPosition.horizontal.referenceAlignment2 = horizontal.referenceAlignment2
        newPosition.horizontal.referenceCode = horizontal.referenceCode
        newPosition.horizontal.referenceCode2 = horizontal.referenceCode2
        newPosition.horizontal.referenceGroupGUID = horizontal.referenceGroupGUID
        newPosition.horizontal.referenceGroupIndex = horizontal.referenceGroupIndex
        newPosition.horizontal.referencePolylineHandle = horizontal.referencePolylineHandle
        newPosition.horizontal.referencePolylineLayerName = horizontal.referencePolylineLayerName
        newPosition.horizontal.referenceString = horizontal.referenceString
        newPosition.horizontal.rotation = horizontal.rotation
        newPosition.horizontal.useAlignmentRotation = horizontal.useAlignmentRotation
        newPosition.horizontal.vertex = horizontal.vertex
        newPosition.horizontal.referenceCogoPointGUID = horizontal.referenceCogoPointGUID
        newPosition.horizontal.referenceFeatureLineID = horizontal.referenceFeatureLineID
        ' Vertical fields follow, including slope and vertex-free fields; the list matches what
        ' the v4 stream layout carries for the vertical side.
        newPosition.vertical.addedElevation = vertical.addedElevation
        newPosition.vertical.chainage = vertical.chainage
        newPosition.vertical.dynamicReference = vertical.dynamicReference
        newPosition.vertical.elevation = vertical.elevation
        newPosition.vertical.elevationType = vertical.elevationType
        newPosition.vertical.offset = vertical.offset
        newPosition.vertical.referenceCode = vertical.referenceCode
        newPosition.vertical.referenceString = vertical.referenceString
        newPosition.vertical.referenceSurface = vertical.referenceSurface
        newPosition.vertical.referenceSurface2 = vertical.referenceSurface2
        newPosition.vertical.rotationObjectFromTriangle = vertical.rotationObjectFromTriangle
        newPosition.vertical.referenceCogoPointGUID = vertical.referenceCogoPointGUID
        newPosition.vertical.referenceFeatureLineID = vertical.referenceFeatureLineID
        newPosition.vertical.referencePolylineHandle = vertical.referencePolylineHandle
        newPosition.vertical.referencePolylineLayerName = vertical.referencePolylineLayerName
        newPosition.vertical.slope = vertical.slope
    End Sub
    ''' <summary>
    ''' Displays a dialog and captures the results. Returns false if the dialog was cancelled.
    ''' </summary>
    ''' <param name="showHorizontal"></param>
    ''' <param name="showVertical"></param>
    ''' <param name="groupMode">If true, will show the “group” option for alignments</param>
    ''' <param name="surfaceReferenceOnly">If true, will show only surfaces for vertical references</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function showDialog(ByVal showHorizontal As Boolean, ByVal showVertical As Boolean, Optional ByVal groupMode As Boolean = False, Optional ByVal surfaceReferenceOnly As Boolean = False, Optional ByVal showCogoPoints As Boolean = True)
        ' The dialog receives this instance, so it can show the current settings; the group,
        ' surface-only and cogo-point flags only change which choices it offers.
        Dim newDialog As New AJEBfrmPosition(showHorizontal, showVertical, Me, groupMode, surfaceReferenceOnly, showCogoPoints)
        ' Opened modally through the AutoCAD application, so execution waits here until the user
        ' closes the form.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newDialog)
        ' The object is changed only when the dialog was confirmed; on cancel, horizontal and
        ' vertical keep their previous values.
        If Not newDialog.isCancelled Then
            setupFromForm(newDialog)
        End If

        ' The result mirrors the cancel flag: False on cancel, True when the form values were
        ' applied.
        If newDialog.isCancelled Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Displays each value returned for testing purposes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub showTestResults()
        ' Recalculates once up front, so the three reads below pass False and reuse the same
        ' results instead of updating three times.
        updateReference()
        Dim curElevation As String = returnElevation(False)
        Dim curPoint As point = returnLocation(False)
        Dim curRotation As String = returnRotation(False)
        MsgBox("Test Results" & vbNewLine & vbNewLine & _
               "Elevation: " & curElevation & vbNewLine & _
               "X: " & curPoint.X & vbNewLine & _
               "Y: " & curPoint.Y & vbNewLine & _
               "Rotation: " & curRotation)
    End Sub
    ''' <summary>
    ''' Checks that all numeric values are typed as numbers
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub checkNumericValues()
        ' Each reference is checked for Nothing separately. A value that IsNumeric rejects becomes
        ' 0, so later arithmetic and the stream writers never meet a non-numeric value in these
        ' fields.
        If horizontal IsNot Nothing Then
            If IsNumeric(horizontal.addedChainage) = False Then horizontal.addedChainage = 0
            If IsNumeric(horizontal.addedRotation) = False Then horizontal.addedRotation = 0
            If IsNumeric(horizontal.addedOffset) = False Then horizontal.addedOffset = 0
            If IsNumeric(horizontal.chainage) = False Then horizontal.chainage = 0
            If IsNumeric(horizontal.offset) = False Then horizontal.offset = 0
        End If
        ' Only elevation, added elevation, chainage and offset are checked on the vertical side;
        ' slope is not touched here.
        If vertical IsNot Nothing Then
            If IsNumeric(vertical.elevation) = False Then vertical.elevation = 0
            If IsNumeric(vertical.addedElevation) = False Then vertical.addedElevation = 0
            If IsNumeric(vertical.chainage) = False Then vertical.chainage = 0
            If IsNumeric(vertical.offset) = False Then vertical.offset = 0
        End If
    End Sub
    ''' <summary>
    ''' Loads the form values into the object
    ''' </summary>
    ''' <param name="curForm"></param>
    ''' <remarks></remarks>
    Public Sub setupFromForm(ByVal curForm As AJEBfrmPosition)
        ' Any exception that escapes the inner blocks lands in the single handler at the end. That
        ' handler shows a message, and the references keep whatever had been assigned before the
        ' failure.
        Try
            ' Empty or non-numeric text in these boxes is rewritten to "0" on the form itself, so
            ' the CDbl calls below read a number. For example, a blank txtElevation becomes "0"
            ' and yields an elevation of 0. Boxes not listed here, such as the chainage combos and
            ' added-level combos, are converted as typed; non-numeric text there makes CDbl throw
            ' into the outer handler.
            If IsNumeric(curForm.txtElevation.Text) = False Then curForm.txtElevation.Text = 0
            If IsNumeric(curForm.txtPnl1AddedAngle.Text) = False Then curForm.txtPnl1AddedAngle.Text = 0
            If IsNumeric(curForm.txtPnl2AddedAngle1.Text) = False Then curForm.txtPnl2AddedAngle1.Text = 0
            If IsNumeric(curForm.txtPnl2Offset1.Text) = False Then curForm.txtPnl2Offset1.Text = 0
            If IsNumeric(curForm.txtPnl3AddedAngle1.Text) = False Then curForm.txtPnl3AddedAngle1.Text = 0
            If IsNumeric(curForm.txtPnl3Offset1.Text) = False Then curForm.txtPnl3Offset1.Text = 0
            If IsNumeric(curForm.txtPnl4AddedAngle1.Text) = False Then curForm.txtPnl4AddedAngle1.Text = 0
            If IsNumeric(curForm.txtPnl4Offset1.Text) = False Then curForm.txtPnl4Offset1.Text = 0
            If IsNumeric(curForm.txtPnl5AddedAngle1.Text) = False Then curForm.txtPnl5AddedAngle1.Text = 0
            If IsNumeric(curForm.txtPnl5Offset1.Text) = False Then curForm.txtPnl5Offset1.Text = 0
            If IsNumeric(curForm.txtX.Text) = False Then curForm.txtX.Text = 0
            If IsNumeric(curForm.txtY.Text) = False Then curForm.txtY.Text = 0
            If IsNumeric(curForm.txtCogoPointSlope.Text) = False Then curForm.txtCogoPointSlope.Text = 0
            If IsNumeric(curForm.txtPnl9Slope1.Text) = False Then curForm.txtPnl9Slope1.Text = 0
            If IsNumeric(curForm.txtPolyline3DSlope.Text) = False Then curForm.txtPolyline3DSlope.Text = 0
            If IsNumeric(curForm.txtPolyline2DSlope.Text) = False Then curForm.txtPolyline2DSlope.Text = 0
            If IsNumeric(curForm.txtPnl8Slope1.Text) = False Then curForm.txtPnl8Slope1.Text = 0
            If IsNumeric(curForm.txtPnl7Slope1.Text) = False Then curForm.txtPnl7Slope1.Text = 0
            If IsNumeric(curForm.pnlPolyline3DtxtChainage.Text) = False Then curForm.pnlPolyline3DtxtChainage.Text = 0

            If IsNumeric(CDbl(curForm.txtX.Text)) = False Then curForm.txtX.Text = 0
            If IsNumeric(CDbl(curForm.txtY.Text)) = False Then curForm.txtY.Text = 0

            ' A disabled horizontal group leaves the existing horizontal reference as it was.
            If curForm.grpHorizontal.Enabled Then
                ' The combo's display text picks the constructor overload, so these case strings
                ' must match the dialog's item text exactly. Text that matches no case keeps the
                ' previous horizontal object, which still gets the dynamic flag set below.
                Select Case curForm.cboHoriozontalReference.Text
                    Case "Specify location"
                        ' Direct coordinates: X and Y come straight from the text boxes, together
                        ' with the rotation text, the panel 1 added angle and the
                        ' alignment-rotation checkbox.
                        horizontal = New BELVETECHorizontalReference(CDbl(curForm.txtX.Text), CDbl(curForm.txtY.Text), _
                                                                 curForm.cboAlignmentRotation.Text, CDbl(curForm.txtPnl1AddedAngle.Text), curForm.chkUseAlignmentRotation.Checked)
                    ' One alignment: name, chainage, offset, rotation flag and added angle from
                    ' panel 2, in the argument order this overload expects.
                    Case "Reference alignment"
                        horizontal = New BELVETECHorizontalReference(curForm.cboPnl2Alignment1.Text, _
                                                                    CDbl(curForm.cboPnl2Chainage1.Text), _
                                                                    CDbl(curForm.txtPnl2Offset1.Text), _
                                                                    curForm.chkUseAlignmentRotation.Checked, _
                                                                    CDbl(curForm.txtPnl2AddedAngle1.Text))

                    ' Two alignment names from panel 3. Note that the added angle comes before the
                    ' rotation flag here, unlike the single-alignment overload.
                    Case "Reference midway two alignments"
                        horizontal = New BELVETECHorizontalReference(curForm.cboPnl3Alignment1.Text, _
                                                                    curForm.cboPnl3Alignment2.Text, _
                                                                    CDbl(curForm.cboPnl3Chainage1.Text), _
                                                                    CDbl(curForm.txtPnl3Offset1.Text), _
                                                                    CDbl(curForm.txtPnl3AddedAngle1.Text), _
                                                                    curForm.chkUseAlignmentRotation.Checked)

                    ' String and code from panel 4, then chainage, offset, rotation flag and added
                    ' angle.
                    Case "Reference string (code)"
                        horizontal = New BELVETECHorizontalReference(curForm.cboPnl4String1.Text, _
                                                                    curForm.cboPnl4Code1.Text, _
                                                                    CDbl(curForm.cboPnl4Chainage1.Text), _
                                                                    CDbl(curForm.txtPnl4Offset1.Text), _
                                                                    curForm.chkUseAlignmentRotation.Checked, _
                                                                    CDbl(curForm.txtPnl4AddedAngle1.Text))

                    ' One string with two codes from panel 5; otherwise the same argument order as
                    ' the single-code case.
                    Case "Reference string (midway two codes)"
                        horizontal = New BELVETECHorizontalReference(curForm.cboPnl5String1.Text, curForm.cboPnl5Code1.Text, curForm.cboPnl5Code2.Text, _
                                                                    CDbl(curForm.cboPnl5Chainage1.Text), _
                                                                    CDbl(curForm.txtPnl5Offset1.Text), _
                                                                    curForm.chkUseAlignmentRotation.Checked, _
                                                                    CDbl(curForm.txtPnl5AddedAngle1.Text))

                    ' The polyline text and vertex text are passed as strings, while chainage,
                    ' offset and added angle go through CDbl. Those three boxes are not in the
                    ' zero-filling list above.
                    Case "Reference 2d polyline"
                        horizontal = New BELVETECHorizontalReference(curForm.pnlPolyline2DtxtPolyline.Text, _
                                                                    CDbl(curForm.pnlPolyline2DtxtChainage.Text), _
                                                                    CDbl(curForm.pnlPolyline2DtxtOffset.Text), _
                                                                    curForm.pnlPolyline2DtxtVertex.Text, _
                                                                    CDbl(curForm.pnlPolyline2DtxtAddedAngle.Text))

                    ' Only polyline, chainage and vertex come from the form; no offset box is read
                    ' for this case, and the last argument is fixed at 0.
                    Case "Reference 3d polyline"
                        horizontal = New BELVETECHorizontalReference(curForm.pnlPolyline3DtxtPolyline.Text, _
                                                                    CDbl(curForm.pnlPolyline3DtxtChainage.Text), _
                                                                    curForm.pnlPolyline3DtxtVertex.Text, _
                                                                    0)
                    ' The cogo point text goes in as a string. The added-angle box is converted
                    ' without the zero-filling pass.
                    Case "Reference Cogo Point"
                        horizontal = New BELVETECHorizontalReference(curForm.txtCogoPointH.Text, _
                                                                 curForm.chkUseAlignmentRotation.Checked, _
                                                                 CDbl(curForm.txtCogoPointHAddedAngle.Text))
                End Select
                ' Set after construction on whichever horizontal object is now current.
                ' updateReference later reads this flag to decide whether to recalculate.
                horizontal.dynamicReference = curForm.chkHDynamicReference.Checked
            End If
            ' A disabled vertical group leaves the existing vertical reference untouched, and
            ' unmatched combo text likewise keeps the previous object.
            If curForm.grpVertical.Enabled Then
                Select Case curForm.cboVerticalReference.Text
                    ' Static elevation: the value is the typed elevation, with empty reference
                    ' names and a slope of 0.
                    Case "Specify elevation"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.staticZ, _
                                                                CDbl(curForm.txtElevation.Text), _
                                                                "", "", 0)
                    ' Surface case: the added level comes from the panel 6 combo text and the
                    ' surface name is the reference. The slope is fixed at 0 even though the form
                    ' has slope boxes for other panels.
                    Case "Reference surface"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromSurface, _
                                                                CDbl(curForm.cboPnl6AddedLevel1.Text), _
                                                                curForm.cboPnl6Surface1.Text, "", 0)
                    ' The string, code and interpolate cases differ in the enum type, which panel
                    ' supplies the added level, the string, the code and the slope, and whether a
                    ' code is passed at all.
                    Case "Reference string (C.L.)"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromString, _
                                                                CDbl(curForm.cboPnl7AddedLevel1.Text), _
                                                                curForm.cboPnl7String1.Text, "", CDbl(curForm.txtPnl7Slope1.Text))
                    Case "Reference string (code)"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromStringCode, _
                                                                CDbl(curForm.cboPnl8AddedLevel1.Text), _
                                                                curForm.cboPnl8String1.Text, curForm.cboPnl8Code1.Text, CDbl(curForm.txtPnl8Slope1.Text))
                    Case "Reference string (interpolate)"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromDesignXSect, _
                                                                CDbl(curForm.cboPnl9AddedLevel1.Text), _
                                                                curForm.cboPnl9String1.Text, "", CDbl(curForm.txtPnl9Slope1.Text))
                    ' Polyline cases take the polyline text as the reference and their own slope
                    ' box, which the zero-filling pass has already made numeric.
                    Case "Reference 2d polyline"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromPolyline2d, _
                                                                CDbl(curForm.txtPolyline2DAddedLevel.Text), _
                                                                curForm.txtPolyline2DtxtPolylineV.Text, "", CDbl(curForm.txtPolyline2DSlope.Text))
                    Case "Reference 3d polyline"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromPolyline3d, _
                                                                CDbl(curForm.txtPolyline3DAddedLevel.Text), _
                                                                curForm.txtPolyline3DtxtPolylineV.Text, "", CDbl(curForm.txtPolyline3DSlope.Text))
                    ' Cogo point case: the point text is the reference, with added level and slope
                    ' from the cogo point boxes.
                    Case "Reference Cogo Point"
                        vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromCOGOPoint, _
                                                                CDbl(curForm.txtCogoPointAddedLevel.Text), _
                                                                curForm.txtCogoPointV.Text, "", CDbl(curForm.txtCogoPointSlope.Text))
                End Select
                ' Set on the current vertical object for updateReference to check later, just as
                ' on the horizontal side.
                vertical.dynamicReference = curForm.chkVdynamicReference.Checked
            End If

            ' Horizontal must be updated before vertical, because the vertical update works from
            ' the horizontal point.
            If horizontal IsNot Nothing Then
                Try
                    ' A failure here is swallowed by this inner handler, so the vertical update
                    ' below still runs with whatever point it already had.
                    horizontal.update()
                    ' Hands the freshly computed plan position to the vertical reference before
                    ' its own update.
                    vertical.pointLocation = horizontal.pointLocation
                Catch ex As Exception

                End Try
            End If
            ' Errors from the vertical update are also swallowed, so the dialog closes without a
            ' message even if no elevation could be found.
            If vertical IsNot Nothing Then
                Try
                    vertical.update()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Shown for conversion failures, such as non-numeric text in a box the zero-filling
            ' pass does not cover.
            MessageBox.Show("Error calculating values. Please review inputs." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns elevation
    ''' </summary>
    ''' <param name="reCalc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function returnElevation(Optional ByVal reCalc As Boolean = True) As Double
        ' The Boolean from updateReference is ignored. If recalculation fails, the last stored
        ' elevation is still returned.
        If reCalc Then updateReference()
        Return vertical.elevation
    End Function
    ''' <summary>
    ''' Returns a location
    ''' </summary>
    ''' <param name="reCalc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function returnLocation(Optional ByVal reCalc As Boolean = True) As point
        ' Returns the horizontal reference's own point object, which can be Nothing if no location
        ' was ever computed.
        If reCalc Then updateReference()
        Return horizontal.pointLocation
    End Function
    ''' <summary>
    ''' Returns a rotation
    ''' </summary>
    ''' <param name="reCalc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function returnRotation(Optional ByVal reCalc As Boolean = True) As Double
        ' Gives the rotation stored on the horizontal reference after any recalculation; added
        ' rotation is not combined with it here.
        If reCalc Then updateReference()
        Return horizontal.rotation
    End Function
    ''' <summary>
    ''' Updates references, also checks if update is actually needed
    ''' </summary>
    ''' <remarks></remarks>
    Public Function updateReference() As Boolean
        ' Returns True when both references could be refreshed. It returns False when the
        ' horizontal side ends with no point or when any step throws; in that case the references
        ' keep the values already set.
        Try
            ' Non-numeric fields are zeroed first, so the updates below never start from text that
            ' cannot be read as a number.
            checkNumericValues()
            If horizontal IsNot Nothing Then
                ' Only dynamic references recalculate; static ones keep the results from their
                ' last update.
                If horizontal.dynamicReference Then horizontal.update()
                ' Stops before touching vertical, so its elevation is not recalculated from a
                ' missing position.
                If horizontal.pointLocation Is Nothing Then Return False
                ' Vertical gets a new point built from the horizontal X and Y, so later changes to
                ' the horizontal point object do not move it. This line assumes vertical is not
                ' Nothing whenever horizontal exists; otherwise the exception is caught and False
                ' is returned.
                vertical.pointLocation = New point(horizontal.pointLocation.X, horizontal.pointLocation.Y)
            End If
            If vertical IsNot Nothing Then
                ' The vertical reference is refreshed only when it is dynamic, after it has
                ' received the current plan position.
                If vertical.dynamicReference Then vertical.update()
            End If
            ' Reached when no exception occurred, including the case where horizontal is Nothing
            ' and only vertical was refreshed.
            Return True
        Catch ex As Exception
            ' Any exception from checking, updating or copying the point is turned into a False
            ' result.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the version of the object
    ''' </summary>
    ''' <param name="objReader"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function returnVersion(ByVal objReader As System.IO.StreamReader) As String
        ' Consumes exactly one line from the reader, so the caller's next read starts at the line
        ' after it.
        Dim curLine As String

        ' In v2 to v4 streams this line is the version tag. In v1 streams it is the X coordinate,
        ' which read passes on to readv1.
        curLine = objReader.ReadLine()
        Return curLine
    End Function
    ''' <summary>
    ''' Returns contents as a string that can be saved in drawing.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getSaveString() As String
        ' Builds the pipe-delimited form read back by read(String). The version sits at index 0,
        ' horizontal fields at indexes 1 to 22 and vertical fields at indexes 23 to 37, 38 fields
        ' in all. Vertex and slope are not part of this form. Both methods must change together,
        ' and no text field may contain a pipe, or every later index would shift.
        Dim curString As String
        curString = version
        ' The location is taken from horizontal.pointLocation, so it must be set before saving or
        ' this line throws.
        curString &= "|" & horizontal.pointLocation.X
        curString &= "|" & horizontal.pointLocation.Y
        curString &= "|" & horizontal.positionType
        curString &= "|" & horizontal.offset
        curString &= "|" & horizontal.chainage
        curString &= "|" & horizontal.useAlignmentRotation
        curString &= "|" & horizontal.rotation
        curString &= "|" & horizontal.addedChainage
        curString &= "|" & horizontal.addedRotation
        curString &= "|" & horizontal.addedOffset
        curString &= "|" & horizontal.referenceGroupGUID
        curString &= "|" & horizontal.referenceGroupIndex
        curString &= "|" & horizontal.referenceAlignment
        curString &= "|" & horizontal.referenceAlignment2
        curString &= "|" & horizontal.referenceString
        curString &= "|" & horizontal.referenceCode
        curString &= "|" & horizontal.referenceCode2
        curString &= "|" & horizontal.referencePolylineHandle
        curString &= "|" & horizontal.referencePolylineLayerName
        curString &= "|" & horizontal.dynamicReference
        curString &= "|" & horizontal.referenceCogoPointGUID
        curString &= "|" & horizontal.referenceFeatureLineID

        ' Index 23 onward: the vertical fields, in the same order read(String) assigns them.
        curString &= "|" & vertical.elevation
        curString &= "|" & vertical.elevationType
        curString &= "|" & vertical.addedElevation
        curString &= "|" & vertical.referenceSurface
        curString &= "|" & vertical.referenceSurface2
        curString &= "|" & vertical.referenceString
        curString &= "|" & vertical.referenceCode
        curString &= "|" & vertical.chainage
        curString &= "|" & vertical.offset
        curString &= "|" & vertical.rotationObjectFromTriangle
        curString &= "|" & vertical.dynamicReference
        curString &= "|" & vertical.referenceCogoPointGUID
        curString &= "|" & vertical.referenceFeatureLineID
        curString &= "|" & vertical.referencePolylineHandle
        curString &= "|" & vertical.referencePolylineLayerName

        ' Values are joined with the current culture's default string conversion, and read(String)
        ' parses them back with CDbl, CInt and Convert.ToBoolean.
        Return curString
    End Function
    ''' <summary>
    ''' Writes the object contents to a stream writer.
    ''' </summary>
    ''' <param name="objWriter"></param>
    ''' <remarks></remarks>
    Public Sub write(ByRef objWriter As System.IO.StreamWriter)
        ' Writes the current v4 layout: version line, 23 horizontal lines ending with vertex, then
        ' 16 vertical lines ending with slope. readv4 must read in exactly this order.
        Try
            ' Always writes the current tag, so records saved by this method are read back by
            ' readv4.
            objWriter.WriteLine(version)
            objWriter.WriteLine(horizontal.pointLocation.X)
            objWriter.WriteLine(horizontal.pointLocation.Y)
            objWriter.WriteLine(horizontal.positionType)
            objWriter.WriteLine(horizontal.offset)
            objWriter.WriteLine(horizontal.chainage)
            objWriter.WriteLine(horizontal.useAlignmentRotation)
            objWriter.WriteLine(horizontal.rotation)
            objWriter.WriteLine(horizontal.addedChainage)
            objWriter.WriteLine(horizontal.addedRotation)
            objWriter.WriteLine(horizontal.addedOffset)
            objWriter.WriteLine(horizontal.referenceGroupGUID)
            objWriter.WriteLine(horizontal.referenceGroupIndex)
            objWriter.WriteLine(horizontal.referenceAlignment)
            objWriter.WriteLine(horizontal.referenceAlignment2)
            objWriter.WriteLine(horizontal.referenceString)
            objWriter.WriteLine(horizontal.referenceCode)
            objWriter.WriteLine(horizontal.referenceCode2)
            objWriter.WriteLine(horizontal.referencePolylineHandle)
            objWriter.WriteLine(horizontal.referencePolylineLayerName)
            objWriter.WriteLine(horizontal.dynamicReference)
            objWriter.WriteLine(horizontal.referenceCogoPointGUID)
            objWriter.WriteLine(horizontal.referenceFeatureLineID)
            ' Vertex is the field that separates v4 from v3 on the horizontal side.
            objWriter.WriteLine(horizontal.vertex)

            ' The vertical block has the same order as in readv4.
            objWriter.WriteLine(vertical.elevation)
            objWriter.WriteLine(vertical.elevationType)
            objWriter.WriteLine(vertical.addedElevation)
            objWriter.WriteLine(vertical.referenceSurface)
            objWriter.WriteLine(vertical.referenceSurface2)
            objWriter.WriteLine(vertical.referenceString)
            objWriter.WriteLine(vertical.referenceCode)
            objWriter.WriteLine(vertical.chainage)
            objWriter.WriteLine(vertical.offset)
            objWriter.WriteLine(vertical.rotationObjectFromTriangle)
            objWriter.WriteLine(vertical.dynamicReference)
            objWriter.WriteLine(vertical.referenceCogoPointGUID)
            objWriter.WriteLine(vertical.referenceFeatureLineID)
            objWriter.WriteLine(vertical.referencePolylineHandle)
            objWriter.WriteLine(vertical.referencePolylineLayerName)
            ' If anything throws before this line, the handler below ends output at that field and
            ' nothing is passed to the caller.
            objWriter.WriteLine(vertical.slope)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads object contents from a stream reader
    ''' </summary>
    ''' <param name="objReader"></param>
    ''' <remarks></remarks>
    Public Sub read(ByRef objReader As System.IO.StreamReader)
        ' Picks a reader by the first line of the record. Each reader recreates both references
        ' and takes the rest of the record in its own fixed order.
        Dim curVersion As String

        ' This call reads one line, so each version reader starts on the line after the tag.
        curVersion = returnVersion(objReader)

        ' v4 is the current constant. The string compare is exact, so a tag with other spacing or
        ' case falls through to the v1 branch.
        If curVersion = BELVETECPosition.version Then
            Me.readv4(objReader)
        ElseIf curVersion = "v3" Then
            Me.readv3(objReader)
        ElseIf curVersion = "v2" Then
            Me.readv2(objReader)
        Else
            ' Anything else is treated as a version-less v1 record whose first line was the X
            ' coordinate. For example, a first line of "105.25" matches no tag and becomes X =
            ' 105.25 in readv1. A non-numeric first line makes CDbl in readv1 throw to the caller.
            Me.readv1(objReader, curVersion)
        End If

    End Sub
    ''' <summary>
    ''' Reads the version 1 contents from stream reader
    ''' </summary>
    ''' <param name="objReader"></param>
    ''' <remarks></remarks>
    Public Sub readv1(ByRef objReader As System.IO.StreamReader, ByVal xValue As String)

        ' Both references are replaced before parsing, so a read that fails midway leaves partly
        ' filled new objects rather than the old ones.
        horizontal = New BELVETECHorizontalReference
        vertical = New BELVETECVerticalReference

        Dim curLine As String

        Dim x As Double
        Dim y As Double

        ' X was already taken from the stream by read, which is why it arrives as a string
        ' argument rather than being read here.
        x = CDbl(xValue)

        ' Y is the first line this method itself reads.
        curLine = objReader.ReadLine()
        y = CDbl(curLine)

        ' Parsing has no error handling here, so a bad number or boolean line throws to the caller
        ' of read.
        horizontal.pointLocation = New point(x, y)
        horizontal.positionType = CInt(objReader.ReadLine())
        horizontal.offset = CDbl(objReader.ReadLine())
        horizontal.chainage = CDbl(objReader.ReadLine())
        horizontal.useAlignmentRotation = Convert.ToBoolean(objReader.ReadLine())
        horizontal.rotation = CDbl(objReader.ReadLine())
        horizontal.addedChainage = CDbl(objReader.ReadLine())
        horizontal.addedRotation = CDbl(objReader.ReadLine())
        horizontal.addedOffset = CDbl(objReader.ReadLine())
        horizontal.referenceGroupGUID = objReader.ReadLine()
        horizontal.referenceGroupIndex = CInt(objReader.ReadLine())
        horizontal.referenceAlignment = objReader.ReadLine()
        horizontal.referenceAlignment2 = objReader.ReadLine()
        horizontal.referenceString = objReader.ReadLine()
        horizontal.referenceCode = objReader.ReadLine()
        horizontal.referenceCode2 = objReader.ReadLine()
        horizontal.referencePolylineHandle = objReader.ReadLine()
        horizontal.referencePolylineLayerName = objReader.ReadLine()
        ' v1 records end the horizontal block at the dynamic flag, with no cogo point, feature
        ' line or vertex fields; those keep their constructor defaults.
        horizontal.dynamicReference = Convert.ToBoolean(objReader.ReadLine())

        ' The v1 vertical block stops at the dynamic flag, with no cogo point, feature line,
        ' polyline or slope fields.
        vertical.elevation = CDbl(objReader.ReadLine())
        vertical.elevationType = CInt(objReader.ReadLine())
        vertical.addedElevation = CDbl(objReader.ReadLine())
        vertical.referenceSurface = objReader.ReadLine()
        vertical.referenceSurface2 = objReader.ReadLine()
        vertical.referenceString = objReader.ReadLine()
        vertical.referenceCode = objReader.ReadLine()
        vertical.chainage = CDbl(objReader.ReadLine())
        vertical.offset = CDbl(objReader.ReadLine())
        vertical.rotationObjectFromTriangle = Convert.ToBoolean(objReader.ReadLine())
        vertical.dynamicReference = Convert.ToBoolean(objReader.ReadLine())

    End Sub

    ''' <summary>
    ''' Reads the v2 layout, which follows the version tag: X and Y on their own lines, then the v1
    ''' fields plus cogo point and feature line IDs on both sides and polyline fields on the
    ''' vertical side. There are no vertex or slope lines.
    ''' </summary>
    Public Sub readv2(ByRef objReader As System.IO.StreamReader)
        horizontal = New BELVETECHorizontalReference
        vertical = New BELVETECVerticalReference

        Dim curLine As String

        Dim x As Double
        Dim y As Double
        curLine = objReader.ReadLine()
        x = CDbl(curLine)

        curLine = objReader.ReadLine()
        y = CDbl(curLine)

        horizontal.pointLocation = New point(x, y)
        horizontal.positionType = CInt(objReader.ReadLine())
        horizontal.offset = CDbl(objReader.ReadLine())
        horizontal.chainage = CDbl(objReader.ReadLine())
        horizontal.useAlignmentRotation = Convert.ToBoolean(objReader.ReadLine())
        horizontal.rotation = CDbl(objReader.ReadLine())
        horizontal.addedChainage = CDbl(objReader.ReadLine())
        horizontal.addedRotation = CDbl(objReader.ReadLine())
        horizontal.addedOffset = CDbl(objReader.ReadLine())
        horizontal.referenceGroupGUID = objReader.ReadLine()
        horizontal.referenceGroupIndex = CInt(objReader.ReadLine())
        horizontal.referenceAlignment = objReader.ReadLine()
        horizontal.referenceAlignment2 = objReader.ReadLine()
        horizontal.referenceString = objReader.ReadLine()
        horizontal.referenceCode = objReader.ReadLine()
        horizontal.referenceCode2 = objReader.ReadLine()
        horizontal.referencePolylineHandle = objReader.ReadLine()
        horizontal.referencePolylineLayerName = objReader.ReadLine()
        horizontal.dynamicReference = Convert.ToBoolean(objReader.ReadLine())
        ' These two horizontal fields are present from v2 onward.
        horizontal.referenceCogoPointGUID = objReader.ReadLine()
        horizontal.referenceFeatureLineID = objReader.ReadLine()

        vertical.elevation = CDbl(objReader.ReadLine())
        vertical.elevationType = CInt(objReader.ReadLine())
        vertical.addedElevation = CDbl(objReader.ReadLine())
        vertical.referenceSurface = objReader.ReadLine()
        vertical.referenceSurface2 = objReader.ReadLine()
        vertical.referenceString = objReader.ReadLine()
        vertical.referenceCode = objReader.ReadLine()
        vertical.chainage = CDbl(objReader.ReadLine())
        vertical.offset = CDbl(objReader.ReadLine())
        vertical.rotationObjectFromTriangle = Convert.ToBoolean(objReader.ReadLine())
        vertical.dynamicReference = Convert.ToBoolean(objReader.ReadLine())
        ' The vertical cogo point, feature line and polyline lines are also present from v2
        ' onward.
        vertical.referenceCogoPointGUID = objReader.ReadLine()
        vertical.referenceFeatureLineID = objReader.ReadLine()
        vertical.referencePolylineHandle = objReader.ReadLine()
        vertical.referencePolylineLayerName = objReader.ReadLine()

    End Sub

    ''' <summary>
    ''' Reads object contents from a stream reader using format from v3.
    ''' </summary>
    ''' <param name="objReader"></param>
    ''' <remarks></remarks>
    Public Sub readv3(ByRef objReader As System.IO.StreamReader)
        ' v3 is the v2 layout plus a final vertical slope line. The horizontal block has no vertex
        ' line, so vertex keeps its constructor default.
        horizontal = New BELVETECHorizontalReference
        vertical = New BELVETECVerticalReference

        Dim curLine As String

        Dim x As Double
        Dim y As Double
        curLine = objReader.ReadLine()
        x = CDbl(curLine)

        curLine = objReader.ReadLine()
        y = CDbl(curLine)

        horizontal.pointLocation = New point(x, y)
        horizontal.positionType = CInt(objReader.ReadLine())
        horizontal.offset = CDbl(objReader.ReadLine())
        horizontal.chainage = CDbl(objReader.ReadLine())
        horizontal.useAlignmentRotation = Convert.ToBoolean(objReader.ReadLine())
        horizontal.rotation = CDbl(objReader.ReadLine())
        horizontal.addedChainage = CDbl(objReader.ReadLine())
        horizontal.addedRotation = CDbl(objReader.ReadLine())
        horizontal.addedOffset = CDbl(objReader.ReadLine())
        horizontal.referenceGroupGUID = objReader.ReadLine()
        horizontal.referenceGroupIndex = CInt(objReader.ReadLine())
        horizontal.referenceAlignment = objReader.ReadLine()
        horizontal.referenceAlignment2 = objReader.ReadLine()
        horizontal.referenceString = objReader.ReadLine()
        horizontal.referenceCode = objReader.ReadLine()
        horizontal.referenceCode2 = objReader.ReadLine()
        horizontal.referencePolylineHandle = objReader.ReadLine()
        horizontal.referencePolylineLayerName = objReader.ReadLine()
        horizontal.dynamicReference = Convert.ToBoolean(objReader.ReadLine())
        horizontal.referenceCogoPointGUID = objReader.ReadLine()
        horizontal.referenceFeatureLineID = objReader.ReadLine()

        vertical.elevation = CDbl(objReader.ReadLine())
        vertical.elevationType = CInt(objReader.ReadLine())
        vertical.addedElevation = CDbl(objReader.ReadLine())
        vertical.referenceSurface = objReader.ReadLine()
        vertical.referenceSurface2 = objReader.ReadLine()
        vertical.referenceString = objReader.ReadLine()
        vertical.referenceCode = objReader.ReadLine()
        vertical.chainage = CDbl(objReader.ReadLine())
        vertical.offset = CDbl(objReader.ReadLine())
        vertical.rotationObjectFromTriangle = Convert.ToBoolean(objReader.ReadLine())
        vertical.dynamicReference = Convert.ToBoolean(objReader.ReadLine())
        vertical.referenceCogoPointGUID = objReader.ReadLine()
        vertical.referenceFeatureLineID = objReader.ReadLine()
        vertical.referencePolylineHandle = objReader.ReadLine()
        vertical.referencePolylineLayerName = objReader.ReadLine()
        ' Slope first appears in v3 and is read as the last line of the record.
        vertical.slope = CDbl(objReader.ReadLine())

    End Sub
    ''' <summary>
    ''' Reads object contents from a stream reader using the print that includes surface slope
    ''' </summary>
    ''' <param name="objReader"></param>
    ''' <remarks></remarks>
    Public Sub readv4(ByRef objReader As System.IO.StreamReader)
        ' v4 matches what write produces: the v3 layout with a vertex line added at the end of the
        ' horizontal block.
        horizontal = New BELVETECHorizontalReference
        vertical = New BELVETECVerticalReference

        Dim curLine As String

        Dim x As Double
        Dim y As Double
        curLine = objReader.ReadLine()
        x = CDbl(curLine)

        curLine = objReader.ReadLine()
        y = CDbl(curLine)

        horizontal.pointLocation = New point(x, y)
        horizontal.positionType = CInt(objReader.ReadLine())
        horizontal.offset = CDbl(objReader.ReadLine())
        horizontal.chainage = CDbl(objReader.ReadLine())
        horizontal.useAlignmentRotation = Convert.ToBoolean(objReader.ReadLine())
        horizontal.rotation = CDbl(objReader.ReadLine())
        horizontal.addedChainage = CDbl(objReader.ReadLine())
        horizontal.addedRotation = CDbl(objReader.ReadLine())
        horizontal.addedOffset = CDbl(objReader.ReadLine())
        horizontal.referenceGroupGUID = objReader.ReadLine()
        horizontal.referenceGroupIndex = CInt(objReader.ReadLine())
        horizontal.referenceAlignment = objReader.ReadLine()
        horizontal.referenceAlignment2 = objReader.ReadLine()
        horizontal.referenceString = objReader.ReadLine()
        horizontal.referenceCode = objReader.ReadLine()
        horizontal.referenceCode2 = objReader.ReadLine()
        horizontal.referencePolylineHandle = objReader.ReadLine()
        horizontal.referencePolylineLayerName = objReader.ReadLine()
        horizontal.dynamicReference = Convert.ToBoolean(objReader.ReadLine())
        horizontal.referenceCogoPointGUID = objReader.ReadLine()
        horizontal.referenceFeatureLineID = objReader.ReadLine()
        ' Stored as raw text, exactly as write emits it.
        horizontal.vertex = objReader.ReadLine()

        vertical.elevation = CDbl(objReader.ReadLine())
        vertical.elevationType = CInt(objReader.ReadLine())
        vertical.addedElevation = CDbl(objReader.ReadLine())
        vertical.referenceSurface = objReader.ReadLine()
        vertical.referenceSurface2 = objReader.ReadLine()
        vertical.referenceString = objReader.ReadLine()
        vertical.referenceCode = objReader.ReadLine()
        vertical.chainage = CDbl(objReader.ReadLine())
        vertical.offset = CDbl(objReader.ReadLine())
        vertical.rotationObjectFromTriangle = Convert.ToBoolean(objReader.ReadLine())
        vertical.dynamicReference = Convert.ToBoolean(objReader.ReadLine())
        vertical.referenceCogoPointGUID = objReader.ReadLine()
        vertical.referenceFeatureLineID = objReader.ReadLine()
        vertical.referencePolylineHandle = objReader.ReadLine()
        vertical.referencePolylineLayerName = objReader.ReadLine()
        ' This is the last line of a v4 record; a following record's version tag starts on the
        ' next line.
        vertical.slope = CDbl(objReader.ReadLine())

    End Sub
    ''' <summary>
    ''' Reads object contents from a string and populates elements. Used when object is stored in drawing.
    ''' </summary>
    ''' <param name="curString"></param>
    ''' <remarks></remarks>
    Public Sub read(ByRef curString As String)
        ' Mirrors getSaveString. Both references are replaced first, so vertex and slope keep
        ' whatever the new objects start with, because the string form carries neither.
        horizontal = New BELVETECHorizontalReference
        vertical = New BELVETECVerticalReference

        ' Splits on the pipe character. Index 0 holds the version tag and is not checked here, so
        ' every saved string must follow the single layout getSaveString writes.
        Dim curStringArray() As String = curString.Split("|")

        Dim x As Double
        Dim y As Double

        ' Indexes 1 and 2 rebuild the stored location. An array with fewer than 38 elements throws
        ' an index error when the first missing field is reached.
        x = CDbl(curStringArray(1))
        y = CDbl(curStringArray(2))
        horizontal.pointLocation = New point(x, y)
        horizontal.positionType = CInt(curStringArray(3))
        horizontal.offset = CDbl(curStringArray(4))
        horizontal.chainage = CDbl(curStringArray(5))
        horizontal.useAlignmentRotation = Convert.ToBoolean(curStringArray(6))
        horizontal.rotation = CDbl(curStringArray(7))
        horizontal.addedChainage = CDbl(curStringArray(8))
        horizontal.addedRotation = CDbl(curStringArray(9))
        horizontal.addedOffset = CDbl(curStringArray(10))
        horizontal.referenceGroupGUID = curStringArray(11)
        horizontal.referenceGroupIndex = CInt(curStringArray(12))
        horizontal.referenceAlignment = curStringArray(13)
        horizontal.referenceAlignment2 = curStringArray(14)
        horizontal.referenceString = curStringArray(15)
        horizontal.referenceCode = curStringArray(16)
        horizontal.referenceCode2 = curStringArray(17)
        horizontal.referencePolylineHandle = curStringArray(18)
        horizontal.referencePolylineLayerName = curStringArray(19)
        horizontal.dynamicReference = Convert.ToBoolean(curStringArray(20))
        horizontal.referenceCogoPointGUID = curStringArray(21)
        horizontal.referenceFeatureLineID = curStringArray(22)

        ' Indexes 23 to 37 fill the vertical fields, matching the order in getSaveString one for
        ' one.
        vertical.elevation = CDbl(curStringArray(23))
        vertical.elevationType = CInt(curStringArray(24))
        vertical.addedElevation = CDbl(curStringArray(25))
        vertical.referenceSurface = curStringArray(26)
        vertical.referenceSurface2 = curStringArray(27)
        vertical.referenceString = curStringArray(28)
        vertical.referenceCode = curStringArray(29)
        vertical.chainage = CDbl(curStringArray(30))
        vertical.offset = CDbl(curStringArray(31))
        vertical.rotationObjectFromTriangle = Convert.ToBoolean(curStringArray(32))
        vertical.dynamicReference = Convert.ToBoolean(curStringArray(33))
        vertical.referenceCogoPointGUID = curStringArray(34)
        vertical.referenceFeatureLineID = curStringArray(35)
        vertical.referencePolylineHandle = curStringArray(36)
        vertical.referencePolylineLayerName = curStringArray(37)

    End Sub
End Class
