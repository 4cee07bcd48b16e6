''' <summary>
''' AJEBsightTable holds one sight-distance check, either along a single string as a list of
''' chainage rows, or at an intersection using main and side alignments, a chainage, an interval and
''' criteria styles for points B and C. isIntersectionCheck picks the mode. Each
''' setFromForm/setToForm overload pairs with one dialog to move values between the fields and its
''' controls. analyse then hands the table to AJEBclsSightDistance; for intersections it first
''' clears sightCheck and calls SetupIntersectionCheck twice. Clone copies everything, including
''' guid, so a copy keeps the same identity.
''' </summary>
Public Class AJEBsightTable

    Public name As String
    ''' <summary>
    ''' Set to a new value in the constructor; Clone then overwrites the copy's value with this one.
    ''' </summary>
    Public guid As String
    Public associatedString As String
    Public eyePosition As New BELVETECPosition
    Public targetPosition As New BELVETECPosition
    ''' <summary>
    ''' returnSpeed takes the first entry whose chainage reaches the requested value, so its answer
    ''' depends on the order of this list.
    ''' </summary>
    Public sightCheck As New List(Of SightLine)
    Public forwardDirection As Boolean = True
    ''' <summary>
    ''' Both intersection form methods set this to True and the string-table setFromForm sets it to
    ''' False; analyse branches on it.
    ''' </summary>
    Public isIntersectionCheck As Boolean = False
    Public intMainAlignment As String
    Public intersectionChainage As Double
    Public intCheckInterval As Double
    Public useCriteriaSightValue As Boolean = True
    Public intSideAlignment As String
    ''' <summary>
    ''' setFromForm treats a form start point of exactly (0, 0) as no point chosen.
    ''' </summary>
    Public startPoint As New devDept.Geometry.Point2D
    Public pointAPosition As New BELVETECPosition
    Public pointBPosition As New BELVETECPosition
    Public pointBCriteriaStyle As New SightStyle
    Public pointBChainage As Double = 0
    Public pointCPosition As New BELVETECPosition
    Public pointCCriteriaStyle As New SightStyle
    Public pointCChainage As Double = 0
    ''' <summary>
    ''' Clone does not copy this, so a copy keeps its own new, empty console.
    ''' </summary>
    Public consoleCheck As New sightTableConsole

    ''' <summary>The table columns and style that a drawn sight report takes.</summary>
    Public Class sightTableConsole
        Public tableColumns As New List(Of ardLibraries.zclsTableColumnSettings)
        Public tableStyle As New ardLibraries.zclsTableStyle
    End Class

    Public Sub New()
        guid = BELVETECUtilities.GenerateGUID()
    End Sub

    ''' <summary>
    ''' In string mode, errors from ComputeSightDistance propagate to the caller. In intersection
    ''' mode, any error is swallowed and sightCheck may be left part-built.
    ''' </summary>
    Public Sub analyse(ByRef myVP As devDept.Eyeshot.Control.Design, Optional ByVal updateReport As Boolean = False)

        Dim isAutoAnalyse As Boolean = False



        If isIntersectionCheck = False Then
            Dim curSightTable As New AJEBclsSightDistance("", 0, 10, 1, 0, 1, 0, 10, False, False, Nothing)
            curSightTable.ComputeSightDistance(Me, False, False, False, myVP, Nothing)
        Else

            Try
                ' Cleared first so the two SetupIntersectionCheck calls, True then False, start
                ' from an empty list.
                sightCheck.Clear()
                AJEBclsSightDistance.SetupIntersectionCheck(Me, True)
                AJEBclsSightDistance.SetupIntersectionCheck(Me, False)

                Dim curSightTable As New AJEBclsSightDistance("M", 0, 10, 1, 0, 1, 0, 10, False, False, Nothing)
                curSightTable.ComputeSightDistance(Me, True, False, False, myVP, Nothing)

            Catch ex As Exception

            End Try

        End If

        ' The shared report form is refreshed only on request, and any failure there is ignored.
        If updateReport = True Then
            Try
                AJEBclsSightDistance.frmSightReport.refreshReport()
            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Scans sightCheck in order. Example: entries at chainages 0, 100 and 200 with chainage 150
    ''' return the speed of the 200 entry. If the list is empty or no entry reaches the value, the
    ''' function returns 0.
    ''' </summary>
    Public Function returnSpeed(ByVal chainage As Double) As Double
        For Each item In sightCheck

            If item.Chainage >= chainage Then
                returnSpeed = item.Style.DesignSpeed
                Exit Function
            End If
        Next

    End Function

    Public Sub setFromForm(ByVal curForm As AJEBfrmVisIntersectionCheck)
        Try
            ' If the table has no name yet, nothing is copied from the form.
            If Me.name = "" Then

            Else

                Me.name = curForm.txtSightTableName.Text
                Me.isIntersectionCheck = True
                Me.intMainAlignment = curForm.cboMainRoadAlignmentList.Text
                ' Text is converted to Double implicitly. Bad text throws, and the Catch keeps the
                ' fields set before the failing line.
                Me.intersectionChainage = curForm.txtIntersectionChainage.Text
                Me.intCheckInterval = curForm.txtCheckInterval.Text
                Me.useCriteriaSightValue = curForm.chkUseCriteriaDistance.Checked
                Me.intSideAlignment = curForm.cboSideRoadAlignmentList.Text
                Me.startPoint = New devDept.Geometry.Point2D(curForm.StartPointX, curForm.StartPointY)
                Me.pointBCriteriaStyle = AJEBsightTableManager.returnSightStyle(curForm.cboPointBSightCriteria.Text)
                Me.pointBChainage = CDbl(curForm.txtPointBChainage.Text)
                Me.pointCCriteriaStyle = AJEBsightTableManager.returnSightStyle(curForm.cboPointCSightCriteria.Text)
                Me.pointCChainage = CDbl(curForm.txtPointCChainage.Text)


                ' Only the label text changes; startPoint was already set from the same two
                ' values.
                If curForm.StartPointX = 0 And curForm.StartPointY = 0 Then
                    curForm.lblStartPointSelected.Text = "No point specified"
                Else
                    curForm.lblStartPointSelected.Text = "Point specified."
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    Public Sub setToForm(ByRef curForm As AJEBfrmVisIntersectionCheck)
        Try

            curForm.txtSightTableName.Text = Me.name
            Me.isIntersectionCheck = True
            curForm.cboMainRoadAlignmentList.Text = Me.intMainAlignment
            curForm.txtIntersectionChainage.Text = Me.intersectionChainage
            curForm.txtCheckInterval.Text = Me.intCheckInterval
            curForm.chkUseCriteriaDistance.Checked = Me.useCriteriaSightValue
            curForm.cboSideRoadAlignmentList.Text = Me.intSideAlignment
            ' In this direction the start point is still read from the form, not written to it.
            Me.startPoint.X = curForm.StartPointX
            Me.startPoint.Y = curForm.StartPointY


            ' A missing style throws here, and the combo is left blank without stopping the
            ' remaining fields.
            Try

                curForm.cboPointBSightCriteria.Text = Me.pointBCriteriaStyle.StyleName
            Catch ex As Exception
                curForm.cboPointBSightCriteria.Text = ""
            End Try

            curForm.txtPointBChainage.Text = Me.pointBChainage
            Try
                curForm.cboPointCSightCriteria.Text = Me.pointCCriteriaStyle.StyleName
            Catch ex As Exception
                curForm.cboPointCSightCriteria.Text = ""
            End Try

            curForm.txtPointCChainage.Text = Me.pointCChainage

        Catch ex As Exception

        End Try


    End Sub

    Public Sub setFromForm(ByVal curForm As AJEBfrmVisSightTable)
        Try
            Me.isIntersectionCheck = False
            Me.name = curForm.txtSightTableName.Text
            Me.associatedString = curForm.cboAssociatedString.Text
            Me.forwardDirection = curForm.rdoForward.Checked
            ' The list is rebuilt from the grid rows. An exception partway leaves only the rows
            ' read so far.
            sightCheck.Clear()
            For Each row As DataGridViewRow In curForm.dgvSightTable.Rows
                Dim mySight As New SightLine

                ' A non-numeric chainage is also overwritten with 0 in the grid cell itself.
                If IsNumeric(row.Cells.Item(0).Value) = False Then
                    row.Cells.Item(0).Value = 0
                End If
                mySight.Chainage = row.Cells.Item(0).Value
                ' Column 1 holds the style name and column 3 the description; column 2 is not
                ' read.
                Dim myStyle As String = row.Cells.Item(1).Value
                mySight.RoadName = Me.associatedString
                mySight.Description = row.Cells.Item(3).Value
                mySight.Style = AJEBsightTableManager.returnSightStyle(myStyle)
                Me.sightCheck.Add(mySight)

            Next

        Catch ex As Exception

        End Try

    End Sub

    Public Sub setToForm(ByRef curForm As AJEBfrmVisSightTable)

        Try

            curForm.txtSightTableName.Text = Me.name
            curForm.cboAssociatedString.Text = Me.associatedString

            curForm.rdoForward.Checked = Me.forwardDirection

            curForm.dgvSightTable.Rows.Clear()
            For Each row In Me.sightCheck

                ' A placeholder row is added, and the With block then fills the last row, which is
                ' the one just added.
                curForm.dgvSightTable.Rows.Add("Blank")
                With curForm.dgvSightTable.Rows.Item(curForm.dgvSightTable.RowCount - 1)
                    .Cells.Item(0).Value = row.Chainage

                    ' The combo cell's items are populated before its value is set, so the stored
                    ' style name can be selected.
                    Dim myCell As DataGridViewComboBoxCell = .Cells(1)
                    BELVETECUtilities.PopulateSightStylesDGV(myCell)


                    .Cells.Item(2).Value = "..."

                    Try
                        .Cells.Item(1).Value = row.Style.StyleName
                    Catch ex As Exception
                        .Cells.Item(1).Value = ""
                    End Try

                    .Cells(3).Value = row.Description

                End With
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Positions are copied through clone into fresh objects. A null field leaves the copy's
    ''' default object in place instead of Nothing. Null sightCheck entries are dropped.
    ''' </summary>
    Public Function Clone() As AJEBsightTable

        Dim newSightTable As New AJEBsightTable

        newSightTable.name = name
        newSightTable.guid = guid
        newSightTable.associatedString = associatedString


        newSightTable.forwardDirection = forwardDirection

        newSightTable.isIntersectionCheck = isIntersectionCheck
        newSightTable.intMainAlignment = intMainAlignment
        newSightTable.intersectionChainage = intersectionChainage
        newSightTable.intCheckInterval = intCheckInterval
        newSightTable.useCriteriaSightValue = useCriteriaSightValue
        newSightTable.intSideAlignment = intSideAlignment


        If Not startPoint Is Nothing Then
            newSightTable.startPoint = New devDept.Geometry.Point2D(startPoint.X, startPoint.Y)
        End If

        If Not eyePosition Is Nothing Then
            Dim newPosition As New BELVETECPosition
            eyePosition.clone(newPosition)
            newSightTable.eyePosition = newPosition
        End If

        If Not targetPosition Is Nothing Then
            Dim newPosition As New BELVETECPosition
            targetPosition.clone(newPosition)
            newSightTable.targetPosition = newPosition
        End If

        If Not pointAPosition Is Nothing Then
            Dim newPosition As New BELVETECPosition
            pointAPosition.clone(newPosition)
            newSightTable.pointAPosition = newPosition
        End If

        If Not pointBPosition Is Nothing Then
            Dim newPosition As New BELVETECPosition
            pointBPosition.clone(newPosition)
            newSightTable.pointBPosition = newPosition
        End If

        If Not pointCPosition Is Nothing Then
            Dim newPosition As New BELVETECPosition
            pointCPosition.clone(newPosition)
            newSightTable.pointCPosition = newPosition
        End If

        If Not pointBCriteriaStyle Is Nothing Then
            newSightTable.pointBCriteriaStyle = pointBCriteriaStyle.Clone
        End If
        newSightTable.pointBChainage = pointBChainage

        If Not pointCCriteriaStyle Is Nothing Then
            newSightTable.pointCCriteriaStyle = pointCCriteriaStyle.Clone
        End If
        newSightTable.pointCChainage = pointCChainage
        If Not sightCheck Is Nothing Then
            newSightTable.sightCheck.Clear()
            For Each sightTable In sightCheck
                If Not sightTable Is Nothing Then
                    newSightTable.sightCheck.Add(sightTable.Clone)
                End If
            Next
        End If

        Return newSightTable

    End Function
End Class
