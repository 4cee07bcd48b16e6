' Lists the current point group's survey strings that have intersections and runs the AI solver on
' the ones the user keeps checked. On load the grid gets one pre-checked row per qualifying
' string, keyed by its code. Solve maps checked codes back to strings. Then it either hands them
' to frmStringTheory to wait for a picked XY start location, or solves at once from each string's
' start point behind a progress form.
Imports Autodesk.AutoCAD.ApplicationServices

Public Class frmAISolver
    Public AISolverType As Enums.AISolveType

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
        Exit Sub

    End Sub

    Private Sub frmAISolver_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me)
        refreshDGV()

    End Sub

    ''' <summary>
    ''' Refreshes the datagridview.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub refreshDGV()
        ' Only strings whose AIString reports at least one intersection are listed, and each row
        ' starts checked.
        For Each curString As BELVETECSurveyString In curPointGroup.surveyStringsList
            Dim tempString As New AIString(curString.PointList, 0, False)
            If tempString.intersectionCount > 0 Then
                dgvAISolver.Rows.Add()
                With dgvAISolver.Rows(dgvAISolver.RowCount - 1)
                    .Cells(0).Value = True
                    .Cells(1).Value = curString.Code
                End With
            End If
        Next

    End Sub

    Private Sub btnSolve_Click(sender As Object, e As EventArgs) Handles btnSolve.Click
        Dim selectedStrings As New List(Of BELVETECSurveyString)
        For Each dgvr As DataGridViewRow In dgvAISolver.Rows
            If dgvr.Cells(0).Value = True Then
                Dim tempString As BELVETECSurveyString = returnStringByName(dgvr.Cells(1).Value)
                ' Codes that returnStringByName resolves to Nothing are skipped silently.
                If tempString IsNot Nothing Then selectedStrings.Add(tempString)
            End If
        Next


        If rdoPickLocation.Checked = True Then

            AISolverType = Enums.AISolveType.byXYLocation
            ' Strings are appended to the existing aiSelectedSurveyStrings list, which this form
            ' never clears.
            For Each curString As BELVETECSurveyString In selectedStrings
                frmStringTheory.aiSelectedSurveyStrings.Add(curString)
            Next

            frmStringTheory.cmdPrompt.Text = "(AI Solver) Select starting location: "
            frmStringTheory.cmdPrompt.BringToFront()
            ' No solving happens here. The status and command tell frmStringTheory to run the
            ' many-string solver after the user's XY click.
            frmStringTheory.status = Enums.viewStatus.awaitingXYSelect
            frmStringTheory.curStringCommand = Enums.stringCommand.aiSolverMany
            Me.Close()

        Else    'uses starting point string, no click needed

            AISolverType = Enums.AISolveType.startPoint
            Dim compForm As New frmComputing
            Application.ShowModelessDialog(compForm)
            ' DoEvents lets the modeless progress form paint before the blocking solver call.
            System.Windows.Forms.Application.DoEvents()
            ' Nothing is passed for the location because this mode starts from each string's start
            ' point.
            runAISolver(selectedStrings, AISolverType, Nothing)
            compForm.Close()

            Me.Close()

        End If

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
