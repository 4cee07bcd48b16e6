' A dialog that collects the settings for one new model-viewer label and returns them through the
' public fields NewLabel and AddLabel. The Load handler only rescales and translates the form, so
' the style, type and surface lists stay empty unless Init is called. Init fills those lists and
' builds the property grid, and each change of label type rebuilds the grid's rows. Clicking the
' pick-point button gets a point from the AutoCAD editor, writes X and Y to the text boxes and
' hides lblPointStatus, which then marks that a location exists. Clicking Add copies the form
' values into NewLabel, sets AddLabel and closes.
Imports System.ComponentModel
Imports ardLibraries
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Public Class AJEBfrmVisAddLabel
    ''' <summary>
    ''' Only btnAddLabel_Click fills this and sets AddLabel to True, so a form closed any other way
    ''' leaves AddLabel False.
    ''' </summary>
    Public NewLabel As New BELVETECVisLabel
    Public AddLabel As Boolean = False

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnPickPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPickPoint.Click
        'get the current active document
        Dim activeDocument As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        'set a database instance to the database of the current "WorkingDatabase"
        Dim ThisDatabase As Database = HostApplicationServices.WorkingDatabase
        'point to the editor of the active document
        Dim activeEditor As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        'the status of the point pick
        Dim Status As PromptStatus

        'set the user options for the form
        Dim PointOptions As New PromptPointOptions("Select insertion point:")
        ' Pressing Escape or cancelling gives a status other than OK; the method then returns with
        ' no change, and lblPointStatus stays visible.
        Dim PointState As PromptPointResult = activeEditor.GetPoint(PointOptions)
        Status = PointState.Status

        'if pick not completed
        If Status <> PromptStatus.OK Then
            Exit Sub
        End If

        Dim pointLocation As Point3d = PointState.Value

        ' Any exception in this block is caught and ignored, so the text boxes keep their old
        ' values.
        Try
            'buffer the number of operations to perform
            Using docLock As DocumentLock = activeDocument.LockDocument

                'start a transaction
                Using trans As Transaction = ThisDatabase.TransactionManager.StartTransaction

                    ' The Double is turned into text by implicit conversion; btnAddLabel_Click
                    ' later turns it back into a number for arithmetic.
                    txtX.Text = pointLocation.X
                    txtY.Text = pointLocation.Y
                    ' This is the only place that hides lblPointStatus, and btnAddLabel_Click
                    ' treats the hidden label as proof that a point was picked.
                    lblPointStatus.Visible = False

                    ' Commit the transaction and close the Using
                    trans.Commit()

                End Using          'using transaction

            End Using          'using docLock

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AJEBfrmVisAddLabel_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call AJEBDPIScaling.RescaleButtonImages(Me)
        ' The scale factor found during button rescaling is stored in the shared module value so
        ' that other routines can use it.
        modStandardRoutines.DPIScalingValue = AJEBDPIScaling.DPIScale

        Call modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub Init()
        Dim surfaceName As String

        'populate combo of styles
        Call BELVETECUtilities.PopulateLabelStylesCombo(cboLabelStyle, "")

        ' These strings must match the Case strings in PopulateProperties and btnAddLabel_Click
        ' exactly; renaming one in only one place leaves that type with no handling.
        cboType.Items.Add("Blank")
        cboType.Items.Add("Chainage")
        cboType.Items.Add("Offset")
        cboType.Items.Add("Elevation")
        cboType.Items.Add("Level Difference")
        cboType.Items.Add("Crossfall")
        cboType.Items.Add("Two Point (By Layer)")
        cboType.Items.Add("Road Chainages")
        cboType.Text = "Blank"

        'populate surfaces and select the first one
        cboSurface.Items.Clear()
        ' Surfaces are indexed from 1; with a count of 0 the loop does not run and the combo is
        ' left empty with no selection.
        Dim surfCount As Integer = modPublics.zdat.mysurface.count()

        For surfaceIndex As Integer = 1 To surfCount
            surfaceName = modPublics.zdat.mysurface.name(surfaceIndex)
            ' Blank names are skipped, and GUID names are shown by their grading name. The first
            ' surface becomes the default only if its name is not blank.
            If Trim(surfaceName) <> "" Then
                If modStandardRoutines.isGUID(surfaceName) Then surfaceName = modPublics.roadBridge.nameForGradingGUID(surfaceName)
                cboSurface.Items.Add(surfaceName)
                If surfaceIndex = 1 Then cboSurface.Text = surfaceName
            End If
        Next
        ' This call is made explicitly so the grid matches the "Blank" type even if setting Text
        ' above raised no change event.
        Call PopulateProperties()

    End Sub

    Private Sub btnAddLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLabel.Click
        Dim insertPropertyPanel As Boolean = False

        ' Road Chainages and Two Point (By Layer) need no picked point, so X, Y and Z are not set.
        ' insertPropertyPanel makes the point-based branch below skip these types.
        If cboType.Text = "Road Chainages" Then 'currently not supported by the alignment object in OpenCivil3D
            insertPropertyPanel = True
            NewLabel.Offset = txtOffset.Text
            NewLabel.Surface = cboSurface.Text
            NewLabel.Prefix = txtPrefix.Text
            NewLabel.NewLine = chkAddNewLine.Checked
            NewLabel.Suffix = txtSuffix.Text
            NewLabel.Type = cboType.Text
            NewLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(cboLabelStyle.Text)
            AddLabel = True

            ' PopulateProperties adds exactly one row for this type, so row 0, column 1 holds the
            ' chosen road.
            NewLabel.Prop1 = dgvProperties.Item(1, 0).Value
            Me.Close()
        End If

        If cboType.Text = "Two Point (By Layer)" Then
            insertPropertyPanel = True
            NewLabel.Offset = txtOffset.Text
            NewLabel.Surface = cboSurface.Text
            NewLabel.Prefix = txtPrefix.Text
            NewLabel.NewLine = chkAddNewLine.Checked
            NewLabel.Suffix = txtSuffix.Text
            NewLabel.Type = cboType.Text
            NewLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(cboLabelStyle.Text)
            AddLabel = True

            NewLabel.Prop1 = dgvProperties.Item(1, 0).Value
            Me.Close()
        End If

        If Not insertPropertyPanel Then

            ' A visible status label means no successful pick has been made since the form opened.
            If lblPointStatus.Visible = False Then
                'set label position
                NewLabel.X = txtX.Text - BELVETECVisLocalMVSettings.XTransform
                NewLabel.Y = txtY.Text - BELVETECVisLocalMVSettings.YTransform
                NewLabel.Offset = txtOffset.Text
                NewLabel.Surface = cboSurface.Text
                ' The elevation is sampled at the unshifted drawing coordinates, while X and Y are
                ' stored in shifted form.
                NewLabel.Z = AJEBclsVisObjects.returnSurfaceElevation(NewLabel.Surface, txtX.Text, txtY.Text)
                NewLabel.Prefix = txtPrefix.Text
                NewLabel.NewLine = chkAddNewLine.Checked
                NewLabel.Suffix = txtSuffix.Text
                NewLabel.Type = cboType.Text
                NewLabel.LabelStyle = BELVETECVisLabelStyle.returnStyle(cboLabelStyle.Text)
                AddLabel = True
                'set other properties
                Select Case cboType.Text
                    Case "Chainage"
                        NewLabel.Prop1 = dgvProperties.Item(1, 0).Value

                    Case "Offset"
                        NewLabel.Prop1 = dgvProperties.Item(1, 0).Value
                    Case "Elevation"
                        NewLabel.Prop1 = dgvProperties.Item(1, 0).Value
                    Case "Level Difference"
                        NewLabel.Prop1 = dgvProperties.Item(1, 0).Value
                        NewLabel.Prop2 = dgvProperties.Item(1, 1).Value
                    Case "Crossfall"
                        NewLabel.Prop1 = dgvProperties.Item(1, 0).Value
                        NewLabel.Prop2 = dgvProperties.Item(1, 1).Value
                End Select

                Me.Close()
            Else
                Dim retval As String
                ' The return value is not used, so the form stays open for the user to pick a
                ' point.
                retval = MsgBox("Please specify a location for the label.", MsgBoxStyle.Information, "Add Label")
            End If


        End If

    End Sub

    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged
        Call PopulateProperties()
    End Sub

    Private Sub PopulateProperties()
        ' The grid is cleared first so rows from the previous type do not remain. For each type, a
        ' row is added with a placeholder, its column-1 combo is filled, and the placeholder in
        ' column 0 is replaced by a caption.
        dgvProperties.Rows.Clear()

        Try

            Select Case cboType.Text
                Case "Chainage"
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        ' Column 1 must hold combo cells; otherwise the cast throws, the Catch
                        ' below ends the rebuild, and the grid is left partly built.
                        Call BELVETECUtilities.PopulateAlignmentListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Alignment"
                        btnPickPoint.Enabled = True
                    End With

                Case "Offset"
                    dgvProperties.Rows.Add("Blank")

                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateAlignmentListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Alignment"
                        btnPickPoint.Enabled = True
                    End With

                Case "Elevation"
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateSurfaceListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Surface 1"
                        btnPickPoint.Enabled = True
                    End With

                Case "Level Difference"
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateSurfaceListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Surface 1"
                    End With
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateSurfaceListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Surface 2"
                        ' The pick button is enabled only after the second row is built. Two Point
                        ' (By Layer) and Road Chainages disable it, and the other types enable it.
                        btnPickPoint.Enabled = True
                    End With

                Case "Crossfall"
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateRoadListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Road"
                    End With
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateCodeListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Code"
                        btnPickPoint.Enabled = True
                    End With

                Case "Two Point (By Layer)"
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateCADLayersDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Lines Layer"
                        btnPickPoint.Enabled = False
                    End With

                Case "Road Chainages" 'support discontinued by C3D
                    dgvProperties.Rows.Add("Blank")
                    With dgvProperties.Rows(dgvProperties.RowCount - 1)
                        Call BELVETECUtilities.PopulateRoadListDGV(CType(.Cells(1), DataGridViewComboBoxCell))
                        .Cells(0).Value = "Road"
                        btnPickPoint.Enabled = False
                    End With

                Case "Blank"
                    btnPickPoint.Enabled = True
            End Select


        Catch ex As Exception
            'do nothing

        End Try

    End Sub

    Private Sub AJEBfrmVisAddLabel_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        ' The path is relative to the help root that displayHelp uses.
        Call BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/AddLabels/AddLabels.htm")
    End Sub
End Class
