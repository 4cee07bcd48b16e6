''' <summary>
''' Provides a dialog for creating COGO points repeatedly, loading its support data on open and
''' saving its own settings on close. Load reads point styles, code sets, points, point groups and
''' survey-string sets from the data folder, fills the combos, restores the saved settings and can
''' then apply project style defaults. The create button hides the form and calls createSinglePoint
''' in a loop until a stop condition is met. It then refreshes all point groups and survey strings
''' and writes the points file. The loading flag stays True until Load finishes so that change
''' handlers skip their side effects while values are being restored.
''' </summary>
Public Class AJEBfrmCogoPointCreate
    ''' <summary>
    ''' Written as the Version entry; LoadSettings treats a file with no Version entry as version 1
    ''' and rewrites it in the current format.
    ''' </summary>
    Private Const SETTINGS_VERSION As Integer = 2

    ''' <summary>
    ''' Cleared only at the end of Load; the dynamic-position and point-style handlers exit early
    ''' while it is True.
    ''' </summary>
    Public loading As Boolean = True

    ''' <summary>
    ''' Point being built; Load gives it a fresh dynamicPosition for the base-position dialog, and
    ''' reset replaces it after each creation run.
    ''' </summary>
    Public curPoint As BELVETECCogoPoint

    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnBasePosition_Click(sender As Object, e As EventArgs) Handles btnBasePosition.Click
        ' Edits the dynamicPosition created in Load, and checking the box makes the create loop
        ' keep this curPoint instead of replacing it.
        curPoint.dynamicPosition.showDialog(True, True, False, False, True)
        chkUseDynamicPosition.Checked = True
    End Sub

    Private Sub UpdateCodeListDropDown()
        ' Cleared first so that switching tables replaces the list instead of adding to it; if no
        ' code set matches the combo text, the list stays empty.
        txtPointCode.Items.Clear()
        Dim curTable As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
        If curTable IsNot Nothing Then
            For Each code As String In curTable.GetCodes
                ' Asterisks are stripped for display, e.g. a stored code "FENCE*" is listed as
                ' "FENCE".
                code = code.Replace("*", "")
                txtPointCode.Items.Add(code)
            Next
        End If
    End Sub

    Private Sub AJEBfrmCogoPointCreate_Load(sender As Object, e As EventArgs) Handles Me.Load
        'resize buttons based on DPI settings
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)

        ' Starts with dynamic positioning on and a new position object, so btnBasePosition has
        ' something to edit.
        curPoint = New BELVETECCogoPoint
        curPoint.useDynamicPosition = True
        curPoint.dynamicPosition = New BELVETECPosition

        ' The shared data is read here, before the combos below are filled and before any point is
        ' created or written back.
        BELVETECPointFileFormatManager.read()

        BELVETECCogoPointStyleManager.read(False)

        BELVETECCogoPointManager.pointParameters = pointParamIO.read

        BELVETECSurveyStringSetTableManager.read(ardLibraries.modPublics.zdat.filePaths.datafolder & "surveyStringsSets.dat")

        BELVETECCogoPointManager.readCodeList(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoCodeSets.dat")

        BELVETECCogoPointManager.readPoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

        BELVETECCogoPointManager.readPointGroups(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", True)

        'populate the point style combo
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)

        'populate the code sets table combo
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        ' The blank entry lets no code set be selected, which is what choosing a point style does
        ' in cboDefaultPointStyle_SelectedIndexChanged.
        cboCodeStyleTables.Items.Add("")

        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceList, False)

        'select the default settings
        If cboCodeStyleTables.Items.Contains("Default") Then cboCodeStyleTables.Text = "Default"

        'use translator to customize user interface
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)

        ' Runs after the combos are filled and "Default" is chosen, so saved values override those
        ' starting choices, including the AlwaysUseDefaults box tested next.
        LoadSettings()

        ' Project defaults override the style and code set here; any failure while reading them is
        ' swallowed and leaves the restored values in place.
        If chkAlwaysUseDefaults.Checked Then
            Try
                'read and populate defaults
                Dim defaults As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")
                If defaults IsNot Nothing Then
                    ' The current point code picks which pair is applied: numeric codes get the
                    ' numeric style and code set, all others get the alpha pair.
                    If defaults.IsCodeNumeric(txtPointCode.Text) Then
                        cboDefaultPointStyle.Text = defaults.NumericDefaultPointStyle
                        cboCodeStyleTables.Text = defaults.NumericCodeSet
                    Else
                        cboDefaultPointStyle.Text = defaults.AlphaDefaultPointStyle
                        cboCodeStyleTables.Text = defaults.AlphaCodeSet
                    End If
                End If
            Catch ex As Exception

            End Try
        End If

        'autofill the code list
        UpdateCodeListDropDown()

        ' Cleared last so that handlers respond to user changes only after all restoration is
        ' done.
        loading = False
    End Sub

    Private Sub btnCreatePoint_Click(sender As Object, e As EventArgs) Handles btnCreatePoint.Click
        Dim pointCreated As Boolean = False
        Dim pointEditDone As Boolean = False

        Dim dynamicEditUsed As Boolean = False

        ' The form stays hidden while points are being placed and is shown again after the data is
        ' saved.
        Me.Hide()

        ' Both are looked up once, so every point created in this run uses the same style and code
        ' set.
        Dim stylePoint As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)
        Dim codeTable As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)

        Do Until pointEditDone
            If pointCreated = False Then
                ' Without either dynamic option, each pass builds a new point; with one, the
                ' configured curPoint is kept, and the loop ends after that single point.
                If chkUseDynamicPosition.Checked = False And chkSecondElevation.Checked = False Then
                    curPoint = New BELVETECCogoPoint
                Else
                    dynamicEditUsed = True
                End If
                ' Each pass gets new point details carrying the current code text.
                curPoint.pointDetails = New ardLibraries.BELVETECGeom.point
                curPoint.pointDetails.code = txtPointCode.Text
                curPoint.useDynamicPositionSecondElevation = chkSecondElevation.Checked
                If Not stylePoint Is Nothing Then
                    pointCreated = True
                    ' txtZ must parse as a Double here even when the elevation comes from a
                    ' surface or a dynamic position, since CDbl is always evaluated.
                    BELVETECCogoPointUtilities.createSinglePoint(curPoint, stylePoint, codeTable, chkUseDynamicPosition.Checked, CDbl(txtZ.Text), chkFromSurface.Checked, cboSurfaceList.Text, curPoint.useDynamicPositionSecondElevation, True)

                    If dynamicEditUsed = True Then
                        pointEditDone = True
                        Exit Do
                    End If

                    ' A point left at X=0 and Y=0 is taken as the signal that placement has ended,
                    ' so the loop stops.
                    If curPoint.pointDetails.X = 0 And curPoint.pointDetails.Y = 0 Then
                        pointEditDone = True
                        Exit Do
                    End If
                    ' Resetting the flag makes the next pass build another point with the same
                    ' settings.
                    pointCreated = False
                Else
                    ' With no matching style, no point is created and the loop ends at once.
                    pointEditDone = True
                End If
            End If
        Loop

        ' These updates and the file write run even when no point was created in this run.
        For Each group As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            group.update(Nothing, True)
        Next

        BELVETECCogoPointManager.updateSurveyStrings(Nothing, False)

        BELVETECCogoPointManager.writePoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

        ' Clears both dynamic options so that the next run starts from a new point.
        reset()

        Me.Show()

    End Sub

    Private Sub reset()
        curPoint = New BELVETECCogoPoint
        ' With loading False, this triggers the checkbox handler, which enables grpElevation
        ' again.
        chkUseDynamicPosition.Checked = False
        chkSecondElevation.Checked = False
    End Sub
    Private Sub chkUseDynamicPosition_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDynamicPosition.CheckedChanged
        ' During Load, grpElevation keeps its designer state whatever the restored checkbox value
        ' is.
        If loading = True Then Exit Sub
        If chkUseDynamicPosition.Checked Then
            grpElevation.Enabled = False
        Else
            grpElevation.Enabled = True
        End If
    End Sub

    Private Sub chkFromSurface_CheckedChanged(sender As Object, e As EventArgs) Handles chkFromSurface.CheckedChanged
        ' Only one elevation source is enabled at a time: the surface combo when this is checked,
        ' otherwise the typed Z.
        If chkFromSurface.Checked = True Then
            lblZ.Enabled = False
            txtZ.Enabled = False
            cboSurfaceList.Enabled = True
        Else
            lblZ.Enabled = True
            txtZ.Enabled = True
            cboSurfaceList.Enabled = False
        End If
    End Sub

    Private Sub btnSecondElevation_Click(sender As Object, e As EventArgs) Handles btnSecondElevation.Click
        ' Like the base position, checking the box makes the next create reuse curPoint and pass
        ' the second-elevation flag.
        curPoint.dynamicPositionSecondElevation.showDialog(False, True, False, False, True)
        chkSecondElevation.Checked = True
    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' The previous choice is restored after the editor closes if it still exists; otherwise
        ' the first style is chosen, and any error, such as an empty list, is ignored.
        Dim currStyle As String = cboDefaultPointStyle.Text

        Dim frm As New AJEBfrmPointStyle
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)

        'update the combo
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)

        'reselect the style
        Try
            If cboDefaultPointStyle.Items.Contains(currStyle) Then
                cboDefaultPointStyle.Text = currStyle
            Else
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        ' Same reselection as for point styles, applied to the refreshed code-set list.
        Dim currStyle As String = cboCodeStyleTables.Text

        Dim frm As New AJEBfrmCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)

        'update the combo
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)

        'reselect the style
        Try
            If cboCodeStyleTables.Items.Contains(currStyle) Then
                cboCodeStyleTables.Text = currStyle
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboDefaultPointStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDefaultPointStyle.SelectedIndexChanged
        If loading = True Then Exit Sub
        ' Choosing a non-empty style blanks the code-set selection, which selects the blank item
        ' added in Load.
        If cboDefaultPointStyle.Text <> "" Then cboCodeStyleTables.Text = ""
    End Sub

    ' Saves the current form state to a settings file for later restoration.
    Private Sub SaveSettings()
        ' Settings are written to a temporary file and then moved into place; if that fails, a
        ' direct write is tried, and any further error is ignored.
        Dim settingsFile As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "CogoPointCreateSettings.dat"
        Dim tempFile As String = settingsFile & ".tmp"
        ' Booleans are stored as "True"/"False", which Boolean.TryParse in ApplyBool reads back.
        Dim lines As New System.Collections.Generic.List(Of String) From {
            "Version=" & SETTINGS_VERSION.ToString,
            "PointCode=" & txtPointCode.Text,
            "Z=" & txtZ.Text,
            "SurfaceList=" & cboSurfaceList.Text,
            "FromSurface=" & chkFromSurface.Checked.ToString,
            "DefaultPointStyle=" & cboDefaultPointStyle.Text,
            "CodeStyleTables=" & cboCodeStyleTables.Text,
            "AlwaysUseDefaults=" & chkAlwaysUseDefaults.Checked.ToString
        }

        Try
            System.IO.File.WriteAllLines(tempFile, lines)
            ' The old file is deleted first because File.Move fails when the destination already
            ' exists.
            If System.IO.File.Exists(settingsFile) Then System.IO.File.Delete(settingsFile)
            System.IO.File.Move(tempFile, settingsFile)
        Catch
            Try
                System.IO.File.WriteAllLines(settingsFile, lines)
            Catch
            End Try
        End Try
    End Sub


    ' Loads saved form settings from the file and applies them to the form.
    ' Handles legacy file format (version 1, no version entry).
    Private Sub LoadSettings()
        Dim settingsFile As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "CogoPointCreateSettings.dat"
        ' A missing, unreadable or empty file leaves the form with the values it already has.
        If Not System.IO.File.Exists(settingsFile) Then Exit Sub

        Dim lines() As String
        Try
            lines = System.IO.File.ReadAllLines(settingsFile)
        Catch
            Exit Sub
        End Try
        If lines Is Nothing OrElse lines.Length = 0 Then Exit Sub

        ' Parse lines into a dictionary of key/value pairs
        Dim normalDict As New System.Collections.Generic.Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim fileVersion As Integer = 1 ' Default for legacy
        For Each line As String In lines
            If String.IsNullOrWhiteSpace(line) Then Continue For
            ' The split is limited to two parts so values may contain "=", e.g. "PointCode=A=B"
            ' yields key "PointCode" and value "A=B"; only the key is trimmed.
            Dim parts As String() = line.Split(New Char() {"="c}, 2, StringSplitOptions.None)
            If parts.Length <> 2 Then Continue For
            Dim key = parts(0).Trim
            Dim value = parts(1)
            If key.Equals("Version", StringComparison.OrdinalIgnoreCase) Then
                Dim v As Integer
                ' A non-numeric Version keeps the file treated as version 1.
                If Integer.TryParse(value, v) Then fileVersion = v
            Else
                normalDict(key) = value
            End If
        Next

        ' Detect and handle legacy file format (Version 1)
        Select Case fileVersion
            ' Version 1 files get AlwaysUseDefaults forced off and are immediately rewritten
            ' through SaveSettings with the current version.
            Case 1
                ' Legacy version: AlwaysUseDefaults setting did not exist in legacy file
                ApplySetting(normalDict, "PointCode", Sub(s) txtPointCode.Text = s)
                ApplySetting(normalDict, "Z", Sub(s) txtZ.Text = s)
                ApplySetting(normalDict, "SurfaceList", Sub(s) cboSurfaceList.Text = s)
                ApplyBool(normalDict, "FromSurface", Sub(b) chkFromSurface.Checked = b)
                ApplySetting(normalDict, "DefaultPointStyle", Sub(s) cboDefaultPointStyle.Text = s)
                ApplySetting(normalDict, "CodeStyleTables", Sub(s) cboCodeStyleTables.Text = s)
                'reset always use defaults in case of migration
                chkAlwaysUseDefaults.Checked = False
                'overwrite the legacy file with new format
                SaveSettings()

            Case 2
                ApplySetting(normalDict, "PointCode", Sub(s) txtPointCode.Text = s)
                ApplySetting(normalDict, "Z", Sub(s) txtZ.Text = s)
                ApplySetting(normalDict, "SurfaceList", Sub(s) cboSurfaceList.Text = s)
                ApplyBool(normalDict, "FromSurface", Sub(b) chkFromSurface.Checked = b)
                ApplySetting(normalDict, "DefaultPointStyle", Sub(s) cboDefaultPointStyle.Text = s)
                ApplySetting(normalDict, "CodeStyleTables", Sub(s) cboCodeStyleTables.Text = s)
                ApplyBool(normalDict, "AlwaysUseDefaults", Sub(b) chkAlwaysUseDefaults.Checked = b)
            ' Any other version number is read with the same keys as version 2; unknown keys are
            ' ignored.
            Case Else
                ' Properties matched by key name, not position in file
                ApplySetting(normalDict, "PointCode", Sub(s) txtPointCode.Text = s)
                ApplySetting(normalDict, "Z", Sub(s) txtZ.Text = s)
                ApplySetting(normalDict, "SurfaceList", Sub(s) cboSurfaceList.Text = s)
                ApplyBool(normalDict, "FromSurface", Sub(b) chkFromSurface.Checked = b)
                ApplySetting(normalDict, "DefaultPointStyle", Sub(s) cboDefaultPointStyle.Text = s)
                ApplySetting(normalDict, "CodeStyleTables", Sub(s) cboCodeStyleTables.Text = s)
                ApplyBool(normalDict, "AlwaysUseDefaults", Sub(b) chkAlwaysUseDefaults.Checked = b)

        End Select

    End Sub

    Private Sub ApplySetting(dict As System.Collections.Generic.Dictionary(Of String, String), key As String, setter As System.Action(Of String))
        Dim value As String = Nothing
        ' An absent key leaves the control unchanged.
        If dict.TryGetValue(key, value) Then setter(value)
    End Sub

    Private Sub ApplyBool(dict As System.Collections.Generic.Dictionary(Of String, String), key As String, setter As System.Action(Of Boolean))
        Dim value As String = Nothing
        If dict.TryGetValue(key, value) Then
            Dim b As Boolean
            ' Values that are not "True" or "False" (case-insensitive) are skipped.
            If Boolean.TryParse(value, b) Then setter(b)
        End If
    End Sub

    ' Automatically save settings when the form is closing.
    Private Sub AJEBfrmCogoPointCreate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, so the last values shown in the form are what LoadSettings restores
        ' next time.
        SaveSettings()
    End Sub

    Private Sub btnAppendStringNumber_Click(sender As Object, e As EventArgs) Handles btnAppendStringNumber.Click
        ' Without a point group holding strings, the code text is left unchanged.
        Dim pointGroupFromString As BELVETECCogoPointGroup = BELVETECStringTheoryCommands.GetPointGroupContainingStrings()
        If pointGroupFromString IsNot Nothing Then
            SurveyStringManager.curPointGroup = pointGroupFromString
        Else
            Exit Sub
        End If
        If txtPointCode.Text <> "" Then
            ' Appends the next free string number as at least two digits, e.g. code "EP" and
            ' number 3 give "EP03"; 123 gives "EP123", and 0 or less appends nothing.
            Dim numString As Integer = SurveyStringUtilities.returnNextAvailableStringNumber(txtPointCode.Text, Nothing)
            If numString > 0 Then
                txtPointCode.Text = txtPointCode.Text & numString.ToString("D2")
            End If

        End If

    End Sub

    ''' <summary>
    ''' There is no loading check, so this also runs while Load and LoadSettings set the code-set
    ''' text.
    ''' </summary>
    Private Sub cboCodeStyleTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCodeStyleTables.SelectedIndexChanged

        'autofill the code list
        UpdateCodeListDropDown()
    End Sub
End Class
