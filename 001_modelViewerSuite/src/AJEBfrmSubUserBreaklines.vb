' Edits the user breaklines of the sub-breakline object passed to the constructor, using a grid
' with one row per definition and two combo columns for the slope and offset types. On load the
' grid is filled from UserBreaklineDefinitions. Buttons add rows: a default row, chainages picked
' on screen for the selected row, or one row per cut or fill range along the string. Nothing is
' written back until OK, which clears the object's list, rebuilds it from every grid row and
' closes the form.
Imports ardLibraries
Imports LANTERIXApi

Public Class AJEBfrmSubUserBreaklines
    ''' <summary>
    ''' The grid is read from this object's UserBreaklineDefinitions on load and replaces that list
    ''' on OK.
    ''' </summary>
    Public curSubBreakline As BELVETECSubBreakline
    Public Sub New(ByRef curSubBreakline As BELVETECSubBreakline)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.curSubBreakline = curSubBreakline
    End Sub
    Private Sub AJEBfrmSubUserBreaklines_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me)

        DisplayUserBreaklines()

    End Sub
    ''' <summary>
    ''' A combo cell's value must be one of its items, so both strings are added before any row's
    ''' Value is set.
    ''' </summary>
    Private Sub PopulateTypeCombo(ByRef curCombo As DataGridViewComboBoxCell)
        curCombo.Items.Clear()
        curCombo.Items.Add("Fixed Value")
        curCombo.Items.Add("From Section")
    End Sub
    ''' <summary>
    ''' 0 maps to "Fixed Value" and every other value maps to "From Section", so a stored 1 or 5
    ''' both show as "From Section".
    ''' </summary>
    Private Function GetTypeAsString(curInt As Integer) As String
        Select Case curInt
            Case 0
                Return "Fixed Value"
            Case Else
                Return "From Section"
        End Select
    End Function
    Private Sub DisplayUserBreaklines()
        dgvUserBreaklines.Rows.Clear()
        For Each breakline As BELVETECUserSubBreakline In curSubBreakline.UserBreaklineDefinitions
            ' The placeholder only creates the row, and the last row is then filled. Column
            ' layout: 0 code, 1 start, 2 end, 3 slope type, 4 slope value, 5 offset type, 6 offset
            ' value, 7 GUID.
            dgvUserBreaklines.Rows.Add("Blank")
            Dim curRow As DataGridViewRow = dgvUserBreaklines.Rows(dgvUserBreaklines.RowCount - 1)
            Dim cellSlope As DataGridViewComboBoxCell = curRow.Cells(3)
            Dim cellOffset As DataGridViewComboBoxCell = curRow.Cells(5)
            PopulateTypeCombo(cellSlope)
            PopulateTypeCombo(cellOffset)
            curRow.Cells(0).Value = breakline.Code
            curRow.Cells(1).Value = breakline.StartChainage
            curRow.Cells(2).Value = breakline.EndChainage
            curRow.Cells(3).Value = GetTypeAsString(breakline.SlopeType)
            curRow.Cells(4).Value = breakline.SlopeValue
            curRow.Cells(5).Value = GetTypeAsString(breakline.OffsetType)
            curRow.Cells(6).Value = breakline.OffsetValue
            curRow.Cells(7).Value = breakline.GUID
        Next
    End Sub
    Private Sub UpdateUserBreaklinesList()
        ' The list is emptied before the rows are read, so a row that throws below is absent from
        ' the result, not kept in its old form.
        curSubBreakline.UserBreaklineDefinitions.Clear()
        For Each curRow As DataGridViewRow In dgvUserBreaklines.Rows
            ' A row whose cells fail conversion, such as non-numeric chainage text or an empty
            ' code that makes Substring throw, is skipped silently.
            Try
                Dim curCode As String = curRow.Cells(0).Value
                Dim curStartChainage As Double = curRow.Cells(1).Value
                Dim curEndChainage As Double = curRow.Cells(2).Value
                Dim curSlopeValue As Double = curRow.Cells(4).Value
                Dim curOffsetValue As Double = curRow.Cells(6).Value

                Dim curSlopeType As BELVETECSubEnums.slopeType
                ' Only the exact text "Fixed Value" gives fixedValue; an empty or any other cell
                ' gives fromSection.
                If curRow.Cells(3).Value = "Fixed Value" Then
                    curSlopeType = BELVETECSubEnums.slopeType.fixedValue
                Else
                    curSlopeType = BELVETECSubEnums.slopeType.fromSection
                End If
                Dim curOffsetType As BELVETECSubEnums.offsetType
                If curRow.Cells(5).Value = "Fixed Value" Then
                    curOffsetType = BELVETECSubEnums.offsetType.fixedValue
                Else
                    curOffsetType = BELVETECSubEnums.offsetType.fromSection
                End If

                ' Off the centreline, a code that does not start with L or R in either case gets
                ' the parent's side. With parent "L3", "Kerb" becomes "LKerb"; with a parent
                ' starting with any letter other than L it becomes "RKerb". "lip" is kept as
                ' typed.
                If curSubBreakline.Code <> "C.L." Then
                    If (curCode.Substring(0, 1).ToUpper <> "L" And curCode.Substring(0, 1).ToUpper <> "R") Then
                        If curSubBreakline.Code.Substring(0, 1).ToUpper = "L" Then
                            curCode = "L" & curCode
                        Else
                            curCode = "R" & curCode
                        End If
                    End If

                Else
                    ' On the "C.L." parent a From Section slope is turned into a fixed slope of 0;
                    ' the offset type is left alone.
                    If curSlopeType = BELVETECSubEnums.slopeType.fromSection Then
                        curSlopeType = BELVETECSubEnums.slopeType.fixedValue
                        curSlopeValue = 0
                    End If
                End If

                ' Each rebuilt entry is tied to the parent's GUID.
                Dim curBreakline As New BELVETECUserSubBreakline(curCode, curSubBreakline.GUID, curStartChainage, curEndChainage, curSlopeType, curOffsetType, curSlopeValue, curOffsetValue)
                Dim curGUID As String = curRow.Cells(7).Value
                ' A stored GUID overrides the one the constructor gives, so existing entries keep
                ' their identity across edits, while new rows keep the constructor's GUID.
                If curGUID <> "" Then
                    curBreakline.GUID = curGUID
                End If
                curSubBreakline.UserBreaklineDefinitions.Add(curBreakline)
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' The default chainage range is -10000 to 10000. The default code uses the new row count, so
    ''' the third row is "Code3", unless a code name is passed.
    ''' </summary>
    Private Sub addEntry(Optional startChainage As Double = -10000, Optional endChainage As Double = 10000, Optional codeName As String = "")
        dgvUserBreaklines.Rows.Add("Blank")
        Dim curRow As DataGridViewRow = dgvUserBreaklines.Rows(dgvUserBreaklines.RowCount - 1)
        Dim cellSlope As DataGridViewComboBoxCell = curRow.Cells(3)
        Dim cellOffset As DataGridViewComboBoxCell = curRow.Cells(5)
        PopulateTypeCombo(cellSlope)
        PopulateTypeCombo(cellOffset)
        curRow.Cells(0).Value = "Code" & CStr(dgvUserBreaklines.RowCount)
        If codeName <> "" Then
            curRow.Cells(0).Value = codeName
        End If
        curRow.Cells(1).Value = startChainage
        curRow.Cells(2).Value = endChainage
        curRow.Cells(3).Value = "From Section"
        curRow.Cells(4).Value = 1
        curRow.Cells(5).Value = "Fixed Value"
        ' The offset sign follows the parent's side: an L code gives -3 and anything else gives 3.
        ' An empty parent code throws in Substring, which leaves the offset cell empty.
        Try
            If curSubBreakline.Code.Substring(0, 1).ToUpper = "L" Then
                curRow.Cells(6).Value = -3
            Else
                curRow.Cells(6).Value = 3
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnAddUserBreakline_Click(sender As Object, e As EventArgs) Handles btnAddUserBreakline.Click

        addEntry()
    End Sub
    Private Sub btnPickChainages_Click(sender As Object, e As EventArgs) Handles btnPickChainages.Click
        If dgvUserBreaklines.SelectedRows.Count > 0 Then
            ' Start is picked before end. Both go only into the first selected row, as text with 3
            ' decimals that is converted back to Double on OK.
            Dim curStartChainage As Double = LANTERIXApi.onScreenPick.pickChainage(curSubBreakline.StringName, "Pick start chainage: ")
            Dim curEndChainage As Double = LANTERIXApi.onScreenPick.pickChainage(curSubBreakline.StringName, "Pick end chainage: ")
            dgvUserBreaklines.SelectedRows(0).Cells(1).Value = FormatNumber(curStartChainage, 3)
            dgvUserBreaklines.SelectedRows(0).Cells(2).Value = FormatNumber(curEndChainage, 3)
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The grid must be written back before Close, or the edits are lost.
        UpdateUserBreaklinesList()
        Me.Close()
    End Sub

    Private Sub dgvUserBreaklines_SelectionChanged(sender As Object, e As EventArgs) Handles dgvUserBreaklines.SelectionChanged

    End Sub

    Private Sub btnAddCutRanges_Click(sender As Object, e As EventArgs) Handles btnAddCutRanges.Click
        Dim curSubStartChainage As Double = Alignments.returnStartChainage(curSubBreakline.StringName)
        Dim curSubEndChainage As Double = Alignments.returnEndChainage(curSubBreakline.StringName)
        ' Each entry of Ranges is split on "|" as start, end and a flag, and only "C" entries are
        ' used here. Zero-length ranges are skipped, and an empty name from the input box,
        ' including Cancel, adds no rows.
        Dim curCodeCutFill As New BELVETECCodeCutFillRanges(curSubBreakline.StringName, curSubBreakline.Code, curSubModel.SampledSurface, curSubStartChainage, curSubEndChainage, 0)
        Dim curCodeName As String = InputBox("Enter code name: ", "Add Cut Ranges")
        If curCodeName <> "" Then
            For Each rangeInString As String In curCodeCutFill.Ranges
                Dim rangeInArray() = rangeInString.Split("|")
                If rangeInArray(2) = "C" Then
                    Dim startChainage As Double = CDbl(rangeInArray(0))
                    Dim endChainage As Double = CDbl(rangeInArray(1))
                    If startChainage <> endChainage Then
                        addEntry(startChainage, endChainage, curCodeName)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same as the cut ranges, but only entries flagged "F" are added, each as one row under the
    ''' entered code name.
    ''' </summary>
    Private Sub btnAddFillRanges_Click(sender As Object, e As EventArgs) Handles btnAddFillRanges.Click
        Dim curSubStartChainage As Double = Alignments.returnStartChainage(curSubBreakline.StringName)
        Dim curSubEndChainage As Double = Alignments.returnEndChainage(curSubBreakline.StringName)
        Dim curCodeCutFill As New BELVETECCodeCutFillRanges(curSubBreakline.StringName, curSubBreakline.Code, curSubModel.SampledSurface, curSubStartChainage, curSubEndChainage, 0)
        Dim curCodeName As String = InputBox("Enter code name: ", "Add Fill Ranges")
        If curCodeName <> "" Then
            For Each rangeInString As String In curCodeCutFill.Ranges
                Dim rangeInArray() = rangeInString.Split("|")
                If rangeInArray(2) = "F" Then
                    Dim startChainage As Double = CDbl(rangeInArray(0))
                    Dim endChainage As Double = CDbl(rangeInArray(1))
                    If startChainage <> endChainage Then
                        addEntry(startChainage, endChainage, curCodeName)
                    End If
                End If
            Next
        End If
    End Sub
End Class
