' Builds a survey traverse from picked COGO points or a supplied point list, draws it in the
' Eyeshot Design viewport, and overlays an adjusted copy computed by the chosen method. Two
' traverses form the shared state: currentTraverse holds the raw legs, and adjustedTraverse is
' derived from it by DrawAdjustmentTraverse, which each option change re-runs. The loading flag
' blocks redraws until the Load handler has set default combo values and registered line types,
' and a list passed to the constructor is drawn only at that point. Point creation, CAD drawing
' and the Excel report use the adjusted traverse, while Save and Open work on the raw one.
Imports ardLibraries

Public Class AJEBfrmTraverseEditor

    ''' <summary>
    ''' Raw traverse; New, Open and Add Traverse replace this object rather than clearing it.
    ''' </summary>
    Dim currentTraverse As New Traverse
    ''' <summary>
    ''' Result of the last adjustment; DrawAdjustmentTraverse rebuilds it, and it may become Nothing
    ''' if GetAdjustedTraverse returns Nothing.
    ''' </summary>
    Dim adjustedTraverse As New Traverse
    ''' <summary>
    ''' Used only by the Grant Line method; it is kept across redraws and is not reset by New or
    ''' Open.
    ''' </summary>
    Dim grantLineEndPoint As BELVETECGeom.point
    Dim drawTraverseONLoad As Boolean = False
    ''' <summary>
    ''' Stays True until Load has set the combo defaults, so change events raised by those
    ''' assignments do not trigger a redraw.
    ''' </summary>
    Dim loading As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

    ''' <summary>
    ''' Builds the legs now but defers drawing to Load, when Design1 and the combo defaults are
    ''' ready.
    ''' </summary>
    Public Sub New(pointList As List(Of BELVETECGeom.point))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        currentTraverse.AddLegsFromPoints(pointList)
        drawTraverseONLoad = True

    End Sub

    ''' <summary>
    ''' Hides the form so points can be picked in the host, then adds one leg from each picked point
    ''' to the next; the loop ends when a pick returns Nothing or an invalid point.
    ''' </summary>
    Private Sub btnAddTraverseLeg_Click(sender As Object, e As EventArgs) Handles btnAddTraverseLeg.Click

        Design1.Entities.Clear()
        currentTraverse = New Traverse
        adjustedTraverse = New Traverse
        Me.Hide()
        Dim counter As Integer = 1
        Dim lastCogoPoint As BELVETECCogoPoint = Nothing
        Dim thisCogoPoint As BELVETECCogoPoint = Nothing

        Do

            thisCogoPoint = BELVETECCogoPointUtilities.selectCOGOPoint("Select Cogo Point " & counter & ": ")
            If thisCogoPoint Is Nothing OrElse thisCogoPoint.pointDetails.isValid = False Then Exit Do

            If lastCogoPoint IsNot Nothing Then currentTraverse.AddLeg(lastCogoPoint.pointDetails, thisCogoPoint.pointDetails)

            lastCogoPoint = thisCogoPoint
            counter += 1
        Loop

        ' Picking 5 points gives 4 legs and is drawn; 4 points give only 3 legs, so nothing is
        ' drawn, although currentTraverse still holds them.
        If currentTraverse.Legs.Count > 3 Then
            currentTraverse.Draw(Design1, False, True)
            DrawAdjustmentTraverse()
        End If


        ' Reached on every path, so the form always reappears after picking.
        Me.Show()

    End Sub

    Private Sub AJEBfrmTraverseEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Design1.OriginSymbol.Visible = False
        Design1.CoordinateSystemIcon.Visible = False

        Design1.ActiveViewport.ToolBar.Visible = False

        ' Pans with the middle mouse button and no modifier key.
        Design1.ActiveViewport.Pan.MouseButton = New devDept.Eyeshot.Control.MouseButton(System.Windows.Forms.MouseButtons.Middle, devDept.Eyeshot.Control.modifierKeys.None)

        cboAdjustmentMethod.Text = "Bowditch"
        cboBearingType.Text = "DMS"
        DefineLineTypes()
        ' Cleared only after the defaults above are set; a traverse from the constructor is drawn
        ' below.
        loading = False
        If drawTraverseONLoad Then
            currentTraverse.Draw(Design1, False, True)
            DrawAdjustmentTraverse()
        End If

    End Sub

    Private Sub DefineLineTypes()

        ' The pattern is one unit drawn, then half a unit of gap; it is registered before any
        ' drawing happens.
        Dim ltABDashed As New devDept.Eyeshot.LineType("ABDashed", New Single() {1.0F, -0.5F}, Nothing)
        Design1.LineTypes.Add(ltABDashed)

    End Sub

    Private Sub cboAdjustmentMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAdjustmentMethod.SelectedIndexChanged

        If loading Then Exit Sub
        DrawAdjustmentTraverse()

    End Sub

    ''' <summary>
    ''' Removes the previous adjusted entities, then recomputes by comparing the lower-cased combo
    ''' text against fixed names; text that matches none leaves adjustedTraverse as it was.
    ''' </summary>
    Private Sub DrawAdjustmentTraverse()

        grpGrantLine.Visible = False

        If adjustedTraverse IsNot Nothing Then adjustedTraverse.RemoveEntities(Design1)

        If cboAdjustmentMethod.Text.ToLower = "bowditch" Then adjustedTraverse = currentTraverse.GetAdjustedTraverse(Traverse.AdjustmentMethod.Bowditch, Nothing)
        If cboAdjustmentMethod.Text.ToLower = "transit" Then adjustedTraverse = currentTraverse.GetAdjustedTraverse(Traverse.AdjustmentMethod.Transit, Nothing)
        If cboAdjustmentMethod.Text.ToLower = "crandall" Then adjustedTraverse = currentTraverse.GetAdjustedTraverse(Traverse.AdjustmentMethod.Crandall, Nothing)
        ' Shows the end-point group; until an end point has been picked, the previous adjusted
        ' traverse is kept and redrawn.
        If cboAdjustmentMethod.Text.ToLower = "grant line" Then
            grpGrantLine.Visible = True
            If grantLineEndPoint IsNot Nothing Then adjustedTraverse = currentTraverse.GetAdjustedTraverse(Traverse.AdjustmentMethod.GrantLine, grantLineEndPoint)
        End If
        If cboAdjustmentMethod.Text.ToLower = "least squares" Then adjustedTraverse = currentTraverse.GetAdjustedTraverse(Traverse.AdjustmentMethod.LeastSquares, Nothing)
        If cboAdjustmentMethod.Text.ToLower = "none" Then adjustedTraverse = currentTraverse.GetAdjustedTraverse(Traverse.AdjustmentMethod.None, Nothing)

        ' A Nothing result skips the drawing and the viewport refresh.
        If adjustedTraverse Is Nothing Then Exit Sub
        adjustedTraverse.Color = Color.Orange
        ' Any non-numeric text falls back to 2, so "abc" becomes "2"; numeric text is rounded by
        ' CInt, so "2.5" gives 2.
        If Not IsNumeric(txtDistanceDP.Text) Then txtDistanceDP.Text = "2"
        If Not IsNumeric(txtBearingDP.Text) Then txtBearingDP.Text = "2"
        adjustedTraverse.DistanceDecimalPlaces = CInt(txtDistanceDP.Text)
        adjustedTraverse.BearingDecimalPlaces = CInt(txtBearingDP.Text)
        ' Case-sensitive match, so any other text, including "dms", selects Quadrant.
        If cboBearingType.Text = "DMS" Then
            adjustedTraverse.BearingMethodSetting = Traverse.BearingMethod.DMS
        Else
            adjustedTraverse.BearingMethodSetting = Traverse.BearingMethod.Quadrant
        End If
        adjustedTraverse.Draw(Design1, True, False)

        ' Update, Regen and Invalidate together make the new entities visible.
        Design1.Update()
        Design1.Entities.Regen()
        Design1.Invalidate()


    End Sub

    ''' <summary>
    ''' The picked point is stored even when it is Nothing, which leaves the Grant Line method
    ''' without an end point.
    ''' </summary>
    Private Sub btnDefineEndPoint_Click(sender As Object, e As EventArgs) Handles btnDefineEndPoint.Click

        Me.Hide()
        grantLineEndPoint = LANTERIXApi.onScreenPick.pick2dPoint("Select End Point: ")
        Me.Show()
        If loading Then Exit Sub
        DrawAdjustmentTraverse()

    End Sub

    ''' <summary>
    ''' Creates COGO points from the adjusted traverse with a code (default "TRAV") and a code set
    ''' chosen in a modal dialog, then updates every point group and writes all points to disk.
    ''' </summary>
    Private Sub btnCreatePoints_Click(sender As Object, e As EventArgs) Handles btnCreatePoints.Click

        Dim newList As New List(Of BELVETECGeom.point)

        newList = adjustedTraverse.GetPoints()
        ' Cancelling the input box gives an empty string, which is passed on as the point code.
        Dim existingPointCode As String = InputBox("Enter Point Code: ", "Point Code", "TRAV")
        Dim menuPointstyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle
        Dim selectCodeSetForm As New AJEBfrmSelectCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(selectCodeSetForm)
        Dim codeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(selectCodeSetForm.cboCodeSets.Text)

        BELVETECCogoPointUtilities.createPointsFromList(existingPointCode, BELVETECCogoPointStyleManager.returnDefaultPointStyle, codeSet, newList, "", Nothing)

        For Each grp As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            grp.update(Nothing, True)
        Next

        ' Plain concatenation, so datafolder must already end with a path separator.
        Dim pointDataPath As String = ($"{ardLibraries.modPublics.zdat.filePaths.datafolder}cogoPoints.dat")

        BELVETECCogoPointManager.writePoints(pointDataPath, Nothing, False)

    End Sub

    ''' <summary>
    ''' The report compares the raw traverse with the adjusted one, so both must exist; cancelling
    ''' the dialog only shows a message.
    ''' </summary>
    Private Sub btnExcelConnect_Click(sender As Object, e As EventArgs) Handles btnExcelConnect.Click

        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.Filter = "Excel files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        saveFileDialog.FilterIndex = 1
        saveFileDialog.RestoreDirectory = True
        saveFileDialog.Title = "Save Excel Report"
        saveFileDialog.FileName = "TraverseReport.xlsx" ' Default file name

        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            ' Get the selected file path
            Dim savePath As String = saveFileDialog.FileName

            ' adjustedTraverse can be Nothing after a failed adjustment, which is the case this
            ' check reports.
            If currentTraverse IsNot Nothing AndAlso adjustedTraverse IsNot Nothing Then
                ' Generate the excel report
                currentTraverse.GenerateExcelReport(adjustedTraverse, savePath)
                MessageBox.Show("Excel report generated successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Please ensure both traverses are properly initialised before generating a report.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Operation cancelled.", "Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Resets both traverses and the viewport; grantLineEndPoint and the option settings are left
    ''' as they were.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click
        Design1.Entities.Clear()
        currentTraverse = New Traverse
        adjustedTraverse = New Traverse
        Design1.Update()
        Design1.Entities.Regen()
        Design1.Invalidate()
    End Sub

    ''' <summary>
    ''' Only the raw traverse is written; the adjustment method and display settings are not part of
    ''' the file.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click

        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.Filter = "Traverse files (*.trav)|*.trav|All files (*.*)|*.*"
        saveFileDialog.FilterIndex = 1
        saveFileDialog.RestoreDirectory = True
        saveFileDialog.Title = "Save Traverse Data"
        saveFileDialog.DefaultExt = "trav"
        saveFileDialog.AddExtension = True

        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            ' Get the selected file path
            Dim savePath As String = saveFileDialog.FileName

            If currentTraverse IsNot Nothing Then
                ' Save the traverse data
                currentTraverse.SaveToFile(savePath)
                MessageBox.Show("Traverse data saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("There is no traverse data to save.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click

        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Filter = "Traverse files (*.trav)|*.trav|All files (*.*)|*.*"
        openFileDialog.FilterIndex = 1
        openFileDialog.RestoreDirectory = True
        openFileDialog.Title = "Open Traverse Data"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            ' Get the selected file path
            Dim openPath As String = openFileDialog.FileName

            Try
                ' Load the traverse data
                currentTraverse = New Traverse
                adjustedTraverse = New Traverse
                ' The loaded object replaces the one created just above; if loading throws, both
                ' fields stay empty while the viewport still shows the old entities, since Clear
                ' runs only after a successful load.
                currentTraverse = Traverse.LoadFromFile(openPath)
                MessageBox.Show("Traverse data loaded successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Design1.Entities.Clear()
                ' Display the loaded traverse on the Design control
                currentTraverse.Draw(Design1, False, True)
                DrawAdjustmentTraverse()
            Catch ex As Exception
                MessageBox.Show("Failed to load traverse data: " & ex.Message & vbCrLf & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("Operation cancelled.", "Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Sends the adjusted traverse, not the raw one, to the CAD drawing.
    ''' </summary>
    Private Sub DrawTraverseCADToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DrawTraverseCADToolStripMenuItem.Click

        adjustedTraverse.CADDraw(1.0R)

    End Sub

    ''' <summary>
    ''' The menu items reuse the button handlers, which ignore sender and e, so passing Nothing is
    ''' enough.
    ''' </summary>
    Private Sub AddTraverseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddTraverseToolStripMenuItem.Click

        btnAddTraverseLeg_Click(Nothing, Nothing)

    End Sub

    Private Sub CreateCogoPointsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateCogoPointsToolStripMenuItem.Click

        btnCreatePoints_Click(Nothing, Nothing)

    End Sub

    Private Sub TraverseReportExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TraverseReportExcelToolStripMenuItem.Click

        btnExcelConnect_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Each change handler redraws only after Load; text boxes redraw on every keystroke.
    ''' </summary>
    Private Sub cboBearingType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBearingType.SelectedIndexChanged
        If loading Then Exit Sub
        DrawAdjustmentTraverse()

    End Sub

    Private Sub txtBearingDP_TextChanged(sender As Object, e As EventArgs) Handles txtBearingDP.TextChanged
        If loading Then Exit Sub
        DrawAdjustmentTraverse()

    End Sub

    Private Sub txtDistanceDP_TextChanged(sender As Object, e As EventArgs) Handles txtDistanceDP.TextChanged
        If loading Then Exit Sub
        DrawAdjustmentTraverse()
    End Sub
End Class
