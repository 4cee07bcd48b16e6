' Shared helpers that move surface display settings between the visualisation dialog, the shared
' settings object and small text files in the data folder. The grid and combo fillers walk
' zdat.mysurface by its 1-based row index and sort surfaces into design and non-design groups by
' name prefix. Grading surfaces are stored under GUIDs and shown under names, and roadBridge maps
' between the two in both directions. Save copies the dialog controls into
' BELVETECVisLocalMVSettings and then writes them to the refresh file. The .dat files are plain
' line lists: a row count, then a fixed number of lines per row, so each save and load pair must
' keep the same field order.
Imports System.IO
Imports LANTERIXApi
Imports LANTERIX
Imports ardLibraries
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Data
Imports devDept.Graphics
Imports devDept
Imports LANTERIX.BIM
Imports TriangleNet

''' <summary>
''' Static helpers behind the surface display dialog. They fill its grids and combos from
''' zdat.mysurface, copy the dialog state into BELVETECVisLocalMVSettings, and read and write the
''' line-based .dat files in the data folder.
''' </summary>
Public Class BELVETECVisToggleDisplay

#Region "GUI"
    ''' <summary>
    ''' Writes VisSurfaceContours.dat as the row count followed by three lines per row: the check
    ''' cell, the surface name and the line weight. For example, two rows give seven lines, and both
    ''' loadDataSurfaceContours overloads read that layout back.
    ''' </summary>
    Public Shared Sub saveDataSurfaceContours(ByVal dgvSurfaceContours As DataGridView)
        Dim filepath As String = zdat.filePaths.datafolder & "VisSurfaceContours.dat"
        ' The StreamWriter overwrites any existing file at this path, so each save replaces the
        ' whole contour list.
        Dim fileout As New StreamWriter(filepath)
        fileout.WriteLine(dgvSurfaceContours.Rows.Count)

        For Each izrow As DataGridViewRow In dgvSurfaceContours.Rows
            fileout.WriteLine(izrow.Cells(0).Value)
            fileout.WriteLine(izrow.Cells(1).Value)
            fileout.WriteLine(izrow.Cells(2).Value)
        Next

        fileout.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the contour grid from VisSurfaceContours.dat. Rows whose surface no longer exists
    ''' are dropped, so the next save writes fewer rows than were read. surfacesAdded is appended
    ''' to, not cleared, and receives each name as the grid shows it. The grid is not cleared first,
    ''' so loaded rows follow any rows already in it.
    ''' </summary>
    Public Shared Sub loadDataSurfaceContours(ByVal dgvSurfaceContours As DataGridView, ByRef surfacesAdded As List(Of String))
        Dim filepath As String = zdat.filePaths.datafolder & "VisSurfaceContours.dat"

        If IO.File.Exists(filepath) Then

            Dim filein As New StreamReader(filepath)
            Dim rowCount As Integer
            ' The first line is the row count, and VB converts the text to Integer on assignment.
            ' A missing file leaves the grid and surfacesAdded untouched.
            rowCount = filein.ReadLine()


            For i As Integer = 0 To rowCount - 1
                Dim surfaceName As String = ""
                Dim checkedIt As String
                Dim name As String
                Dim lineWeight As String
                checkedIt = filein.ReadLine()
                name = filein.ReadLine()
                lineWeight = filein.ReadLine()

                ' Grading surfaces are saved under their display name with a "GR-" prefix, but
                ' existence is checked against the GUID. The display name is kept in surfaceName
                ' so it can be put back for the grid.
                If Mid(name, 1, 3) = "GR-" Then
                    surfaceName = name
                    name = roadBridge.GUIDForGradingName(name)

                End If

                dgvSurfaceContours.Refresh()
                dgvSurfaceContours.Update()

                If BELVETECUtilities.SurfaceExists(name) Then
                    ' If the name was mapped to a GUID for the existence check, the grid still
                    ' shows the original "GR-" name. That keeps the name in the same form the next
                    ' save will write.
                    If surfaceName <> "" Then
                        name = surfaceName
                    End If
                    ' The row is added with a placeholder first cell, fetched as the last row, and
                    ' then all three cells are overwritten with the values read from the file.
                    dgvSurfaceContours.Rows.Add("True")
                    Dim r As DataGridViewRow
                    r = dgvSurfaceContours.Rows(dgvSurfaceContours.RowCount - 1)
                    r.Cells(0).Value = checkedIt
                    r.Cells(1).Value = name
                    r.Cells(2).Value = lineWeight
                    surfacesAdded.Add(name)
                End If

            Next

            filein.Close()


        End If

    End Sub

    ''' <summary>
    ''' Reads the same file for the renderer instead of the dialog. It returns only rows that are
    ''' checked and whose surface exists, each as a VisSurface under its stored name, or under its
    ''' GUID for "GR-" names. It returns an empty list when the file is missing.
    ''' </summary>
    Public Shared Function loadDataSurfaceContours() As List(Of VisSurface)

        Dim allSurfaces As New List(Of VisSurface)

        Dim filepath As String = zdat.filePaths.datafolder & "VisSurfaceContours.dat"

        If IO.File.Exists(filepath) Then

            Dim filein As New StreamReader(filepath)
            Dim rowCount As Integer
            rowCount = filein.ReadLine()


            For i As Integer = 0 To rowCount - 1
                Dim checkedIt As String
                Dim name As String
                Dim lineWeight As String
                checkedIt = filein.ReadLine()
                name = filein.ReadLine()
                lineWeight = filein.ReadLine()

                If Mid(name, 1, 3) = "GR-" Then
                    name = roadBridge.GUIDForGradingName(name)
                End If

                If BELVETECUtilities.SurfaceExists(name) Then

                    ' checkedIt is the saved cell text, for example "True" or "False", and VB
                    ' converts it to Boolean here. Unchecked rows are read and skipped, so the
                    ' reader stays aligned on the three-line blocks.
                    If checkedIt Then
                        Dim vSurface As New VisSurface(name, "", "", True, False)
                        ' The line weight is stored as text and converted with CDbl. For example,
                        ' a saved "0.5" gives a weight of 0.5.
                        vSurface.lineWeight = CDbl(lineWeight)
                        allSurfaces.Add(vSurface)
                    End If
                End If

            Next

            filein.Close()


        End If

        Return allSurfaces

    End Function

    ''' <summary>
    ''' Copies every control on the dialog into the shared BELVETECVisLocalMVSettings, then persists
    ''' them with write. FilePath is not used; the output always goes to
    ''' BELVETECVisualisation.RefreshFilePath.
    ''' </summary>
    Public Shared Sub Save(ByVal MyData As AJEBfrmVisToggleDisplay, ByVal FilePath As String)
        ' The additional surface list is cleared before the Try block. If an exception occurs
        ' during the copy, that list stays empty or partly filled, the other settings stay partly
        ' updated, and write at the end is skipped.
        BELVETECVisLocalMVSettings.additionalSurfaces.Clear()
        Try
            Dim i As Integer
            ' The VisSurface arguments are name, style, type, visible flag and a final flag. For
            ' the primary surface, that last flag comes from the trim-base-surface checkbox.
            Dim currentPrimary As New VisSurface(MyData.cboPrimaryDesign.Text, MyData.cboPrimaryDesignStyles.Text, "Design", MyData.chkPrimaryVisible.Checked, MyData.chkTrimBaseSurface.Checked)

            ' The base surface image placement and colour are not dialog controls. They are
            ' captured from the current base surface before it is replaced, and copied back onto
            ' the new object below. Without this step, rebuilding the base surface would reset
            ' them.
            Dim imagePath As String = BELVETECVisLocalMVSettings.baseSurface.imagePath
            Dim baseWidth As Double = BELVETECVisLocalMVSettings.baseSurface.width
            Dim baseHeight As Double = BELVETECVisLocalMVSettings.baseSurface.height
            Dim baseXCoord As Double = BELVETECVisLocalMVSettings.baseSurface.X
            Dim baseYCoord As Double = BELVETECVisLocalMVSettings.baseSurface.Y
            Dim baseRotation As Double = BELVETECVisLocalMVSettings.baseSurface.rotation
            Dim baseTransparency As Double = BELVETECVisLocalMVSettings.baseSurface.transparency
            Dim colourR As Integer = BELVETECVisLocalMVSettings.baseSurface.colourR
            Dim colourG As Integer = BELVETECVisLocalMVSettings.baseSurface.colourG
            Dim colourB As Integer = BELVETECVisLocalMVSettings.baseSurface.colourB

            Dim currentBase As New VisSurface(MyData.cboBaseSurface.Text, MyData.cboBaseSurfaceStyles.Text, MyData.baseSurfaceType, MyData.chkBaseSurfaceVisible.Checked, False)

            BELVETECVisLocalMVSettings.primarySurface = currentPrimary

            BELVETECVisLocalMVSettings.baseSurface = currentBase
            ' isBaseSurface is set on the new object because the constructor call above does not
            ' take it.
            BELVETECVisLocalMVSettings.baseSurface.isBaseSurface = True
            BELVETECVisLocalMVSettings.baseSurface.imagePath = imagePath
            BELVETECVisLocalMVSettings.baseSurface.width = baseWidth
            BELVETECVisLocalMVSettings.baseSurface.height = baseHeight
            BELVETECVisLocalMVSettings.baseSurface.X = baseXCoord
            BELVETECVisLocalMVSettings.baseSurface.Y = baseYCoord
            BELVETECVisLocalMVSettings.baseSurface.rotation = baseRotation
            BELVETECVisLocalMVSettings.baseSurface.transparency = baseTransparency
            BELVETECVisLocalMVSettings.baseSurface.colourR = colourR
            BELVETECVisLocalMVSettings.baseSurface.colourG = colourG
            BELVETECVisLocalMVSettings.baseSurface.colourB = colourB

            ' Each grid row maps to the constructor by column: 2 is the name, 3 the style, 5 the
            ' type, 0 the visible flag and 1 the final flag. LoadAdditionalSurfaces fills the grid
            ' in that same layout.
            For i = 0 To MyData.dgvSurfaceList.RowCount - 1

                Dim additionalSurface As New VisSurface(
                    MyData.dgvSurfaceList.Rows(i).Cells(2).Value,
                    MyData.dgvSurfaceList.Rows(i).Cells(3).Value,
                    MyData.dgvSurfaceList.Rows(i).Cells(5).Value,
                    MyData.dgvSurfaceList.Rows(i).Cells(0).Value,
                    MyData.dgvSurfaceList.Rows(i).Cells(1).Value)

                BELVETECVisLocalMVSettings.additionalSurfaces.Add(additionalSurface)

            Next i

            ' Draping is switched on only when the base style text exactly matches one of the two
            ' aerial photo entries. Any other style clears it.
            If MyData.cboBaseSurfaceStyles.Text = "Image from Drawing (Aerial Photo)" Or
                MyData.cboBaseSurfaceStyles.Text = "Image from Satellite (Aerial Photo)" Then
                BELVETECVisLocalMVSettings.baseSurface.imageDrape = True
            Else : BELVETECVisLocalMVSettings.baseSurface.imageDrape = False
            End If

            BELVETECVisLocalMVSettings.showRoadNames = MyData.chkRoadNames.Checked
            BELVETECVisLocalMVSettings.roadNamesLabelStyle = MyData.cboLabelStyleRoadNames.Text

            BELVETECVisLocalMVSettings.showDesignData = MyData.chkDesignData.Checked
            BELVETECVisLocalMVSettings.designDataRoadName = MyData.cboDesignDataRoadName.Text
            BELVETECVisLocalMVSettings.designDataLabelStyle = MyData.cboLabelStyleDesignData.Text

            BELVETECVisLocalMVSettings.showTemplatesDDF = MyData.chkShowTemplatesDDF.Checked
            BELVETECVisLocalMVSettings.showBattersDDF = MyData.chkShowBattersDDF.Checked
            BELVETECVisLocalMVSettings.showVariationsDDF = MyData.chkShowVariationsDDF.Checked
            BELVETECVisLocalMVSettings.showVariationsDDF = MyData.chkShowVariationsDDF.Checked
            BELVETECVisLocalMVSettings.codeFilterDDF = MyData.ChkCodeFilterDDF.Checked
            BELVETECVisLocalMVSettings.codeFilterCodeDDF = MyData.cboCodeFilterCodeDDF.Text

            BELVETECVisLocalMVSettings.useKatoSurface = MyData.rdoKatoSurfaceEngine.Checked
            BELVETECVisLocalMVSettings.allBoundariesHide = MyData.chkTreatAllBdyAsHide.Checked
            BELVETECVisLocalMVSettings.simplifySurface = MyData.chkSimplifySurface.Checked
            BELVETECVisLocalMVSettings.useLevelDifference = MyData.rdoLevelDifference.Checked
            ' The text boxes are assigned as they are. If the target setting is numeric, VB
            ' converts the text here, and text that cannot convert throws into the empty Catch.
            BELVETECVisLocalMVSettings.levelDifference = MyData.txtLevelDifference.Text
            BELVETECVisLocalMVSettings.gradeSimplify = MyData.txtGrade.Text
            BELVETECVisLocalMVSettings.usePointMethod = MyData.rdoPointMethod.Checked

            BELVETECVisLocalMVSettings.fastRefresh = MyData.chkFastRefresh.Checked
            BELVETECVisLocalMVSettings.useCacheMode = MyData.rdoCacheBase.Checked
            BELVETECVisLocalMVSettings.transparencyValue = MyData.txtTransparencyVale.Text
            BELVETECVisLocalMVSettings.clippingPlaneRate = MyData.txtClippingPlaneRate.Text

            ' useOpenGL is true only for the exact text "OpenGL". Any other renderer name sets it
            ' false.
            If MyData.cboRenderer.Text = "OpenGL" Then BELVETECVisLocalMVSettings.useOpenGL = True Else : BELVETECVisLocalMVSettings.useOpenGL = False

            BELVETECVisLocalMVSettings.largeModelMode = MyData.chkLargeModelMode.Checked
            BELVETECVisLocalMVSettings.displayShadows = MyData.chkShadows.Checked
            ' Only the three exact texts map to a shadow level. Any other text leaves shadowMode
            ' at its previous value, and the anti-aliasing rate below behaves the same way.
            If MyData.cboShadowQuality.Text = "Low" Then BELVETECVisLocalMVSettings.shadowMode = BELVETECEnums.shadowQuality.low
            If MyData.cboShadowQuality.Text = "Medium" Then BELVETECVisLocalMVSettings.shadowMode = BELVETECEnums.shadowQuality.medium
            If MyData.cboShadowQuality.Text = "High" Then BELVETECVisLocalMVSettings.shadowMode = BELVETECEnums.shadowQuality.high

            BELVETECVisLocalMVSettings.antiAliasing = MyData.chkAntiAliasing.Checked
            If MyData.cboAntiAliasingRate.Text = "x4" Then BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x4
            If MyData.cboAntiAliasingRate.Text = "x8" Then BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x8
            If MyData.cboAntiAliasingRate.Text = "x16" Then BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x16

            BELVETECVisLocalMVSettings.ShowLineMarking = MyData.chkShowLineMarking.Checked
            BELVETECVisLocalMVSettings.ShowObjects = MyData.chkShow3dObjects.Checked
            BELVETECVisLocalMVSettings.ShowTrees = MyData.chkShowCutouts.Checked
            BELVETECVisLocalMVSettings.ShowExtrusions = MyData.chkShowExtrusions.Checked
            BELVETECVisLocalMVSettings.ShowLabels = MyData.chkShowLabels.Checked

            BELVETECVisLocalMVSettings.modelStringsName = MyData.cboModelName.Text
            BELVETECVisLocalMVSettings.showModelStrings = MyData.chkShowModelStrings.Checked

            BELVETECVisLocalMVSettings.modelLineWeight = MyData.txtModelLineWeight.Text

            ' This write only runs if every copy above succeeded, so a failed copy never reaches
            ' the refresh file.
            BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Surface Manipulation"


    ''' <summary>
    ''' Reads baseSurfaceBoundaries.dat as the layer name, the row count, and then four lines per
    ''' row: checked flag, description, x and y. Only checked rows become points, and they are
    ''' appended to holeList without clearing it. The file's existence is the only guard, so a
    ''' missing file leaves both ByRef arguments unchanged.
    ''' </summary>
    Public Shared Sub loadBoundaries(ByRef layerName As String, ByRef holeList As List(Of devDept.Geometry.Point2D))
        Dim filepath As String = zdat.filePaths.datafolder & "baseSurfaceBoundaries.dat"

        If IO.File.Exists(filepath) Then

            Dim rowCount As Integer
            Dim filein As New StreamReader(filepath)


            layerName = filein.ReadLine

            rowCount = filein.ReadLine()


            For i As Integer = 0 To rowCount - 1
                Dim checkedIt As Boolean
                Dim description As String
                Dim x As Double
                Dim y As Double

                checkedIt = filein.ReadLine()
                description = filein.ReadLine()
                ' The stored coordinates are shifted into model space by subtracting the settings
                ' transform. For example, x = 1000 with XTransform = 950 gives 50. saveBoundaries
                ' writes the grid values without this shift.
                x = filein.ReadLine - BELVETECVisLocalMVSettings.XTransform
                y = filein.ReadLine - BELVETECVisLocalMVSettings.YTransform

                If checkedIt = True Then
                    holeList.Add(New devDept.Geometry.Point2D(x, y))
                End If

            Next

            filein.Close()

        End If

    End Sub

    ''' <summary>
    ''' Writes the layout loadBoundaries expects: the layer name, the row count, then cells 0 to 3
    ''' of each row on separate lines. Cell 0 must hold text that converts to Boolean, and cells 2
    ''' and 3 text that converts to numbers, or loading fails.
    ''' </summary>
    Public Shared Sub saveBoundaries(ByVal layerName As String, ByVal dgvBoundaries As DataGridView)
        Dim filepath As String = zdat.filePaths.datafolder & "baseSurfaceBoundaries.dat"

        Dim fileout As New StreamWriter(filepath)

        fileout.WriteLine(layerName)
        fileout.WriteLine(dgvBoundaries.Rows.Count)

        For Each izrow As DataGridViewRow In dgvBoundaries.Rows

            fileout.WriteLine(izrow.Cells(0).Value)
            fileout.WriteLine(izrow.Cells(1).Value)
            fileout.WriteLine(izrow.Cells(2).Value)
            fileout.WriteLine(izrow.Cells(3).Value)

        Next

        fileout.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds the analysis grid with one row per surface from Lists.returnSurfaceList. Column 0
    ''' holds the name and column 1 a "..." cell. Rows are shaded light blue when the analysis
    ''' manager already holds an item for that surface.
    ''' </summary>
    Public Shared Sub LoadSurfaceAnalysis(ByRef surfaceAnalysisList As DataGridView)

        surfaceAnalysisList.Rows.Clear()

        ' Read loads the analysis items first, so that the GetSurfaceAnalysis lookups below can
        ' find them.
        BELVETECSurfaceAnalysisManager.Read()

        Dim surfaceList As New List(Of String)
        Call Lists.returnSurfaceList(surfaceList, False)

        For Each surfaceName As String In surfaceList

            Dim surfaceAnalysis As BELVETECSurfaceAnalysisItem = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(surfaceName)

            surfaceAnalysisList.Rows.Add("False")
            Dim r As DataGridViewRow
            r = surfaceAnalysisList.Rows(surfaceAnalysisList.RowCount - 1)

            r.Cells(0).Value = surfaceName
            r.Cells(1).Value = "..."

            If surfaceAnalysis IsNot Nothing Then
                r.DefaultCellStyle.BackColor = Color.LightBlue
            End If

        Next

    End Sub
    ''' <summary>
    ''' Fills the additional surfaces grid in two passes over zdat.mysurface. The first pass adds
    ''' design-type surfaces, except the primary surface, with the design style list and type
    ''' "Design". The second pass adds every other surface, except the base surface, with the
    ''' material group list and type "Civil3D" or "ARD". Each pass has its own Try, so an exception
    ''' ends only that pass.
    ''' </summary>
    Public Shared Sub LoadAdditionalSurfaces(ByRef SurfaceList As DataGridView, ByVal BaseSurface As String, ByVal PrimarySurface As String)
        Dim currentRow As Integer
        Dim surfaceName As String
        Dim isGradingSurface As Boolean = False
        SurfaceList.Rows.Clear()

        Try

            ' zdat.mysurface is indexed from 1 to count.
            For currentRow = 1 To zdat.mysurface.count()
                isGradingSurface = False
                surfaceName = zdat.mysurface.name(currentRow) 'Allocate the Surface Name to the Variable surfaceName for each row
                If Trim(surfaceName) = "" Then
                Else

                    ' The first pass skips Civil3D surfaces, so design surfaces come only from
                    ' non-Civil3D entries.
                    If zdat.mysurface.iscivil3d(currentRow) Then
                    Else


                        ' Grading surfaces are stored under a GUID. They are converted to their
                        ' display name and always count as design surfaces.
                        If isGUID(surfaceName) = True Then
                            surfaceName = roadBridge.nameForGradingGUID(surfaceName)
                            isGradingSurface = True
                        End If
                        'Now we have to decide whether this is a design surface...
                        'The Design Surfaces work on 3 character identifiers
                        Dim isDesignSurface As Boolean = False
                        Try
                            ' The three-letter prefixes count only when the name is longer than
                            ' three characters. For example, "ARD1" is a design surface, but "ARD"
                            ' on its own is not caught by this rule.
                            If surfaceName.Length > 3 Then
                                If surfaceName.Substring(0, 3) = "ARD" Then isDesignSurface = True
                                If surfaceName.Substring(0, 3) = "PST" Then isDesignSurface = True
                                If surfaceName.Substring(0, 3) = "SUB" Then isDesignSurface = True
                            End If
                        Catch ex As Exception

                        End Try

                        Try
                            If surfaceName.Length >= 3 Then
                                If surfaceName.Substring(0, 2) = "SE" Then isDesignSurface = True  'OR THE Guy MISTAKENLY CREATED A SURFACE CALLED SEWt?
                            End If
                        Catch ex As Exception

                        End Try

                        'ALSO THERE ARE THE BASE SURFACES
                        Dim designSurfaceIdentifier As String
                        ' A name shorter than two characters makes Substring throw. The empty
                        ' Catch leaves designSurfaceIdentifier unassigned, so the comparison below
                        ' sees no "BM" prefix.
                        Try
                            designSurfaceIdentifier = surfaceName.Substring(0, 2)
                        Catch ex As Exception

                        End Try
                        If designSurfaceIdentifier = "BM" Or surfaceName = "TotalModel" Or isGradingSurface = True Or isDesignSurface = True Then

                            'Add the design surfaces to the list, except the primary surface

                            If surfaceName = PrimarySurface Then
                                'Don't add it
                            Else
                                SurfaceList.Rows.Add("False")
                                Dim r As DataGridViewRow
                                r = SurfaceList.Rows(SurfaceList.RowCount - 1)

                                ' Column 3 is a combo cell, and its item list must be filled
                                ' before a style can be chosen. Design rows get design styles, and
                                ' the second pass uses material groups instead.
                                Dim materialGroup As DataGridViewComboBoxCell = DirectCast(r.Cells(3), DataGridViewComboBoxCell)
                                AJEBclsModelStyle.PopulateDesignStylesList_DGV(materialGroup)

                                ' Column 1 starts as True for every added row, and column 0 keeps
                                ' the "False" passed to Rows.Add.
                                r.Cells(1).Value = True
                                r.Cells(2).Value = surfaceName
                                r.Cells(4).Value = "..."
                                r.Cells(5).Value = "Design"
                            End If
                        End If

                    End If


                End If
            Next

        Catch ex As Exception

        End Try

        Try


            ' The second pass repeats the same classification but includes Civil3D entries. Its
            ' "SE" test applies from a length of two characters, while the first pass required
            ' three.
            For currentRow = 1 To zdat.mysurface.count()
                isGradingSurface = False
                surfaceName = zdat.mysurface.name(currentRow) 'Allocate the Surface Name to the Variable surfaceName for each row
                If Trim(surfaceName) = "" Then
                Else
                    If isGUID(surfaceName) = True Then
                        surfaceName = roadBridge.nameForGradingGUID(surfaceName)
                        isGradingSurface = True
                    End If
                    'Now we have to decide whether this is a design surface...
                    'The Design Surfaces work on 3 character identifiers
                    Dim isDesignSurface As Boolean = False
                    Try
                        If surfaceName.Length > 3 Then
                            If surfaceName.Substring(0, 3) = "ARD" Then isDesignSurface = True
                            If surfaceName.Substring(0, 3) = "PST" Then isDesignSurface = True
                            If surfaceName.Substring(0, 3) = "SUB" Then isDesignSurface = True
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        If surfaceName.Length >= 2 Then
                            If surfaceName.Substring(0, 2) = "SE" Then isDesignSurface = True  'OR THE Guy MISTAKENLY CREATED A SURFACE CALLED SEWt?
                        End If
                    Catch ex As Exception

                    End Try

                    ' Anything matching the design test is left out here, because the first pass
                    ' already handled it. A name shorter than two characters throws at this
                    ' Substring, and the outer Catch ends the rest of this pass.
                    If surfaceName.Substring(0, 2) = "BM" Or surfaceName = "TotalModel" Or isGradingSurface = True Or isDesignSurface = True Then

                    Else 'Add to List if it Not an additional surface Of "None" Or if  it isn't a grading surface name.

                        'visibility - colour - transparency

                        If surfaceName = BaseSurface Then ' don't add it
                        Else
                            SurfaceList.Rows.Add("False")
                            Dim r As DataGridViewRow
                            r = SurfaceList.Rows(SurfaceList.RowCount - 1)

                            Dim materialGroup As DataGridViewComboBoxCell = DirectCast(r.Cells(3), DataGridViewComboBoxCell)
                            AJEBclsModelStyle.PopulateMaterialGroupList_DGV(materialGroup, True)
                            r.Cells(1).Value = True
                            r.Cells(2).Value = surfaceName
                            r.Cells(4).Value = "..."

                            ' The type comes from the Civil3D flag. A "COMB-" prefix forces "ARD"
                            ' even for a Civil3D entry. Names shorter than five characters throw
                            ' in that check and keep the type from the flag.
                            If zdat.mysurface.iscivil3d(currentRow) Then r.Cells(5).Value = "Civil3D" Else : r.Cells(5).Value = "ARD"
                            Try
                                If surfaceName.Substring(0, 5) = "COMB-" Then
                                    r.Cells(5).Value = "ARD"
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the surface whose display name equals baseSurfaceName, converting grading GUIDs first,
    ''' and returns its type. A "MOD-" prefix returns "ARD" before the Civil3D flag is checked. A
    ''' name with no match, or an exception in the loop, also gives "ARD".
    ''' </summary>
    Public Shared Function updateBaseSurfaceType(ByVal baseSurfaceName As String) As String
        Dim currentRow As Integer
        Dim surfaceName As String
        Dim isGradingSurface As Boolean = False
        Try

            For currentRow = 1 To zdat.mysurface.count()
                isGradingSurface = False
                surfaceName = zdat.mysurface.name(currentRow) 'Allocate the Surface Name to the Variable surfaceName for each row
                If Trim(surfaceName) = "" Then
                Else
                    If isGUID(surfaceName) = True Then
                        surfaceName = roadBridge.nameForGradingGUID(surfaceName)
                        isGradingSurface = True
                    End If

                    If surfaceName = baseSurfaceName Then
                        Try
                            ' Names shorter than four characters throw here. The empty Catch then
                            ' falls through to the Civil3D flag.
                            If surfaceName.Substring(0, 4) = "MOD-" Then
                                Return "ARD"
                            End If
                        Catch ex As Exception

                        End Try


                        If zdat.mysurface.iscivil3d(currentRow) Then
                            Return "Civil3D"
                        Else
                            Return "ARD"
                        End If

                    End If
                End If
            Next

        Catch ex As Exception

        End Try

        Return "ARD"
    End Function

    ''' <summary>
    ''' Fills the primary combo with all non-Civil3D surfaces, and the base combo with surfaces that
    ''' are not design-type. The first item added to each combo becomes its text. BaseSurfaceType is
    ''' overwritten for each base candidate, so it ends with the type of the last surface added, not
    ''' necessarily the selected one. updateBaseSurfaceType gives the type for a specific name.
    ''' </summary>
    Public Shared Sub PopulateCombos(ByRef PrimaryCombo As ComboBox, ByRef BaseCombo As ComboBox, ByRef BaseSurfaceType As String)
        Dim currentRow As Integer
        Dim surfaceName As String
        Dim isGradingSurface As Boolean = False

        ' "ARD" is the default result when no base candidate is added.
        BaseSurfaceType = "ARD"

        PrimaryCombo.Items.Clear()
        BaseCombo.Items.Clear()

        Try

            For currentRow = 1 To zdat.mysurface.count()
                isGradingSurface = False
                surfaceName = zdat.mysurface.name(currentRow) 'Allocate the Surface Name to the Variable surfaceName for each row

                If Trim(surfaceName) = "" Then
                Else
                    ' Grading surfaces are listed under their display name, so the primary combo
                    ' text can be the name rather than the GUID.
                    If Not zdat.mysurface.iscivil3d(currentRow) Then


                        If isGUID(surfaceName) = True Then
                            surfaceName = roadBridge.nameForGradingGUID(surfaceName)
                            isGradingSurface = True
                        End If
                        PrimaryCombo.Items.Add(surfaceName)

                        If PrimaryCombo.Items.Count = 1 Then PrimaryCombo.Text = surfaceName

                    End If

                End If

            Next

        Catch ex As Exception

        End Try

        Try

            For currentRow = 1 To zdat.mysurface.count()
                isGradingSurface = False
                surfaceName = zdat.mysurface.name(currentRow) 'Allocate the Surface Name to the Variable surfaceName for each row
                If Trim(surfaceName) = "" Then
                Else
                    If isGUID(surfaceName) = True Then
                        surfaceName = roadBridge.nameForGradingGUID(surfaceName)
                        isGradingSurface = True
                    End If
                    'Now we have to decide whether this is a design surface...
                    'The Design Surfaces work on 3 character identifiers
                    Dim isDesignSurface As Boolean = False
                    Try
                        ' Unlike LoadAdditionalSurfaces, only the "ARD" prefix marks a design
                        ' surface here. Names starting "PST", "SUB" or "SE" can therefore appear
                        ' as base surface choices.
                        If surfaceName.Length > 3 Then
                            If surfaceName.Substring(0, 3) = "ARD" Then isDesignSurface = True
                        End If
                    Catch ex As Exception

                    End Try

                    ' A name shorter than two characters leaves surfaceIdentifier unassigned
                    ' through the empty Catch, so the "BM" test below does not match it.
                    Dim surfaceIdentifier As String
                    Try
                        surfaceIdentifier = surfaceName.Substring(0, 2)
                    Catch ex As Exception

                    End Try

                    If surfaceIdentifier = "BM" Or surfaceName = "TotalModel" Or isGradingSurface = True Or isDesignSurface = True Then

                    Else
                        BaseCombo.Items.Add(surfaceName)
                        If BaseCombo.Items.Count = 1 Then BaseCombo.Text = surfaceName
                        ' "NS" takes the selection wherever it appears in the list. For example,
                        ' with [EX1, NS] the combo first shows EX1 and then switches to NS.
                        If surfaceName = "NS" Then BaseCombo.Text = "NS"
                        If zdat.mysurface.iscivil3d(currentRow) Then
                            BaseSurfaceType = "Civil3D"
                        Else
                            BaseSurfaceType = "ARD"
                        End If
                        ' The "COMB-" and "MOD-" prefixes override the Civil3D flag and force
                        ' "ARD". Names too short for either Substring throw into an empty Catch
                        ' and keep the type from the flag.
                        Try
                            If surfaceName.Substring(0, 5) = "COMB-" Then
                                BaseSurfaceType = "ARD"
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            If surfaceName.Substring(0, 4) = "MOD-" Then
                                BaseSurfaceType = "ARD"
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub
#End Region

End Class
