' Backs the subgrade editor's ribbon: exporting points and models, resetting and redrawing
' strings, loading CAD files, and stepping a camera along a string's chainages. Entities in Model1
' sit in local coordinates, shifted from world coordinates by curViewerManager.XTransform and
' YTransform, so each path that leaves or enters the viewer adds or subtracts that offset. CAD
' files load one after another in the background: BELVETECVisCADManager holds the queue and
' Model1_WorkCompleted prepares each finished file and starts the next. The shared loading flag
' stops ribbon change handlers from reacting while viewChainage moves the chainage selection
' itself.
Imports System.ComponentModel
Imports CADApp = Autodesk.AutoCAD.ApplicationServices.Application

Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators

Partial Public Class AJEBfrmSubgradeEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects points from all three breakline lists of every string, skips omitted breaklines,
    ''' and shifts each point back to world coordinates before showing the export form. The offsets
    ''' go onto the value returned by clone, not onto i, so the point held in the model is not
    ''' written to here. For example, with XTransform 500000 a local X of 12.5 is exported as
    ''' 500012.5.
    ''' </summary>
    Private Sub ribBtnExportCogoPoints_Click(sender As Object, e As EventArgs) Handles ribBtnExportCogoPoints.Click
        If curSubModel IsNot Nothing Then
            Dim sPoints As New List(Of ardLibraries.BELVETECGeom.point)
            For Each subItem In curSubModel.SubStringList
                Dim subBLs As New List(Of BELVETECSubBreakline)
                subBLs.AddRange(subItem.SubBreaklinesList)
                subBLs.AddRange(subItem.UserSubBreaklinesList)
                subBLs.AddRange(subItem.SubBreaklinesSurfaceResolveList)

                For Each sBL In subBLs
                    If sBL.IsOmitted = False Then
                        For Each i In sBL.PointsList
                            Dim ii As ardLibraries.BELVETECGeom.point = i.clone
                            ii.X = curViewerManager.XTransform + ii.X
                            ii.Y = curViewerManager.YTransform + ii.Y
                            sPoints.Add(ii)
                        Next
                    End If
                Next
            Next

            Dim frmObj As New AJEBfrmSubExportCogoPoints(sPoints)
            CADApp.ShowModalDialog(frmObj)
        End If
    End Sub

    Private Sub ribBtnExport_Click(sender As Object, e As EventArgs) Handles ribBtnExport.Click
        OutputModel()
    End Sub

    ''' <summary>
    ''' Chooses a writer from the filter the user picked in the save dialog and hands it to Model1
    ''' to run.
    ''' </summary>
    Sub OutputModel()
        Dim sfd As New SaveFileDialog
        Dim filter As String = "WaveFront OBJ (*.obj)|*.obj|Stereolithography (*.stl)|*.stl|Laser LAS (*.las)|*.las|WebGL (*.html)|*.html|3D PDF (*.pdf)|*.pdf|CAD drawing (*.dwg)|*.dwg|Drawing Exchange Format (*.dxf)|*.dxf"
        Dim killProgress As Boolean = False

        sfd.Filter = filter
        sfd.AddExtension = True

        If sfd.ShowDialog = DialogResult.OK Then
            Dim fileWriter As WriteFileAsync = Nothing

            ' FilterIndex is 1-based and follows the order of entries in the filter string, so 1
            ' is OBJ, 2 is STL, 3 is LAS and so on.
            Select Case sfd.FilterIndex
                Case 1
                    Dim writeParameters As WriteParams = New WriteParamsWithMaterials(Model1, False, False)
                    fileWriter = New WriteOBJ(writeParameters, sfd.FileName)

                Case 2
                    Dim writeParameters As WriteParams = New WriteParams(Model1, False, False)
                    fileWriter = New WriteSTL(writeParameters, sfd.FileName)

                Case 3
                    Dim writeParameters As WriteParams = Nothing
                    ' The LAS writer takes only the first FastPointCloud in the scene. Entities
                    ' are then moved back to world coordinates, after the writer is built but
                    ' before the work is started.
                    fileWriter = New WriteLAS(TryCast(Model1.Entities.Where(Function(x) TypeOf x Is FastPointCloud).FirstOrDefault(), FastPointCloud), sfd.FileName)
                    BELVETECVisualisation.translateEntitiesToOriginal(Model1)

                Case 4
                    Dim writeParameters As WriteParams = New WriteParamsWithMaterials(Model1, False, False)
                    fileWriter = New WriteWebGL(writeParameters, Model1.DefaultMaterial, sfd.FileName)
                    ' Marks the export so that fixHTMLExport post-processes the written HTML file
                    ' in the synchronous path below.
                    killProgress = True

                Case 5

                Case 6, 7
                    ' CAD drawing or DXF export
                    fileWriter = New WriteAutodesk(
                        New WriteAutodeskParams(
                        Model1.Entities, Model1.Layers, Model1.Blocks, Model1.Materials,
                        Nothing, Nothing,
                        linearUnitsType.Millimeters, False, Nothing, False, 1, Nothing), sfd.FileName)
                    ' DWG and DXF are written in world coordinates, so the local offset is removed
                    ' before the work starts, as for LAS.
                    BELVETECVisualisation.translateEntitiesToOriginal(Model1)

                Case 8
                    Dim parameters As WriteFileParams = New WriteFileParams(Model1.Document, CType(3, devDept.Serialization.contentType), CType(1, devDept.Serialization.serializationType), False)
                    parameters.SaveThumbnail = True
                    parameters.Purge = True
                    fileWriter = New WriteFile(parameters, sfd.FileName, New devDept.Serialization.FileSerializer)
            End Select

            ' The flag is set to False just above, so the export is started as background work
            ' through StartWork.
            Dim bln1 As Boolean = False

            bln1 = False

            If bln1 = True Then
                curViewer.Model1.myProgr.Visible = True
                curViewer.Model1.myProgr.Text = "Exporting Scene..."
                curViewer.Model1.myProgr.Value = 75

                curViewer.Model1.Refresh()

                Model1.DoWork(fileWriter)

                If killProgress = True Then BELVETECVisualisation.fixHTMLExport(sfd.FileName)

                ' After a synchronous export the scene's entities are cleared.
                Model1.Entities.Clear()

                curViewer.Model1.myProgr.Visible = False
            Else
                Model1.StartWork(fileWriter)
            End If
        End If
    End Sub

    Private Sub ribBtnResetStringsToSectionStyle_Click(sender As Object, e As EventArgs) Handles ribBtnResetStringsToSectionStyle.Click
        ' Asks for confirmation first because the reset rebuilds every string from the current
        ' Section Style. Nothing happens on No or when no model is open.
        Dim result As Integer = MessageBox.Show("Are you sure you want to reset all strings by referencing the current Section Style?", "Reset", MessageBoxButtons.YesNo)
        If result = vbYes Then
            If curSubModel IsNot Nothing Then
                ' The order matters: breaklines are omitted, strings reset, marked for redraw,
                ' then recomputed with Update and finally drawn.
                curSubModel.OmitAllSubBreaklines(True)
                curSubModel.ResetAllStringsToSectionStyle()
                curSubModel.SetStringsToRedraw()
                curSubModel.Update(False, True)
                curSubModel.Draw(True, False)
            End If
        End If
    End Sub

    Private Sub ribBtnOutputFeatureLines_Click(sender As Object, e As EventArgs) Handles ribBtnOutputFeatureLines.Click
        If curSubModel IsNot Nothing Then
            curSubModel.CreateUpdateFeatureLines()
            MessageBox.Show("Feature Lines have been created.", "Output Feature Lines", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ribBtnPipeNetworks_Click(sender As Object, e As EventArgs) Handles ribBtnPipeNetworks.Click
        ' Opens the pipe and pit display settings modally, then redraws the model so the chosen
        ' settings are shown once the dialog has closed.
        If curSubModel IsNot Nothing Then
            Dim frmObj As New AJEBfrmVisPipePitDisplay(BELVETECEnums.eyeshotModelType.subgradeEditor)
            CADApp.ShowModalDialog(frmObj)

            If curSubModel IsNot Nothing Then
                curSubModel.Draw(False, False)
            End If
        End If
    End Sub

    Private Sub ribChkShowPipeNetworks_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowPipeNetworks.CheckBoxCheckChanged
        ' Skipped while loading is True, which viewChainage sets while it changes the chainage
        ' selection.
        If loading = False Then
            curViewerManager.SetFromRibbon()
            curViewerManager.SetLayerVisibility()

            ' Layer visibility hides the networks when the box is cleared, so a redraw is only
            ' needed when they are being shown.
            If curViewerManager.ShowPipeNetworks Then
                curSubModel.Draw(False, False)
            End If

            curViewer.Model1.Refresh()
            curViewer.Model1.Invalidate()
        End If
    End Sub

    Private Sub ribChkShowStringLabels_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowStringLabels.CheckBoxCheckChanged
        If loading = False Then
            curViewerManager.SetFromRibbon()
            curViewerManager.SetLayerVisibility()

            ' Labels are part of the drawn strings, so the model is redrawn whether the box was
            ' ticked or cleared.
            curSubModel.Draw(False, False)

            curViewer.Model1.Refresh()
            curViewer.Model1.Invalidate()
        End If
    End Sub

    Private Sub ribBtnImportFile_Click(sender As Object, e As EventArgs) Handles ribBtnImportFile.Click
        Dim openFileDialogBox As New OpenFileDialog
        openFileDialogBox.Filter = "CAD drawings (*.dwg)|*.dwg|Drawing Exchange Format (*.dxf)|*.dxf|All compatible file types (*.*)|*.dwg;*.dxf"
        openFileDialogBox.Multiselect = False
        openFileDialogBox.AddExtension = True
        openFileDialogBox.CheckFileExists = True
        openFileDialogBox.CheckPathExists = True

        ' The file is added to the CAD list only if its name is not already there, so picking the
        ' same file twice does not list it twice. The list is then saved and loaded into Model1.
        If openFileDialogBox.ShowDialog = DialogResult.OK Then
            Dim cadFile As New BELVETECVisCADFile(openFileDialogBox.FileName, True)

            If BELVETECVisCADManager.cadFileNameExists(openFileDialogBox.FileName) = False Then BELVETECVisCADManager.cadList.Add(cadFile)
            BELVETECVisCADManager.write()
            BELVETECVisCADManager.load(Model1)
        End If
    End Sub

    Private Sub ribBtnLoad_Click(sender As Object, e As EventArgs) Handles ribBtnLoad.Click
        ' Rereads the saved CAD list, removes the CAD entities already in the scene, then loads
        ' the list again, so the scene matches the saved list without duplicates.
        BELVETECVisCADManager.read()
        BELVETECVisCADManager.unLoad(Model1)
        BELVETECVisCADManager.load(Model1)
    End Sub

    Private Sub ribBtnManageCAD_Click(sender As Object, e As EventArgs) Handles ribBtnManageCAD.Click
        Dim frmObj As New AJEBfrmVisManageCAD(BELVETECEnums.eyeshotModelType.subgradeEditor)
        CADApp.ShowModalDialog(frmObj)
    End Sub

    Private Sub ribBtnUnloadCAD_Click(sender As Object, e As EventArgs) Handles ribBtnUnloadCAD.Click
        BELVETECVisCADManager.unLoad(Model1)
    End Sub

    ''' <summary>
    ''' Runs when Model1 finishes background work, and acts only on file reads. During a CAD load it
    ''' prepares the reader's entities, adds them to the scene and starts the next queued file;
    ''' after the last file it clears loadingCAD and regenerates all entities.
    ''' </summary>
    Private Sub Model1_WorkCompleted(sender As Object, e As devDept.WorkCompletedEventArgs) Handles Model1.WorkCompleted
        Dim finishProcedure As Boolean = False
        Dim selectFeatureLineStrings As Boolean = False
        Dim loadingCADError As Boolean = False
        Dim entsToRemove As New List(Of Entity)
        Dim startDrawing As Boolean

        If TypeOf e.WorkUnit Is ReadFileAsync Then
            Debug.WriteLine("Reading finished")

            startDrawing = True

            If BELVETECVisCADManager.loadingCAD = True Then
                Try
                    Dim reader As ReadFileAsync = BELVETECVisCADManager.GetReader()

                    If BELVETECVisCADManager.loadingCADFileIsDWG = True Then
                        ' DWG materials are tagged with the description CAD and copied into Model1
                        ' before entities are processed, so names applied below can be found.
                        Dim dwgReader As ReadDWG = CType(reader, ReadDWG)

                        If dwgReader.Materials IsNot Nothing Then
                            For Each mat In dwgReader.Materials
                                mat.Description = "CAD"
                            Next

                            dwgReader.FillMaterials(Model1)
                        End If
                    End If

                    For Each ent In reader.Entities
                        Dim materialNeedsApplying As Boolean = False

                        Try
                            ' The exact runtime type name is compared, so only plain Mesh entities
                            ' match here, not types derived from Mesh.
                            If ent.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                                Dim meshEnt As Mesh = CType(ent, Mesh)

                                ' A material group known to the model style takes precedence;
                                ' otherwise a non-empty material name is applied with cubic
                                ' texture mapping at 0.05 scale. An empty name leaves
                                ' materialNeedsApplying set.
                                If AJEBclsModelStyle.materialGroupExists(ent.MaterialName) Then
                                    BELVETECVisualisation.ApplyMaterial(meshEnt, ent.MaterialName, False)
                                Else
                                    If ent.MaterialName <> "" Then
                                        meshEnt.ApplyMaterial(meshEnt.MaterialName, textureMappingType.Cubic, 0.05, 0.05)
                                    Else
                                        materialNeedsApplying = True
                                    End If
                                End If
                            End If

                            ' A Brep is regenerated and converted to a solid that receives the
                            ' same material handling. If a material was applied, the original is
                            ' hidden and the solid is queued to be added; if not, the original
                            ' stays visible and the solid is dropped.
                            If ent.GetType.ToString = "devDept.Eyeshot.Entities.Brep" Then
                                Try
                                    Dim brepEnt As Brep = CType(ent, Brep)
                                    ent.Regen(New RegenParams(0, Nothing))
                                    Dim solidEnt = brepEnt.ConvertToSolid()
                                    solidEnt.MaterialName = ent.MaterialName

                                    If AJEBclsModelStyle.materialGroupExists(ent.MaterialName) Then
                                        BELVETECVisualisation.ApplyMaterial(solidEnt, ent.MaterialName, False)
                                    Else
                                        If ent.MaterialName <> "" Then
                                            solidEnt.ApplyMaterial(ent.MaterialName, textureMappingType.Cubic, 0.05, 0.05)
                                        Else
                                            materialNeedsApplying = True
                                        End If
                                    End If

                                    ' The solid is shifted into local coordinates on its own here;
                                    ' the original Brep is shifted further down together with
                                    ' every other entity.
                                    solidEnt.Translate(-curViewerManager.XTransform, -curViewerManager.YTransform)
                                    solidEnt.EntityData = New MVSBase("", "", MVSType.Cad, "", "", "")

                                    If materialNeedsApplying = True Then
                                        ent.Visible = True
                                    Else
                                        ent.Visible = False
                                        ' Despite the list's name, it holds the converted solids
                                        ' that are added to the scene after the reader's own
                                        ' entities.
                                        entsToRemove.Add(solidEnt)
                                    End If
                                Catch ex As Exception

                                End Try
                            End If

                            ent.RegenMode = regenType.RegenAndCompile

                            ' Every read entity is moved by the negative viewer offset into local
                            ' coordinates and tagged as CAD data, which lets other code pick out
                            ' CAD entities.
                            ent.Translate(-curViewerManager.XTransform, -curViewerManager.YTransform)
                            ent.EntityData = New MVSBase("", "", MVSType.Cad, "", "", "")

                        Catch ex As Exception

                        End Try
                    Next

                    reader.AddTo(Model1)
                    Model1.Entities.AddRange(entsToRemove)
                Catch ex As Exception
                    loadingCADError = True
                    MessageBox.Show("Model Viewer was unable to compute the operation. Please save your drawing, restart the software And try again.", "Model Viewer", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Try

                ' loadIndex points at the file that just finished. With three queued files,
                ' completion at index 0 starts index 1, at index 1 starts index 2, and at index 2
                ' ends the chain because 3 is not less than the count.
                If BELVETECVisCADManager.loadIndex + 1 >= BELVETECVisCADManager.loadList.Count Then
                    startDrawing = True
                Else
                    BELVETECVisCADManager.loadIndex += 1
                    startDrawing = False
                    Model1.StartWork(BELVETECVisCADManager.loadList.Item(BELVETECVisCADManager.loadIndex))
                End If
            End If

            If startDrawing = True Then
                If BELVETECVisCADManager.loadingCAD = True Then
                    BELVETECVisCADManager.loadingCAD = False
                    selectFeatureLineStrings = True
                End If

                Model1.Entities.Regen()
                finishProcedure = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Places the camera on the selected string at the chainage typed in the ribbon, looking along
    ''' the string from behind and above, then steps the chainage selection forward or back.
    ''' </summary>
    Private Sub viewChainage(moveForward As Boolean)
        If curSubModel IsNot Nothing Then
            Try
                Dim stringName As String = ribCboStringList.TextBoxText
                ' The chainage text is converted implicitly to Double, so non-numeric text raises
                ' an exception that the Catch below handles by clearing loading.
                Dim chainage As Double = ribCboChainage.TextBoxText
                Dim camVector As Vector3D = New Vector3D()

                Dim p1 As ardLibraries.BELVETECGeom.point = Nothing 'End point.
                Dim p2 As ardLibraries.BELVETECGeom.point = Nothing 'Start point.
                ' Two points are sampled just ahead of and just behind the chainage to get the
                ' string's direction there. Both come back in world coordinates and are moved into
                ' local ones next.
                LANTERIXApi.Alignments.returnPoint(stringName, chainage + 0.1, 0, p1)
                LANTERIXApi.Alignments.returnPoint(stringName, chainage - 0.0001, 0, p2)

                p1.X = p1.X - curViewerManager.XTransform
                p1.Y = p1.Y - curViewerManager.YTransform

                p2.X = p2.X - curViewerManager.XTransform
                p2.Y = p2.Y - curViewerManager.YTransform

                Dim seg1 As ardLibraries.BELVETECGeom.segment = New ardLibraries.BELVETECGeom.segment(p2, p1)

                ' The angle from p1 back towards p2 is scaled by 0.0174533, converting degrees to
                ' radians, and a segment 10000 long is projected from p1 in that backward
                ' direction.
                Dim extenseg As ardLibraries.BELVETECGeom.segment = ardLibraries.BELVETECGeom.segment.returnExtendedSegment(p1, BELVETECUtilities.returnAngleBetweenPoints(p1, p2) * 0.0174533, 10000)

                Dim iZ1 As Double
                ' Elevation is read from the design surface in world coordinates, so the offset is
                ' added back for the lookup only.
                iZ1 = LANTERIXApi.Surfaces.returnElevation(curSubModel.GetDesignSurfaceName, p1.X + curViewerManager.XTransform, p1.Y + curViewerManager.YTransform)
                Dim L2 As Line = New Line(New Point3D(p1.X, p1.Y, iZ1), New Point3D(extenseg.P1.X, extenseg.P1.Y, iZ1))
                ' The camera position is a point along the backward line at the ribbon's
                ' camera-length value, raised by the camera-height value in the next line.
                Dim ePt As Point3D = L2.PointAt(ribTextCameraLength.TextBoxText)

                Dim L3 As Line = New Line(New Point3D(p1.X, p1.Y, iZ1), New Point3D(ePt.X, ePt.Y, iZ1 + ribTxtCameraHeight.TextBoxText))
                camVector = L3.Direction

                curViewer.Model1.SetView(camVector)

                ' The target is the string point and the distance is the length of the camera
                ' line, so the view looks from the raised point behind the chainage towards it.
                Model1.ActiveViewport.Camera.Target = New Point3D(p1.X, p1.Y, iZ1)
                Model1.ActiveViewport.Camera.Distance = L3.Length
                Model1.ActiveViewport.Camera.UpdateLocation()

                Model1.AdjustNearAndFarPlanes()
                curViewer.Model1.Invalidate()

                ' loading is raised so that changing SelectedIndex does not run the ribbon change
                ' handlers, which could call viewChainage again.
                loading = True
                If moveForward = True Then
                    ' Going forward, the index wraps to 0 unless the next index is below Count
                    ' minus 1. With five items, index 2 moves to 3 and index 3 wraps to 0.
                    If (ribCboChainage.SelectedIndex + 1 < ribCboChainage.DropDownItems.Count - 1) = False Then
                        ribCboChainage.SelectedIndex = 0
                    Else
                        ribCboChainage.SelectedIndex += 1
                    End If
                Else
                    ' Going back, the index stops at 0 instead of wrapping.
                    If ribCboChainage.SelectedIndex - 1 < 0 Then
                        ribCboChainage.SelectedIndex = 0
                    Else
                        ribCboChainage.SelectedIndex -= 1
                    End If
                End If

                loading = False

            Catch ex As Exception
                loading = False
            End Try
        End If
    End Sub

    Private Sub ribBtnNext_Click(sender As Object, e As EventArgs) Handles ribBtnNext.Click
        viewChainage(True)
    End Sub

    ''' <summary>
    ''' Camera settings are only copied into the viewer manager here; the view changes the next time
    ''' viewChainage runs.
    ''' </summary>
    Private Sub ribTextCameraLength_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribTextCameraLength.TextBoxTextChanged
        If loading = False Then
            curViewerManager.SetFromRibbon()
        End If
    End Sub

    Private Sub ribTxtCameraHeight_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribTxtCameraHeight.TextBoxTextChanged
        If loading = False Then
            curViewerManager.SetFromRibbon()
        End If
    End Sub

    Private Sub ribCboStringList_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribCboStringList.TextBoxTextChanged
        ' Choosing a string refills the chainage list with that string's section chainages, shows
        ' the first one and moves the camera there.
        If loading = False Then
            If curSubModel IsNot Nothing Then
                Try
                    curViewer.ribCboChainage.DropDownItems.Clear()
                    Dim subItem As BELVETECSubString = curSubModel.GetString(ribCboStringList.TextBoxText)

                    If subItem IsNot Nothing Then
                        For Each chainageItem In subItem.SubSectionList
                            Dim newRB = New RibbonButton
                            newRB.Text = chainageItem.Value.Chainage
                            newRB.DrawDropDownIconsBar = False
                            curViewer.ribCboChainage.DropDownItems.Add(newRB)
                        Next

                        curViewer.ribCboChainage.TextBoxText = subItem.SubSectionList.First.Value.Chainage
                        viewChainage(True)
                    End If

                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub Ribbon1_MouseWheel(sender As Object, e As MouseEventArgs) Handles Ribbon1.MouseWheel
        ' The wheel steps chainages only while the tab named RibbonTab2 is active; a positive
        ' delta moves forward, any other moves back.
        If Ribbon1.ActiveTab.Name = "RibbonTab2" Then
            If e.Delta > 0 Then
                viewChainage(True)
            Else
                viewChainage(False)
            End If
        End If
    End Sub

    Private Sub ribBtnPreviousChainage_Click(sender As Object, e As EventArgs) Handles ribBtnPreviousChainage.Click
        viewChainage(False)
    End Sub

    Private Sub ribCboChainage_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribCboChainage.TextBoxTextChanged
        If loading = False Then
            viewChainage(True)
        End If
    End Sub

    ''' <summary>
    ''' Does the same confirmed reset and redraw as ribBtnResetStringsToSectionStyle_Click.
    ''' </summary>
    Private Sub ribBtnHomeReset_Click(sender As Object, e As EventArgs) Handles ribBtnHomeReset.Click
        Dim result As Integer = MessageBox.Show("Are you sure you want to reset all strings by referencing the current Section Style?", "Reset", MessageBoxButtons.YesNo)
        If result = vbYes Then
            If curSubModel IsNot Nothing Then
                curSubModel.OmitAllSubBreaklines(True)
                curSubModel.ResetAllStringsToSectionStyle()
                curSubModel.SetStringsToRedraw()
                curSubModel.Update(False, True)
                curSubModel.Draw(True, False)
            End If
        End If
    End Sub

    Private Sub ribChkShowDesignSurface_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowDesignSurface.CheckBoxCheckChanged
        If loading = False Then
            curViewerManager.SetFromRibbon()
            curViewerManager.SetLayerVisibility()

            curViewer.Model1.Refresh()
            curViewer.Model1.Invalidate()
        End If
    End Sub

    Private Sub ribChkBuildSurface_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkBuildSurface.CheckBoxCheckChanged
        ' Only the ribbon settings are copied here; nothing is rebuilt or redrawn.
        If curSubModel IsNot Nothing Then
            If loading = False Then
                curViewerManager.SetFromRibbon()
            End If
        End If
    End Sub

    Private Sub ribChkShowOmittedRegions_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowOmittedRegions.CheckBoxCheckChanged
        If curSubModel IsNot Nothing Then
            If loading = False Then
                curViewerManager.SetFromRibbon()

                ' Changing whether omitted regions show needs the strings recomputed and redrawn,
                ' not only a layer change.
                curSubModel.SetStringsToRedraw()
                curSubModel.Update(False, True)
                curSubModel.Draw(True, False)
            End If
        End If
    End Sub

    Private Sub ribBtnExportC3DSurface_Click(sender As Object, e As EventArgs) Handles ribBtnExportC3DSurface.Click
        If curSubModel IsNot Nothing Then
            curSubModel.ExportC3DSurface()
        End If
    End Sub

    Private Sub btnDisplayManager_Click(sender As Object, e As EventArgs) Handles btnDisplayManager.Click
        ' The current styles go to the manager form, and whatever its subStyles holds after the
        ' dialog closes replaces them, before the strings are recomputed.
        Dim frmObj As New AJEBfrmSubStylesManager(curSubStyles)
        CADApp.ShowModalDialog(frmObj)
        curSubStyles = frmObj.subStyles

        If curSubModel IsNot Nothing Then
            curSubModel.SetStringsToRedraw()
            curSubModel.Update(True, True)
        End If
    End Sub

    Private Sub btnEditSectionStyles_Click(sender As Object, e As EventArgs) Handles btnEditSectionStyles.Click
        ' Section styles are edited in their own modal form, after which the strings are marked
        ' for redraw and recomputed so the edits show.
        Dim frmObj As New AJEBfrmSubgradeSectionStyle
        CADApp.ShowModalDialog(frmObj)

        If curSubModel IsNot Nothing Then
            curSubModel.SetStringsToRedraw()
            curSubModel.Update(True, True)
        End If
    End Sub
End Class
