''' <summary>
''' Replaces the line markings of matching ranges with up to two override markings over a chainage
''' span. apply tests a range's alignment and lateral offset, then uses isRegionContained to see how
''' the span overlaps the range. It hides the original range and adds the uncovered pieces and the
''' override pieces to the caller's list. setupOverrides builds the override pieces, and setToForm
''' and setFromForm move the settings to and from an editing form.
''' </summary>
Public Class BELVETECVisMarkingOverride
    Public name As String
    Public guid As String
    Public searchAlignment As String
    ''' <summary>
    ''' This is the inclusive lateral window a range's offset must fall in. Left is the lower bound,
    ''' so no range matches unless it is the smaller value.
    ''' </summary>
    Public searchOffsetLeft As Double
    Public searchOffsetRight As Double
    Public startChainage As Double
    Public endChainage As Double
    ''' <summary>
    ''' When set, setupOverrides adds a range at overrideOffset1 drawn in the style named
    ''' overrideStyle1. The second set works the same way, independently of the first.
    ''' </summary>
    Public overrideReplace1 As Boolean = False
    Public overrideStyle1 As String
    Public overrideOffset1 As Double
    Public overrideReplace2 As Boolean = False
    Public overrideStyle2 As String
    Public overrideOffset2 As Double

    Public Sub New()
        guid = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Sub apply(ByRef curRange As BELVETECLineMarkingRange, ByRef returnList As List(Of BELVETECLineMarkingRange))
        Dim containResult = isRegionContained(curRange)
        Dim doApply As Boolean = False
        Dim chkOffset As Double
        If curRange.AlignmentName = searchAlignment Then
            If curRange.isDynamicPosition Then
                ' If the offset lookup throws, chkOffset keeps its default of 0 and is still
                ' tested against the window.
                Try
                    Dim GnPt = curRange.position.returnLocation(True)
                    chkOffset = LANTERIXApi.Alignments.returnOffset(searchAlignment, GnPt.X, GnPt.Y) + curRange.position.horizontal.addedOffset
                Catch ex As Exception
                End Try
            Else
                chkOffset = curRange.Offset
            End If
            If chkOffset >= searchOffsetLeft And chkOffset <= searchOffsetRight Then doApply = True
            If doApply Then
                ' Here the span lies inside the range. For example, range 100–300 with span
                ' 150–200 keeps 100–150, adds override pieces at 150–200 and keeps 200–300, in
                ' that order.
                If containResult = BELVETECEnums.regionContainType.containedObstruction Then
                    curRange.dontDisplay = True
                    Dim newRange As New BELVETECLineMarkingRange(curRange)
                    newRange.isOverrideRegion = True
                    newRange.EndChainage = startChainage
                    returnList.Add(newRange)
                    setupOverrides(startChainage, endChainage, curRange, returnList)
                    Dim newRange2 As New BELVETECLineMarkingRange(curRange)
                    newRange2.StartChainage = endChainage
                    newRange2.isOverrideRegion = True
                    returnList.Add(newRange2)
                ElseIf containResult = BELVETECEnums.regionContainType.forwardNegativeObstruction Then
                    'Start chainage within, end chainage partially outside
                    curRange.dontDisplay = True
                    ' Here the span starts before the range. For example, range 100–300 with span
                    ' 50–200 clips the override pieces to 100–200, then keeps 200–300.
                    setupOverrides(curRange.StartChainage, endChainage, curRange, returnList)
                    Dim newRange2 As New BELVETECLineMarkingRange(curRange)
                    newRange2.isOverrideRegion = True
                    newRange2.StartChainage = endChainage
                    returnList.Add(newRange2)
                ElseIf containResult = BELVETECEnums.regionContainType.forwardPlusObstruction Then
                    ' Here the span starts inside the range and runs past its end. For example,
                    ' range 100–300 with span 250–400 keeps 100–250 and puts override pieces on
                    ' 250–300.
                    curRange.dontDisplay = True
                    Dim newRange2 As New BELVETECLineMarkingRange(curRange)
                    newRange2.EndChainage = startChainage
                    newRange2.isOverrideRegion = True
                    returnList.Add(newRange2)
                    setupOverrides(startChainage, curRange.EndChainage, curRange, returnList)
                ElseIf containResult = BELVETECEnums.regionContainType.forwardPlusNegativeObstruction Then
                    ' The span covers the whole range, so the range is only hidden and no override
                    ' pieces are added. When no case matches, nothing changes.
                    curRange.dontDisplay = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one copy of curRange for each enabled override, spanning the given chainages at that
    ''' override's offset. Zero, one or two ranges are appended.
    ''' </summary>
    Private Sub setupOverrides(ByVal NewstartChainage As Double, ByVal NewendChainage As Double, ByVal curRange As BELVETECLineMarkingRange, ByRef returnList As List(Of BELVETECLineMarkingRange))
        If overrideReplace1 Then
            Dim newRange As New BELVETECLineMarkingRange(curRange)
            newRange.StartChainage = NewstartChainage
            newRange.EndChainage = NewendChainage
            newRange.Offset = overrideOffset1
            ' A new style is built from the stored style name with fixed remaining arguments, and
            ' LoadStyle runs before the style is attached.
            Dim newStyle As New ARDLineMarkingStyle(overrideStyle1, False, 3, 9, 0.1, "White", 0.3, 0.15)
            newStyle.LoadStyle()
            newRange.LineMarkingStyle = newStyle
            newRange.isOverrideRegion = True
            returnList.Add(newRange)
        End If
        If overrideReplace2 Then
            Dim newRange As New BELVETECLineMarkingRange(curRange)
            newRange.StartChainage = NewstartChainage
            newRange.EndChainage = NewendChainage
            newRange.Offset = overrideOffset2
            newRange.isOverrideRegion = True
            Dim newStyle As New ARDLineMarkingStyle(overrideStyle2, False, 3, 9, 0.1, "White", 0.3, 0.15)
            newStyle.LoadStyle()
            newRange.LineMarkingStyle = newStyle
            returnList.Add(newRange)
        End If
    End Sub

    Private Function isRegionContained(ByVal curRange As BELVETECLineMarkingRange) As BELVETECEnums.regionContainType
        ' This test runs first, so an equal span, for example both 100–300, counts as full cover
        ' rather than as contained.
        If startChainage <= curRange.StartChainage And endChainage >= curRange.EndChainage Then Return BELVETECEnums.regionContainType.forwardPlusNegativeObstruction
        If startChainage >= curRange.StartChainage And endChainage <= curRange.EndChainage Then Return BELVETECEnums.regionContainType.containedObstruction
        ' This is reached only when the span is not inside the range, so a span that starts within
        ' the range must end beyond its end.
        If startChainage >= curRange.StartChainage And startChainage <= curRange.EndChainage Then
            Return BELVETECEnums.regionContainType.forwardPlusObstruction
        End If
        ' This matches a span that starts at or before the range start and reaches it. A span
        ' ending exactly at the range start also falls here.
        If startChainage <= curRange.StartChainage And endChainage >= curRange.StartChainage Then
            Return BELVETECEnums.regionContainType.forwardNegativeObstruction
        End If
        Return BELVETECEnums.regionContainType.NotAnything
    End Function

    Private Function returnRegionType(ByVal curRange As BELVETECLineMarkingRange) As BELVETECEnums.regionContainType
        If curRange.StartChainage >= startChainage And curRange.EndChainage <= endChainage Then
            Return BELVETECEnums.regionContainType.containedObstruction
        End If
        If curRange.StartChainage >= startChainage And curRange.EndChainage > endChainage Then
            Return BELVETECEnums.regionContainType.forwardPlusObstruction
        End If
        If curRange.StartChainage < startChainage And curRange.EndChainage <= endChainage Then
            Return BELVETECEnums.regionContainType.forwardNegativeObstruction
        End If
    End Function

    Public Sub setToForm(ByRef curForm As AJEBfrmVisMarkingOverride)
        curForm.txtName.Text = name
        curForm.cboSearchAlignment.Text = searchAlignment
        curForm.txtSearchLeft.Text = searchOffsetLeft
        curForm.txtSearchRight.Text = searchOffsetRight
        curForm.txtStartChainage.Text = startChainage
        curForm.txtEndChainage.Text = endChainage
        curForm.chkOverride1.Checked = overrideReplace1
        curForm.cboStyle1.Text = overrideStyle1
        curForm.txtOffset1.Text = overrideOffset1
        curForm.chkOverride2.Checked = overrideReplace2
        curForm.cboStyle2.Text = overrideStyle2
        curForm.txtOffset2.Text = overrideOffset2
    End Sub

    Public Sub setFromForm(ByVal curForm As AJEBfrmVisMarkingOverride)
        ' The form is read only when the override already has a non-empty name. A non-numeric
        ' entry throws and is discarded, so fields assigned before it keep their new values and
        ' later ones keep their old values.
        Try
            If name <> "" Then
                name = curForm.txtName.Text
                searchAlignment = curForm.cboSearchAlignment.Text
                searchOffsetLeft = curForm.txtSearchLeft.Text
                searchOffsetRight = curForm.txtSearchRight.Text
                startChainage = curForm.txtStartChainage.Text
                endChainage = curForm.txtEndChainage.Text
                overrideReplace1 = curForm.chkOverride1.Checked
                overrideStyle1 = curForm.cboStyle1.Text
                overrideOffset1 = curForm.txtOffset1.Text
                overrideReplace2 = curForm.chkOverride2.Checked
                overrideStyle2 = curForm.cboStyle2.Text
                overrideOffset2 = curForm.txtOffset2.Text
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
