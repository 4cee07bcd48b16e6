' Provides a small form for editing one COGO point's number, elevation and full description, and
' pushes those edits back into the point and the shared point manager. The constructor snapshots
' the point's user scale, code, drawing scale and rotation before any edit. Load then fills the
' text boxes. Apply writes the typed values and reparses the description. updatePoint compares the
' point against the snapshot to decide whether to rescale or rotate, refreshes positions, groups
' and survey strings, saves the points file and takes a new snapshot.
Imports ardLibraries
Public Class AJEBfrmQuickPointEdit

    Dim curPoint As BELVETECCogoPoint

    Dim initialCode As String
    Dim initialScale As Double
    Dim initialDrawingScale As Double
    Dim initialRotation As Double
    Dim initialUserScale As Double

    Public Sub New(curPoint As BELVETECCogoPoint)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.curPoint = curPoint
        ' The snapshot is taken before the user edits anything, so updatePoint can detect what a
        ' later Apply changed.
        updatePointDetails()
    End Sub

    Private Sub AJEBfrmQuickPointEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A form built without a point closes as soon as it loads.
        If curPoint Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        txtPointNumber.Text = curPoint.pointNumber
        txtElevation.Text = FormatNumber(curPoint.pointDetails.Z, 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        txtFullDescription.Text = curPoint.pointDetails.code
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        curPoint.setPropertyValue("Point Number", txtPointNumber.Text)
        curPoint.setPropertyValue("Elevation", txtElevation.Text)

        curPoint.pointDetails.code = txtFullDescription.Text
        curPoint.codeString = txtFullDescription.Text

        ' Reparsing the description can set properties such as User Scale or rotation, and
        ' updatePoint reacts to those changes.
        If Not curPoint.codeFormat Is Nothing Then
            curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
        End If

        updatePoint()
        AJEBCADUtilities.updateScreen()

    End Sub
    Private Sub updatePointDetails()
        Try
            initialScale = 1

            Dim scaleProp As New BELVETECCogoPointTypes.pointProperty

            ' A blank or zero User Scale is treated as 1, so the later division by initialScale
            ' never divides by zero.
            If curPoint.doesPropertyExists("User Scale", scaleProp) = True Then
                scaleProp.precision = ".0001"
                If scaleProp.value = "" Then
                    initialScale = 1
                Else
                    initialScale = CDbl(scaleProp.value)
                End If
                If initialScale = 0 Then initialScale = 1
            End If

            initialCode = curPoint.pointDetails.code

            initialDrawingScale = curPoint.scale
            initialRotation = curPoint.rotation
        Catch ex As Exception

        End Try
    End Sub

    Private Sub updatePoint(Optional ByVal updateAll As Boolean = True)

        Dim blankUserScale As Boolean = False

        ' This starting ratio is recalculated before it is used for scaling.
        Dim r As Double = initialScale / curPoint.scale

        curPoint.setupCoreFromProperties(curPoint.useDynamicPosition)

        Dim scaleProp As New BELVETECCogoPointTypes.pointProperty

        If Not curPoint.codeFormat Is Nothing Then

            ' Scale and rotation are only re-examined when the description differs from the
            ' snapshot.
            If curPoint.pointDetails.code <> initialCode Then

                Dim oldScale As Double = -9999

                If curPoint.doesPropertyExists("User Scale", scaleProp) = True Then

                    If scaleProp.value = "" Then
                        blankUserScale = True
                    End If


                    If blankUserScale = False Then
                        oldScale = CDbl(scaleProp.value)
                        If oldScale = 0 Then oldScale = 1
                        ' -9999 is written as a marker before reparsing. If it is still there
                        ' afterwards, the new description set no scale.
                        curPoint.setPropertyValue("User Scale", -9999)
                    End If
                End If

                curPoint.codeString = curPoint.pointDetails.code
                curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)

                If Not initialScale = 0 And blankUserScale = False Then
                    If curPoint.doesPropertyExists("User Scale", scaleProp) = True Then

                        ' The marker survived, so the user scale and the point's scale are reset
                        ' to 1.
                        If CDbl(scaleProp.value) = -9999 Then
                            scaleProp.value = 1
                            curPoint.scale = 1
                        End If
                        ' The point is rescaled only when parsing changed the user scale. For
                        ' example, with curPoint.scale 1 and initialScale 2, r is 0.5. The drawing
                        ' scale is then restored to its snapshot value.
                        If Not oldScale = CDbl(scaleProp.value) Then
                            r = curPoint.scale / initialScale
                            BELVETECCogoPointManager.scaleCOGOPoint(curPoint, r)
                            curPoint.scale = initialDrawingScale
                        End If
                    End If
                End If

                ' Rotation is compared with the snapshot, and the point is rotated only if it
                ' differs.
                If Not initialRotation = curPoint.rotation Then
                    BELVETECCogoPointManager.rotateCOGOPoint(curPoint, curPoint.rotation)
                End If
            End If

        End If

        BELVETECCogoPointManager.updatePointPositions()
        ' Non-Civil 3D points get their block scale, position and attributes refreshed here. Civil
        ' 3D points are pushed below, and only when updateAll is set.
        If curPoint.isCivil3D = False Then
            BELVETECCogoPointManager.updateCOGOPointScaleAndPosition(curPoint)
            BELVETECCogoPointManager.updatePointAttributes(curPoint)
        End If

        If updateAll = True Then
            If curPoint.isCivil3D = True Then

                BELVETECCogoPointUtilities.updatePointsToCivil3D(New List(Of BELVETECCogoPoint)({curPoint}))
                AJEBC3DCogoPointUtils.updateAllPointGroups()

            End If
            Dim groupsUpdated As New List(Of String)
            For Each tmpPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                tmpPointGroup.update(Nothing, True)
            Next

            BELVETECCogoPointManager.updateSurveyStrings(Nothing, False)

            ' All points are saved to cogoPoints.dat in the data folder. The snapshot is then
            ' retaken, so the next Apply compares against the state just applied.
            Dim fName As String = zdat.filePaths.datafolder & "cogoPoints.dat"
            BELVETECCogoPointManager.writePoints(fName, Nothing, False)
            updatePointDetails()
        End If
    End Sub

End Class
