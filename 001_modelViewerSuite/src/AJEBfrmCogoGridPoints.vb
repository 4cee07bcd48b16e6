' A dialog run inside AutoCAD that lays out a rectangular grid of COGO points between two picked
' corners. On load it reads point file formats, point styles, point parameters, survey string
' sets, code sets, points and point groups from the data folder, then fills the style, code set
' and surface combo boxes. The two Set flags record whether each corner pick returned a point, and
' creation only proceeds when both are true. Creating passes the corners, spacings, code,
' surfaces, style and code set to the grid utility, writes all points back to cogoPoints.dat and
' closes the form.
Imports ardLibraries

Public Class AJEBfrmCogoGridPoints
    Public bottomLeft As New AJEBGeom.point
    ''' <summary>
    ''' True only while the last bottom-left pick returned a point.
    ''' </summary>
    Public bottomLeftSet As Boolean = False
    Public topRight As New AJEBGeom.point
    Public topRightSet As Boolean = False

    Private Sub AJEBfrmCogoGridPoints_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Get preferences
        AJEBDPIScaling.RescaleButtonImages(Me)
        '---
        'Get project datas
        BELVETECPointFileFormatManager.read()
        '---
        'Get Style
        BELVETECCogoPointStyleManager.read(False)

        BELVETECCogoPointManager.pointParameters = pointParamIO.read() 'get point data parameters
        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder & "surveyStringsSets.dat") 'Get table set

        'Get Codes
        BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat") 'Get list of point codes
        '---
        'Get Points
        BELVETECCogoPointManager.readPoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False) 'add to points to project manager
        '---
        'Get Point  Groups
        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)

        'Populate Form
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle) 'Populate point style combo box
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables) 'populate code set combo box
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceList, False) 'add surface list
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceList2, False) 'add surface list

        If cboDefaultPointStyle.Items.Contains("Default") Then cboDefaultPointStyle.Text = "Default"
        If cboCodeStyleTables.Items.Contains("Default") Then cboCodeStyleTables.Text = "Default"
        ' The blank first entry makes the second surface list start empty.
        cboSurfaceList2.Items.Insert(0, "")
        cboSurfaceList2.Text = ""

        ' These project defaults for "AAA" are assigned after the "Default" choices above, so they
        ' take precedence whenever both apply.
        Me.cboDefaultPointStyle.Text = mellavikProjectStylesDefault.GetDefaultPointStyle("AAA")
        Me.cboCodeStyleTables.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")

        ajebTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnSelectBottomLeft_Click(sender As Object, e As EventArgs) Handles btnSelectBottomLeft.Click
        ' A Nothing result clears the flag and label, so an earlier pick is not counted once a
        ' later one returns nothing.
        bottomLeft = LANTERIXApi.onScreenPick.pick2dPoint("Please select bottom left point: ")
        If bottomLeft IsNot Nothing Then
            bottomLeftSet = True
            lblBottomLeft.Text = "Set"
        Else
            bottomLeftSet = False
            lblBottomLeft.Text = "Not Set"
        End If
    End Sub

    Private Sub btnSelectTopRight_Click(sender As Object, e As EventArgs) Handles btnSelectTopRight.Click
        topRight = LANTERIXApi.onScreenPick.pick2dPoint("Please select top right point: ")
        If topRight IsNot Nothing Then
            topRightSet = True
            lblTopRight.Text = "Set"
        Else
            topRightSet = False
            lblTopRight.Text = "Not Set"
        End If
    End Sub

    Private Sub btnCreatePoint_Click(sender As Object, e As EventArgs) Handles btnCreatePoint.Click
        'Referencing the Style Manager to retrieve a Point Style
        Dim usePointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(Me.cboDefaultPointStyle.Text)

        'Reference a Code Set Table
        Dim codeSetTable As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)


        ' Both corners must have been picked.
        If bottomLeftSet And topRightSet Then
            ' CDbl throws on non-numeric spacing text, for example "abc". The Catch prints the
            ' exception, the grid call and writePoints are skipped, and the form still closes.
            Try
                'Create the points based on XY inputs, code, style name, and code set table (kind of a large argument set)
                BELVETECCogoPointUtilities.createPointsOnGrid(txtPointCode.Text, cboSurfaceList.Text, cboSurfaceList2.Text, usePointStyle, codeSetTable, CDbl(txtXSpacing.Text), CDbl(txtYSpacing.Text), bottomLeft, topRight, chkDynamic.Checked)
                BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False) 'add to project manager
            Catch ex As Exception
                debugPrintException(ex)
            End Try
            Me.Close()
        Else
            MsgBox("Please specify grid extents.")
        End If
    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' The selection is saved because repopulating the combo box can replace its text.
        Dim currentText As String = Me.cboDefaultPointStyle.Text
        Dim newPointStyleForm As New AJEBfrmPointStyle
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newPointStyleForm)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        Try
            ' A style that still exists after editing stays selected, otherwise the first item is
            ' used. On an empty list Items(0) throws, and the empty Catch leaves the combo as
            ' populated.
            If Me.cboDefaultPointStyle.Items.Contains(currentText) Then
                Me.cboDefaultPointStyle.Text = currentText
            Else
                Me.cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        Dim currentText As String = Me.cboCodeStyleTables.Text
        Dim newCodeTableForm As New AJEBfrmCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newCodeTableForm)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        Try
            ' Keeps the previous code set if it survived editing, otherwise falls back to the
            ' first entry, with the same empty-list behaviour as the point style editor.
            If Me.cboCodeStyleTables.Items.Contains(currentText) Then
                Me.cboCodeStyleTables.Text = currentText
            Else
                Me.cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
