''' <summary>
''' Lets the user edit the display settings for a sectional volumes grid in a dialog. On load it
''' reads a settings file from the common folder into a settings object, when that file exists, and
''' copies each value into text boxes, check boxes and colour buttons. OK validates the text boxes,
''' parses them back into that same object and writes it to the same file, so the next load shows
''' the saved values. The colour buttons write a picked colour straight into the object and onto the
''' button. Import and export use their own settings objects and a user-chosen file, and move values
''' only through the controls.
''' </summary>
Public Class AJEBfrmSectionalVolumesGridSettings
    ''' <summary>
    ''' Shared by Load, OK and the colour handlers. It starts with whatever a new instance of the
    ''' settings class holds, and it keeps those values when no file is found on load.
    ''' </summary>
    Private settings As New BELVETECSectionalVolumesGridViewSettings() ' This will hold the settings object

    Private Sub AJEBfrmSectionalVolumesGridSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Load the settings when the form is loaded
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "SectionalVolumesGridSettings.dat"
        ' The file name is appended directly to the common folder path, so the result is a valid
        ' path only if that folder path ends with a separator. okButton_Click builds the same
        ' string, and the two must stay identical for a save to be read back here.
        If IO.File.Exists(filePath) Then
            settings.LoadSettings(filePath)
        End If

        'Populate the form controls with the loaded settings
        LoadSettingsToForm()

        ' This runs after the controls are filled, so it acts on the form with the loaded values
        ' already in place.
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' Validate the form data
        If Not ValidateFormData() Then
            ' Returning here leaves the form open with the user's text unchanged, so they can
            ' correct the fields named in the message box.
            Return
        End If

        ' Read data from controls and save it to the settings object
        SaveFormToSettings()

        ' Save the settings object to a file
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "SectionalVolumesGridSettings.dat"
        ' This writes to the path Load reads from, so the dialog reopens with these values.
        settings.SaveSettings(filePath)

        ' Close the form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every control from the settings field. Numbers are turned into text with ToString,
    ''' which uses the current culture, the same culture Double.Parse uses when ValidateFormData and
    ''' SaveFormToSettings read them back, so both use the same decimal separator.
    ''' </summary>
    Private Sub LoadSettingsToForm()
        ' This function will load the settings into the form
        ' Grid Properties
        txtGridRows.Text = settings.GridRows.ToString()
        txtGridColumns.Text = settings.GridColumns.ToString()
        txtVerticalExaggeration.Text = settings.VerticalExaggeration.ToString()
        txtXSpacing.Text = settings.XSpacing.ToString()
        txtYSpacing.Text = settings.YSpacing.ToString()
        txtPaddingDistance.Text = settings.PaddingDistance.ToString()

        chkShowPolygons.Checked = settings.ShowPolygons
        chkShowSubgradeLine.Checked = settings.ShowSubgradeLine
        chkShowDesignLine.Checked = settings.ShowDesignLine
        chkShowDesignCodes.Checked = settings.ShowDesignCodes
        chkShowMaterialsTable.Checked = settings.ShowMaterialsTable
        chkShowCutFillTable.Checked = settings.ShowCutFillTable
        chkShowMaterials.Checked = settings.ShowMaterials

        ' Chainage Text Properties
        txtChainageTextSize.Text = settings.ChainageTextSize.ToString()
        txtChainagePadding.Text = settings.ChainagePadding.ToString()

        ' Table Properties
        txtMaterialsTableTextSize.Text = settings.MaterialsTableTextSize.ToString()
        txtCutFillTableTextSize.Text = settings.CutFillTableTextSize.ToString()
        txtMaterialsTableXOffset.Text = settings.MaterialsTableXOffset.ToString()
        txtMaterialsTableYOffset.Text = settings.MaterialsTableYOffset.ToString()
        txtCutFillTableXOffset.Text = settings.CutFillTableXOffset.ToString()
        txtCutFillTableYOffset.Text = settings.CutFillTableYOffset.ToString()

        txtChainagePrefix.Text = settings.ChainagePrefix.ToString()
        txtChainageSuffix.Text = settings.ChainageSuffix.ToString()

        ' Colours
        designLineColorButton.BackColor = settings.DesignLineColor
        subgradeLineColorButton.BackColor = settings.SubgradeLineColor
        polygonCutColorButton.BackColor = settings.PolygonCutColor
        polygonFillColorButton.BackColor = settings.PolygonFillColor
        chainageTextColorButton.BackColor = settings.ChainageTextColor
        tablesColorButton.BackColor = settings.TablesColor
        strippingColorButton.BackColor = settings.StrippingColor
    End Sub

    ''' <summary>
    ''' This must only run after ValidateFormData returns True, because each Integer.Parse or
    ''' Double.Parse here throws on text that the validation would have rejected. Colours are not
    ''' copied here, because the colour handlers already store each picked colour in the settings
    ''' field.
    ''' </summary>
    Private Sub SaveFormToSettings()
        ' This function will save the form data to the settings object
        ' Grid Properties
        settings.GridRows = Integer.Parse(txtGridRows.Text)
        settings.GridColumns = Integer.Parse(txtGridColumns.Text)
        settings.VerticalExaggeration = Double.Parse(txtVerticalExaggeration.Text)
        settings.XSpacing = Double.Parse(txtXSpacing.Text)
        settings.YSpacing = Double.Parse(txtYSpacing.Text)
        settings.PaddingDistance = Double.Parse(txtPaddingDistance.Text)

        settings.ShowPolygons = chkShowPolygons.Checked
        settings.ShowSubgradeLine = chkShowSubgradeLine.Checked
        settings.ShowDesignLine = chkShowDesignLine.Checked
        settings.ShowDesignCodes = chkShowDesignCodes.Checked
        settings.ShowMaterialsTable = chkShowMaterialsTable.Checked
        settings.ShowCutFillTable = chkShowCutFillTable.Checked

        settings.ShowMaterials = chkShowMaterials.Checked

        ' Chainage Text Properties
        settings.ChainageTextSize = Double.Parse(txtChainageTextSize.Text)
        settings.ChainagePadding = Double.Parse(txtChainagePadding.Text)

        ' Table Properties
        settings.MaterialsTableTextSize = Double.Parse(txtMaterialsTableTextSize.Text)
        settings.CutFillTableTextSize = Double.Parse(txtCutFillTableTextSize.Text)
        settings.MaterialsTableXOffset = Double.Parse(txtMaterialsTableXOffset.Text)
        settings.MaterialsTableYOffset = Double.Parse(txtMaterialsTableYOffset.Text)
        settings.CutFillTableXOffset = Double.Parse(txtCutFillTableXOffset.Text)
        settings.CutFillTableYOffset = Double.Parse(txtCutFillTableYOffset.Text)

        ' The prefix and suffix are taken exactly as typed, without validation, so empty text is
        ' stored as an empty string.
        settings.ChainagePrefix = txtChainagePrefix.Text
        settings.ChainageSuffix = txtChainageSuffix.Text
    End Sub

    ''' <summary>
    ''' Every colour handler uses the one colorDialog, so each opens on the colour last picked in
    ''' any of them. OK puts the colour into the settings field and onto the button at the same
    ''' moment, and Cancel leaves both unchanged.
    ''' </summary>
    Private Sub designLineColorButton_Click(sender As Object, e As EventArgs) Handles designLineColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.DesignLineColor = colorDialog.Color
            designLineColorButton.BackColor = colorDialog.Color
        End If
    End Sub

    Private Sub subgradeLineColorButton_Click(sender As Object, e As EventArgs) Handles subgradeLineColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.SubgradeLineColor = colorDialog.Color
            subgradeLineColorButton.BackColor = colorDialog.Color
        End If
    End Sub

    Private Sub polygonCutColorButton_Click(sender As Object, e As EventArgs) Handles polygonCutColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.PolygonCutColor = colorDialog.Color
            polygonCutColorButton.BackColor = colorDialog.Color
        End If
    End Sub

    Private Sub polygonFillColorButton_Click(sender As Object, e As EventArgs) Handles polygonFillColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.PolygonFillColor = colorDialog.Color
            polygonFillColorButton.BackColor = colorDialog.Color
        End If
    End Sub

    Private Sub chainageTextColorButton_Click(sender As Object, e As EventArgs) Handles chainageTextColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.ChainageTextColor = colorDialog.Color
            chainageTextColorButton.BackColor = colorDialog.Color
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen file into a new settings object and copies it into the controls only. The
    ''' form's settings field and the common-folder file stay as they were.
    ''' </summary>
    Private Sub importStylesMenu_Click(sender As Object, e As EventArgs) Handles importStylesMenu.Click
        Using ofd As New OpenFileDialog()
            ofd.Filter = "Settings Files (*.dat)|*.dat|All Files (*.*)|*.*"
            ofd.Title = "Import Styles"

            If ofd.ShowDialog() = DialogResult.OK Then
                Dim filePath As String = ofd.FileName
                Dim importedSettings As New BELVETECSectionalVolumesGridViewSettings()
                ' LoadSettings is called on whatever file is chosen, including files picked
                ' through the All Files filter.
                importedSettings.LoadSettings(filePath)
                PopulateFormWithSettings(importedSettings)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds a fresh settings object from the controls rather than from the settings field, so the
    ''' exported file holds what the form currently shows, colours included. The common-folder file
    ''' is not written.
    ''' </summary>
    Private Sub exportStylesMenu_Click(sender As Object, e As EventArgs) Handles exportStylesMenu.Click
        Using sfd As New SaveFileDialog()
            sfd.Filter = "Settings Files (*.dat)|*.dat|All Files (*.*)|*.*"
            sfd.Title = "Export Styles"

            If sfd.ShowDialog() = DialogResult.OK Then
                Dim filePath As String = sfd.FileName
                Dim exportedSettings As New BELVETECSectionalVolumesGridViewSettings()
                ' ReadSettingsFromForm needs every numeric text box to hold parseable text at this
                ' point, because it calls Integer.Parse and Double.Parse directly.
                ReadSettingsFromForm(exportedSettings)
                exportedSettings.SaveSettings(filePath)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The parameter has the same name as the form's settings field and hides it, so every settings
    ''' reference in this method reads the passed object, not the field.
    ''' </summary>
    Private Sub PopulateFormWithSettings(ByVal settings As BELVETECSectionalVolumesGridViewSettings)
        ' Populate form controls with the provided settings
        txtGridRows.Text = settings.GridRows.ToString()
        txtGridColumns.Text = settings.GridColumns.ToString()
        txtVerticalExaggeration.Text = settings.VerticalExaggeration.ToString()
        txtXSpacing.Text = settings.XSpacing.ToString()
        txtYSpacing.Text = settings.YSpacing.ToString()
        txtPaddingDistance.Text = settings.PaddingDistance.ToString()

        txtChainageTextSize.Text = settings.ChainageTextSize.ToString()
        txtChainagePadding.Text = settings.ChainagePadding.ToString()
        txtChainagePrefix.Text = settings.ChainagePrefix
        txtChainageSuffix.Text = settings.ChainageSuffix

        txtMaterialsTableTextSize.Text = settings.MaterialsTableTextSize.ToString()
        txtCutFillTableTextSize.Text = settings.CutFillTableTextSize.ToString()
        txtMaterialsTableXOffset.Text = settings.MaterialsTableXOffset.ToString()
        txtMaterialsTableYOffset.Text = settings.MaterialsTableYOffset.ToString()
        txtCutFillTableXOffset.Text = settings.CutFillTableXOffset.ToString()
        txtCutFillTableYOffset.Text = settings.CutFillTableYOffset.ToString()

        chkShowPolygons.Checked = settings.ShowPolygons
        chkShowSubgradeLine.Checked = settings.ShowSubgradeLine
        chkShowDesignLine.Checked = settings.ShowDesignLine
        chkShowDesignCodes.Checked = settings.ShowDesignCodes
        chkShowMaterialsTable.Checked = settings.ShowMaterialsTable
        chkShowCutFillTable.Checked = settings.ShowCutFillTable
        chkShowMaterials.Checked = settings.ShowMaterials

        designLineColorButton.BackColor = settings.DesignLineColor
        subgradeLineColorButton.BackColor = settings.SubgradeLineColor
        polygonCutColorButton.BackColor = settings.PolygonCutColor
        polygonFillColorButton.BackColor = settings.PolygonFillColor
        chainageTextColorButton.BackColor = settings.ChainageTextColor
        tablesColorButton.BackColor = settings.TablesColor
        strippingColorButton.BackColor = settings.StrippingColor
    End Sub

    ''' <summary>
    ''' As in PopulateFormWithSettings, the parameter hides the field, so values go only into the
    ''' passed object. Unlike SaveFormToSettings, this method also copies the seven button colours.
    ''' </summary>
    Private Sub ReadSettingsFromForm(ByVal settings As BELVETECSectionalVolumesGridViewSettings)
        ' Read settings from the form controls and populate the settings object
        settings.GridRows = Integer.Parse(txtGridRows.Text)
        settings.GridColumns = Integer.Parse(txtGridColumns.Text)
        settings.VerticalExaggeration = Double.Parse(txtVerticalExaggeration.Text)
        settings.XSpacing = Double.Parse(txtXSpacing.Text)
        settings.YSpacing = Double.Parse(txtYSpacing.Text)
        settings.PaddingDistance = Double.Parse(txtPaddingDistance.Text)

        settings.ChainageTextSize = Double.Parse(txtChainageTextSize.Text)
        settings.ChainagePadding = Double.Parse(txtChainagePadding.Text)
        settings.ChainagePrefix = txtChainagePrefix.Text
        settings.ChainageSuffix = txtChainageSuffix.Text

        settings.MaterialsTableTextSize = Double.Parse(txtMaterialsTableTextSize.Text)
        settings.CutFillTableTextSize = Double.Parse(txtCutFillTableTextSize.Text)
        settings.MaterialsTableXOffset = Double.Parse(txtMaterialsTableXOffset.Text)
        settings.MaterialsTableYOffset = Double.Parse(txtMaterialsTableYOffset.Text)
        settings.CutFillTableXOffset = Double.Parse(txtCutFillTableXOffset.Text)
        settings.CutFillTableYOffset = Double.Parse(txtCutFillTableYOffset.Text)

        settings.ShowPolygons = chkShowPolygons.Checked
        settings.ShowSubgradeLine = chkShowSubgradeLine.Checked
        settings.ShowDesignLine = chkShowDesignLine.Checked
        settings.ShowDesignCodes = chkShowDesignCodes.Checked
        settings.ShowMaterialsTable = chkShowMaterialsTable.Checked
        settings.ShowCutFillTable = chkShowCutFillTable.Checked
        settings.ShowMaterials = chkShowMaterials.Checked

        settings.DesignLineColor = designLineColorButton.BackColor
        settings.SubgradeLineColor = subgradeLineColorButton.BackColor
        settings.PolygonCutColor = polygonCutColorButton.BackColor
        settings.PolygonFillColor = polygonFillColorButton.BackColor
        settings.ChainageTextColor = chainageTextColorButton.BackColor
        settings.TablesColor = tablesColorButton.BackColor
        settings.StrippingColor = strippingColorButton.BackColor
    End Sub

    ''' <summary>
    ''' Closing here skips the file save. Colours picked earlier are still already in this form's
    ''' settings field.
    ''' </summary>
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close() ' Close the form without saving
    End Sub

    ''' <summary>
    ''' Checks every numeric text box and collects all failures into one message instead of stopping
    ''' at the first. For example, rows "0" and X spacing "abc" give two lines in a single box.
    ''' </summary>
    Private Function ValidateFormData() As Boolean
        ' This function will validate the form data and return True if valid, False otherwise
        Dim errorMessage As String = ""

        ' Validate Grid Rows
        If Not Integer.TryParse(txtGridRows.Text, 0) OrElse Integer.Parse(txtGridRows.Text) <= 0 Then
            ' OrElse lets Integer.Parse run only after TryParse has succeeded, so "abc" is
            ' reported instead of throwing. "0" parses but fails the <= 0 test, and "2.5" fails
            ' TryParse because it is not an integer. The literal 0 passed as TryParse's output
            ' argument is a temporary, so the parsed value is discarded and parsed again.
            errorMessage &= "Grid Rows must be a positive integer." & Environment.NewLine
        End If

        ' Validate Grid Columns
        If Not Integer.TryParse(txtGridColumns.Text, 0) OrElse Integer.Parse(txtGridColumns.Text) <= 0 Then
            errorMessage &= "Grid Columns must be a positive integer." & Environment.NewLine
        End If

        ' Validate Vertical Exaggeration
        If Not Double.TryParse(txtVerticalExaggeration.Text, 0) OrElse Double.Parse(txtVerticalExaggeration.Text) <= 0 Then
            ' The Double checks follow the current culture, which decides which decimal separator
            ' is accepted.
            errorMessage &= "Vertical Exaggeration must be a positive number." & Environment.NewLine
        End If

        ' Validate X Spacing
        If Not Double.TryParse(txtXSpacing.Text, 0) OrElse Double.Parse(txtXSpacing.Text) <= 0 Then
            errorMessage &= "X Spacing must be a positive number." & Environment.NewLine
        End If

        ' Validate Y Spacing
        If Not Double.TryParse(txtYSpacing.Text, 0) OrElse Double.Parse(txtYSpacing.Text) <= 0 Then
            errorMessage &= "Y Spacing must be a positive number." & Environment.NewLine
        End If

        ' Validate Padding Distance
        If Not Double.TryParse(txtPaddingDistance.Text, 0) OrElse Double.Parse(txtPaddingDistance.Text) <= 0 Then
            errorMessage &= "Padding Distance must be a positive number." & Environment.NewLine
        End If

        ' Validate Chainage Text Size
        If Not Double.TryParse(txtChainageTextSize.Text, 0) OrElse Double.Parse(txtChainageTextSize.Text) <= 0 Then
            errorMessage &= "Chainage Text Size must be a positive number." & Environment.NewLine
        End If

        ' Validate Chainage Padding
        If Not Double.TryParse(txtChainagePadding.Text, 0) OrElse Double.Parse(txtChainagePadding.Text) <= 0 Then
            errorMessage &= "Chainage Padding must be a positive number." & Environment.NewLine
        End If

        ' Validate Materials Table Text Size
        If Not Double.TryParse(txtMaterialsTableTextSize.Text, 0) OrElse Double.Parse(txtMaterialsTableTextSize.Text) <= 0 Then
            errorMessage &= "Materials Table Text Size must be a positive number." & Environment.NewLine
        End If

        ' Validate Cut/Fill Table Text Size
        If Not Double.TryParse(txtCutFillTableTextSize.Text, 0) Then
            ' From here down only parseability is checked, so zero and negative values pass. For
            ' example, an X offset of -2.5 or a cut/fill text size of 0 is accepted.
            errorMessage &= "Cut/Fill Table Text Size must be a valid number." & Environment.NewLine
        End If

        ' Validate Materials Table X Offset
        If Not Double.TryParse(txtMaterialsTableXOffset.Text, 0) Then
            errorMessage &= "Materials Table X Offset must be a valid number." & Environment.NewLine
        End If

        ' Validate Materials Table Y Offset
        If Not Double.TryParse(txtMaterialsTableYOffset.Text, 0) Then
            errorMessage &= "Materials Table Y Offset must be a valid number." & Environment.NewLine
        End If

        ' Validate Cut/Fill Table X Offset
        If Not Double.TryParse(txtCutFillTableXOffset.Text, 0) Then
            errorMessage &= "Cut/Fill Table X Offset must be a valid number." & Environment.NewLine
        End If

        ' Validate Cut/Fill Table Y Offset
        If Not Double.TryParse(txtCutFillTableYOffset.Text, 0) Then
            errorMessage &= "Cut/Fill Table Y Offset must be a valid number." & Environment.NewLine
        End If

        'Show any validation errors
        If errorMessage <> "" Then
            ' Each collected line already ends with a newline, so the box shows one problem per
            ' line.
            MessageBox.Show(errorMessage, "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True ' Form data is valid
    End Function

    ''' <summary>
    ''' The tables and stripping colour handlers follow the same pattern as the others: they update
    ''' the settings field and the button together.
    ''' </summary>
    Private Sub tablesColorButton_Click(sender As Object, e As EventArgs) Handles tablesColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.TablesColor = colorDialog.Color
            tablesColorButton.BackColor = colorDialog.Color
        End If
    End Sub

    Private Sub strippingColorButton_Click(sender As Object, e As EventArgs) Handles strippingColorButton.Click
        If colorDialog.ShowDialog() = DialogResult.OK Then
            settings.StrippingColor = colorDialog.Color
            strippingColorButton.BackColor = colorDialog.Color
        End If
    End Sub
End Class
