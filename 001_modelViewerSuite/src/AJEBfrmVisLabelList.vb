' A dialog that lists labels in the dvgLabelList grid and lets the user add, delete, reposition
' and save them. Grid row indexes are passed straight through as label indexes, so grid rows must
' stay in the same order as the label list. Each change is followed by LoadLabelList, which
' refills the grid after the list changes. Moving a label prompts for a point in the active
' AutoCAD drawing and calls EditLabelXY inside a document lock and a transaction.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports ardLibraries
Public Class AJEBfrmVisLabelList
    Private Sub btnClose_Click(sender As Object, e As EventArgs) _
    Handles btnClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Index is a grid row index and is used as the label index.
    ''' </summary>
    Private Sub MoveLabel(Index As Integer)

        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim uaa, uab, uac As String

        Dim ppo As New Autodesk.AutoCAD.EditorInput.PromptPointOptions("Select insertion point:")

        Dim ppr As Autodesk.AutoCAD.EditorInput.PromptPointResult = ed.GetPoint(ppo)

        ' If the user cancels the point prompt or it fails in any other way, the method returns
        ' and nothing is changed.
        If ppr.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            Exit Sub
        End If

        Dim ip As Autodesk.AutoCAD.Geometry.Point3d = ppr.Value

        Try

            ' The transaction is committed only if EditLabelXY returns without throwing. Any
            ' exception is caught and ignored, so the label stays where it was.
            Using doclock As DocumentLock = doc.LockDocument()
                Using docTrans As Transaction = db.TransactionManager.StartTransaction()

                    Call EditLabelXY(ip.X, ip.Y, Index)

                    docTrans.Commit()
                End Using
            End Using

        Catch ex As Exception
        End Try


    End Sub

    Private Sub dgvLabelList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLabelList.CellClick
        Try

            ' Column 7 is the only column that reacts to a click, and clicking it starts a move of
            ' that row's label.
            If e.ColumnIndex = 7 Then
                Call MoveLabel(e.RowIndex)

            End If


        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvLabelList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLabelList.CellContentClick

    End Sub

    Private Sub dgvLabelList_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLabelList.DataError
        ' A row whose value the grid cannot format or parse is removed instead of raising an error
        ' dialog.
        dgvLabelList.Rows.RemoveAt(e.RowIndex)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim cans As Integer
        cans = MessageBox.Show("Are you sure you want to delete all labels?", "Delete Label List", MessageBoxButtons.YesNo)

        If cans = vbYes Then

            Try

                ' Index 0 with the True flag is the delete-all call. The grid is then cleared and
                ' reloaded from the emptied list.
                DeleteLabel(0, True)
                dgvLabelList.Rows.Clear()
                LoadLabelList(dgvLabelList)

            Catch ex As Exception

            End Try


        End If

    End Sub



    Private Sub AJEBfrmVisLabelList_Load(sender As Object, e As EventArgs) Handles Me.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Init must be called before the form is shown, because the Load handler does not fill the
    ''' grid.
    ''' </summary>
    Public Sub Init()

        LoadLabelList(dgvLabelList)

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click


        ' When labels are hidden, only the message is shown, but the form still closes below
        ' without saving edits.
        If ShowLabels = False Then

            Dim Cmd As String
            Cmd = MsgBox("Toggle ON Labels via the Labels Tab on the Ribbon before editing Labels", MsgBoxStyle.Information, title:="Labels")


        Else

            If dgvLabelList.Rows.Count > 0 Then
                EditLabels(dgvLabelList)
            End If

        End If

        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try

            Dim cans As Integer
            cans = MessageBox.Show("Are you sure you want to delete the selected label?", "Delete Label", MessageBoxButtons.YesNo)

            If cans = vbYes Then

                'remove from the grid 
                Dim mySelectedRow As Integer

                'remove from the list
                Dim LabelIndex As Integer
                ' If no row is selected, SelectedRows(0) throws before anything is removed, so the
                ' catch leaves both the grid and the list unchanged.
                mySelectedRow = dgvLabelList.SelectedRows(0).Index
                LabelIndex = mySelectedRow

                ' The row is removed from the grid first. After DeleteLabel runs, the grid is
                ' rebuilt from the list.
                dgvLabelList.Rows.RemoveAt(mySelectedRow)
                DeleteLabel(LabelIndex, False)
                LoadLabelList(dgvLabelList)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnAddLabel_Click(sender As Object, e As EventArgs) Handles btnAddLabel.Click
        Dim SnspFrm As New AJEBfrmVisAddLabel
        If ShowLabels = False Then

            Dim Cmd As String
            Cmd = MsgBox("Toggle ON Labels via the Labels Tab on the Ribbon before adding new Labels", MsgBoxStyle.Information, title:="Labels")
        Else
            SnspFrm.Init()
            Application.ShowModalDialog(SnspFrm)
            ' AddLabel is true only when the add dialog produced a label. The new label is
            ' appended, saved and then shown by reloading the grid.
            If SnspFrm.AddLabel Then


                LabelList.Add(SnspFrm.NewLabel)

                SaveList()

                LoadLabelList(dgvLabelList)

            End If

        End If

    End Sub


End Class
