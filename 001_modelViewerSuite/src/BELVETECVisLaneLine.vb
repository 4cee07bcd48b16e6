''' <summary>
''' Describes a lane line: a name, a GUID set when it is built, a chainage range (0 to 10000 by
''' default), two sight tables, a lane style and an explode flag. setFromForm copies the form's
''' values in only when name is already non-empty. In VB a name that is still Nothing compares equal
''' to "", so a fresh instance stays unchanged until its name is set some other way. The name goes
''' through setUniqueNameLaneLine with the line's own GUID. A non-numeric chainage makes CDbl throw
''' after the name is already updated. setToForm writes the values back and shows an empty sight
''' table or style as blank when reading its name throws.
''' </summary>
Public Class BELVETECVisLaneLine
    Public name As String
    Public guid As String
    Public linePosition As New BELVETECPosition
    Public startChainage As Double = 0
    Public endChainage As Double = 10000
    Public sightTable1 As New AJEBsightTable
    Public sightTable2 As New AJEBsightTable
    Public laneStyle As New BELVETECVisLaneStyle
    Public explode As Boolean = False

    Public Sub New()
        guid = BELVETECUtilities.GenerateGUID
    End Sub

    Public Sub setFromForm(ByVal curForm As AJEBfrmVisLineMarkingSetup)
        If name <> "" Then
            name = BELVETECVisLinemarking.setUniqueNameLaneLine(curForm.txtByLaneName.Text, Me.guid)
            startChainage = CDbl(curForm.txtByLaneStartChainage.Text)
            endChainage = CDbl(curForm.txtByLaneEndChainage.Text)
            sightTable1 = AJEBsightTableManager.returnSightTable(curForm.cboByLaneSightTable1.Text)
            sightTable2 = AJEBsightTableManager.returnSightTable(curForm.cboByLaneSightTable2.Text)
            laneStyle = BELVETECVisLaneStyleManager.returnLaneStyle(curForm.cboByLaneStyle.Text)
        End If
    End Sub
    Public Sub setToForm(ByRef curForm As AJEBfrmVisLineMarkingSetup)
        curForm.txtByLaneName.Text = name
        curForm.txtByLaneStartChainage.Text = startChainage
        curForm.txtByLaneEndChainage.Text = endChainage
        Try
            curForm.cboByLaneSightTable1.Text = sightTable1.name
        Catch ex As Exception
            curForm.cboByLaneSightTable1.Text = ""
        End Try

        Try
            curForm.cboByLaneSightTable2.Text = sightTable2.name
        Catch ex As Exception
            curForm.cboByLaneSightTable2.Text = ""
        End Try

        Try
            curForm.cboByLaneStyle.Text = laneStyle.name
        Catch ex As Exception
            curForm.cboByLaneStyle.Text = ""
        End Try

    End Sub
End Class
