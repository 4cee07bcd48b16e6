' Backs the model viewer's ribbon commands: each public method opens a dialog or acts on the
' current viewer selection, then pushes the result back into the eyeVisualisation viewport. Most
' dialogs are shown through AutoCAD's ShowModalDialog, so the code after that call runs only once
' the user closes the dialog, and it then reads the dialog's public fields such as CreateObject,
' NewObject, AddLabel or curSightTable. The edit, copy and delete commands share one path:
' returnSelectedEntity classifies the selection as "Picture" (a tree) or "Object", and tree
' indexes are then looked up from the coordinates stored in the picture's EntityData. Selection
' state is shared through the form's SelectingObject flag, the AJEBclsVisObjects edit flags and
' the viewport ActionMode, which the commands reset when they finish. Several commands re-render
' through Refresh(False) only while the AutoUpdate setting is on.
Option Strict Off

Imports Autodesk.Civil.DatabaseServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports KatoLib
Imports Autodesk.Civil.DatabaseServices.Styles
Imports LANTERIXCommon
Imports BruTile.Utilities
Imports System.IO
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Markup
Imports System.Windows
Imports LANTERIXCommon.BELVETECClasses

Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds automatic line marking in a fixed order: lane styles are read, then lane lines,
    ''' then automatic markings are generated against the viewport, all markings are updated, and
    ''' only then are they drawn and the viewport repainted.
    ''' </summary>
    Public Sub updateAutoLineMarking()

        ' Only an exaggeration of exactly 1 passes; any other value, for example 2, shows the
        ' message and leaves the markings untouched.
        If BELVETECVisLocalMVSettings.Exaggeration <> 1 Then
            Dim repMsg As String = MsgBox("Sight distance analysis must be calculated at a vertical exaggeration of '1'.", MsgBoxStyle.Information, "Sight Distance")
            Exit Sub
        End If

        BELVETECVisLaneStyleManager.read()
        BELVETECVisLinemarking.readLaneLines(False, False)
        BELVETECVisLinemarking.updateAutoLineMarking(eyeVisualisation)
        BELVETECVisLinemarking.UpdateAll()
        BELVETECVisLinemarking.Draw(eyeVisualisation)
        eyeVisualisation.Update()
        eyeVisualisation.Refresh()

    End Sub

    ''' <summary>
    ''' Group objects are taken out of the viewport before the group dialog opens and added back
    ''' after it closes, so the viewer shows the groups as the dialog left them, and that state is
    ''' then written.
    ''' </summary>
    Public Sub ObjectGroupManager()

        Dim repMsg As String
        Dim BTN1 As Boolean

        ' Animation is stopped first, so it stays stopped even when the Objects check below exits
        ' early.
        stopAnimation()

        Dim newObjectGroupWindow As New AJEBfrmVisObjectGroup

        BTN1 = True

        If BELVETECVisLocalMVSettings.ShowObjects = False Then
            repMsg = MsgBox("Toggle ON Objects via the Objects Tab on the Ribbon before importing Objects", MsgBoxStyle.Information, "Objects")
            Exit Sub
        End If

        BELVETECVisObjectGroupManager.removeAllGroupObjectsFromMV(eyeVisualisation)

        Me.WindowState = FormWindowState.Normal
        ' Modal call; the re-add, write and position update below run only after the user closes
        ' the group window.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newObjectGroupWindow)

        BELVETECVisObjectGroupManager.addObjectsToMV(eyeVisualisation)
        BELVETECVisObjectGroupManager.write()
        ' Positions are updated after the objects are back in the viewport and the groups have
        ' been written.
        AJEBclsVisObjects.UpdateObjectPositions(eyeVisualisation)
        ToolStripStatusLabel1.Text = ""

    End Sub

    ''' <summary>
    ''' Unlike ObjectGroupManager, the Objects-off branch does not exit early, so the Regen and
    ''' Invalidate at the end run in both branches.
    ''' </summary>
    Public Sub ObjectImport()

        Dim repMsg As String
        Dim NewObjectWindow As New AJEBfrmVisImportObject(BELVETECEnums.objectImportType.singleObject, "")
        Dim BTN1, btn2 As Boolean

        BTN1 = True

        If BELVETECVisLocalMVSettings.ShowObjects = False Then
            repMsg = MsgBox("Toggle ON Objects via the Objects Tab on the Ribbon before importing Objects", MsgBoxStyle.Information, "Objects")
        Else

            stopAnimation()

            ' Init runs before the dialog is shown so the window is prepared before the user sees
            ' it.
            NewObjectWindow.Init()

            Me.WindowState = FormWindowState.Normal
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(NewObjectWindow)

            'Check if object is to be created
            If NewObjectWindow.CreateObject = True Then

                'Create New Object
                Try
                    ' NewObject can still be Nothing when CreateObject is True; any exception from
                    ' creating the block is caught and ignored, so the IFC notice and the status
                    ' reset below still run.
                    If NewObjectWindow.NewObject IsNot Nothing Then
                        AJEBclsVisObjects.CreateBlockReference(NewObjectWindow.NewObject, eyeVisualisation, False, False, False, False, False)
                    End If
                Catch ex As Exception

                End Try

                ' importingIFC is read from the dialog after it closes; the notice only informs
                ' the user and changes nothing.
                If NewObjectWindow.importingIFC = True Then
                    repMsg = MsgBox("IFC file imported. The IFC file will only be displayed for the current Model Viewer session.", MsgBoxStyle.Information, "IFC Import")
                End If

            End If

            ToolStripStatusLabel1.Text = ""

        End If

        ' Regen rebuilds the entity graphics and Invalidate asks the control to repaint, whether
        ' or not an object was added.
        eyeVisualisation.Entities.Regen()
        eyeVisualisation.Invalidate()

    End Sub

    ''' <summary>
    ''' Opens the matching editor for the current selection: tree pictures go to the tree import
    ''' form in edit mode, objects go to the object import form. The two If blocks are independent,
    ''' but entityType holds one value, so at most one runs.
    ''' </summary>
    Public Sub EditObject()

        Dim repMsg As String
        Dim selectedEntityNumber As Integer
        Dim entityType As String
        Dim selectedEntity As Entity
        Dim groupSelected As Boolean
        Dim selectedChildEntityType As String
        Dim selectedChildEntityNumber As Integer

        'Get selected item data in viewer. If the object is a group, a copy of the group object is returned
        BELVETECUtilities.returnSelectedEntity(selectedEntityNumber, entityType, selectedEntity, eyeVisualisation)

        'Tree Selected
        If entityType = "Picture" Then

            ' Any failure inside the tree branch, such as EntityData not holding TreeCoords, is
            ' caught and the edit form is not shown.
            Try

                Dim treepicture As Picture = selectedEntity
                ' The tree's X and Y from EntityData act as the key for both lookups: the index in
                ' TreeList, whose Filename seeds the form, and the index among the tree entities.
                Dim selectedtreeCoords As AJEBclsVisTrees.TreeCoords = treepicture.EntityData
                Dim selectedtreeListIndex As Integer = AJEBclsVisTrees.returnTreeListIndex(selectedtreeCoords.X, selectedtreeCoords.Y, True)
                Dim selectedtreeEntitiesIndex As Integer = AJEBclsVisTrees.returnTreeEntitiesIndex(selectedtreeCoords.X, selectedtreeCoords.Y, False)

                'Open import tree form
                Dim editTreeVar As New AJEBfrmVisImportTrees(True,
                                                             selectedtreeCoords.X,
                                                             selectedtreeCoords.Y,
                                                             treepicture.Width,
                                                             treepicture.Height,
                                                             selectedtreeCoords.SurfaceName,
                                                             selectedtreeCoords.VerticalOffset,
                                                             AJEBclsVisTrees.TreeList(selectedtreeListIndex).Filename,
                                                             selectedtreeEntitiesIndex,
                                                             selectedtreeListIndex)

                ' The form is restored to its normal window state before each modal dialog is
                ' opened.
                Me.WindowState = FormWindowState.Normal
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(editTreeVar)


                ' After the tree form closes, the manipulator is cancelled, the edit and selection
                ' flags are cleared, and both entity and point-cloud selections are removed,
                ' leaving the viewer in action mode 2.
                eyeVisualisation.ActionMode = CType(2, actionType)
                eyeVisualisation.ObjectManipulator.Cancel()
                AJEBclsVisObjects.ObjectSelectEdit = False
                AJEBclsVisTrees.TreeSelected = False
                SelectingObject = False
                BELVETECUtilities.UnselectAll(eyeVisualisation)
                BELVETECVisPointCloud.Unselect(eyeVisualisation)
                ToolStripStatusLabel1.Text = ""

            Catch ex As Exception

            End Try

        End If

        'Object Selected
        If entityType = "Object" Then

            'Open new import object form
            Dim NewObjectWindow As New AJEBfrmVisImportObject(BELVETECEnums.objectImportType.singleObject, "")

            ' groupSelected stays False unless this call sets it; if the call throws, NewObject
            ' keeps whatever the new window already held, and the next test reads its position.
            Try
                'Get current object parameters, assign to new object
                NewObjectWindow.NewObject = AJEBclsVisObjects.getSelectBlock(eyeVisualisation, groupSelected)
            Catch ex As Exception

            End Try

            'Check if object isn't part of group
            If NewObjectWindow.NewObject.position.horizontal.referenceGroupGUID <> "" Then
                ' A non-empty referenceGroupGUID marks a member of a group, so editing is refused
                ' and the viewer returns to pick mode 9, the mode SelectObject uses, with
                ' ObjectSelectEditBTN set so the user can pick again.
                repMsg = MsgBox("This object is part of a group. Use the Group Manager command to edit this object.", MsgBoxStyle.Information, "Objects")
                ToolStripStatusLabel1.Text = ""
                eyeVisualisation.ActionMode = CType(9, actionType)
                AJEBclsVisObjects.ObjectSelectEditBTN = True
                AJEBclsVisObjects.ObjectSelectEdit = False
                SelectingObject = False
                AJEBclsVisObjects.UnselectAll(Me.eyeVisualisation, "")
            Else

                'check if object is a group
                If groupSelected = True Then

                    ' The edit dialog opens only when groupSelected is True; EditMode is set
                    ' before Init so the window prepares itself for editing.
                    NewObjectWindow.EditMode = True
                    NewObjectWindow.Init()

                    Me.WindowState = FormWindowState.Normal
                    Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(NewObjectWindow)

                    'Check if object is to be created
                    If NewObjectWindow.CreateObject = True Then

                        'Remove object from viewer and object list object
                        AJEBclsVisObjects.ObjectList.Remove(NewObjectWindow.NewObject)
                        ' The old object is removed from both the list and the viewer by ID before
                        ' it is recreated, so the edited version replaces it instead of appearing
                        ' alongside it.
                        AJEBclsVisObjects.removeObjectfromViewer(NewObjectWindow.NewObject.ID, eyeVisualisation)

                        'Save New Object
                        If NewObjectWindow.NewObject.isCopy = True Then
                            ' Copies are recreated and then saved through SaveObjects; non-copies
                            ' are recreated without that save, and the two calls also differ in
                            ' their second argument.
                            AJEBclsVisObjects.CreateBlockReference(NewObjectWindow.NewObject, eyeVisualisation, True, True, False, NewObjectWindow.ScaleEdit, False)
                            AJEBclsVisObjects.SaveObjects()
                        Else
                            AJEBclsVisObjects.CreateBlockReference(NewObjectWindow.NewObject, eyeVisualisation, False, True, False, NewObjectWindow.ScaleEdit, False)
                        End If


                    End If

                    'Cleanup
                    eyeVisualisation.ActionMode = CType(2, actionType)
                    ' Cleanup runs whether or not the dialog confirmed, so the selection is
                    ' cleared and positions are refreshed in both cases.
                    AJEBclsVisObjects.UnselectAll(Me.eyeVisualisation, "")
                    AJEBclsVisObjects.ObjectSelectEdit = False
                    ToolStripStatusLabel1.Text = ""
                    AJEBclsVisObjects.UpdateObjectPositions(Me.eyeVisualisation)

                End If

            End If

            ' When no group was selected, including the refused grouped-object case, the viewer
            ' stays in pick mode 9 with a double-click prompt instead of ending in mode 2.
            If groupSelected = False Then
                ToolStripStatusLabel1.Text = "Dbl-Click Object to Edit"
                eyeVisualisation.ActionMode = CType(9, actionType)
                AJEBclsVisObjects.ObjectSelectEditBTN = True
                AJEBclsVisObjects.ObjectSelectEdit = False
                SelectingObject = False
                AJEBclsVisObjects.UnselectAll(Me.eyeVisualisation, "")
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Duplicates the selected tree or object; key is passed to CopyObject and then the same
    ''' variable is passed to UnselectAll.
    ''' </summary>
    Public Sub CopyBlock()

        Dim selectedEntity As Entity
        Dim selectedEntityNumber As Integer
        Dim entityType As String
        Dim groupSelect As Boolean
        Dim key As String

        ' The whole command is inside one Try, so a failure at any step stops it quietly and
        ' leaves the selection state as it was at that point.
        Try

            BELVETECUtilities.returnSelectedEntity(selectedEntityNumber, entityType, selectedEntity, eyeVisualisation)

            If entityType = "Picture" Then

                Dim OriginaltreeEntitiesIndex As Integer
                Dim treepicture As Picture

                treepicture = selectedEntity

                Dim OriginaltreeCoords As AJEBclsVisTrees.TreeCoords = treepicture.EntityData
                ' The tree is found in TreeList from the X and Y stored with its picture, then
                ' copied by that list index.
                Dim OriginaltreeListIndex As Integer = AJEBclsVisTrees.returnTreeListIndex(OriginaltreeCoords.X, OriginaltreeCoords.Y, True)

                AJEBclsVisTrees.CopyTree(eyeVisualisation, OriginaltreeListIndex)

                BELVETECUtilities.UnselectAll(eyeVisualisation)
                eyeVisualisation.ActionMode = CType(2, actionType)
                AJEBclsVisObjects.ObjectSelectEdit = False
                SelectingObject = False
                ToolStripStatusLabel1.Text = ""

            End If

            'Object Selected
            If entityType = "Object" Then

                AJEBclsVisObjects.CopyObject(eyeVisualisation, key)

                eyeVisualisation.ActionMode = CType(2, actionType)
                AJEBclsVisObjects.UnselectAll(eyeVisualisation, key)
                ' After an object copy, the status bar prompts for a right-click edit, while the
                ' tree path clears the status text.
                ToolStripStatusLabel1.Text = "Right-click to edit object."

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected tree or object; a tree needs both its TreeList index and its entity
    ''' index, both looked up from its stored coordinates.
    ''' </summary>
    Public Sub DeleteBlock()

        Dim selectedEntityNumber As Integer
        Dim entityType As String
        Dim selectedEntity As Entity
        Dim key As String

        Try
            BELVETECUtilities.returnSelectedEntity(selectedEntityNumber, entityType, selectedEntity, eyeVisualisation)

            If entityType = "Picture" Then
                Dim treepicture As Picture = selectedEntity
                Dim selectedtreeCoords As AJEBclsVisTrees.TreeCoords = treepicture.EntityData
                Dim selectedtreeListIndex As Integer = AJEBclsVisTrees.returnTreeListIndex(selectedtreeCoords.X, selectedtreeCoords.Y, True)
                Dim selectedtreeEntitiesIndex As Integer = AJEBclsVisTrees.returnTreeEntitiesIndex(selectedtreeCoords.X, selectedtreeCoords.Y, False)
                AJEBclsVisTrees.DeleteTree(eyeVisualisation, True, selectedtreeListIndex, selectedtreeEntitiesIndex)
            End If

            If entityType = "Object" Then
                ' Only the object path resets the action mode, the edit flags and the selection
                ' afterward; the tree path relies on DeleteTree alone.
                AJEBclsVisObjects.DeleteObject(eyeVisualisation)
                eyeVisualisation.ActionMode = CType(2, actionType)
                AJEBclsVisObjects.ObjectSelectEdit = False
                SelectingObject = False
                AJEBclsVisObjects.UnselectAll(Me.eyeVisualisation, "")
                ToolStripStatusLabel1.Text = ""
            End If

        Catch ex As Exception

        End Try


    End Sub

    Public Sub outputMeshIntersect()

        ' The output form is built with True and shown modally; nothing is read from it afterward.
        Dim varLargeScalePictureForm As New AJEBfrmVisOutputMeshIntersect(True)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(varLargeScalePictureForm)

    End Sub

    ''' <summary>
    ''' Replaces the viewer content with allMesh and reapplies the visual style. Failures while
    ''' removing or adding entities are written to refreshLog with a short time stamp and set
    ''' errorsFound, but they do not stop the later steps.
    ''' </summary>
    Public Sub UpdateDisplay()

        Dim refresh As Boolean

        Try
            BELVETECVisualisation.RemoveEntities(eyeVisualisation)
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString + ": Error removing objects: " + ex.Message)
        End Try

        ' The count is logged before adding, so the log records the attempt even if AddRange
        ' fails.
        BELVETECVisLocalMVSettings.refreshLog.Add("Adding " + allMesh.Count.ToString + " mesh entities.")

        Try
            ' AddRange is skipped when allMesh is empty.
            If allMesh.Count > 0 Then eyeVisualisation.Entities.AddRange(allMesh)
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString + ": Error displaying objects: " + ex.Message)
        End Try

        Try

            ' On the first load only, the viewport is set to rendered display with the grid,
            ' edges, internal wires, silhouettes, reflections and environment mapping turned off.
            If FirstTimeLoad Then

                Try
                    eyeVisualisation.ObjectManipulator.ShowOriginalWhileEditing = False
                    eyeVisualisation.ActiveViewport.Grids(0).Visible = False
                    eyeVisualisation.Rendered.SilhouettesDrawingMode = CType(0, silhouettesDrawingType)
                    eyeVisualisation.Rendered.ShowEdges = False
                    eyeVisualisation.Rendered.ShowInternalWires = False
                    eyeVisualisation.Rendered.PlanarReflections = False
                    eyeVisualisation.Rendered.EnvironmentMapping = False
                    eyeVisualisation.ActiveViewport.DisplayMode = displayType.Rendered
                Catch ex As Exception

                End Try

            End If

            ' VisualStyle values 1 to 5 each select a renderer, for example 3 calls SetShaded; any
            ' other value matches no case and leaves the current display mode as it is.
            Select Case (BELVETECVisLocalMVSettings.VisualStyle)
                Case 1
                    SetRendered()
                Case 2
                    SetShadedEdges()
                Case 3
                    SetShaded()
                Case 4
                    SetWireframe()
                Case 5
                    SetRenderedEdges()
            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the style editor modeless with an empty name, unlike ModelStyleEditor, which passes
    ''' DefaultPrimaryStyle and waits on a modal dialog.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Dim varForm As New AJEBfrmVisModelStyleEditor
        varForm.Init("")
        varForm.Show()
    End Sub

    ''' <summary>
    ''' After the settings dialog closes, the view is refreshed only when AutoUpdate is on; display
    ''' settings are reloaded either way, and errors there are ignored.
    ''' </summary>
    Public Sub Settings()

        Dim varForm As New AJEBfrmVisSettings()

        varForm.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(varForm)

        If BELVETECVisLocalMVSettings.AutoUpdate = True Then
            Refresh(False)
        End If

        Try
            LoadDisplaySettings()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Puts the viewer into pick mode 9 and raises SelectingObject, regenerating entities before
    ''' clearing any existing selection.
    ''' </summary>
    Public Sub SelectObject()

        Try
            ToolStripStatusLabel1.Text = "Select object (Press ESC to cancel)"
            eyeVisualisation.ActionMode = CType(9, actionType)
            SelectingObject = True
            eyeVisualisation.Entities.Regen()
            BELVETECUtilities.UnselectAll(Me.eyeVisualisation)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The sight table is named by the text of the first item in the first panel of the "Sight
    ''' Distance" ribbon tab; if several tabs match, the last one wins, and if none matches, a new
    ''' empty AJEBsightTable is used.
    ''' </summary>
    Public Sub SightDistanceReport()

        Dim userForm As AJEBfrmVisSightDistanceReport
        Dim showReport As Boolean = False
        Dim newSightTable As AJEBsightTable = New AJEBsightTable

        'Find current sight table
        Dim ribbonCB As RibbonComboBox
        For i = 0 To Ribbon1.Tabs.Count - 1
            If Ribbon1.Tabs(i).Text = "Sight Distance" Then
                ribbonCB = Ribbon1.Tabs(i).Panels(0).Items(0)
                newSightTable = AJEBsightTableManager.returnSightTable(ribbonCB.TextBoxText)
            End If
        Next

        'Create new form or refresh existing form
        If AJEBclsSightDistance.frmSightReport.IsDisposed Then
            ' One report form is shared through AJEBclsSightDistance.frmSightReport and is
            ' recreated only after it has been disposed.
            AJEBclsSightDistance.frmSightReport = New AJEBfrmVisSightDistanceReport
            AJEBclsSightDistance.frmSightReport.init(newSightTable)
        End If

        'Check if Sight Distance Report is open
        Try
            ' An open report is detected by its window title; if one is found, it is only
            ' refreshed, otherwise it is initialised with the current table, refreshed and shown
            ' modeless so the user can keep working in the viewer.
            For Each Form As Form In System.Windows.Forms.Application.OpenForms
                If Form.Text = "Sight Distance Report" Then
                    showReport = True
                End If
            Next
        Catch ex As Exception

        End Try

        'Refresh Report form
        If showReport = False Then
            AJEBclsSightDistance.frmSightReport.init(newSightTable)
            AJEBclsSightDistance.frmSightReport.refreshReport()
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(AJEBclsSightDistance.frmSightReport)
        Else
            AJEBclsSightDistance.frmSightReport.refreshReport()
        End If


    End Sub

    ''' <summary>
    ''' The label is appended, all labels are redrawn and the list is saved, but only when the
    ''' dialog reports AddLabel as True.
    ''' </summary>
    Public Sub AddLabel()

        Dim AddLabelWindow As New AJEBfrmVisAddLabel
        Dim BTN1 As Boolean
        Dim repMsg As String

        If BELVETECVisLocalMVSettings.ShowLabels = False Then
            repMsg = MsgBox("Toggle ON Labels via the Labels Tab on the Ribbon before adding new Labels", MsgBoxStyle.Information, "Labels")
            Exit Sub
        End If

        AddLabelWindow.Init()

        Me.WindowState = FormWindowState.Normal
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(AddLabelWindow)

        If AddLabelWindow.AddLabel = True Then
            AJEBclsVisLabels.LabelList.Add(AddLabelWindow.NewLabel)
            AJEBclsVisLabels.DrawLabels(Me.eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)
            AJEBclsVisLabels.SaveList()
        End If

    End Sub

    Public Sub LineMarkingTable()

        Dim varlinemarkingSetupForm As New AJEBfrmVisLineMarkingSetup

        varlinemarkingSetupForm.Init()
        Me.WindowState = FormWindowState.Normal
        ' Shown modeless, so the method returns at once and nothing reads the form afterward.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(varlinemarkingSetupForm)

    End Sub

    Public Sub CADOutput()

        Dim varCADOutput As New AJEBfrmVisCADOutput

        varCADOutput.Init()

        ' Modal; the output form does its own work, and nothing is read from it once it closes.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(varCADOutput)

    End Sub

    Public Sub LaneStyles()

        Dim LaneStyleWindow As New AJEBfrmVisLaneStyle

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(LaneStyleWindow)
    End Sub

    Public Sub LengthRules()

        Dim rulesWindow As New AJEBfrmVisBarrierLengthRules

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(rulesWindow)

    End Sub

    ''' <summary>
    ''' After the override dialog closes, existing markings are unselected and removed from the
    ''' viewer, then rebuilt and drawn; errors during removal are ignored and the redraw still runs.
    ''' </summary>
    Public Sub LineMarkingOverrides()

        Dim varlinemarkingSetupForm As New AJEBfrmVisMarkingOverride

        Me.WindowState = FormWindowState.Normal

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(varlinemarkingSetupForm)

        Try
            BELVETECUtilities.UnselectAll(Me.eyeVisualisation)
            BELVETECVisLinemarking.RemoveLineMarking(Me.eyeVisualisation)
        Catch ex As Exception

        End Try

        'Add Line markings to viewer
        BELVETECVisLinemarking.UpdateAll()
        BELVETECVisLinemarking.Draw(eyeVisualisation)
        eyeVisualisation.Update()
        eyeVisualisation.Refresh()

    End Sub

    Public Sub LineMarkingStyle()

        Dim varLMStyle As New AJEbfrmVisLMStyle
        varLMStyle.Init("")
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(varLMStyle)

        ' The style change reaches the viewer only through this refresh, so with AutoUpdate off it
        ' shows on the next manual refresh.
        If BELVETECVisLocalMVSettings.AutoUpdate Then
            Refresh(False)
        End If

    End Sub

    Public Sub LabelStyle()

        Dim styleEditor As New AJEBfrmVisLabelStyle()
        styleEditor.Init("")
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(styleEditor)

        If BELVETECVisLocalMVSettings.AutoUpdate Then Refresh(False)

    End Sub

    ''' <summary>
    ''' Writes a TIFF raster of one chosen surface: a file is picked, a cell spacing is entered, the
    ''' surface is converted to a katoSurface and then sampled by AJEBDEMSurface at that spacing.
    ''' </summary>
    Public Sub HECRASExport()

        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Filter = "TIFF File|*.tif"
        saveFileDialog.Title = "Save TIFF File"
        saveFileDialog.ShowDialog()

        ' An empty file name ends the command before any other prompt appears.
        If saveFileDialog.FileName = "" Then Exit Sub

        Dim spacing As Double
        Try
            ' Under Option Strict Off the InputBox text is converted to Double; text that cannot
            ' convert, for example "abc", throws, and spacing falls back to 1, while the offered
            ' default is 5.
            spacing = InputBox("Enter cell spacing", "TIFF Export", "5")
        Catch ex As Exception
            spacing = 1
        End Try

        Dim frmsrflist = New AJEBfrmSurfaceSelect
        ' Single selection mode limits the list to one surface, and only the first selected
        ' surface is used.
        frmsrflist.lstSurfaceList.SelectionMode = SelectionMode.One
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmsrflist)

        If frmsrflist.selectedSurfaces.Count = 0 Then Exit Sub

        Dim surface = frmsrflist.selectedSurfaces.First

        Dim kSurface As katoSurface

        ' Civil 3D surfaces and LANTERIX surfaces go through separate converters, both called with
        ' the same four False flags.
        If LANTERIXApi.Surfaces.IsCivil3DSurface(surface) = True Then
            kSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(surface, False, False, False, False)
        Else
            kSurface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(surface, False, False, False, False)
        End If

        Dim demSurface As New AJEBDEMSurface(surface, kSurface, spacing)
        demSurface.CreateTiff(saveFileDialog.FileName)

    End Sub

    Public Sub HECRASImport()

    End Sub

    Public Sub ModelStyleEditor()
        Dim varForm As New AJEBfrmVisModelStyleEditor
        ' Opens modally on the default primary style, then refreshes only when AutoUpdate is on.
        varForm.Init(BELVETECVisSettings.DefaultPrimaryStyle)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(varForm)

        If BELVETECVisLocalMVSettings.AutoUpdate Then Refresh(False)

    End Sub

    Public Sub SightTable()


        Dim SightTableWindow As New AJEBfrmVisSightTable

        SightTableWindow.Init()
        Me.WindowState = FormWindowState.Normal

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(SightTableWindow)

        'update sight distance ribbon
        Try
            ' loading stays True while the ribbon combo is repopulated and its text is set, and it
            ' is reset to False on both the success and the failure path.
            loading = True

            Dim s As RibbonComboBox

            For i = 0 To Ribbon1.Tabs.Count - 1
                If Ribbon1.Tabs(i).Text = "Sight Distance" Then
                    s = Ribbon1.Tabs(i).Panels(0).Items(0)
                    AJEBsightTableManager.populateRibbonSightTableList(s)
                    ' The combo shows the table left current in the dialog; if there is none, the
                    ' text is left as the repopulation set it.
                    If SightTableWindow.curSightTable IsNot Nothing Then
                        s.TextBoxText = SightTableWindow.curSightTable.name
                    End If

                End If
            Next

            loading = False

        Catch ex As Exception
            loading = False
        End Try

        ' Sight distance is recalculated only when AutoUpdate is on.
        If BELVETECVisLocalMVSettings.AutoUpdate = True Then
            RefreshSightDistance()
        End If


    End Sub

End Class
