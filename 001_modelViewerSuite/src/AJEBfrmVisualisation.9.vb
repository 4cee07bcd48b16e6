' Handles part of the visualisation form: bringing DWG/DXF drawings into the CAD manager, saving
' screenshots, exporting the model through Eyeshot writers, keyboard and mouse shortcuts for the
' viewer, and teardown when the form closes. An imported drawing is added to
' BELVETECVisCADManager.cadList, which is written out and then reloaded into eyeVisualisation.
' Screenshot hides the viewport overlays and the status strip, renders a bitmap at a scale the
' user enters, saves it, and turns the overlays back on. The exports pick a writer from the save
' dialog's FilterIndex and pass it to StartWork. Closing checks the animation and computing state
' before shutdown clears the shared manager lists and may rebuild models.
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.Internal
Imports modelViewerSuite.my
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports ardLibraries
Imports devDept.Geometry
Imports devDept.Graphics
Imports Accord.MachineLearning
Imports Accord.Math
Imports NetTopologySuite.Operation.Overlay
Imports ardLibraries.modPublics
Imports System.Data.SqlTypes
Imports System.Data.Common
Imports modelViewerSuite.My.Resources
Imports System.Data
Imports devDept.Serialization
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports System.Threading

Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    Public Sub importCAD()

        Dim importCADDialog As New OpenFileDialog

        ' The filter has three entries, but FilterIndex is never read afterwards, so a DWG or a
        ' DXF goes down the same path.
        importCADDialog.Filter = "CAD drawings (*.dwg)|*.dwg|Drawing Exchange Format (*.dxf)|*.dxf|All compatible file types (*.*)|*.dwg;*.dxf"
        importCADDialog.Multiselect = False
        importCADDialog.AddExtension = True
        importCADDialog.CheckFileExists = True
        importCADDialog.CheckPathExists = True

        If importCADDialog.ShowDialog = DialogResult.OK Then

            ' The file object is built before the duplicate check, so it is created even when its
            ' path is already registered; only a new path is added to cadList.
            Dim cadfile As New BELVETECVisCADFile(importCADDialog.FileName, True)

            If BELVETECVisCADManager.cadFileNameExists(importCADDialog.FileName) = False Then
                BELVETECVisCADManager.cadList.Add(cadfile)
            End If

            ' The write and reload run on every OK, including when the name was already in the
            ' list, so picking a file again still saves the list and reloads it into the viewer.
            BELVETECVisCADManager.write()

            BELVETECVisCADManager.load(eyeVisualisation)

        End If

    End Sub

    Public Sub rbnRefresh()

        ' Uses the same Refresh(False) call that runs after extrusions, after a blocking export
        ' and on Ctrl+R.
        Refresh(False)

    End Sub

    ''' <summary>
    ''' Returns a copy of the screen pixels where the control sits, not what the control paints
    ''' itself, so any window overlapping it ends up in the image. The caller owns the returned
    ''' bitmap and must dispose it.
    ''' </summary>
    Private Function getBitmap(pCtrl As System.Windows.Forms.Control) As Bitmap

        'Create new bitmap & graphics object
        Dim bm As New Bitmap(pCtrl.Width, pCtrl.Height)
        Dim gr As Graphics = Graphics.FromImage(bm)

        'Get screen point of control
        Dim screenPoint As System.Drawing.Point = pCtrl.Parent.PointToScreen(pCtrl.Location)
        ' Location is relative to the parent's client area, so it is converted through the parent:
        ' a control at (10,20) in a parent whose client origin is at screen (100,200) is copied
        ' from screen (110,220).
        gr.CopyFromScreen(screenPoint, System.Drawing.Point.Empty, bm.Size)

        gr.Dispose()

        Return bm

    End Function

    Sub planarSightCheck()

        ' The exaggeration must be exactly 1; a value such as 1.5 only shows the message and opens
        ' nothing.
        If BELVETECVisLocalMVSettings.Exaggeration <> 1 Then
            Dim s As String
            s = MsgBox("Sight distance analysis must be calculated at a vertical exaggeration of '1'.", MsgBoxStyle.Information, "Sight Distance")
        Else
            Dim frm As New modelViewerSuite.AJEBfrmVisPlanarSightCheck
            ' The dialog is modeless, so this method returns at once and the check runs alongside
            ' the viewer.
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm)
        End If

    End Sub

    Sub polylineExtrude()

        Dim frm As New AJEBfrmVisExtrusions
        ' The dialog is modal, so the refresh below only runs after the extrusion dialog has
        ' closed.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)

        Refresh(False)

    End Sub

    Public Sub Screenshot()

        Dim watermark As Boolean = False
        Dim watermarkFile As String

        ' The axis icon, toolbar, view cube and status strip are hidden first so they stay out of
        ' the rendered image. Both the non-numeric exit and the normal end turn them back on.
        Try

            eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = False
            eyeVisualisation.ActiveViewport.ToolBar.Visible = False
            eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = False
            StatusStrip1.Visible = False
            eyeVisualisation.Update()
            eyeVisualisation.Refresh()

            Try

                ' The watermark settings come from VideoSettings.xml in the common folder. Any
                ' read failure is swallowed and leaves watermark False, so the image is saved
                ' without a watermark.
                Dim sfi As String = zdat.filePaths.commonFolder & "Visualisation\VideoSettings.xml"

                Dim addWatermark As Boolean = XMLHelper.Read_XML_Value(sfi, "/Settings", "AddWaterMark")
                watermarkFile = XMLHelper.Read_XML_Value(sfi, "/Settings", "WaterMarkFile")
                ' The transparency is stored on BELVETECVisAVI, where DrawWatermark reads it
                ' later.
                BELVETECVisAVI.WaterMarkTransparency = XMLHelper.Read_XML_Value(sfi, "/Settings", "WaterMarkTransparency")

                ' The prompt only appears when AddWaterMark is true and a non-empty WaterMarkFile
                ' is set.
                If addWatermark And watermarkFile <> "" Then
                    Select Case MsgBox("Would you like to apply your watermark to the image?", MsgBoxStyle.YesNo Or MsgBoxStyle.ApplicationModal Or MsgBoxStyle.DefaultButton1, "Screenshot")
                        Case MsgBoxResult.Yes
                            watermark = True
                        Case MsgBoxResult.No
                            watermark = False
                    End Select

                End If

            Catch ex As Exception

            End Try

            Threading.Thread.Sleep(1000)

            Dim scalefactor As String = InputBox("Enter scale factor (the higher the value, the better quality image): ", "Image Quality", "1")

            Dim bmp As Bitmap

            ' Text that IsNumeric rejects restores the overlays and leaves without rendering. CInt
            ' rounds numeric text to the nearest integer with banker's rounding: "2.6" renders at
            ' 3 and "2.5" at 2.
            If IsNumeric(scalefactor) Then
                bmp = eyeVisualisation.RenderToBitmap(CInt(scalefactor))
            Else
                eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = True
                eyeVisualisation.ActiveViewport.ToolBar.Visible = True
                eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = True
                StatusStrip1.Visible = True
                Exit Sub
            End If

            Threading.Thread.Sleep(1000)

            Dim filedlg As SaveFileDialog
            ' Reuses the designer's SaveFileDialog1, so the last folder and file name carry over
            ' between screenshots. The filter is set again on each call.
            filedlg = SaveFileDialog1
            filedlg.Filter = "BMP Files (*.bmp*)|*.bmp"
            If filedlg.ShowDialog() = DialogResult.OK Then

                If watermark Then
                    Dim logoImage As Bitmap = Bitmap.FromFile(watermarkFile, True)
                    ' Puts the logo at the bottom-right corner with a 5 pixel margin: a 1920x1080
                    ' render with a 200x100 logo puts it at (1715, 975).
                    BELVETECVisAVI.DrawWatermark(logoImage, bmp, bmp.Width - logoImage.Width - 5, bmp.Height - logoImage.Height - 5)

                End If

                ' The image is always encoded as BMP, whatever extension is typed.
                bmp.Save(filedlg.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
            Else
                'If file name was not saved -> no bmp file has been saved
            End If

            eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = True
            eyeVisualisation.ActiveViewport.ToolBar.Visible = True
            eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = True
            StatusStrip1.Visible = True
            eyeVisualisation.Update()
            eyeVisualisation.Refresh()

            Try

                ' Opens the saved file through the shell in its associated application. Any
                ' exception from Process.Start is ignored.
                Dim myProcess As New ProcessStartInfo()
                myProcess.FileName = filedlg.FileName
                myProcess.UseShellExecute = True
                Diagnostics.Process.Start(myProcess)

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Sub

    Public Sub OutputModel()

        Dim filedlg As New SaveFileDialog

        ' FilterIndex is 1-based, so the order of entries here decides the cases below: 1 OBJ, 2
        ' STL, 3 LAS, 4 WebGL, 5 PDF, 6 DWG and 7 DXF (one writer), 8 mvr.
        Dim list As String = "WaveFront OBJ (.obj)|.obj|Stereolithography (.stl)|.stl|Laser LAS (.las)|.las|WebGL (.html)|.html|3D PDF (.pdf)|.pdf|CAD drawing (.dwg)|.dwg|Drawing Exchange Format (.dxf)|.dxf|Model Review (.mvr)|.mvr"
        Dim htmlExport As Boolean = False

        filedlg.Filter = list
        filedlg.AddExtension = True

        If filedlg.ShowDialog = DialogResult.OK Then

            Dim writer As WriteFileAsync = Nothing

            Select Case filedlg.FilterIndex

                Case 1

                    Dim paramsWithMaterials As New WriteParamsWithMaterials(eyeVisualisation, False, False)
                    writer = New WriteOBJ(paramsWithMaterials, filedlg.FileName)

                Case 2

                    Dim params As New WriteParams(eyeVisualisation, False, False)
                    writer = New WriteSTL(params, filedlg.FileName, False)

                Case 3

                    Dim params As WriteParams = Nothing
                    ' Only the first FastPointCloud in the entity list is written; FirstOrDefault
                    ' gives Nothing when the scene has none.
                    writer = New WriteLAS(eyeVisualisation.Entities.Where(Function(x As Entity) TypeOf x Is FastPointCloud).FirstOrDefault, filedlg.FileName)

                    ' Entities are moved back to their original coordinates after the writer is
                    ' built but before StartWork runs it.
                    BELVETECVisualisation.translateEntitiesToOriginal(eyeVisualisation)

                Case 4

                    Dim paramsWithMaterials2 As New WriteParamsWithMaterials(eyeVisualisation, False, False)
                    ' htmlExport marks the output for the HTML post-fix, which takes the saved
                    ' file name.
                    writer = New WriteWebGL(paramsWithMaterials2, eyeVisualisation.DefaultMaterial, filedlg.FileName, Nothing, Nothing)
                    htmlExport = True

                Case 5

                    ' The PDF is written in metres; the DWG/DXF writer below uses millimetres with
                    ' a scale of 1.0.
                    writer = New Write3DPDF(New Write3DPdfParams(eyeVisualisation.Entities, eyeVisualisation.Layers, eyeVisualisation.Blocks, eyeVisualisation.Materials, Nothing, Nothing, linearUnitsType.Meters, False, Nothing), filedlg.FileName)

                Case 6, 7

                    writer = New WriteAutodesk(New WriteAutodeskParams(eyeVisualisation.Entities, eyeVisualisation.Layers, eyeVisualisation.Blocks, eyeVisualisation.Materials, Nothing, Nothing, linearUnitsType.Millimeters, False, Nothing, False, 1.0, Nothing), filedlg.FileName)

                    BELVETECVisualisation.translateEntitiesToOriginal(eyeVisualisation)

                Case 8

                    Dim surfaces As New List(Of VisSurface)
                    surfaces = BELVETECVisToggleDisplay.loadDataSurfaceContours()
                    ' An mvr export is refused while any surface contours are loaded, and the
                    ' method exits before a writer exists.
                    If surfaces.Count > 0 Then
                        MessageBox.Show("The display of contours is currently not supported in the MVS file. Please turn off contours before exporting again.", "MVS Export")
                        Exit Sub
                    End If

                    ' Serialises the whole document, geometry with tessellation and
                    ' length-prefixed, through MVSFileSerializer, with a thumbnail and purge
                    ' turned on.
                    Dim mvsParms As New WriteFileParams(eyeVisualisation.Document, contentType.GeometryAndTessellation, serializationType.WithLengthPrefix, False, True, False)
                    mvsParms.SaveThumbnail = True
                    mvsParms.Purge = True
                    writer = New WriteFile(mvsParms, filedlg.FileName, New MVSFileSerializer)

            End Select

            ' blockingMode is False here, so the export goes through the StartWork branch.
            Dim blockingMode As Boolean = False

            If blockingMode Then
                BELVETECVisualisation.visform.UpdateStatusBar(75, "Exporting model...")
                ' In the synchronous path DoWork finishes before the HTML fix. The entity list is
                ' cleared afterwards, so the CAD files are reloaded and the view refreshed.
                eyeVisualisation.DoWork(writer)
                If htmlExport Then
                    BELVETECVisualisation.fixHTMLExport(filedlg.FileName)
                End If
                eyeVisualisation.Entities.Clear()
                If BELVETECVisCADManager.cadDataLoadedInMV Then
                    loadCADFiles()
                End If
                BELVETECVisualisation.visform.eyeVisualisation.myProgr.Visible = False
                Refresh(False)

            Else

                If htmlExport Then
                    ' StartWork returns before the writer finishes, so the target path is kept on
                    ' the form in fixHTMLfilePath rather than fixed here.
                    fixHTMLfilePath = filedlg.FileName
                End If
                eyeVisualisation.StartWork(writer)

            End If

        End If

    End Sub

    Private Sub eyeVisualisation_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles eyeVisualisation.KeyDown

        If Not BELVETECTimers.driveTimer Is Nothing Then

            ' Drive mode works only while driveTimer exists and is enabled. Every ribbon tab whose
            ' Value is "Drive" is edited, by position, in its first panel: D and A add or subtract
            ' 0.1 on item 4, and W and S add or subtract 1 on item 2.
            If BELVETECTimers.driveTimer.Enabled = True Then  'we are in drive mode

                Dim keep As Integer
                Dim count As Integer

                'determine if tab index
                For Each tb As RibbonTab In Ribbon1.Tabs

                    If tb.Value = "Drive" Then

                        keep = count

                        If e.KeyCode = Keys.D Then

                            'increase horizontal distance
                            Dim drx As RibbonTextBox = Ribbon1.Tabs(count).Panels(0).Items(4)
                            Dim xdis As Double = drx.TextBoxText

                            Dim dsx As RibbonTextBox = Ribbon1.Tabs(count).Panels(0).Items(6)
                            Dim xdss As Double = dsx.TextBoxText

                            xdis = xdis + 0.1

                            drx.TextBoxText = xdis
                            ' Item 6 gets the new value of item 4, not an adjusted copy of its
                            ' own. For example, item 4 at "1.2" followed by D writes 1.3 into
                            ' both.
                            dsx.TextBoxText = xdis

                        End If

                        If e.KeyCode = Keys.A Then

                            'decrease horizontal distance
                            Dim drx As RibbonTextBox = Ribbon1.Tabs(count).Panels(0).Items(4)
                            Dim xdis As Double = drx.TextBoxText


                            Dim dsx As RibbonTextBox = Ribbon1.Tabs(count).Panels(0).Items(6)
                            Dim xdss As Double = dsx.TextBoxText

                            xdis = xdis - 0.1

                            drx.TextBoxText = xdis
                            dsx.TextBoxText = xdis

                        End If

                        If e.KeyCode = Keys.W Then
                            Dim dry As RibbonTextBox = Ribbon1.Tabs(count).Panels(0).Items(2)
                            Dim ydis As Double = dry.TextBoxText
                            ydis = ydis + 1
                            dry.TextBoxText = ydis
                        End If

                        If e.KeyCode = Keys.S Then
                            Dim dry As RibbonTextBox = Ribbon1.Tabs(count).Panels(0).Items(2)
                            Dim ydis As Double = dry.TextBoxText
                            ydis = ydis - 1
                            dry.TextBoxText = ydis
                        End If

                    End If

                    ' For Each gives no index, so count must go up for every tab, matched or not,
                    ' to keep Tabs(count) pointing at the current tab.
                    count = count + 1

                Next


            End If

        End If


        ' Modifiers must equal Control exactly, so Ctrl+Shift+H does not match. Hiding the ribbon
        ' collapses the splitter to 0, and showing it sets the splitter back to 132.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.H Then

            ' Catches Ctrl+H
            If Ribbon1.Visible Then
                Ribbon1.Visible = False
                Me.SplitContainer1.SplitterDistance = 0
                Me.ToolStripStatusLabel1.Text = "Ribbon OFF."
            Else
                Ribbon1.Visible = True
                Me.SplitContainer1.SplitterDistance = 132
                Me.ToolStripStatusLabel1.Text = "Ribbon ON."
            End If

        End If

        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.F Then

            ' Catches Ctrl+F
            If BELVETECVisLocalMVSettings.fastRefresh Then
                ' fastRefresh is a shared setting; the status label is the only feedback for the
                ' toggle.
                BELVETECVisLocalMVSettings.fastRefresh = False
                Me.ToolStripStatusLabel1.Text = "Fast Refresh OFF."
            Else
                BELVETECVisLocalMVSettings.fastRefresh = True
                Me.ToolStripStatusLabel1.Text = "Fast Refresh ON."
            End If

        End If

        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.T Then

            ' Catches Ctrl+T
            If BELVETECVisSettings.ShowTooltips Then
                BELVETECVisSettings.ShowTooltips = False
                Me.ToolStripStatusLabel1.Text = "Tooltips turned OFF."
            Else
                BELVETECVisSettings.ShowTooltips = True
                Me.ToolStripStatusLabel1.Text = "Tooltips turned ON."
            End If

        End If

        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.C Then

            ' Catches Ctrl+C
            CopyBlock()

        End If

        If e.KeyCode = Keys.Delete Then

            ' Delete has no modifier check, so Shift+Delete or Ctrl+Delete also deletes the block.
            DeleteBlock()

        End If

        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.R Then

            ' Catches Ctrl+R
            Refresh(False)

        End If

        'determine if spacebar was pressed
        If e.KeyCode = Keys.Space And eyeVisualisation.Viewports(0).Navigation.Mode = Camera.navigationType.WalkThrough Then

            ' Space only starts a jump when the first viewport is in walk-through navigation.
            initJump()

        End If

        ' While a jump is in progress, the walk keys skip updateCameraWalk. These keys are also
        ' read by the drive-mode block above, and the two blocks act independently on the same key
        ' press.
        If jumping = False Then

            'determine if W was pressed
            If e.KeyCode = Keys.W And eyeVisualisation.Viewports(0).Navigation.Mode = Camera.navigationType.WalkThrough Then

                BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)

            End If

            'determine if S was pressed
            If e.KeyCode = Keys.S And eyeVisualisation.Viewports(0).Navigation.Mode = Camera.navigationType.WalkThrough Then

                BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)

            End If

            'determine if A was pressed
            If e.KeyCode = Keys.A And eyeVisualisation.Viewports(0).Navigation.Mode = Camera.navigationType.WalkThrough Then

                BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)

            End If

            'determine if D was pressed
            If e.KeyCode = Keys.D And eyeVisualisation.Viewports(0).Navigation.Mode = Camera.navigationType.WalkThrough Then

                BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)

            End If

        End If

        'determine if escape was pressed
        If e.KeyCode = Keys.Escape Then

            ' Escape returns the viewer to pick-selection mode, cancels any object manipulation,
            ' and clears the selection flags shared with object and tree editing.
            eyeVisualisation.ActionMode = actionType.SelectVisibleByPick
            eyeVisualisation.ObjectManipulator.Cancel()

            AJEBclsVisObjects.ObjectSelectEdit = False
            AJEBclsVisTrees.TreeSelected = False
            SelectingObject = False
            BELVETECUtilities.UnselectAll(eyeVisualisation)
            BELVETECVisPointCloud.Unselect(eyeVisualisation)
            ToolStripStatusLabel1.Text = ""

        End If

    End Sub

    Private Sub eyeVisualisation_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles eyeVisualisation.MouseDoubleClick

        ' EditObject runs only when ObjectSelectEditBTN was set beforehand. Both flags are reset,
        ' so the next double-click does nothing until the flag is set again.
        If e.Button = Windows.Forms.MouseButtons.Left And AJEBclsVisObjects.ObjectSelectEditBTN = True Then
            EditObject()
            AJEBclsVisObjects.ObjectSelectEdit = False
            AJEBclsVisObjects.ObjectSelectEditBTN = False
        End If

    End Sub

    Public Sub shutdown()

        formIsClosing = True

        ' These shared lists are cleared on every shutdown, whether or not a rebuild follows.
        AJEBsightTableManager.sightTables.Clear()
        BELVETECVisLinemarking.laneLines.Clear()
        BELVETECVisLinemarking.LineMarkingRanges.Clear()
        BELVETECVisMarkingOverrideManager.markingOverridesList.Clear()
        BELVETECVisObjectGroupManager.objectGroups.Clear()
        AJEBclsVisObjects.blockLibrary.Clear()

        If sectionDesignDataFormOpened = True Then

            'Showing section properties information
            If LANTERIXApi.Utilities.isModelsRequireRebuild() Then
                Try
                    Ribbon1.Enabled = False
                    eyeVisualisation.Enabled = False
                    Me.Enabled = False
                    System.Windows.Forms.Application.DoEvents()
                    LANTERIXApi.Utilities.rebuildModels(True, True)
                Catch ex As Exception
                End Try

            Else
                'nothing to rebuild
            End If

        End If

        ' Runs on every path through shutdown, after any rebuild.
        LANTERIXApi.OpenLANTERIXCommand.shutDownModelViewer()

    End Sub

    Private Sub AJEBfrmVisualisation_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Dim s As String

        If animating Then
            s = MsgBox("Please stop animation before closing Model Viewer.", MsgBoxStyle.Information, "Model Viewer")
            e.Cancel = True
        End If

        ' While the status is "Computing", closing is cancelled and shutdown is skipped.
        If BELVETECVisLocalMVSettings.status = "Computing" Then
            s = MsgBox("Model Viewer is still processing. Please close Model Viewer after Refresh is completed.", MsgBoxStyle.Information, "Model Viewer")
            e.Cancel = True
        Else
            shutdown()

        End If

    End Sub

    Sub exportPointCloud()

        Dim filedlg As New SaveFileDialog

        Dim list As String = "Laser LAS (*.las)|*.las"

        filedlg.Filter = list
        filedlg.Title = "Export Point Cloud"
        filedlg.AddExtension = True

        If filedlg.ShowDialog = DialogResult.OK Then

            Dim writer As WriteFileAsync = Nothing

            Dim params As WriteParams = Nothing

            ' Same as the LAS case in OutputModel: only the first FastPointCloud is written, and
            ' entities are translated back to their original coordinates before the writer starts.
            writer = New WriteLAS(eyeVisualisation.Entities.Where(Function(x As Entity) TypeOf x Is FastPointCloud).FirstOrDefault, filedlg.FileName)
            BELVETECVisualisation.translateEntitiesToOriginal(eyeVisualisation)
            eyeVisualisation.StartWork(writer)

        End If

    End Sub


End Class
