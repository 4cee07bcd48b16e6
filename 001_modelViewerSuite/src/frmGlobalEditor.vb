' Shows the points of one point group in a grid, lets the user filter and bulk-edit their four
' codes, and writes the edits back to the points. The constructor stores the group and publishes
' it to SurveyStringManager. Load then triggers refreshData, which splits each point's four codes
' into a code, a string number and a parameter, each in its own column. The user edits cells
' directly or through Apply Replace, and applyChanges rebuilds each code from its three cells and
' pushes every row's point through the refresh calls. The loading flag is shared by all of this:
' it blocks re-entrant grid rebuilds and status bar updates while rows are being filled.
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports LANTERIXCommon
Public Class frmGlobalEditor
    ''' <summary>
    ''' Group whose pointList fills the grid and which receives the edited points in applyChanges;
    ''' may be Nothing, and every handler that uses it checks that first.
    ''' </summary>
    Private pointGroup As BELVETECCogoPointGroup
    ''' <summary>
    ''' Starts True so that handlers fired during construction and InitializeComponent, such as
    ''' TextChanged or SelectedIndexChanged, do not rebuild the grid before the form has loaded.
    ''' </summary>
    Private loading As Boolean = True
    Public Sub New(ByVal pointGroup As BELVETECCogoPointGroup)

        InitializeComponent()
        Me.pointGroup = pointGroup

        ' Publishes the group as the current one on the shared SurveyStringManager, so code
        ' elsewhere that reads curPointGroup works against the group this editor shows.
        SurveyStringManager.curPointGroup = pointGroup
    End Sub
    ''' <summary>
    ''' Initialisation runs in a fixed order. Columns are rescaled and the form is passed to
    ''' evaluateForm, and only then is loading cleared, so the refreshData call that follows is not
    ''' ignored by its own guard. Any exception is swallowed, which can leave the grid empty.
    ''' </summary>
    Private Sub frmGlobalEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            rescaleDataGridViewColumsInForm(Me)
            belvetecTrans.evaluateForm(Me, True)

            ' Must come before refreshData, because refreshData does nothing while loading is
            ' True.
            loading = False
            If Not pointGroup Is Nothing Then
                ' Brings the group up to date before its pointList is read, so the grid reflects
                ' current data.
                pointGroup.update(Nothing, True)
                refreshData(pointGroup.pointList)
            End If
        Catch ex As Exception

        End Try
    End Sub
#Region "Control"
    ''' <summary>
    ''' Writes the selected point's string code, next free string number and next free point number
    ''' into lblInformation. If the point is not found or is not in a string, the label keeps its
    ''' previous text.
    ''' </summary>
    Private Sub updateStatusBar()
        If dgvPoints.SelectedRows.Count > 0 Then
            ' Column 0 holds the point number, so the lookup here is by number; the zoom and
            ' applyChanges look points up by the GUID column instead.
            Dim pointNumber As Long = dgvPoints.SelectedRows(0).Cells(0).Value
            Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPoint(pointNumber)
            If Not curPoint Is Nothing Then
                Dim nextAvailablePointNumber As Long = 0
                Dim nextAvailableStringNumber As Integer = 0
                Dim firstParameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)
                Dim removedFirstParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.firstCode)
                Dim firstString As BELVETECSurveyString = getStringContainingPoint(pointGroup, curPoint)
                Dim firstStringNumber As Integer = 0
                If Not firstString Is Nothing Then
                    ' The string number is derived from the string's style code together with the
                    ' code that has its parameter removed.
                    firstStringNumber = returnStringNumber(firstString.SurveyStringStyle.Code, removedFirstParameterCode)
                    removedFirstParameterCode = firstString.SurveyStringStyle.Code
                    nextAvailableStringNumber = returnNextAvailableStringNumber(firstString.Code, Nothing)
                    ' Asks the manager for the next free point number, passing -9999 and Nothing
                    ' as the arguments.
                    nextAvailablePointNumber = BELVETECCogoPointManager.returnNextAvailablePointNumber(-9999, Nothing)
                    lblInformation.Text = "Code: " & firstString.Code & " - Next Available String Number: " & getFormattedNumericStringNumber(curPoint.firstCode, nextAvailableStringNumber) & " - Next Available Point Number: " & nextAvailablePointNumber
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the given points, not necessarily the whole group, and skips any that
    ''' showPoint filters out. Each row uses a fixed column layout: column 0 is the point number;
    ''' columns 1-3, 4-6, 7-9 and 10-12 hold code, string number and parameter text for the first to
    ''' fourth codes; column 13 holds the GUID. applyChanges and btnApplyReplace depend on these
    ''' exact positions. Any exception stops the loop and leaves the rows added so far.
    ''' </summary>
    Public Sub refreshData(ByVal points As List(Of BELVETECCogoPoint))
        ' Guards against re-entry. Clearing and adding rows fires SelectionChanged, and a nested
        ' refresh while rows are being filled would corrupt the grid.
        If Not loading Then
            Try
                loading = True
                dgvPoints.Rows.Clear()
                For Each curPoint As BELVETECCogoPoint In points
                    If showPoint(curPoint) Then
                        dgvPoints.Rows.Add()
                        ' The row just added is always the last, so its index is RowCount - 1.
                        Dim curRow As DataGridViewRow = dgvPoints.Rows(dgvPoints.RowCount - 1)
                        ' For each of the four codes the same steps run: read the parameter enum
                        ' from the full code, strip the parameter to get the bare code, then find
                        ' the survey string for that bare code.
                        Dim firstParameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)

                        Dim secondParameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.secondCode)
                        Dim thirdParameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.thirdCode)
                        Dim fourthParameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.fourthCode)
                        Dim removedFirstParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.firstCode)
                        Dim removedSecondParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.secondCode)
                        Dim removedThirdParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.thirdCode)
                        Dim removedFourthParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.fourthCode)

                        Dim firstString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedFirstParameterCode)
                        Dim secondString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedSecondParameterCode)
                        Dim thirdString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedThirdParameterCode)
                        Dim fourthString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedFourthParameterCode)

                        Dim firstStringNumber As Integer = 0
                        Dim secondStringNumber As Integer = 0
                        Dim thirdStringNumber As Integer = 0
                        Dim fourthStringNumber As Integer = 0
                        ' When a string is found, the displayed code becomes the string's style
                        ' code and the number comes from returnStringNumber. Otherwise the bare
                        ' code is shown and the number stays 0.
                        If Not firstString Is Nothing Then
                            firstStringNumber = returnStringNumber(firstString.SurveyStringStyle.Code, removedFirstParameterCode)
                            removedFirstParameterCode = firstString.SurveyStringStyle.Code
                        End If
                        If Not secondString Is Nothing Then
                            secondStringNumber = returnStringNumber(secondString.SurveyStringStyle.Code, removedSecondParameterCode)
                            removedSecondParameterCode = secondString.SurveyStringStyle.Code
                        End If
                        If Not thirdString Is Nothing Then
                            thirdStringNumber = returnStringNumber(thirdString.SurveyStringStyle.Code, removedThirdParameterCode)
                            removedThirdParameterCode = thirdString.SurveyStringStyle.Code
                        End If
                        If Not fourthString Is Nothing Then
                            fourthStringNumber = returnStringNumber(fourthString.SurveyStringStyle.Code, removedFourthParameterCode)
                            removedFourthParameterCode = fourthString.SurveyStringStyle.Code
                        End If

                        ' Asterisks are removed from the displayed codes only; the point's stored
                        ' codes are not changed here.
                        removedFirstParameterCode = removedFirstParameterCode.Replace("*", "")
                        removedSecondParameterCode = removedSecondParameterCode.Replace("*", "")
                        removedThirdParameterCode = removedThirdParameterCode.Replace("*", "")
                        removedFourthParameterCode = removedFourthParameterCode.Replace("*", "")

                        curRow.Cells(0).Value = curPoint.pointNumber
                        curRow.Cells(1).Value = removedFirstParameterCode
                        ' A number of 0 or less, which includes every code with no matching
                        ' string, shows as an empty cell rather than "0". When applyChanges
                        ' concatenates the cells, that code then gets no number.
                        If firstStringNumber <= 0 Then
                            curRow.Cells(2).Value = ""
                        Else
                            curRow.Cells(2).Value = getFormattedNumericStringNumber(removedFirstParameterCode, firstStringNumber)
                        End If
                        curRow.Cells(3).Value = BELVETECCogoPointManager.pointParameters.returnParameterAsString(firstParameter)
                        curRow.Cells(4).Value = removedSecondParameterCode
                        If secondStringNumber <= 0 Then
                            curRow.Cells(5).Value = ""
                        Else
                            curRow.Cells(5).Value = getFormattedNumericStringNumber(removedSecondParameterCode, secondStringNumber)
                        End If
                        curRow.Cells(6).Value = BELVETECCogoPointManager.pointParameters.returnParameterAsString(secondParameter)
                        ' The second and fourth code groups are shaded light gray so the four
                        ' groups of three columns alternate visually.
                        curRow.Cells(4).Style.BackColor = Color.LightGray
                        curRow.Cells(5).Style.BackColor = Color.LightGray
                        curRow.Cells(6).Style.BackColor = Color.LightGray
                        curRow.Cells(7).Value = removedThirdParameterCode
                        If thirdStringNumber <= 0 Then
                            curRow.Cells(8).Value = ""
                        Else
                            curRow.Cells(8).Value = getFormattedNumericStringNumber(removedThirdParameterCode, thirdStringNumber)
                        End If
                        curRow.Cells(9).Value = BELVETECCogoPointManager.pointParameters.returnParameterAsString(thirdParameter)
                        curRow.Cells(10).Value = removedFourthParameterCode
                        If fourthStringNumber <= 0 Then
                            curRow.Cells(11).Value = ""
                        Else
                            curRow.Cells(11).Value = getFormattedNumericStringNumber(removedFourthParameterCode, fourthStringNumber)
                        End If
                        curRow.Cells(12).Value = BELVETECCogoPointManager.pointParameters.returnParameterAsString(fourthParameter)
                        curRow.Cells(10).Style.BackColor = Color.LightGray
                        curRow.Cells(11).Style.BackColor = Color.LightGray
                        curRow.Cells(12).Style.BackColor = Color.LightGray
                        ' The GUID is what applyChanges and the auto-zoom use to find the point
                        ' again, so this column must be named "GUID".
                        curRow.Cells(13).Value = curPoint.GUID
                    End If
                Next
            Catch ex As Exception

            End Try
        End If

        ' Runs on every exit path. It also clears a loading state that was set by a caller before
        ' this method was entered.
        loading = False
    End Sub
    ''' <summary>
    ''' Decides whether a point passes the filter. An empty filter passes everything. Otherwise the
    ''' option in cboFilterOption picks a single field, or "All" tests every field in turn and
    ''' returns True on the first match. Each test is a case-sensitive substring match against the
    ''' text of that field. For example, filter "1" with "Number" passes point 12 and point 210 but
    ''' not point 23.
    ''' </summary>
    Private Function showPoint(ByVal curPoint As BELVETECCogoPoint) As Boolean
        Dim showTemps As Boolean = False
        If txtFilter.Text = "" Then Return True

        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Number") Then
            Try
                ' Every test is wrapped in its own Try. A field that throws, for example a code
                ' that is Nothing, counts as no match, and the remaining fields are still tested.
                If curPoint.pointNumber.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "First Code") Then
            Try
                If curPoint.firstCode.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If
        ' A point whose first code has no matching string gets string number 0. A filter of "0"
        ' therefore matches every such point under this option or under "All".
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "String Number") Then
            Try
                Dim removedFirstParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.firstCode)
                Dim firstString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedFirstParameterCode)
                Dim firstStringNumber As Integer = 0
                If Not firstString Is Nothing Then
                    firstStringNumber = returnStringNumber(firstString.SurveyStringStyle.Code, removedFirstParameterCode)
                End If
                If firstStringNumber.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If

        ' Repeats the string number test on the second code. The variables keep their "first"
        ' names but hold values derived from secondCode; the third and fourth blocks below do the
        ' same.
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Second String Number") Then
            Try
                Dim removedFirstParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.secondCode)
                Dim firstString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedFirstParameterCode)
                Dim firstStringNumber As Integer = 0
                If Not firstString Is Nothing Then
                    firstStringNumber = returnStringNumber(firstString.SurveyStringStyle.Code, removedFirstParameterCode)
                End If
                If firstStringNumber.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If

        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Third String Number") Then
            Try
                Dim removedFirstParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.thirdCode)
                Dim firstString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedFirstParameterCode)
                Dim firstStringNumber As Integer = 0
                If Not firstString Is Nothing Then
                    firstStringNumber = returnStringNumber(firstString.SurveyStringStyle.Code, removedFirstParameterCode)
                End If
                If firstStringNumber.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If

        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Fourth String Number") Then
            Try
                Dim removedFirstParameterCode As String = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(curPoint.fourthCode)
                Dim firstString As BELVETECSurveyString = getStringContainingPoint(pointGroup, removedFirstParameterCode)
                Dim firstStringNumber As Integer = 0
                If Not firstString Is Nothing Then
                    firstStringNumber = returnStringNumber(firstString.SurveyStringStyle.Code, removedFirstParameterCode)
                End If
                If firstStringNumber.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If

        ' Compares the filter against the parameter's display text from returnParameterAsString,
        ' which is the same text shown in the parameter column, not against the raw code.
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "First Parameter") Then
            Try
                Dim firstParameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)
                If BELVETECCogoPointManager.pointParameters.returnParameterAsString(firstParameter).Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If

        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Second Code") Then
            Try
                If curPoint.secondCode.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Second Parameter") Then
            Try
                Dim Parameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.secondCode)
                If BELVETECCogoPointManager.pointParameters.returnParameterAsString(Parameter).Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If

        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Third Code") Then
            Try
                If curPoint.thirdCode.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Third Parameter") Then
            Try
                Dim Parameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.thirdCode)
                If BELVETECCogoPointManager.pointParameters.returnParameterAsString(Parameter).Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If


        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Fourth Code") Then
            Try
                If curPoint.fourthCode.ToString.Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If
        If (cboFilterOption.Text = "All") Or (cboFilterOption.Text = "Fourth Parameter") Then
            Try
                Dim Parameter As BELVETECEnums.cogoPointParameter = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.fourthCode)
                If BELVETECCogoPointManager.pointParameters.returnParameterAsString(Parameter).Contains(txtFilter.Text) Then Return True
            Catch ex As Exception
            End Try
        End If


        ' Reached only when the filter is non-empty and no selected field contains it.
        Return False
    End Function



    ''' <summary>
    ''' Rebuilds from the whole group, not from a list previously picked in CAD.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        If Not pointGroup Is Nothing Then
            refreshData(pointGroup.pointList)
        End If
    End Sub

    ''' <summary>
    ''' Changing the filter field re-applies the current filter text to the whole group.
    ''' </summary>
    Private Sub cboFilterOption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilterOption.SelectedIndexChanged
        If Not pointGroup Is Nothing Then
            refreshData(pointGroup.pointList)
        End If
    End Sub
    ''' <summary>
    ''' Writes txtReplace into the chosen column of every selected row. The column index follows the
    ''' layout set up in refreshData. No value is checked here; a typed parameter or number is only
    ''' interpreted when applyChanges rebuilds the codes. applyChanges then runs over every row, not
    ''' just the selected ones.
    ''' </summary>
    Private Sub btnApplyReplace_Click(sender As Object, e As EventArgs) Handles btnApplyReplace.Click
        For Each curRow As DataGridViewRow In dgvPoints.Rows
            If curRow.Selected Then
                If cboReplaceOption.Text = "First Code" Then
                    curRow.Cells(1).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "String Number" Then
                    curRow.Cells(2).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "First Parameter" Then
                    curRow.Cells(3).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Second Code" Then
                    curRow.Cells(4).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Second String Number" Then
                    curRow.Cells(5).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Second Parameter" Then
                    curRow.Cells(6).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Third Code" Then
                    curRow.Cells(7).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Third String Number" Then
                    curRow.Cells(8).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Third Parameter" Then
                    curRow.Cells(9).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Fourth Code" Then
                    curRow.Cells(10).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Fourth String Number" Then
                    curRow.Cells(11).Value = txtReplace.Text
                End If
                If cboReplaceOption.Text = "Fourth Parameter" Then
                    curRow.Cells(12).Value = txtReplace.Text
                End If
            End If
        Next
        applyChanges()
    End Sub

    ''' <summary>
    ''' Refilters on every keystroke by rebuilding the grid from the whole group.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If Not pointGroup Is Nothing Then
            refreshData(pointGroup.pointList)
        End If
    End Sub
    ''' <summary>
    ''' Turns each grid row back into four codes, applies them to the point found by the GUID
    ''' column, and then runs the refresh steps in a fixed order: the group, then the open string
    ''' form, then point positions, scale and attributes. Every row with a known GUID is rewritten
    ''' and collected, whether or not it was edited. A row that throws is skipped without stopping
    ''' the others.
    ''' </summary>
    Private Sub applyChanges()
        Dim updatedPoints As New List(Of BELVETECCogoPoint)
        If Not pointGroup Is Nothing Then
            For Each curRow As DataGridViewRow In dgvPoints.Rows
                Try
                    Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curRow.Cells("GUID").Value)
                    If Not curPoint Is Nothing Then
                        Dim curFirstCode As String = ""
                        Dim curSecondCode As String = ""
                        Dim curThirdCode As String = ""
                        Dim curFourthCode As String = ""

                        ' With no parameter, the code is code cell plus number cell. For example,
                        ' "KB" and "2" give "KB2" and set stringNumber to 2. A non-numeric or
                        ' empty number cell sets stringNumber to 0.
                        If curRow.Cells(3).Value = "" Then
                            curFirstCode = curRow.Cells(1).Value & curRow.Cells(2).Value
                            If IsNumeric(curRow.Cells(2).Value) Then
                                curPoint.stringNumber = curRow.Cells(2).Value
                            Else
                                curPoint.stringNumber = 0
                            End If
                        Else
                            ' With a parameter, the parameter symbol and text are appended, giving
                            ' for example "KB2" & Symbol & "X". On this branch stringNumber is
                            ' left as it was.
                            curFirstCode = curRow.Cells(1).Value & curRow.Cells(2).Value & BELVETECCogoPointManager.pointParameters.Symbol & curRow.Cells(3).Value
                        End If
                        If curRow.Cells(6).Value = "" Then
                            curSecondCode = curRow.Cells(4).Value & curRow.Cells(5).Value
                        Else
                            curSecondCode = curRow.Cells(4).Value & curRow.Cells(5).Value & BELVETECCogoPointManager.pointParameters.Symbol & curRow.Cells(6).Value
                        End If
                        If curRow.Cells(9).Value = "" Then
                            curThirdCode = curRow.Cells(7).Value & curRow.Cells(8).Value
                        Else
                            curThirdCode = curRow.Cells(7).Value & curRow.Cells(8).Value & BELVETECCogoPointManager.pointParameters.Symbol & curRow.Cells(9).Value
                        End If
                        If curRow.Cells(12).Value = "" Then
                            curFourthCode = curRow.Cells(10).Value & curRow.Cells(11).Value
                        Else
                            curFourthCode = curRow.Cells(10).Value & curRow.Cells(11).Value & BELVETECCogoPointManager.pointParameters.Symbol & curRow.Cells(12).Value
                        End If
                        ' Applies all four rebuilt codes to the point at once, passing False as
                        ' the final argument.
                        CodeEdits.replaceCodes(curPoint, curFirstCode, curSecondCode, curThirdCode, curFourthCode, False)
                        updatedPoints.Add(curPoint)

                    End If
                Catch ex As Exception

                End Try
            Next
            Try
                If Not pointGroup Is Nothing Then
                    ' The points are pushed back through the group before the string form and
                    ' manager refreshes run, so those refreshes see the new codes.
                    pointGroup.updatePointsToCivil3D(updatedPoints)
                End If

                ' The string form is refreshed only if it is open. It rebuilds its survey for the
                ' updated points, then its string grid, then the self-intersection check.
                If Not formManager.frmStringTheory Is Nothing Then
                    formManager.frmStringTheory.refreshSurvey(True, updatedPoints, False)
                    formManager.frmStringTheory.refreshSurveyStringsDGV()
                    formManager.frmStringTheory.updateStringSelfIntersectCheck()
                End If
                BELVETECCogoPointManager.updatePointPositions()
                BELVETECCogoPointManager.updateCOGOPointScaleAndPosition()
                BELVETECCogoPointManager.updatePointAttributes()

            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub btnApplyChanges_Click(sender As Object, e As EventArgs) Handles btnApplyChanges.Click
        applyChanges()
    End Sub



    ''' <summary>
    ''' Replaces the grid with the points the user selects in CAD. The filter is cleared first so
    ''' that none of the picked points are hidden. Clearing the filter fires TextChanged, and
    ''' changing the combo may fire SelectedIndexChanged; either can rebuild the grid from the whole
    ''' group. The final refreshData with the picked list must therefore come last.
    ''' </summary>
    Private Sub btnPickFromCAD_Click(sender As Object, e As EventArgs) Handles btnPickFromCAD.Click
        Try
            Dim updatedPoints As List(Of BELVETECCogoPoint) = selectCOGOPoints()
            If Not updatedPoints Is Nothing Then
                txtFilter.Text = ""
                cboFilterOption.Text = "All"
                refreshData(updatedPoints)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Updates the status bar unless a refresh is in progress. With auto-zoom on, it zooms to the
    ''' first selected row's point in two places: the viewer model of the string form, and the CAD
    ''' drawing. Each zoom has its own Try, so a failure in one, such as the string form being
    ''' closed, does not stop the other.
    ''' </summary>
    Private Sub dgvPoints_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPoints.SelectionChanged
        Try
            If Not loading Then
                updateStatusBar()
            End If

            If chkAutoZoom.Checked Then
                If dgvPoints.SelectedRows.Count > 0 And Not loading Then
                    Dim curRow As DataGridViewRow = dgvPoints.SelectedRows(0)
                    Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curRow.Cells("GUID").Value)
                    Try
                        ' The viewer zoom target is the point's X and Y minus the viewer's x and y
                        ' transform offsets.
                        viewerUtils.zoomToPoint(New BELVETECGeom.point(curPoint.pointDetails.X - viewerSettings.xTransform, curPoint.pointDetails.Y - viewerSettings.yTransform), formManager.frmStringTheory.Model1)
                    Catch ex As Exception

                    End Try
                    Try
                        ' CAD zoom on the same point, passing 6 as the second argument.
                        BELVETECCogoPointUtilities.zoomToPoint(curPoint, 6)
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvPoints_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPoints.CellContentClick

    End Sub
#End Region

End Class
