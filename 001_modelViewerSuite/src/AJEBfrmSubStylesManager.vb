' Hosts a WinForms dialog for editing subgrade display styles (text styles, line patterns, line
' styles, materials and general viewer colours), all held in the BELVETECSubStylesManager passed
' to the constructor. Each style kind follows one cycle. A selector combo's change handler fetches
' the style by name and pushes it into the controls with SetToForm, and edits to those controls
' call SetFromForm on the current style to write values back. The shared loading flag guards both
' directions, so filling controls in code does not trigger write-backs. Save pulls general and
' material settings from the form, writes the manager to subStyles.dat in the common folder,
' applies colours from curSubStyles to the active viewer and closes.
Imports ardLibraries
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Application

Public Class AJEBfrmSubStylesManager
    ''' <summary>
    ''' Re-entrancy guard: while True, the handlers skip SetFromForm and updateFontPreview does
    ''' nothing. The constructor leaves it True.
    ''' </summary>
    Public loading As Boolean
    ''' <summary>
    ''' Manager being edited; the constructor stores the caller's object reference, so edits made
    ''' here change that same object.
    ''' </summary>
    Public subStyles As BELVETECSubStylesManager
    ''' <summary>
    ''' Style shown on the text tab; Nothing until one is selected or added, and every text-control
    ''' handler checks it before writing back.
    ''' </summary>
    Public curTextStyle As BELVETECSubTextStyle
    ''' <summary>
    ''' Pattern shown on the line pattern tab; the pen length and solid handlers write back only
    ''' when it is set.
    ''' </summary>
    Public curLinePattern As BELVETECSubLinePattern
    ''' <summary>
    ''' Style shown on the line style tab; the colour, pattern and weight handlers write back only
    ''' when it is set.
    ''' </summary>
    Public curLineStyle As BELVETECSubLineStyle


    ''' <summary>
    ''' Sets loading before InitializeComponent so change events raised while the designer builds
    ''' the controls cannot write into a style.
    ''' </summary>
    Public Sub New(ByRef subStyles As BELVETECSubStylesManager)

        ' Diese Zeile ist für den Designer erforderlich.
        loading = True
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.subStyles = subStyles

        ' The same form pass runs again in the Load handler.
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Order matters: the font combos must be filled before subStyles.LoadForm pushes style values
    ''' into them, and the preview is refreshed last from those values. LoadForm is skipped when no
    ''' manager was supplied.
    ''' </summary>
    Private Sub loadForm()
        loadFontData()
        If subStyles IsNot Nothing Then subStyles.LoadForm(Me)
        updateFontPreview()
    End Sub

    Private Sub AJEBfrmSubStylesManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        AJEBDPIScaling.RescaleButtonImages(Me)
        ' Reads the fixed file into curSubStyles; the controls are then filled from subStyles via
        ' loadForm.
        curSubStyles = BELVETECSubStylesIO.Read(zdat.filePaths.commonFolder & "subStyles.dat")
        belvetecTrans.evaluateForm(Me, True)
        loadForm()
    End Sub

    ''' <summary>
    ''' Rebuilds a 12-point preview font from the chosen family and the style name, and colours it
    ''' from the text colour button's BackColor. It returns early while loading, so bulk loads
    ''' refresh the preview only once, at the end.
    ''' </summary>
    Private Sub updateFontPreview()
        If loading Then Exit Sub
        Dim newFont As Font
        ' The five names match the items added in loadFontData; for example, 'Bold' with family
        ' 'Arial' gives Arial 12 pt Bold.
        If cboFontStyles.Text = "Standard" Then newFont = New Font(cboFonts.Text, 12, FontStyle.Regular)
        If cboFontStyles.Text = "Bold" Then newFont = New Font(cboFonts.Text, 12, FontStyle.Bold)
        If cboFontStyles.Text = "Italic" Then newFont = New Font(cboFonts.Text, 12, FontStyle.Italic)
        If cboFontStyles.Text = "Underline" Then newFont = New Font(cboFonts.Text, 12, FontStyle.Underline)
        If cboFontStyles.Text = "Strikeout" Then newFont = New Font(cboFonts.Text, 12, FontStyle.Strikeout)
        lblTextPreview.ForeColor = btnTextColour.BackColor
        lblTextPreview.Font = newFont
    End Sub

    ''' <summary>
    ''' Lists each installed font family by name, then resets the style combo to its five fixed
    ''' entries with 'Standard' selected.
    ''' </summary>
    Private Sub loadFontData()
        cboFonts.Items.Clear()
        Dim fontFamily As FontFamily
        Dim Collection As Drawing.Text.FontCollection = New Drawing.Text.InstalledFontCollection
        Dim availableFont As Font
        For Each fontFamily In Collection.Families
            ' Creating a Font in a style that the family lacks throws, so Regular, then Bold, then
            ' Italic are probed; only the resulting Name is kept.
            If fontFamily.IsStyleAvailable(FontStyle.Regular) Then
                availableFont = New Font(fontFamily, 9, FontStyle.Regular)
            ElseIf fontFamily.IsStyleAvailable(FontStyle.Bold) Then
                availableFont = New Font(fontFamily, 9, FontStyle.Bold)
            ElseIf fontFamily.IsStyleAvailable(FontStyle.Italic) Then
                availableFont = New Font(fontFamily, 9, FontStyle.Italic)
            End If
            cboFonts.Items.Add(availableFont.Name)
        Next

        cboFontStyles.Items.Clear()
        cboFontStyles.Items.Add("Standard")
        cboFontStyles.Items.Add("Bold")
        cboFontStyles.Items.Add("Italic")
        cboFontStyles.Items.Add("Underline")
        cboFontStyles.Items.Add("Strikeout")
        ' Any change event this raises is ignored while loading is True.
        cboFontStyles.Text = "Standard"
    End Sub

    ''' <summary>
    ''' Refreshes the preview, then copies the text-tab controls into the current style. Loading is
    ''' raised around SetFromForm so that controls it touches do not re-enter these handlers.
    ''' </summary>
    Private Sub cboFonts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFonts.SelectedIndexChanged
        updateFontPreview()
        If Not loading And Not curTextStyle Is Nothing Then
            loading = True
            curTextStyle.SetFromForm(Me)
            loading = False

        End If
    End Sub

    ''' <summary>
    ''' Same write-back pattern as the font family handler.
    ''' </summary>
    Private Sub cboFontStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFontStyles.SelectedIndexChanged
        updateFontPreview()
        If Not loading And Not curTextStyle Is Nothing Then
            loading = True
            curTextStyle.SetFromForm(Me)
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Editing the height also writes back through SetFromForm; the preview size stays fixed at 12
    ''' points.
    ''' </summary>
    Private Sub txtTextHeight_TextChanged(sender As Object, e As EventArgs) Handles txtTextHeight.TextChanged
        updateFontPreview()
        If Not loading And Not curTextStyle Is Nothing Then
            loading = True
            curTextStyle.SetFromForm(Me)
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' The button's BackColor is the colour value that the preview reads. The write-back below runs
    ''' whether or not a colour was picked.
    ''' </summary>
    Private Sub btnTextColour_Click(sender As Object, e As EventArgs) Handles btnTextColour.Click
        If ColorDialog1.ShowDialog <> DialogResult.Cancel Then btnTextColour.BackColor = ColorDialog1.Color
        If Not loading And Not curTextStyle Is Nothing Then
            loading = True
            curTextStyle.SetFromForm(Me)
            loading = False

        End If
        updateFontPreview()
    End Sub

    Private Sub btnLineStyleColour_Click(sender As Object, e As EventArgs) Handles btnLineStyleColour.Click
        ' Here the write-back runs only when the dialog was not cancelled.
        If ColorDialog1.ShowDialog <> DialogResult.Cancel Then
            btnLineStyleColour.BackColor = ColorDialog1.Color
            If Not loading And Not curLineStyle Is Nothing Then
                loading = True
                curLineStyle.SetFromForm(Me)
                loading = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a named text style. The name is put into the combo text first, the style is built
    ''' from the form, added to the collection, made current and listed. Cancel returns an empty
    ''' string from InputBox and aborts. Loading stays True so the combo text change does not load
    ''' another style.
    ''' </summary>
    Private Sub btnAddTextStyle_Click(sender As Object, e As EventArgs) Handles btnAddTextStyle.Click
        Dim newName As String = InputBox("Enter name for new Text Style:", "New Text Style")
        If newName = "" Then Exit Sub
        loading = True
        cboTextStyles.Text = newName
        curTextStyle = New BELVETECSubTextStyle(Me)
        subStyles.TextStyles.Add(curTextStyle)
        curTextStyle.SetToForm(Me)
        cboTextStyles.Items.Add(cboTextStyles.Text)
        loading = False

    End Sub

    Private Sub btnDeleteTextStyle_Click(sender As Object, e As EventArgs) Handles btnDeleteTextStyle.Click
        ' The 'Default' style is protected from deletion.
        If cboTextStyles.Text = "Default" Then
            MessageBox.Show("The 'Default' Style cannot be deleted.", "Delete Text Style")
            Exit Sub
        End If
        Dim myResult As Integer = MessageBox.Show("Are you sure you want to delete " & cboTextStyles.Text & "?", "Delete Text Style", MessageBoxButtons.YesNo)
        If myResult = DialogResult.Yes Then
            subStyles.DeleteTextStyle(cboTextStyles.Text)
            ' Reloads the whole form from the manager so the combos drop the removed name.
            subStyles.LoadForm(Me)
            updateFontPreview()
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Both calls copy control values into the manager before it is written.
        subStyles.SetGeneralSettingsFromForm(Me)
        subStyles.SetMaterialsAndCodePairsFromForm(Me)

        'Write to file
        Dim subFileName As String = zdat.filePaths.commonFolder & "subStyles.dat"
        ' Writes to the same fixed file that the Load handler reads back.
        BELVETECSubStylesIO.Write(subFileName, subStyles)

        ' Both gradient ends get the same colour, which gives a flat background.
        curViewer.Model1.ActiveViewport.Background.BottomColor = curSubStyles.BackgroundColour
        curViewer.Model1.ActiveViewport.Background.TopColor = curSubStyles.BackgroundColour

        curViewer.Model1.SelectionColor = curSubStyles.SelectionColour

        Me.Close()
    End Sub

    ''' <summary>
    ''' Makes the named style current and pushes its values into the controls under loading. The
    ''' preview is refreshed after loading is cleared so that it actually runs.
    ''' </summary>
    Private Sub cboTextStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTextStyles.SelectedIndexChanged
        If loading Then Exit Sub
        loading = True
        curTextStyle = subStyles.GetTextStyle(cboTextStyles.Text)
        curTextStyle.SetToForm(Me)
        loading = False
        updateFontPreview()
    End Sub


    ''' <summary>
    ''' On a tab change, saves the general and material settings into the manager and then reloads
    ''' the whole form, so each tab shows values entered on the others.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If loading Then Exit Sub
        subStyles.SetGeneralSettingsFromForm(Me)
        subStyles.SetMaterialsAndCodePairsFromForm(Me)
        subStyles.LoadForm(Me)
    End Sub

    Private Sub btnAddLinePattern_Click(sender As Object, e As EventArgs) Handles btnAddLinePattern.Click
        Dim newName As String = InputBox("Enter name for new Line Pattern:", "New Line Pattern")
        If newName = "" Then Exit Sub
        loading = True
        cboLinePatterns.Text = newName
        ' Built from the current pen length boxes. CDbl needs numeric text such as '2.5'; other
        ' text throws before anything is added to the collection.
        curLinePattern = New BELVETECSubLinePattern(cboLinePatterns.Text, CDbl(txtPenUpLength.Text), CDbl(txtPenDownLength.Text), chkIsSolid.Checked)
        subStyles.LinePatternStyles.Add(curLinePattern)
        curLinePattern.SetToForm(Me)
        cboLinePatterns.Items.Add(cboLinePatterns.Text)
        loading = False
    End Sub

    Private Sub btnDeleteLinePattern_Click(sender As Object, e As EventArgs) Handles btnDeleteLinePattern.Click
        If cboLinePatterns.Text = "Default" Then
            MessageBox.Show("The 'Default' Style cannot be deleted.", "Delete Line Pattern")
            Exit Sub
        End If
        Dim myResult As Integer = MessageBox.Show("Are you sure you want to delete " & cboLinePatterns.Text & "?", "Delete Line Pattern", MessageBoxButtons.YesNo)
        If myResult = DialogResult.Yes Then
            subStyles.DeleteLinePattern(cboLinePatterns.Text)
            subStyles.LoadForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Besides writing back, this disables both pen length labels and boxes while solid is checked
    ''' and enables them otherwise.
    ''' </summary>
    Private Sub chkIsSolid_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsSolid.CheckedChanged
        If Not loading And Not curLinePattern Is Nothing Then
            loading = True
            curLinePattern.SetFromForm(Me)
            If chkIsSolid.Checked Then
                lblPenDownLength.Enabled = False
                txtPenDownLength.Enabled = False
                lblPenUpLength.Enabled = False
                txtPenUpLength.Enabled = False
            Else
                lblPenDownLength.Enabled = True
                txtPenDownLength.Enabled = True
                lblPenUpLength.Enabled = True
                txtPenUpLength.Enabled = True
            End If
            loading = False

        End If
    End Sub

    ''' <summary>
    ''' Same guarded write-back as the other pattern controls.
    ''' </summary>
    Private Sub txtPenDownLength_TextChanged(sender As Object, e As EventArgs) Handles txtPenDownLength.TextChanged
        If Not loading And Not curLinePattern Is Nothing Then
            loading = True
            curLinePattern.SetFromForm(Me)
            loading = False
        End If
    End Sub

    Private Sub txtPenUpLength_TextChanged(sender As Object, e As EventArgs) Handles txtPenUpLength.TextChanged
        If Not loading And Not curLinePattern Is Nothing Then
            loading = True
            curLinePattern.SetFromForm(Me)
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the named pattern into the pen length and solid controls; loading stops their handlers
    ''' from writing back half-updated values.
    ''' </summary>
    Private Sub cboLinePatterns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLinePatterns.SelectedIndexChanged
        If Not loading Then
            loading = True
            curLinePattern = subStyles.GetLinePattern(cboLinePatterns.Text)
            curLinePattern.SetToForm(Me)
            loading = False
        End If
    End Sub

    Private Sub btnAddLineStyle_Click(sender As Object, e As EventArgs) Handles btnAddLineStyle.Click
        Dim newName As String = InputBox("Enter name for new Line Style:", "New Line Style")
        If newName = "" Then Exit Sub
        loading = True
        cboLineStyles.Text = newName
        ' Falls back to the 'Default' pattern so the new style is always built with a pattern
        ' name.
        If cboLinePatternSelect.Text = "" Then cboLinePatternSelect.Text = "Default"
        curLineStyle = New BELVETECSubLineStyle(Me)
        subStyles.LineStyles.Add(curLineStyle)
        curLineStyle.SetToForm(Me)
        cboLineStyles.Items.Add(cboLineStyles.Text)
        loading = False
    End Sub

    Private Sub btnDeleteLineStyle_Click(sender As Object, e As EventArgs) Handles btnDeleteLineStyle.Click
        ' Three built-in style names are protected from deletion.
        If cboLineStyles.Text = "Default" Or cboLineStyles.Text = "Default_Omitted" Or cboLineStyles.Text = "User Breakline" Then
            MessageBox.Show("The 'Default' Style cannot be deleted.", "Delete Line Style")
            Exit Sub
        End If
        Dim myResult As Integer = MessageBox.Show("Are you sure you want to delete " & cboLineStyles.Text & "?", "Delete Line Style", MessageBoxButtons.YesNo)
        If myResult = DialogResult.Yes Then
            subStyles.DeleteLineStyle(cboLineStyles.Text)
            subStyles.LoadForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Choosing a pattern for the current line style writes the whole style back from the form.
    ''' </summary>
    Private Sub cboLinePatternSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLinePatternSelect.SelectedIndexChanged
        If Not loading And Not curLineStyle Is Nothing Then
            loading = True
            curLineStyle.SetFromForm(Me)
            loading = False
        End If
    End Sub

    Private Sub txtLineWeight_TextChanged(sender As Object, e As EventArgs) Handles txtLineWeight.TextChanged
        If Not loading And Not curLineStyle Is Nothing Then
            loading = True
            curLineStyle.SetFromForm(Me)
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the named line style into the controls under loading, in the same way as the pattern
    ''' selector.
    ''' </summary>
    Private Sub cboLineStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLineStyles.SelectedIndexChanged
        If Not loading Then
            loading = True
            curLineStyle = subStyles.GetLineStyle(cboLineStyles.Text)
            curLineStyle.SetToForm(Me)
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Appends a grid row, fills its column-1 combo cell with material groups and then writes the
    ''' entered name into column 0, replacing the 'Blank' placeholder.
    ''' </summary>
    Private Sub btnAddMaterial_Click(sender As Object, e As EventArgs) Handles btnAddMaterial.Click
        Dim newName As String = InputBox("Enter name for new Line Style:", "New Line Style")
        If newName = "" Then Exit Sub

        dgvMaterials.Rows.Add({"Blank"})
        Dim LastRow As DataGridViewRow = dgvMaterials.Rows(dgvMaterials.RowCount - 1)
        Dim lpCell As DataGridViewComboBoxCell = LastRow.Cells(1)
        AJEBclsModelStyle.PopulateMaterialGroupList_DGV(lpCell, False)
        LastRow.Cells(0).Value = newName
    End Sub

    ''' <summary>
    ''' Material groups are edited in a modal dialog shown through AutoCAD. Afterwards the form is
    ''' reloaded and the viewer's model reloads the groups, so both reflect the edits.
    ''' </summary>
    Private Sub btnShowMaterialGroups_Click(sender As Object, e As EventArgs) Handles btnShowMaterialGroups.Click
        Dim frmMatGroup As New AJEBfrmVisMaterialGroup()
        frmMatGroup.Init()
        AcApp.ShowModalDialog(frmMatGroup)
        subStyles.LoadForm(Me)
        AJEBclsModelStyle.LoadMaterialGroups(curViewer.Model1)
    End Sub

    Private Sub btnAddCodePair_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Only the button colour changes here; nothing is written to the manager in this handler.
    ''' </summary>
    Private Sub btnBackColor_Click(sender As Object, e As EventArgs) Handles btnBackColor.Click
        If ColorDialog1.ShowDialog <> DialogResult.Cancel Then btnBackColor.BackColor = ColorDialog1.Color
    End Sub

    Private Sub btnSelectionColour_Click(sender As Object, e As EventArgs) Handles btnSelectionColour.Click
        If ColorDialog1.ShowDialog <> DialogResult.Cancel Then btnSelectionColour.BackColor = ColorDialog1.Color

    End Sub

    ''' <summary>
    ''' Writes the in-memory manager to a user-chosen .dat file without closing the form or touching
    ''' the viewer.
    ''' </summary>
    Private Sub ExportStylesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportStylesToolStripMenuItem.Click
        SaveFileDialog1.Filter = "Subgrade Editor Styles (*.dat)|*.dat"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.InitialDirectory = zdat.filePaths.commonFolder
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            'Write to file
            Dim subFileName As String = SaveFileDialog1.FileName
            BELVETECSubStylesIO.Write(subFileName, subStyles)
        End If
    End Sub

    ''' <summary>
    ''' Reads the chosen file into curSubStyles and reruns loadForm.
    ''' </summary>
    Private Sub ImportStylesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportStylesToolStripMenuItem.Click
        OpenFileDialog1.Filter = "Subgrade Editor Styles (*.dat)|*.dat"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = zdat.filePaths.commonFolder
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            curSubStyles = BELVETECSubStylesIO.Read(OpenFileDialog1.FileName)
            loadForm()
        End If
    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body stops the grid from showing its default error dialog
    ''' for invalid cell values.
    ''' </summary>
    Private Sub dgvMaterials_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvMaterials.DataError
    End Sub

    Private Sub dgvMaterials_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaterials.CellEndEdit

    End Sub

    ''' <summary>
    ''' Saves the session's live viewer manager to the common folder as the default settings.
    ''' </summary>
    Private Sub btnSetRibbonSettingsAsDefault_Click(sender As Object, e As EventArgs) Handles btnSetRibbonSettingsAsDefault.Click
        Dim myResult As Integer = MessageBox.Show("Are you sure you want to set the current viewer settings (from ribbon) as default?", "Default Settings", MessageBoxButtons.YesNo)
        If myResult = DialogResult.Yes Then
            Dim viewerFileName As String = zdat.filePaths.commonFolder & "subViewerManager.dat"
            BELVETECSubViewerManagerIO.Write(viewerFileName, BELVETECViewerSession.curViewerManager)
        End If
    End Sub

    ''' <summary>
    ''' Walks every string, section and region of the current model and adds a row for each
    ''' non-empty material not already in column 0 or already collected. For example, regions using
    ''' Clay, Clay and Sand, with Sand already in the grid, add a single Clay row.
    ''' </summary>
    Private Sub btnAddFromModel_Click(sender As Object, e As EventArgs) Handles btnAddFromModel.Click
        Dim existingMaterials As New List(Of String)
        Dim newMaterials As New List(Of String)
        For Each row As DataGridViewRow In dgvMaterials.Rows
            existingMaterials.Add(row.Cells(0).Value)
        Next

        If curSubModel IsNot Nothing Then
            For Each mySubString As BELVETECSubString In curSubModel.SubStringList
                For Each mySubsection As KeyValuePair(Of String, BELVETECSubSection) In mySubString.SubSectionList
                    For Each mySubRegion As BELVETECSubRegion In mySubsection.Value.SubRegionList
                        If mySubRegion.Material <> "" Then
                            If Not newMaterials.Contains(mySubRegion.Material) And Not existingMaterials.Contains(mySubRegion.Material) Then
                                newMaterials.Add(mySubRegion.Material)
                            End If
                        End If
                    Next
                Next
            Next
        End If

        ' Each new row gets the same group-list setup as a manually added material.
        For Each myMat As String In newMaterials
            dgvMaterials.Rows.Add({"Blank"})
            Dim LastRow As DataGridViewRow = dgvMaterials.Rows(dgvMaterials.RowCount - 1)
            Dim lpCell As DataGridViewComboBoxCell = LastRow.Cells(1)
            AJEBclsModelStyle.PopulateMaterialGroupList_DGV(lpCell, False)
            LastRow.Cells(0).Value = myMat
        Next
    End Sub

    ''' <summary>
    ''' Writes -9999 into both transforms and saves the viewer manager to the data folder; the open
    ''' viewer is not changed, hence the restart prompt.
    ''' </summary>
    Private Sub btnResetDisplay_Click(sender As Object, e As EventArgs) Handles btnResetDisplay.Click
        'Reset View Transformations for both Eyeshot and AJEBS
        curViewerManager.XTransform = -9999
        curViewerManager.YTransform = -9999
        BELVETECSubViewerManagerIO.Write(zdat.filePaths.datafolder & "subViewerManager.dat", curViewerManager)
        MessageBox.Show("Please close and restart Subgrade Model Manager.", "Reset Display", MessageBoxButtons.OK)
    End Sub
End Class
