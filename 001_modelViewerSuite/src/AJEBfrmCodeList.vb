' Shows a set of COGO points in an editable grid and writes each row edit back to the matching
' point, found by the GUID in the last column. After an edit, the point's code format is reapplied
' and the change is pushed either to the drawing's block or to Civil 3D. Typing in the search box
' selects the first row whose point number contains the text, and selecting a row zooms to that
' point. The loading flag stays True while the grid is filled or searched, and during that time
' the edit and selection handlers do nothing. The Update button and closing the form both refresh
' the groups and survey strings, then write every point to the data file.
#If bricscad Then
#ElseIf nanocad Then
#Else
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.Civil.DatabaseServices

#End If
Imports ardLibraries.BELVETECCogoPointManager
Imports ardLibraries.AJEBDPIScaling
Imports ardLibraries.demComponents
Imports ardLibraries.modPublics
Imports Fill = System.Drawing.Drawing2D.FillMode

Public Class AJEBfrmCodeList
    Dim pointList As New List(Of BELVETECCogoPoint)
    ''' <summary>
    ''' Starts True so grid events raised before Load finishes are ignored.
    ''' </summary>
    Dim loading As Boolean = True
    ''' <summary>
    ''' Also the loop variable in updateList, so after filling it holds the last listed point until
    ''' an edit replaces it by GUID lookup.
    ''' </summary>
    Dim curPoint As BELVETECCogoPoint

    ''' <summary>
    ''' Baseline values that updatePoint compares against to detect what a code change altered; they
    ''' are filled by updatePointDetails.
    ''' </summary>
    Dim initialCode As String
    Dim initialScale As Double
    Dim initialDrawingScale As Double
    Dim initialRotation As Double
    Dim initialUserScale As Double

    Public Sub New(pointList As List(Of BELVETECCogoPoint))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.pointList = pointList
    End Sub

    ''' <summary>
    ''' Load fills the grid before clearing loading, so the rows added there raise no edits or
    ''' zooms.
    ''' </summary>
    Private Sub AJEBfrmCodeList_Load(sender As Object, e As EventArgs) Handles Me.Load
        RescaleButtonImages(Me)
        updateList()
        belvetecTrans.evaluateForm(Me, True)
        loading = False
    End Sub

    Private Sub txtPointSearch_TextChanged(sender As Object, e As EventArgs) Handles txtPointSearch.TextChanged

        searchPoint()

    End Sub
    Private Sub updateList()
        loading = True
        dgvPointsList.Rows.Clear()
        For Each curPoint In pointList
            ' Column order is 0 number, 1 X, 2 Y, 3 Z, 4 code, 5 GUID, and the edit and selection
            ' handlers read cells by these indexes.
            dgvPointsList.Rows.Add(New Object() {curPoint.pointNumber, curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.pointDetails.code, curPoint.GUID})
        Next
        loading = False
    End Sub
    Private Sub searchPoint()
        loading = True
        ' An empty search does nothing. Matching is a substring test on the number text, so "12"
        ' hits 112 or 120, whichever comes first. Because loading is True here, the selection it
        ' makes does not zoom.
        If txtPointSearch.Text <> "" Then
            For Each row As DataGridViewRow In dgvPointsList.Rows
                If row.Cells(0).Value.ToString.Contains(txtPointSearch.Text) Then
                    row.Selected = True
                    dgvPointsList.FirstDisplayedScrollingRowIndex = row.Index
                    Exit For
                End If
            Next
        End If
        loading = False
    End Sub

    Private Sub dgvPointsList_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPointsList.CellEndEdit
        If loading Then Exit Sub
        ' Looks the point up by its GUID rather than by row position, so the row order in the grid
        ' does not matter.
        curPoint = BELVETECCogoPointManager.returnPointGUID(dgvPointsList.Rows(e.RowIndex).Cells(5).Value)
        If curPoint Is Nothing Then Exit Sub
        curPoint.setPropertyValue("Point Number", dgvPointsList.Rows(e.RowIndex).Cells(0).Value)
        ' The Z column sets both the Elevation property and pointDetails.Z.
        curPoint.setPropertyValue("Elevation", dgvPointsList.Rows(e.RowIndex).Cells(3).Value)
        curPoint.pointDetails.X = dgvPointsList.Rows(e.RowIndex).Cells(1).Value
        curPoint.pointDetails.Y = dgvPointsList.Rows(e.RowIndex).Cells(2).Value
        curPoint.pointDetails.Z = dgvPointsList.Rows(e.RowIndex).Cells(3).Value
        curPoint.pointDetails.code = dgvPointsList.Rows(e.RowIndex).Cells(4).Value
        curPoint.codeString = dgvPointsList.Rows(e.RowIndex).Cells(4).Value
        ' Reapplies the code format so properties derived from the code text follow the edited
        ' code.
        If Not curPoint.codeFormat Is Nothing Then
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
        End If

        updatePoint()
        AJEBCADUtilities.updateScreen()

    End Sub


    ''' <summary>
    ''' Any failure is swallowed, which can leave the baselines partly set. A blank or zero User
    ''' Scale becomes 1.
    ''' </summary>
    Private Sub updatePointDetails()
        Try
            initialScale = 1
            Dim userScale As BELVETECCogoPointTypes.pointProperty
            If curPoint.doesPropertyExists("User Scale", userScale) Then
                userScale.precision = ".0001"
                If userScale.value = "" Then
                    initialScale = 1
                Else
                    initialScale = userScale.value
                End If
                If initialScale = 0 Then initialScale = 1
            End If
            initialCode = curPoint.pointDetails.code
            initialDrawingScale = curPoint.scale
            initialRotation = curPoint.rotation
        Catch ex As Exception

        End Try
    End Sub
    Private Sub updatePoint()
        Dim noUserScale As Boolean = False
        ' Used only if the later branch does not recompute it.
        Dim newScale As Double = initialScale / curPoint.scale
        Dim userScale As BELVETECCogoPointTypes.pointProperty

        If Not curPoint.codeFormat Is Nothing Then
            ' The scale and rotation handling below runs only when the code text differs from the
            ' baseline.
            If curPoint.pointDetails.code <> initialCode Then
                Dim tmpScale As Double = -9999

                'do the updates
                If curPoint.doesPropertyExists("User Scale", userScale) Then
                    If userScale.value = "" Then noUserScale = True
                    If noUserScale = False Then
                        tmpScale = userScale.value
                        If tmpScale = 0 Then tmpScale = 1
                        ' The -9999 sentinel lets the check after setPropertyValuesFromCode tell
                        ' whether the code itself assigned a User Scale.
                        curPoint.setPropertyValue("User Scale", -9999)
                    End If
                End If
                curPoint.codeString = curPoint.pointDetails.code
                curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                If initialScale <> 0 And noUserScale = False Then
                    If curPoint.doesPropertyExists("User Scale", userScale) Then
                        ' The sentinel survived, so the code gave no scale: both values reset to
                        ' 1.
                        If userScale.value = -9999 Then
                            userScale.value = 1
                            curPoint.scale = 1
                        End If
                        If tmpScale <> userScale.value Then
                            ' Example: with initialScale 2 and curPoint.scale reset to 1, newScale
                            ' is 0.5. The drawing scale is then restored to its baseline.
                            newScale = curPoint.scale / initialScale
                            BELVETECCogoPointManager.scaleCOGOPoint(curPoint, newScale)
                            curPoint.scale = initialDrawingScale
                        End If
                    End If
                End If
                ' The code format may have changed the rotation, so the new rotation is applied to
                ' the point.
                If initialRotation <> curPoint.rotation Then
                    BELVETECCogoPointManager.rotateCOGOPoint(curPoint, curPoint.rotation)
                End If
            End If
        End If
        BELVETECCogoPointManager.updatePointPositions()
        ' Non-Civil 3D points update their block scale, position and attributes; Civil 3D points
        ' are sent as a one-item list.
        If Not curPoint.isCivil3D Then
            BELVETECCogoPointManager.updateCOGOPointScaleAndPosition(curPoint)
            BELVETECCogoPointManager.updatePointAttributes(curPoint)
        Else
            Dim tmpList As New List(Of BELVETECCogoPoint)
            tmpList.Add(curPoint)
            BELVETECCogoPointUtilities.updatePointsToCivil3D(tmpList)
        End If
    End Sub
    Private Sub dgvPointsList_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPointsList.SelectionChanged
        If loading Then Exit Sub
        Try
            ' If no row is selected, the lookup throws and the exception is swallowed. The zoom
            ' uses the text of txtPointZoom.
            Dim tmpPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(dgvPointsList.SelectedRows(0).Cells(5).Value)
            If Not tmpPoint Is Nothing Then BELVETECCogoPointUtilities.zoomToPoint(tmpPoint, txtPointZoom.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        UpdateAll()
    End Sub

    Private Sub UpdateAll()
        ' Civil 3D sync and group refresh happen only when the last edited point is a Civil 3D
        ' point.
        If curPoint IsNot Nothing AndAlso curPoint.isCivil3D Then
            BELVETECCogoPointUtilities.updatePointsToCivil3D(New List(Of BELVETECCogoPoint) From {curPoint})
            ardLibraries.AJEBC3DCogoPointUtils.updateAllPointGroups()
        End If
        For Each curGroup In BELVETECCogoPointManager.pointGroupList
            curGroup.update(Nothing, True)
        Next
        BELVETECCogoPointManager.updateSurveyStrings(Nothing, False)
        ' Saves all points to cogoPoints.dat in the data folder.
        Dim pntResponse As String = zdat.filePaths.datafolder & "cogoPoints.dat"
        BELVETECCogoPointManager.writePoints(pntResponse, Nothing, False)
    End Sub

    Private Sub AJEBfrmCodeList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing runs the same save as the Update button, so edits persist even if Update was
        ' never clicked.
        UpdateAll()
    End Sub

    Private Sub dgvPointsList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPointsList.CellContentClick

    End Sub
End Class
