' Fills the visualisation display-settings form from saved state and writes it back on close.
' Startup state comes from one of two sources: `LoadRefreshData` reads the shared
' `BELVETECVisLocalMVSettings` from `RefreshFilePath`, while `LoadRefreshXML` reads a one-off
' `VisRefresh.xml` in the data folder and deletes it afterwards. Each source has a per-row helper
' that matches grid rows by the surface name in cell 2. `prepareClose` saves form state and then
' applies display settings. Other handlers open modal editors for styles, images and labels, and
' manage point-cloud import and unload.
Imports System.IO
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics
Imports ardLibraries.modStandardRoutines
Imports Autodesk.AutoCAD.ApplicationServices

Partial Public Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies settings into the checkboxes one way only; nothing here writes back. The cutouts
    ''' checkbox takes the ShowTrees value.
    ''' </summary>
    Private Sub updateObjectDisplayTab()
        chkShowLineMarking.Checked = BELVETECVisLocalMVSettings.ShowLineMarking
        chkShow3dObjects.Checked = BELVETECVisLocalMVSettings.ShowObjects
        chkShowCutouts.Checked = BELVETECVisLocalMVSettings.ShowTrees
        chkShowExtrusions.Checked = BELVETECVisLocalMVSettings.ShowExtrusions
        chkShowLabels.Checked = BELVETECVisLocalMVSettings.ShowLabels

    End Sub

    Private Sub LoadRefreshData()
        Try
            ' The settings object must be read before any control is filled, because every line
            ' below takes its value from it.
            BELVETECVisLocalMVSettings.read(BELVETECVisualisation.RefreshFilePath)
            ' In local mode the label shows the data folder and the button offers the opposite
            ' mode ("Run Global"). Global mode shows the common folder and offers "Run Local".
            If BELVETECVisLocalMVSettings.RunLocally = True Then
                lblProjectLocation.Text = zdat.filePaths.datafolder & "Visualisation"
                btnRunLocal.Text = "Run Global"
            Else
                lblProjectLocation.Text = zdat.filePaths.commonFolder & "Visualisation"
                btnRunLocal.Text = "Run Local"
            End If

            'update the log 
            Dim refreshbox As String = ""
            ' Joins the log entries with a newline after each one, including the last. For
            ' example, entries "a" and "b" become "a\r\nb\r\n".
            For Each refresh As String In BELVETECVisLocalMVSettings.refreshLog
                refreshbox = refreshbox & refresh & vbNewLine
            Next
            txtRefreshInformation.Text = refreshbox
            cboPrimaryDesign.Text = BELVETECVisLocalMVSettings.primarySurface.SurfaceName
            cboPrimaryDesignStyles.Text = BELVETECVisLocalMVSettings.primarySurface.Style
            chkPrimaryVisible.Checked = BELVETECVisLocalMVSettings.primarySurface.Visible
            chkTrimBaseSurface.Checked = BELVETECVisLocalMVSettings.primarySurface.TrimBase
            cboBaseSurface.Text = BELVETECVisLocalMVSettings.baseSurface.SurfaceName
            cboBaseSurfaceStyles.Text = BELVETECVisLocalMVSettings.baseSurface.Style
            chkBaseSurfaceVisible.Checked = BELVETECVisLocalMVSettings.baseSurface.Visible
            baseSurfaceType = BELVETECVisLocalMVSettings.baseSurface.SurfaceType

            'settings
            Try
                chkRoadNames.Checked = BELVETECVisLocalMVSettings.showRoadNames
                cboLabelStyleRoadNames.Text = BELVETECVisLocalMVSettings.roadNamesLabelStyle
                chkDesignData.Checked = BELVETECVisLocalMVSettings.showDesignData
                cboDesignDataRoadName.Text = BELVETECVisLocalMVSettings.designDataRoadName
                cboLabelStyleDesignData.Text = BELVETECVisLocalMVSettings.designDataLabelStyle
                chkShowTemplatesDDF.Checked = BELVETECVisLocalMVSettings.showTemplatesDDF
                chkShowBattersDDF.Checked = BELVETECVisLocalMVSettings.showBattersDDF
                chkShowVariationsDDF.Checked = BELVETECVisLocalMVSettings.showVariationsDDF
                ChkCodeFilterDDF.Checked = BELVETECVisLocalMVSettings.codeFilterDDF
                cboCodeFilterCodeDDF.Text = BELVETECVisLocalMVSettings.codeFilterCodeDDF
            Catch ex As Exception

            End Try
            ' Each row is matched independently, so a row that throws is left as it was and the
            ' rest still update.
            For Each row As DataGridViewRow In dgvSurfaceList.Rows
                Try
                    SetDatafromLocalSettings(row)
                Catch ex As Exception
                    Continue For
                End Try
            Next


        Catch ex As Exception
            ' Any failure outside the inner handlers stops the remaining updates and is only
            ' logged.
            debugPrintException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads from the fixed data-folder XML file. Surface0 holds the primary design and Surface1
    ''' the base surface. These first reads sit outside any handler, so a conversion failure, such
    ''' as CBool on a non-boolean value, ends the method before the file is deleted.
    ''' </summary>
    Private Sub LoadRefreshXML()
        Dim filePath As String = zdat.filePaths.datafolder & "VisRefresh.xml"
        cboPrimaryDesign.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface0", "Name")
        cboPrimaryDesignStyles.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface0", "Style")
        chkPrimaryVisible.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface0", "Visible"))
        chkTrimBaseSurface.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface0", "TrimBase"))
        cboBaseSurface.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface1", "Name")
        cboBaseSurfaceStyles.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface1", "Style")
        chkBaseSurfaceVisible.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface1", "Visible"))
        baseSurfaceType = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface1", "Type")
        ' Drape image values are copied into the shared settings only when the base style is one
        ' of the two aerial-photo styles.
        If cboBaseSurfaceStyles.Text = "Image from Drawing (Aerial Photo)" Or cboBaseSurfaceStyles.Text = "Image from Satellite (Aerial Photo)" Then
            ' The values pass through a CADImage, converted with CDbl, before being copied.
            ' Transparency and the RGB components are read directly.
            Dim imageD = New CADImage()
            imageD.Path = XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "Path")
            imageD.Width = CDbl(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "Width"))
            imageD.Height = CDbl(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "Height"))
            imageD.X = CDbl(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "X"))
            imageD.Y = CDbl(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "Y"))
            imageD.Rotation = CDbl(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "Rotation"))
            Dim transparency As Double = CDbl(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "Transparency"))
            Dim colourR As Integer = CInt(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "ColourR"))
            Dim colourG As Integer = CInt(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "ColourG"))
            Dim colourB As Integer = CInt(XMLHelper.Read_XML_Value(filePath, "/Surfaces/ImageDrape", "ColourB"))
            BELVETECVisLocalMVSettings.baseSurface.imagePath = imageD.Path
            BELVETECVisLocalMVSettings.baseSurface.width = imageD.Width
            BELVETECVisLocalMVSettings.baseSurface.height = imageD.Height
            BELVETECVisLocalMVSettings.baseSurface.X = imageD.X
            BELVETECVisLocalMVSettings.baseSurface.Y = imageD.Y
            BELVETECVisLocalMVSettings.baseSurface.rotation = imageD.Rotation
            BELVETECVisLocalMVSettings.baseSurface.transparency = transparency
            BELVETECVisLocalMVSettings.baseSurface.colourR = colourR
            BELVETECVisLocalMVSettings.baseSurface.colourG = colourG
            BELVETECVisLocalMVSettings.baseSurface.colourB = colourB


            ' Writes the settings to RefreshFilePath so the image values persist after the XML
            ' file is deleted at the end of this method.
            BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)

        End If

        Try
            chkRoadNames.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "RoadNames"))
            cboLabelStyleRoadNames.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "RoadNamesStyle")
            chkDesignData.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "DesignData"))
            cboDesignDataRoadName.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "DesignDataRoadName")
            cboLabelStyleDesignData.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "DesignDataStyle")
            chkShowTemplatesDDF.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "ShowTemplatesDDF"))
            chkShowBattersDDF.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "ShowBattersDDF"))
            chkShowVariationsDDF.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "ShowVariationsDDF"))
            ChkCodeFilterDDF.Checked = CBool(XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "CodeFilterDDF"))
            cboCodeFilterCodeDDF.Text = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "CodeFilterCodeDDF")
        Catch ex As Exception

        End Try

        ' SetDatafromXML reopens the same XML file for every row, so this loop must run before the
        ' file is deleted.
        For Each row As DataGridViewRow In dgvSurfaceList.Rows
            Try
                SetDatafromXML(row)
            Catch ex As Exception
                Continue For
            End Try
        Next

        ' Deleting the file means the next load will no longer find this XML source.
        File.Delete(filePath)

    End Sub

    ''' <summary>
    ''' Finds the additional surface whose name equals cell 2 and copies its visibility, trim flag
    ''' and style into cells 0, 1 and 3. The first match wins. If none matches, only cell 0 is set
    ''' to False; cells 1 and 3 keep their current values.
    ''' </summary>
    Private Sub SetDatafromLocalSettings(ByRef MyRow As DataGridViewRow)
        Dim surface As Object = MyRow.Cells(2).Value
        Dim found As Boolean = False
        For Each Addsurface As VisSurface In BELVETECVisLocalMVSettings.additionalSurfaces
            Try
                Dim checkSurface As String = Addsurface.SurfaceName
                ' surface is an Object, so this comparison is late-bound against the string name.
                If surface = checkSurface Then
                    MyRow.Cells(0).Value = Addsurface.Visible
                    MyRow.Cells(1).Value = Addsurface.TrimBase
                    MyRow.Cells(3).Value = Addsurface.Style
                    found = True
                    Exit For
                End If
            Catch ex As Exception
                Continue For
            End Try
        Next
        Try
            If found = False Then
                MyRow.Cells(0).Value = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like SetDatafromLocalSettings, but scans XML nodes Surface0 through SurfaceN, where N
    ''' is SurfaceCount, inclusive. For example, SurfaceCount 3 checks Surface0, Surface1, Surface2
    ''' and Surface3, which include the primary and base nodes. Cells 0 and 1 receive the raw
    ''' attribute strings.
    ''' </summary>
    Private Sub SetDatafromXML(ByRef MyRow As DataGridViewRow)
        Dim filePath As String = zdat.filePaths.datafolder & "VisRefresh.xml"
        Dim surfaceCount As Integer = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Settings", "SurfaceCount")
        Dim surface As Object = MyRow.Cells(2).Value
        Dim found As Boolean = False
        For n As Integer = 0 To surfaceCount
            Try
                Dim checkSurface As String = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface" & n, "Name")
                If surface = checkSurface Then
                    MyRow.Cells(0).Value = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface" & n, "Visible")
                    MyRow.Cells(1).Value = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface" & n, "TrimBase")
                    MyRow.Cells(3).Value = XMLHelper.Read_XML_Value(filePath, "/Surfaces/Surface" & n, "Style")
                    found = True
                    Exit For
                End If
            Catch ex As Exception
                ' A read that throws for one index moves on to the next index instead of
                ' abandoning the row.
                Continue For
            End Try
        Next
        Try
            If found = False Then
                MyRow.Cells(0).Value = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty primary design name forces its visibility off before saving, so an unnamed primary
    ''' surface is never stored as visible.
    ''' </summary>
    Private Sub prepareClose()
        If cboPrimaryDesign.Text = "" Then chkPrimaryVisible.Checked = False
        BELVETECVisualisation.profileAndSectionAnalysis.UseVerticalProfileAnalysis = chkShowVerticalProfileAnalysis.Checked
        BELVETECVisualisation.profileAndSectionAnalysis.UseCrossSectionAnalysis = chkShowXSectAnalysis.Checked
        ' The analysis flags are written first. The form state is then saved to RefreshFilePath
        ' and the contour grid saved, and the 3D display settings are applied only after all three
        ' saves.
        BELVETECVisualisation.profileAndSectionAnalysis.Write()
        BELVETECVisToggleDisplay.Save(Me, BELVETECVisualisation.RefreshFilePath)
        BELVETECVisToggleDisplay.saveDataSurfaceContours(dgvSurfaceContours)
        BELVETECVisualisation.apply3DDisplaySettings()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        prepareClose()
        Me.Close()
    End Sub

    Private Sub cboPrimaryDesign_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrimaryDesign.SelectedIndexChanged
        ' Rebuilds the additional-surface grid from the current base and primary names. The same
        ' call runs when either combo changes.
        BELVETECVisToggleDisplay.LoadAdditionalSurfaces(dgvSurfaceList, cboBaseSurface.Text, cboPrimaryDesign.Text)
    End Sub

    Private Sub cboBaseSurface_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBaseSurface.SelectedIndexChanged
        BELVETECVisToggleDisplay.LoadAdditionalSurfaces(dgvSurfaceList, cboBaseSurface.Text, cboPrimaryDesign.Text)
        ' The base type is recalculated from the newly selected base surface name.
        baseSurfaceType = BELVETECVisToggleDisplay.updateBaseSurfaceType(cboBaseSurface.Text)
    End Sub

    Private Sub cboBaseSurfaceStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBaseSurfaceStyles.SelectedIndexChanged
        ' While FormLoad is True the handler does nothing, so styles set programmatically during
        ' loading open no dialogs.
        If FormLoad = False Then
            If cboBaseSurfaceStyles.Text = "Image from Drawing (Aerial Photo)" Then
                Dim imagePath As String
                Try
                    ' If this read throws, imagePath stays Nothing. VB's = treats Nothing as equal
                    ' to "", so the drape dialog then opens.
                    imagePath = BELVETECVisLocalMVSettings.baseSurface.imagePath
                Catch ex As Exception

                End Try

                ' The drape-image dialog opens when no image path is stored or the refresh file
                ' does not exist yet.
                If imagePath = "" Or Not IO.File.Exists(BELVETECVisualisation.RefreshFilePath) Then
                    Dim Frm As New AJEBfrmVisDrapeImage
                    Frm.Init()
                    Application.ShowModalDialog(Frm)

                End If

            End If

            If cboBaseSurfaceStyles.Text = "Image from Satellite (Aerial Photo)" Then
                Dim imagePath As String
                Try
                    ' For the satellite style the stored prjFile is the value checked, not an
                    ' image path.
                    imagePath = BELVETECVisLocalMVSettings.prjFile
                Catch ex As Exception

                End Try

                If imagePath = "" Or Not IO.File.Exists(BELVETECVisualisation.RefreshFilePath) Then
                    If FormLoad = False Then
                        Dim point As point
                        ' The satellite setup is seeded with the top-left coordinate of the
                        ' selected base surface.
                        point = BELVETECUtilities.returnTopLeftSurfaceCood(cboBaseSurface.Text)
                        Dim Frm As New AJEBfrmVisSatelliteSetup(point.X, point.Y, "image", cboBaseSurface.Text, False)
                        Application.ShowModalDialog(Frm)

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists every file in the label style folder with its last four characters removed. For
    ''' example, "Road.xml" becomes "Road". Names of four characters or fewer are skipped. Only the
    ''' first listed file sets the shown text, and only when DefaultStyle is empty; otherwise
    ''' DefaultStyle is shown. Any error, such as a missing folder, leaves the combos as far as they
    ''' got.
    ''' </summary>
    Public Sub LoadLabelStyles(DefaultStyle As String)
        Dim SightStyle As New SightStyle
        Try
            Dim labelFolder As String = zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
            Dim d As New DirectoryInfo(labelFolder)
            Dim files As FileInfo() = d.GetFiles()
            Dim styleFile As FileInfo
            Dim once As Integer = 0
            ' Both combos are cleared first, so repeated calls do not duplicate items.
            cboLabelStyleRoadNames.Items.Clear()
            cboLabelStyleDesignData.Items.Clear()
            For Each styleFile In files
                If styleFile.Name.Length > 4 Then
                    cboLabelStyleRoadNames.Items.Add(styleFile.Name.ToString().Substring(0, styleFile.Name.ToString().Length - 4))
                    cboLabelStyleDesignData.Items.Add(styleFile.Name.ToString().Substring(0, styleFile.Name.ToString().Length - 4))
                    If once = 0 Then
                        If DefaultStyle = "" Then
                            cboLabelStyleRoadNames.Text = styleFile.Name.ToString().Substring(0, styleFile.Name.ToString().Length - 4)
                            cboLabelStyleDesignData.Text = styleFile.Name.ToString().Substring(0, styleFile.Name.ToString().Length - 4)
                        Else
                            cboLabelStyleRoadNames.Text = DefaultStyle
                            cboLabelStyleDesignData.Text = DefaultStyle
                        End If
                        once = 1
                    End If
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnEditBaseStyle_Click(sender As Object, e As EventArgs) Handles btnEditBaseStyle.Click
        ' The edit button opens the editor that matches the base style: drape image, satellite
        ' setup, or material groups.
        If cboBaseSurfaceStyles.Text = "Image from Drawing (Aerial Photo)" Then
            Try
                Dim Frm As New AJEBfrmVisDrapeImage
                Frm.Init()
                Application.ShowModalDialog(Frm)

            Catch ex As Exception

            End Try


        ElseIf cboBaseSurfaceStyles.Text = "Image from Satellite (Aerial Photo)" Then
            Dim point As point
            point = BELVETECUtilities.returnTopLeftSurfaceCood(cboBaseSurface.Text)
            Dim Frm As New AJEBfrmVisSatelliteSetup(point.X, point.Y, "image", cboBaseSurface.Text, False)
            Application.ShowModalDialog(Frm)

        Else
            Dim Frm As New AJEBfrmVisMaterialGroup
            Frm.Init()
            Application.ShowModalDialog(Frm)
            ' Repopulates the material group list after editing, so groups added in the dialog
            ' become selectable.
            AJEBclsModelStyle.PopulateMaterialGroupList(cboBaseSurfaceStyles, True, False)
        End If


    End Sub

    Private Sub btnEditPrimaryStyle_Click(sender As Object, e As EventArgs) Handles btnEditPrimaryStyle.Click
        Dim Frm As New AJEBfrmVisModelStyleEditor
        Frm.Init(cboPrimaryDesignStyles.Text)
        Application.ShowModalDialog(Frm)
        ' Reloading the road styles can change the combo, so the editor's CurrentStyle is
        ' reselected afterwards.
        AJEBclsModelStyle.LoadRoadStyles(cboPrimaryDesignStyles)
        cboPrimaryDesignStyles.Text = Frm.CurrentStyle
    End Sub

    ''' <summary>
    ''' Column 4 is the edit button. Cell 5 holds the surface type, and "Design" rows get the model
    ''' style editor, seeded from and written back to cell 3. Clicks on the header row have RowIndex
    ''' -1, which throws here and is swallowed.
    ''' </summary>
    Private Sub dgvSurfaceList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSurfaceList.CellContentClick
        Try
            If e.ColumnIndex = 4 Then

                If dgvSurfaceList.Rows(e.RowIndex).Cells(5).Value = "Design" Then
                    Dim Frm As New AJEBfrmVisModelStyleEditor
                    Frm.Init(dgvSurfaceList.Rows(e.RowIndex).Cells(3).Value)
                    Application.ShowModalDialog(Frm)
                    dgvSurfaceList.Rows(e.RowIndex).Cells(3).Value = Frm.CurrentStyle
                    ' The grid state is saved before the grid is rebuilt, so LoadRefreshData,
                    ' which reads RefreshFilePath, can restore the edited values onto the new
                    ' rows.
                    BELVETECVisToggleDisplay.Save(Me, BELVETECVisualisation.RefreshFilePath)
                    BELVETECVisToggleDisplay.LoadAdditionalSurfaces(dgvSurfaceList, cboBaseSurface.Text, cboPrimaryDesign.Text)
                    LoadRefreshData()
                Else
                    Dim Frm As New AJEBfrmVisMaterialGroup
                    Frm.Init()
                    Application.ShowModalDialog(Frm)
                    BELVETECVisToggleDisplay.Save(Me, BELVETECVisualisation.RefreshFilePath)
                    BELVETECVisToggleDisplay.LoadAdditionalSurfaces(dgvSurfaceList, cboBaseSurface.Text, cboPrimaryDesign.Text)
                    LoadRefreshData()

                End If


            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgvSurfaceList_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvSurfaceList.DataError

        ' A cell value the grid cannot display is replaced with "Subdivision".
        dgvSurfaceList(e.ColumnIndex, e.RowIndex).Value = "Subdivision"

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLabelStyleRoadNames.SelectedIndexChanged

    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCodeFilterDDF.CheckedChanged

    End Sub

    ''' <summary>
    ''' Opens the label style editor for road names and shows the style it returns.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Frm As New AJEBfrmVisLabelStyle
        Frm.Init(cboLabelStyleRoadNames.Text)
        Application.ShowModalDialog(Frm)
        cboLabelStyleRoadNames.Text = Frm.ReturnStyle
    End Sub

    ''' <summary>
    ''' Same as above, for the design data label style.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Frm As New AJEBfrmVisLabelStyle
        Frm.Init(cboLabelStyleDesignData.Text)
        Application.ShowModalDialog(Frm)
        cboLabelStyleDesignData.Text = Frm.ReturnStyle
    End Sub

    Private Sub btnBaseSurfaceSettings_Click(sender As Object, e As EventArgs) Handles btnBaseSurfaceSettings.Click
        Dim Frm As New AJEBfrmVisSettings
        Frm.Init()
        ' Opens the settings form directly on its fourth tab (index 3).
        Frm.TabControl1.SelectedIndex = 3
        Application.ShowModalDialog(Frm)
    End Sub


    Private Sub btnAddPCFile_Click(sender As Object, e As EventArgs) Handles btnAddPCFile.Click
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                ' With multi-select, every chosen path is appended; the list does not check for
                ' duplicates.
                For Each filename As String In OpenFileDialog1.FileNames
                    lstPCDataSource.Items.Add(filename)
                Next filename

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnRemovePCFile_Click(sender As Object, e As EventArgs) Handles btnRemovePCFile.Click
        Try
            For i As Integer = 0 To lstPCDataSource.SelectedItems.Count - 1
                lstPCDataSource.Items.Remove(lstPCDataSource.SelectedItems(i))
            Next i
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnImportPC_Click(sender As Object, e As EventArgs) Handles btnImportPC.Click
        Try
            ' Any existing point cloud is unloaded first. An error here, such as nothing being
            ' loaded, is ignored so the import still runs.
            BELVETECVisPointCloud.UnloadPointCloud(BELVETECVisualisation.visform.eyeVisualisation)
        Catch ex As Exception

        End Try

        Dim pcFormat As BELVETECPointCloudFormat = Nothing
        Dim pcList As BELVETECVisPointCloud = Nothing
        Try
            ' The format is built from this form's inputs before the cloud is created and
            ' imported. The status bar shows the imported point count, and the format is saved
            ' before the view refreshes.
            pcFormat = BELVETECPointCloudFormat.CreatePCFormatfromForm(Me)
            pcList = New BELVETECVisPointCloud(pcFormat, BELVETECVisualisation.visform.eyeVisualisation)
            pcList.ImportPointCloud(Me)
            BELVETECVisualisation.visform.ToolStripStatusLabel1.Text = "Total Points Imported: " & CStr(pcList.PointList.Count)
            pcFormat.SavePointCloud()
            BELVETECVisualisation.visform.Refresh(True)
            ' The form closes only after a successful import; on failure the error is logged and
            ' the form stays open.
            Me.Close()
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    Private Sub btnUnloadPC_Click(sender As Object, e As EventArgs) Handles btnUnloadPC.Click
        Try
            BELVETECVisPointCloud.UnloadPointCloud(BELVETECVisualisation.visform.eyeVisualisation)
            ' The label changes only if the unload did not throw.
            PCProgressLabel.Text = "Point cloud unloaded."
        Catch ex As Exception

        End Try

    End Sub
End Class
