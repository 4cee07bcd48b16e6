' Imports point files as COGO points placed along an alignment by chainage and offset, then draws
' them and saves them to the points file. Load reads the style, code-set, point and group data
' from the data folder, fills the combos and picks default selections. The loading flag stops the
' property-list refresh until Load has finished. Import runs the selected file format over the
' chosen file, then works through BELVETECCogoPointManager.pointsToBeCreated to drop points
' outside the chainage range, sign each offset by side, compute X/Y and attach an alignment-based
' dynamic position.
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.AJEBDPIScaling
Imports ardLibraries.modPublics
Imports LANTERIXApi.Alignments

Public Class AJEBfrmSignsFromFile
    ''' <summary>
    ''' Starts True so that any SelectedIndexChanged raised while the combos are filled during Load
    ''' makes UpdatePropertyListsUsingFileFormat return at once.
    ''' </summary>
    Dim loading As Boolean = True
    Private Sub AJEBfrmSignsFromFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        loading = True
        RescaleButtonImages(Me)
        rescaleDataGridViewColumsInForm(Me)
        FixWrongScalingInGroupBoxes(Me)
        belvetecTrans.evaluateForm(Me, True)
        ' The managers are read before the populate calls below, because those calls list what the
        ' managers hold.
        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()
        Dim srfstrSets As String = zdat.filePaths.datafolder & "surveyStringsSets.dat"
        BELVETECSurveyStringSetTableManager.read(srfstrSets)
        Dim pointCodeSet As String = zdat.filePaths.datafolder & "cogoCodeSets.dat"
        BELVETECCogoPointManager.readCodeList(pointCodeSet)
        Dim cogoPointFile As String = zdat.filePaths.datafolder & "cogoPoints.dat"
        BELVETECCogoPointManager.readPoints(cogoPointFile, Nothing, False)
        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)
        BELVETECCogoPointUtilities.populateFileFormats(cboFileFormat, False) 'Add all possible formats.
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle) 'insert a list of point styles
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        LANTERIXApi.PopulateControls.PopulateAlignmentListCombo(cboAlignments)
        'set the defaults for the style and code set combo boxes
        Try
            ' Each default sits in its own Try, so an empty list (index 0 out of range) leaves
            ' only that combo blank and the remaining defaults are still set.
            cboFileFormat.Text = BELVETECPointFileFormatManager.fileFormats(0).name

        Catch ex As Exception

        End Try
        Try
            cboDefaultPointStyle.Text = BELVETECCogoPointStyleManager.cogoPointStyles(0).styleName
        Catch ex As Exception

        End Try
        Try
            cboCodeStyleTables.Text = BELVETECCogoPointManager.codeSetTableList(0).name
        Catch ex As Exception

        End Try
        ' An entry named "Default" takes precedence over the first-item choice made above.
        If cboDefaultPointStyle.Items.Contains("Default") Then cboDefaultPointStyle.Text = "Default"
        If cboCodeStyleTables.Items.Contains("Default") Then cboCodeStyleTables.Text = "Default"
        ' A non-empty code set from the project style defaults file overrides both earlier
        ' code-set choices. The point style and surface returned with it are not used here.
        Dim styledefaults2filein As String = zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat"
        Dim isd As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(styledefaults2filein)
        If Not (isd Is Nothing) Then
            If isd.DataLoaded Then
                Dim defaultPointCodeSet As String = Nothing
                Dim defaultPointStyle As String = Nothing
                Dim defaultSurface As String = Nothing
                isd.GetDefaults(defaultPointCodeSet, defaultPointStyle, defaultSurface)
                If defaultPointCodeSet <> "" Then
                    cboCodeStyleTables.Text = defaultPointCodeSet
                End If
            End If
        End If
        ' The flag is cleared before the call, because the method exits immediately while loading
        ' is True.
        loading = False
        UpdatePropertyListsUsingFileFormat()
    End Sub
    ''' <summary>
    ''' Fills the chainage, side and offset combos with the same property names from the selected
    ''' format. Clearing first stops names piling up when the format changes. If the format name is
    ''' not found, all three lists stay empty.
    ''' </summary>
    Private Sub UpdatePropertyListsUsingFileFormat()
        If loading Then Exit Sub
        cboChainageProperty.Items.Clear()
        cboSideProperty.Items.Clear()
        cboOffsetProperty.Items.Clear()
        Dim currentFileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(cboFileFormat.Text)
        If currentFileFormat Is Nothing Then Exit Sub
        For Each p As BELVETECCogoPointTypes.pointProperty In currentFileFormat.propertyList
            cboChainageProperty.Items.Add(p.propertyName)  'update the available chainage properties.
            cboSideProperty.Items.Add(p.propertyName)  'update the available side properties.
            cboOffsetProperty.Items.Add(p.propertyName)   'update the available offset properties.
        Next
    End Sub
    Private Sub cboFileFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFileFormat.SelectedIndexChanged
        UpdatePropertyListsUsingFileFormat()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The label text is the path that btnImport_Click checks and imports. It is cleared first, so
    ''' a cancelled dialog leaves it empty.
    ''' </summary>
    Private Sub OpenFile()
        lblFileNames.Text = ""
        OpenFileDialog1.Title = "Select Point File(s)"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "All Files|*.*"
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                For i = 0 To OpenFileDialog1.FileNames.Count - 1
                    lblFileNames.Text = lblFileNames.Text & OpenFileDialog1.FileNames(i)
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        OpenFile()
    End Sub
    ''' <summary>
    ''' Replaces non-numeric entries with fallbacks so the CDbl calls in the import do not fail on
    ''' these boxes. For example, a blank start chainage becomes -10000 and a blank offset becomes
    ''' 3.
    ''' </summary>
    Private Sub EnsureNumericValues()
        If Not (IsNumeric(txtStartChainage.Text)) Then txtStartChainage.Text = "-10000"
        If Not (IsNumeric(txtEndChainage.Text)) Then txtEndChainage.Text = "10000"
        If Not (IsNumeric(txtDefaultOffset.Text)) Then txtDefaultOffset.Text = "3"
    End Sub
    ''' <summary>
    ''' Stops with a message unless the label text names an existing file.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        If Not (IO.File.Exists(lblFileNames.Text)) Then
            MsgBox("File not found")
            Exit Sub
        End If
        EnsureNumericValues()
        ' With no surface requested, every point group has createSurface cleared, and the groups
        ' are written back to disk before the import.
        If chkNoSurface.Checked Then
            For Each pg As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                pg.createSurface = False
            Next
            BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
        End If
        Dim currentFileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(cboFileFormat.Text)
        Dim currentPointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)
        ' Falls back to the first loaded style. If none exist, the Try swallows the error and the
        ' style stays Nothing.
        If currentPointStyle Is Nothing Then
            Try
                currentPointStyle = BELVETECCogoPointStyleManager.cogoPointStyles(0)
            Catch ex As Exception

            End Try  'use the first available point style if one doesn't exist
        End If
        Dim codeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
        ' The loop below works on BELVETECCogoPointManager.pointsToBeCreated as it stands
        ' after this call.
        currentFileFormat.importPoints(lblFileNames.Text, CStr(False), currentPointStyle, codeSet, Nothing, False)
        ' Out-of-range points are collected here and removed after the loop, because removing them
        ' inside the For Each would change the collection being enumerated.
        Dim pointsToRemove As New List(Of BELVETECCogoPoint)
        For Each point As BELVETECCogoPoint In BELVETECCogoPointManager.pointsToBeCreated

            Dim chainage As Double = 0.0
            ' The offset starts at the default offset box value and is replaced only when the
            ' point carries the chosen offset property.
            Dim offset As Double = CDbl(txtDefaultOffset.Text)
            Dim side As String = ""
            Dim sideFound As Boolean = False
            Dim chainageProp As BELVETECCogoPointTypes.pointProperty = Nothing
            ' Without the chainage property, chainage stays 0.0, which the fallback range -10000
            ' to 10000 keeps.
            If point.doesPropertyExists(cboChainageProperty.Text, chainageProp) Then chainage = CDbl(chainageProp.value)
            ' A point outside the range is only recorded here and still gets positioned below. For
            ' a range of 0 to 500, a chainage of 620 exceeds the end and is queued for removal.
            If chainage < CDbl(txtStartChainage.Text) Then
                pointsToRemove.Add(point)
            End If
            If chainage > CDbl(txtEndChainage.Text) Then
                pointsToRemove.Add(point)
            End If
            Dim offsetProp As BELVETECCogoPointTypes.pointProperty = Nothing
            If point.doesPropertyExists(cboOffsetProperty.Text, offsetProp) Then offset = CDbl(offsetProp.value)
            Dim sideProp As BELVETECCogoPointTypes.pointProperty = Nothing
            If point.doesPropertyExists(cboSideProperty.Text, sideProp) Then
                side = sideProp.value
                sideFound = True
            End If
            If Not (IsNumeric(chainage)) Then
                Continue For
            End If
            If Not (IsNumeric(offset)) Then
                Continue For
            End If
            ' A side value equal to the left-side text makes the offset negative, and any other
            ' value makes it positive. With a left text of "L", an offset of -2.5 and side "R"
            ' gives 2.5, while side "L" gives -2.5. Without a side property, the offset keeps the
            ' sign it was read with.
            If sideFound Then
                If side = txtLeftSideValue.Text Then
                    offset = Math.Abs(offset) * (-1)
                Else
                    offset = Math.Abs(offset)
                End If
            End If
            Dim origin As New ardLibraries.BELVETECGeom.point
            ' Computes the plan position from the alignment named in the combo at this chainage
            ' and signed offset, and the resulting X and Y become the point's coordinates.
            returnPoint(cboAlignments.Text, chainage, offset, origin)
            point.pointDetails.X = origin.X
            point.pointDetails.Y = origin.Y
            ' The dynamic position ties the point to the same alignment, chainage and offset used
            ' for X/Y. update() is called only after all its fields are set.
            point.dynamicPosition = New BELVETECPosition
            point.useDynamicPosition = True
            point.dynamicPosition.horizontal.referenceAlignment = cboAlignments.Text
            point.dynamicPosition.horizontal.offset = offset
            point.dynamicPosition.horizontal.chainage = chainage
            point.dynamicPosition.horizontal.positionType = BELVETECEnums.positionReferenceType.fromAlignment
            point.dynamicPosition.horizontal.useAlignmentRotation = True
            point.dynamicPosition.horizontal.update()
        Next
        For Each p As BELVETECCogoPoint In pointsToRemove
            BELVETECCogoPointManager.pointsToBeCreated.Remove(p)
        Next
        ' Draws the remaining points, then writes them to the same cogoPoints.dat that Load reads.
        BELVETECCogoPointManager.drawCOGOPoints()
        BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Me.Close()
    End Sub

    Private Sub btnEditFileFormats_Click(sender As Object, e As EventArgs) Handles btnEditFileFormats.Click
        ' The current name is kept so it can be reselected after the edit dialog rebuilds the
        ' list, falling back to the first item when that name no longer exists. The Try covers an
        ' empty list.
        Dim oldText As String = cboFileFormat.Text
        Dim f As New AJEBfrmPointFileFormat
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
        BELVETECCogoPointUtilities.populateFileFormats(cboFileFormat, False)
        Try
            If cboFileFormat.Items.Contains(oldText) Then
                cboFileFormat.Text = oldText
            Else
                cboFileFormat.Text = cboFileFormat.Items(0).text
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the file name label opens the same file picker as the Open button.
    ''' </summary>
    Private Sub lblFileNames_Click(sender As Object, e As EventArgs) Handles lblFileNames.Click
        OpenFile()
    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' Uses the same reselect-or-first pattern as the file format editor, applied to point
        ' styles.
        Dim oldText As String = cboDefaultPointStyle.Text
        Dim f As New AJEBfrmPointStyle
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        Try
            If cboDefaultPointStyle.Items.Contains(oldText) Then
                cboDefaultPointStyle.Text = oldText
            Else
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        ' Uses the same reselect-or-first pattern for code set tables. The project-default code
        ' set from Load is not reapplied here.
        Dim oldText As String = cboCodeStyleTables.Text
        Dim f As New AJEBfrmCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        Try
            If cboCodeStyleTables.Items.Contains(oldText) Then
                cboCodeStyleTables.Text = oldText
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
