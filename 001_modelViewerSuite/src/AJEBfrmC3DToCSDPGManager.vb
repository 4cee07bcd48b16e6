' Lets the user choose which point groups read from the drawing are mirrored as local cogo point
' groups. On load, refreshList fills the grid from "name|handle" strings. Each name is matched
' against a local group named with the " (Civil 3D)" suffix to set its status, stringing flag and
' highlight. Process walks the grid: "Linked" rows update or create a local group that carries the
' handle, and other rows drop their group unless it is used for stringing. Toolspaces are then
' refreshed, and points and groups are written to the data folder. getPointGroupHandle reads the
' pointGroupList cached by refreshList, so refreshList must run first.
Imports System.ComponentModel
Imports ardLibraries

Public Class AJEBfrmC3DToCSDPGManager
    Dim pointGroupList As List(Of String)
    Private Sub AJEBfrmC3DToCSDPGManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        refreshList()
        modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Returns the part after "|" for the first entry whose name part equals name exactly, so
    ''' "Survey|2A1" with name "Survey" gives "2A1". Entries that don't split into exactly two parts
    ''' are skipped, and "" is returned when nothing matches.
    ''' </summary>
    Private Function getPointGroupHandle(name As String) As String
        For Each curRow In pointGroupList
            Dim splitList() = curRow.Split({"|"}, StringSplitOptions.None)
            If splitList.Count() = 2 Then
                Dim pgName As String = splitList(0)
                Dim handle As String = splitList(1)
                If pgName = name Then

                    Return handle
                End If
            End If

        Next
        Return ""
    End Function
    Private Sub processPointGroups()
        For Each curRow As DataGridViewRow In dgvPointGroups.Rows
            ' Local groups are keyed by the grid name plus " (Civil 3D)", so row "Boundary" maps
            ' to "Boundary (Civil 3D)".
            If curRow.Cells(2).Value = "Linked" Then
                Dim pointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(curRow.Cells(0).Value & " (Civil 3D)")
                If pointGroup IsNot Nothing Then
                    pointGroup.isCivil3D = True
                    pointGroup.updatePointsFromCivil3D("")

                Else
                    ' The new group takes its handle from the list cached at load, and gets "" if
                    ' the name is no longer found there.
                    Dim pointGroupHandle = getPointGroupHandle(curRow.Cells(0).Value)
                    pointGroup = New BELVETECCogoPointGroup(curRow.Cells(0).Value & " (Civil 3D)")
                    pointGroup.name = curRow.Cells(0).Value & " (Civil 3D)"
                    pointGroup.isCivil3D = True
                    pointGroup.GUID = pointGroupHandle
                    pointGroup.updatePointsFromCivil3D("")
                    BELVETECCogoPointManager.pointGroupList.Add(pointGroup)
                End If
            Else
                Dim pointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(curRow.Cells(0).Value & " (Civil 3D)")
                If pointGroup IsNot Nothing Then
                    ' A group used for stringing is kept even when its row is set to "Not Linked".
                    If pointGroup.isUsedForCivil3DStringing = False Then

                        BELVETECCogoPointManager.pointGroupList.Remove(pointGroup)

                    End If
                End If


            End If
        Next
        ' Refreshing and saving happen once, after every row is processed, so the files hold the
        ' final state.
        LANTERIXApi.Utilities.updateToolspaces()
        BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)

    End Sub
    Private Sub refreshList()
        ' Rows are cleared first so that calling refreshList again does not duplicate them.
        dgvPointGroups.Rows.Clear()
        pointGroupList = ardLibraries.AJEBC3DCogoPointUtils.getPointGroups

        ' When the list is Nothing, the grid stays empty.
        If pointGroupList IsNot Nothing Then
            For Each curRow In pointGroupList
                Dim splitList() = curRow.Split({"|"}, StringSplitOptions.None)
                If splitList.Count() = 2 Then
                    Dim pgName As String = splitList(0)
                    Dim handle As String = splitList(1)
                    Dim pointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(pgName & " (Civil 3D)")

                    dgvPointGroups.Rows.Add("Blank")
                    Dim row = dgvPointGroups.Rows(dgvPointGroups.RowCount - 1)
                    row.Cells(0).Value = pgName
                    Dim statusCell As DataGridViewComboBoxCell = row.Cells(2)
                    ' Items are added before Value is set, because a combo cell's value must be
                    ' one of its items.
                    setupStatusCombo(statusCell)
                    If pointGroup Is Nothing Then

                        statusCell.Value = "Not Linked"
                    Else
                        ' The stored handle is replaced with the drawing's current one even when
                        ' the group is not marked as Civil 3D.
                        pointGroup.GUID = handle
                        If pointGroup.isCivil3D Then

                            statusCell.Value = "Linked"

                        Else
                            statusCell.Value = "Not Linked"
                        End If
                        row.Cells(1).Value = pointGroup.isUsedForCivil3DStringing
                        If pointGroup.isUsedForCivil3DStringing Then
                            row.DefaultCellStyle.BackColor = Color.LightBlue
                        End If
                    End If


                End If

            Next


        End If
    End Sub
    Private Sub setupStatusCombo(ByRef curCombo As DataGridViewComboBoxCell)
        curCombo.Items.Add("Not Linked")
        curCombo.Items.Add("Linked")
    End Sub



    Private Sub AJEBfrmC3DToCSDPGManager_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        processPointGroups()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the grid status changes here; nothing is saved until Process is clicked.
    ''' </summary>
    Private Sub btnLinkAll_Click(sender As Object, e As EventArgs) Handles btnLinkAll.Click
        For Each curRow As DataGridViewRow In dgvPointGroups.Rows
            curRow.Cells(2).Value = "Linked"

        Next
    End Sub
End Class
