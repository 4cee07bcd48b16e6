''' <summary>
''' Draws the survey overlay in an Eyeshot Design viewport and keeps the ribbon's "Survey" tab in
''' step with BELVETECVisLocalMVSettings. Point markers become spheres and survey strings become
''' linear paths, both shifted by the local X/Y transform and drawn at exaggerated Z, and each is
''' tagged with an MVSBase of type SurveyPoint or SurveyLine so clearSurveyData can find and remove
''' them later. Point labels are built into the shared labelList rather than added to the viewport.
''' updateToRibbon copies settings into the ribbon controls with updatingRibbon raised, and both
''' update-from-ribbon methods do nothing while that flag is set, so filling the controls cannot
''' write values back. The update-from-ribbon methods save the settings to RefreshFilePath before
''' asking the form to redraw.
''' </summary>
Public Class BELVETECModelViewerSurvey
    ''' <summary>
    ''' Shared across calls and rebuilt from scratch by each showSurveyPointLabels call, so it only
    ''' ever holds the labels of the last point group labelled.
    ''' </summary>
    Public Shared labelList As New List(Of BELVETECVisLabel)
    ''' <summary>
    ''' True only while updateToRibbon is filling controls; the update-from-ribbon methods check it
    ''' and return without acting.
    ''' </summary>
    Public Shared updatingRibbon As Boolean = False

    Public Shared Sub clearSurveyData(ByRef myVP As devDept.Eyeshot.Control.Design)
        ' Matches are gathered first and removed in a second loop, so the Entities collection is
        ' not changed while it is being enumerated.
        Dim entToRemove As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent As devDept.Eyeshot.Entities.Entity In myVP.Entities
            ' Entities without MVSBase data, and MVSBase entities of any other type, are left in
            ' the viewport.
            If TypeOf ent.EntityData Is MVSBase Then
                Dim curBase As MVSBase = ent.EntityData
                If curBase.Type = MVSType.SurveyLine Or curBase.Type = MVSType.SurveyPoint Then
                    entToRemove.Add(ent)
                End If
            End If
        Next

        For Each ent As devDept.Eyeshot.Entities.Entity In entToRemove
            myVP.Entities.Remove(ent)
        Next
    End Sub

    Public Shared Sub showSurveyLines(ByRef myVP As devDept.Eyeshot.Control.Design, curPointGroup As BELVETECCogoPointGroup)
        If Not curPointGroup Is Nothing Then
            ' The returned paths are in raw survey coordinates; the loop below moves them into
            ' viewport space in place.
            Dim curSurveyLines As List(Of devDept.Eyeshot.Entities.LinearPath) = draw.getSurveyLineLinearPaths(curPointGroup.surveyStringsList)

            For Each curLine As devDept.Eyeshot.Entities.LinearPath In curSurveyLines
                For Each vertex As devDept.Geometry.Point3D In curLine.Vertices
                    ' The same X/Y transform is subtracted from points and labels, so all survey
                    ' objects line up; for example an X of 512345.2 with XTransform 512000 becomes
                    ' 345.2.
                    vertex.X = (vertex.X - BELVETECVisLocalMVSettings.XTransform)
                    vertex.Y = (vertex.Y - BELVETECVisLocalMVSettings.YTransform)
                    ' Lines follow the exaggerated elevation plus a fixed lift of 0.015, so they
                    ' sit just above the vertex height rather than exactly on it.
                    vertex.Z = BELVETECVisualisation.returnExaggeratedZ(vertex.Z) + 0.015
                Next
                ' The SurveyLine tag is what clearSurveyData looks for when removing these paths.
                curLine.EntityData = New MVSBase("", "", MVSType.SurveyLine, "", "", "")
            Next

            If curSurveyLines IsNot Nothing Then myVP.Entities.AddRange(curSurveyLines)
        End If
    End Sub

    Public Shared Sub showPointObjects(ByRef myVP As devDept.Eyeshot.Control.Design, curPointGroup As BELVETECCogoPointGroup, size As Double, pointColour As Color)
        Dim newMeshList As New List(Of devDept.Eyeshot.Entities.Mesh)
        Dim usedLayers As New List(Of String)
        Dim usedLayerColours As New List(Of Color)

        For Each curPoint As BELVETECCogoPoint In curPointGroup.pointList
            ' The sphere is built at the origin with radius size and 25 by 25 subdivisions, then
            ' moved to the point below.
            Dim curMesh As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateSphere(size, 25, 25, devDept.Eyeshot.Entities.Mesh.natureType.Smooth)
            curMesh.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer

            ' Colour choice: unstyled points and points with an empty overrideLayerName use
            ' pointColour; otherwise the layer colour is looked up once per layer name and reused
            ' for later points on that layer.
            If curPoint.style IsNot Nothing Then
                Dim checkExisting As Boolean = False
                Dim counter As Integer = 0
                ' usedLayers and usedLayerColours are parallel lists, and counter is the shared
                ' index into them; names are only added when not found, so each layer name appears
                ' once.
                For Each layerName As String In usedLayers
                    If layerName = curPoint.overrideLayerName Then
                        curMesh.Color = usedLayerColours(counter)
                        checkExisting = True
                    End If
                    counter += 1
                Next
                If checkExisting = False Then
                    If curPoint.overrideLayerName <> "" Then
                        ' First point on a given layer pays for the returnLayerColour lookup;
                        ' later points on the same layer take the cached colour from the loop
                        ' above.
                        curMesh.Color = AJEBCADUtilities.returnLayerColour(curPoint.overrideLayerName)
                        usedLayers.Add(curPoint.overrideLayerName)
                        usedLayerColours.Add(curMesh.Color)
                    Else
                        curMesh.Color = pointColour
                    End If
                End If
            Else
                curMesh.Color = pointColour
            End If

            ' The centre is raised by size + 0.01 so the sphere's bottom rests 0.01 above the
            ' exaggerated elevation; with size 0.5 and an exaggerated Z of 10 the centre is at
            ' 10.51 and the bottom at 10.01.
            Dim pointLoc As New devDept.Geometry.Point3D(curPoint.pointDetails.X - BELVETECVisLocalMVSettings.XTransform, curPoint.pointDetails.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curPoint.pointDetails.Z) + size + 0.01)
            Dim origin As New devDept.Geometry.Point3D(0, 0, 0)
            ' Subtracting the origin gives a vector equal to pointLoc's coordinates, which is the
            ' move needed for a sphere built at the origin.
            Dim displacement As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Subtract(pointLoc, origin)

            curMesh.Translate(displacement)
            ' Tagged as SurveyPoint so clearSurveyData removes it.
            curMesh.EntityData = New MVSBase("", "", MVSType.SurveyPoint, "", "", "")
            newMeshList.Add(curMesh)
        Next

        ' All spheres are added in one AddRange after the loop rather than one at a time.
        myVP.Entities.AddRange(newMeshList)
    End Sub

    Public Shared Sub showSurveyPointLabels(curPointGroup As BELVETECCogoPointGroup, labelStyle As BELVETECVisLabelStyle, showPN As Boolean, showElevation As Boolean, showCode As Boolean)
        ' Cleared first so labels from an earlier point group or earlier options never remain in
        ' the shared list.
        labelList.Clear()
        For Each curPoint As BELVETECCogoPoint In curPointGroup.pointList
            Dim newLabel As New BELVETECVisLabel
            newLabel.LabelStyle = labelStyle

            Dim textPrefix As String = ""

            ' Label text is stacked as point number, elevation, then code, with a newline after
            ' each of the first two; showPN and showElevation with point 101 at Z 12.3456 give
            ' "101", newline, "12.346", newline.
            If showPN = True Then textPrefix = curPoint.pointNumber & vbNewLine
            If showElevation = True Then textPrefix = textPrefix & FormatNumber(curPoint.pointDetails.Z, 3) & vbNewLine
            If showCode = True Then
                If curPoint.codeString <> "" Then
                    textPrefix = textPrefix & curPoint.codeString
                End If
            End If

            ' A point whose text stays empty, such as all options off or only code enabled with a
            ' blank code, gets no label at all.
            If textPrefix <> "" Then
                newLabel.Prefix = textPrefix
                newLabel.X = curPoint.pointDetails.X - BELVETECVisLocalMVSettings.XTransform
                newLabel.Y = curPoint.pointDetails.Y - BELVETECVisLocalMVSettings.YTransform
                ' Labels use the exaggerated elevation with no lift, unlike the lines and spheres,
                ' and rely on Offset 5 for spacing.
                newLabel.Z = BELVETECVisualisation.returnExaggeratedZ(curPoint.pointDetails.Z)
                newLabel.Offset = 5
                newLabel.Type = "SurveyPoint"
                labelList.Add(newLabel)
            End If
        Next
    End Sub

    Public Shared Sub showSurveyLineManager()
        'Manual method
        Dim proceed As Boolean = True
        ' The data folder check runs before loadStringTheory is called.
        BELVETECCogoPointManager.checkDataFolder(proceed)

        BELVETECStringTheoryLoader.loadStringTheory()
    End Sub

    Public Shared Sub updateToRibbon()
        ' Raised before any control is touched and lowered only after the loop.
        updatingRibbon = True

        If Not BELVETECVisualisation.visform Is Nothing Then
            ' The tab is found by its text, and controls are found by fixed panel and item
            ' positions: panel 0 holds the group, label style and size combos, panel 1 the
            ' objects, lines and labels checkboxes, panel 2 the label content checkboxes, panel 3
            ' the point group checkbox; reordering ribbon items breaks these casts.
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Survey" Then
                    Dim pointGroupComboBox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(0)
                    Dim labelstylecombobox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(1)
                    Dim pointsizeComboBox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(2)
                    Dim showSurveyObjectsCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(0)
                    Dim showSurveyLinesCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(1)
                    Dim showSurveyLabelsCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(2)
                    Dim showSurveyLabels_pnCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(0)
                    Dim showSurveyLabels_elevationCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(1)
                    Dim showSurveyLabels_codeCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(2)
                    Dim showPointGroupCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(3).Items(0)

                    pointGroupComboBox.TextBoxText = BELVETECVisLocalMVSettings.surveyPointGroup
                    labelstylecombobox.TextBoxText = BELVETECVisLocalMVSettings.surveyPointLabelStyle

                    ' Each enum value maps to one fixed caption; a size outside these three leaves
                    ' the combo text unchanged.
                    If BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.small Then pointsizeComboBox.TextBoxText = "Small"
                    If BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.standard Then pointsizeComboBox.TextBoxText = "Standard"
                    If BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.large Then pointsizeComboBox.TextBoxText = "Large"

                    showSurveyLinesCheckBox.Checked = BELVETECVisLocalMVSettings.showSurveyLines
                    showSurveyLabelsCheckBox.Checked = BELVETECVisLocalMVSettings.showSurveyPointLabels
                    showSurveyObjectsCheckBox.Checked = BELVETECVisLocalMVSettings.showSurveyPointObjects

                    showSurveyLabels_pnCheckBox.Checked = BELVETECVisLocalMVSettings.showSurveyPointLabels_pn
                    showSurveyLabels_elevationCheckBox.Checked = BELVETECVisLocalMVSettings.showSurveyPointLabels_elevation
                    showSurveyLabels_codeCheckBox.Checked = BELVETECVisLocalMVSettings.showSurveyPointLabels_code

                    showPointGroupCheckBox.Checked = BELVETECVisLocalMVSettings.showPointGroupObjects
                End If
            Next
        End If

        updatingRibbon = False
    End Sub

    Public Shared Sub updateFromRibbon()
        ' Does nothing while updateToRibbon is filling the controls, so the settings are not
        ' overwritten with half-updated values.
        If Not BELVETECVisualisation.visform Is Nothing And updatingRibbon = False Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Survey" Then
                    Dim pointGroupComboBox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(0)
                    Dim labelstylecombobox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(1)
                    Dim pointsizeComboBox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(2)
                    Dim showSurveyObjectsCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(0)
                    Dim showSurveyLinesCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(1)
                    Dim showSurveyLabelsCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(2)
                    Dim showSurveyLabels_pnCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(0)
                    Dim showSurveyLabels_elevationCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(1)
                    Dim showSurveyLabels_codeCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(2)
                    Dim showPointGroupCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(3).Items(0)

                    BELVETECVisLocalMVSettings.surveyPointGroup = pointGroupComboBox.TextBoxText
                    BELVETECVisLocalMVSettings.surveyPointLabelStyle = labelstylecombobox.TextBoxText

                    ' The captions must match exactly; any other text leaves surveyPointSize
                    ' unchanged.
                    If pointsizeComboBox.TextBoxText = "Small" Then BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.small
                    If pointsizeComboBox.TextBoxText = "Standard" Then BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.standard
                    If pointsizeComboBox.TextBoxText = "Large" Then BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.large

                    BELVETECVisLocalMVSettings.showSurveyLines = showSurveyLinesCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointLabels = showSurveyLabelsCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointObjects = showSurveyObjectsCheckBox.Checked

                    BELVETECVisLocalMVSettings.showSurveyPointLabels_pn = showSurveyLabels_pnCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointLabels_elevation = showSurveyLabels_elevationCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointLabels_code = showSurveyLabels_codeCheckBox.Checked

                    BELVETECVisLocalMVSettings.showPointGroupObjects = showPointGroupCheckBox.Checked

                    ' Settings are written before updateSurvey runs, so the saved file already
                    ' matches what the form is about to draw.
                    BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
                    BELVETECVisualisation.visform.updateSurvey()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same as updateFromRibbon, but it also reloads the chosen point group when isCivil3D is set,
    ''' and it ends with a full Refresh(False) rather than updateSurvey.
    ''' </summary>
    Public Shared Sub updateFromRibbonFullRefresh()
        If Not BELVETECVisualisation.visform Is Nothing And updatingRibbon = False Then
            For i As Integer = 0 To BELVETECVisualisation.visform.Ribbon1.Tabs.Count - 1
                If BELVETECVisualisation.visform.Ribbon1.Tabs(i).Text = "Survey" Then
                    Dim pointGroupComboBox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(0)
                    Dim labelstylecombobox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(1)
                    Dim pointsizeComboBox As RibbonComboBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(0).Items(2)
                    Dim showSurveyObjectsCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(0)
                    Dim showSurveyLinesCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(1)
                    Dim showSurveyLabelsCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(1).Items(2)
                    Dim showSurveyLabels_pnCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(0)
                    Dim showSurveyLabels_elevationCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(1)
                    Dim showSurveyLabels_codeCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(2).Items(2)
                    Dim showPointGroupCheckBox As RibbonCheckBox = BELVETECVisualisation.visform.Ribbon1.Tabs(i).Panels(3).Items(0)

                    BELVETECVisLocalMVSettings.surveyPointGroup = pointGroupComboBox.TextBoxText
                    ' The group is looked up by the name just read from the combo; if no group has
                    ' that name, the reload is skipped and the settings are still saved.
                    Dim cogoPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(BELVETECVisLocalMVSettings.surveyPointGroup)
                    If Not cogoPointGroup Is Nothing Then
                        If cogoPointGroup.isCivil3D = True Then
                            cogoPointGroup.update(Nothing, True)
                        End If
                    End If

                    BELVETECVisLocalMVSettings.surveyPointLabelStyle = labelstylecombobox.TextBoxText

                    If pointsizeComboBox.TextBoxText = "Small" Then BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.small
                    If pointsizeComboBox.TextBoxText = "Standard" Then BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.standard
                    If pointsizeComboBox.TextBoxText = "Large" Then BELVETECVisLocalMVSettings.surveyPointSize = BELVETECEnums.surveyPointSize.large

                    BELVETECVisLocalMVSettings.showSurveyLines = showSurveyLinesCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointLabels = showSurveyLabelsCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointObjects = showSurveyObjectsCheckBox.Checked

                    BELVETECVisLocalMVSettings.showSurveyPointLabels_pn = showSurveyLabels_pnCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointLabels_elevation = showSurveyLabels_elevationCheckBox.Checked
                    BELVETECVisLocalMVSettings.showSurveyPointLabels_code = showSurveyLabels_codeCheckBox.Checked

                    BELVETECVisLocalMVSettings.showPointGroupObjects = showPointGroupCheckBox.Checked

                    ' Saved before the refresh, in the same order as updateFromRibbon.
                    BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
                    BELVETECVisualisation.visform.Refresh(False)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each file in the label style folder becomes one dropdown item named after the file minus its
    ''' last four characters, so "Standard.abc" gives "Standard"; the first item added also becomes
    ''' the combo's text. Any exception, such as a missing folder, is caught, and the combo keeps
    ''' whatever items were added before it.
    ''' </summary>
    Public Shared Sub loadLabelStyles(ByRef curCombo As RibbonComboBox)
        Dim newStyle As New SightStyle
        Try
            Dim TargetFolder As String = AJEBclsVisLabels.LabelStylePath
            Dim dirInfo As New System.IO.DirectoryInfo(TargetFolder)
            Dim FileList() As System.IO.FileInfo = dirInfo.GetFiles()

            Dim counter As Integer = 0
            For Each fi As System.IO.FileInfo In FileList
                ' Names of four characters or fewer are skipped, since trimming four characters
                ' would leave nothing.
                If fi.Name.Length > 4 Then
                    Dim styleName As String = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)

                    Dim newButton As New RibbonButton
                    newButton.Text = styleName

                    curCombo.DropDownItems.Add(newButton)
                    ' counter only marks whether an item has been added yet, so only the first
                    ' style name is placed in the text box.
                    If counter = 0 Then
                        curCombo.TextBoxText = styleName
                    End If
                    counter = 1
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
