' Handles the Eyeshot viewport's background-work callbacks, the ribbon and status-bar toggle
' buttons, and the walk-mode camera. CAD files are read one at a time. Each finished ReadFileAsync
' has its materials set, is shifted into local coordinates and tagged as CAD, and is added to the
' document. The next item in the CAD manager's load list is then started, until the list runs out.
' Other work units are treated as exports: they finish HTML fix-ups, undo the LAS world-coordinate
' shift and may reload CAD. Walk mode, the jump timer and the camera events share
' cameraGroundElevation and the jumping flags to keep the camera at ground height.
Imports AJEBCore
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports CoordinateSystem
Imports devDept.Geometry
Imports System.Drawing.Imaging
Imports devDept.Eyeshot.Labels
Imports SharpAvi.Codecs
Imports SharpAvi.Output
Imports ardLibraries

Imports SharpAvi
Imports System.Xml.Serialization
Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

''' <summary>
''' Serializable pair of a numeric id and a free-text description.
''' </summary>
<Serializable()> _
Public Structure CustomData
    Public id As UInt32
    Public Description As String

    Public Sub New(ByVal id As UInt32, ByVal Description As String)
        Me.id = id
        Me.Description = Description
    End Sub
End Structure

''' <summary>
''' Holds a plan position, the name of the surface it refers to and a vertical offset from that
''' surface.
''' </summary>
Public Structure TreeCoords
    Public X As Double
    Public Y As Double
    Public SurfaceName As String
    Public VerticalOffset As Double
    Public Sub New(ByVal X As Double,
                   ByVal Y As Double,
                   ByVal SurfaceName As String,
                   ByVal VerticalOffset As Double)
        Me.X = X
        Me.Y = Y
        Me.SurfaceName = SurfaceName
        Me.VerticalOffset = VerticalOffset
    End Sub

End Structure

''' <summary>
''' Does nothing unless the animating flag is set, so repeated calls are harmless. The timer and the
''' Eyeshot animation are stopped before object positions are reset, and the reset positions are
''' then pushed back into the viewport.
''' </summary>
Public Sub stopAnimation()
    If animating Then
        animating = False
        animationTimer.Stop()
        eyeVisualisation.StopAnimation()
        AJEBclsVisObjects.turnOffAnimationObjects()
        BELVETECVisualisation.resetObjectPositions()
        AJEBclsVisObjects.UpdateObjectPositions(eyeVisualisation)

        ToolStripStatusLabel1.Text = "Animation Off."
        eyeshotAnimationMode = False
    End If
End Sub
''' <summary>
''' Runs after each background work unit. CAD reads are chained: each completion starts the next
''' read in loadList, so only one read runs at a time. Any other unit goes through the export
''' branch.
''' </summary>
Private Sub eyeVisualisation_WorkCompleted(sender As Object, e As devDept.WorkCompletedEventArgs) Handles eyeVisualisation.WorkCompleted
    ' completeExport drives the final refresh. cadLoadComplete together with cadLoadError decides
    ' whether "CAD import complete." is shown.
    Dim completeExport As Boolean = False
    Dim cadLoadComplete As Boolean = False
    Dim cadLoadError As Boolean = False

    ' Collects solids converted from Breps that carry a material. They are added to the viewport
    ' only after the reader's own entities.
    Dim cadImportBools As New List(Of Entity)

    If TypeOf e.WorkUnit Is devDept.Eyeshot.Translators.ReadFileAsync Then
        ' Starts True so that a read outside a CAD load (loadingCAD False) still regenerates and
        ' refreshes.
        Dim cadImportComplete As Boolean = True

        If BELVETECVisCADManager.loadingCAD Then
            Try
                Dim rf As devDept.Eyeshot.Translators.ReadFileAsync = e.WorkUnit

                ' DWG readers are cast to ReadDWG so their materials can be tagged with the "CAD"
                ' description before FillMaterials registers them with the viewport. Failures here
                ' are swallowed so the entities are still imported.
                If BELVETECVisCADManager.loadingCADFileIsDWG Then
                    Dim rf_dwg As devDept.Eyeshot.Translators.ReadDWG = rf
                    If rf_dwg.Materials IsNot Nothing Then
                        Try
                            Dim mat As devDept.Eyeshot.Material
                            For Each mat In rf_dwg.Materials
                                If mat IsNot Nothing Then
                                    mat.Description = "CAD"
                                End If
                            Next
                            rf_dwg.FillMaterials(eyeVisualisation)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                Dim ent As devDept.Eyeshot.Entities.Entity
                ' Each entity has its own Try, so one bad entity does not stop the rest of the
                ' file from loading.
                For Each ent In rf.Entities
                    Try
                        If ent IsNot Nothing Then

                            If ent.IsValid Then
                                Dim noMaterial As Boolean = False

                                Try
                                    '--MATERIAL

                                    If ent.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                                        ' The type is matched by exact name string, so subclasses
                                        ' of Mesh do not enter this branch. A known material group
                                        ' is applied through ApplyMaterial. Any other non-empty
                                        ' material name is applied with mapping type 1 and a 0.05
                                        ' scale.
                                        Dim mesh1 As devDept.Eyeshot.Entities.Mesh = ent

                                        If AJEBclsModelStyle.materialGroupExists(ent.MaterialName) Then
                                            BELVETECVisualisation.ApplyMaterial(mesh1, ent.MaterialName, False)
                                        Else
                                            If ent.MaterialName <> "" Then
                                                mesh1.ApplyMaterial(mesh1.MaterialName, CType(1, devDept.Geometry.textureMappingType), 0.05, 0.05)
                                            Else
                                                noMaterial = True
                                            End If
                                        End If
                                    End If

                                    ' Breps are regenerated and then converted to a Solid, which
                                    ' receives the same material handling, offset and CAD tag as
                                    ' the source entity.
                                    If ent.GetType.ToString = "devDept.Eyeshot.Entities.Brep" Then
                                        Try
                                            Dim b As devDept.Eyeshot.Entities.Brep = ent

                                            Dim rp As devDept.Eyeshot.RegenParams
                                            rp = New devDept.Eyeshot.RegenParams(0, Nothing)
                                            ent.Regen(rp)

                                            Dim s As Solid = b.ConvertToSolid(0, 0)
                                            s.MaterialName = ent.MaterialName

                                            If AJEBclsModelStyle.materialGroupExists(ent.MaterialName) Then
                                                BELVETECVisualisation.ApplyMaterial(s, ent.MaterialName, False)
                                            Else
                                                If ent.MaterialName <> "" Then
                                                    s.ApplyMaterial(ent.MaterialName, CType(1, devDept.Geometry.textureMappingType), 0.05, 0.05)
                                                Else
                                                    noMaterial = True
                                                End If
                                            End If

                                            ' Subtracts the viewer's X/Y offset to move geometry
                                            ' from world into local coordinates. For example, with
                                            ' XTransform 500000, a vertex at X=500123 lands at
                                            ' X=123.
                                            s.Translate(-BELVETECVisLocalMVSettings.XTransform, -BELVETECVisLocalMVSettings.YTransform, 0)
                                            s.EntityData = New MVSBase("", "", MVSType.Cad, "", "", "")
                                            ' Without a material the original Brep stays visible.
                                            ' Otherwise the Brep is hidden and the textured solid
                                            ' is shown in its place.
                                            If noMaterial Then
                                                ent.Visible = True
                                            Else
                                                ent.Visible = False
                                                cadImportBools.Add(s)
                                            End If

                                        Catch ex As Exception

                                        End Try
                                    End If

                                    ' Applies to every valid entity, including a Brep that was
                                    ' hidden above, so the hidden Brep is offset and tagged like
                                    ' everything else.
                                    ent.RegenMode = CType(1, devDept.Eyeshot.Entities.regenType)
                                    ent.Translate(-BELVETECVisLocalMVSettings.XTransform, -BELVETECVisLocalMVSettings.YTransform, 0)
                                    ent.EntityData = New MVSBase("", "", MVSType.Cad, "", "", "")
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
                ' Adds the processed reader entities to the document. The converted solids are
                ' appended afterwards.
                rf.AddTo(eyeVisualisation.Document)

                eyeVisualisation.Entities.AddRange(cadImportBools)

            Catch ex As Exception
                ' A failure anywhere in post-processing shows the message, but the code below
                ' still advances to the next file in the list.
                cadLoadError = True
                MessageBox.Show("Model Viewer was unable to compute the operation. Please save your drawing, restart the software And try again.", "Model Viewer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            End Try

            ' Example: with three files and loadIndex 0, the index moves to 1 and that file is
            ' started. At index 2, 2+1 >= 3, so the import is finished.
            If BELVETECVisCADManager.loadIndex + 1 >= BELVETECVisCADManager.loadList.Count Then
                cadImportComplete = True
            Else
                BELVETECVisCADManager.loadIndex += 1
                cadImportComplete = False
                Me.eyeVisualisation.StartWork(BELVETECVisCADManager.loadList.Item(BELVETECVisCADManager.loadIndex))
            End If
        End If

        ' Only at the end of the whole chain is loadingCAD cleared and the entity set regenerated
        ' once.
        If cadImportComplete Then
            If BELVETECVisCADManager.loadingCAD Then
                BELVETECVisCADManager.loadingCAD = False
                cadLoadComplete = True
            End If

            eyeVisualisation.Entities.Regen()
            completeExport = True
        End If
    Else
        ' Every work unit other than a file read is reported as a finished export.
        completeExport = True
        ToolStripStatusLabel1.Text = "Export complete."

        ' fixHTMLfilePath marks a pending HTML export to post-process. It is cleared afterwards so
        ' later exports do not repeat the fix.
        If fixHTMLfilePath <> "" Then
            BELVETECVisualisation.fixHTMLExport(fixHTMLfilePath)
        End If
        fixHTMLfilePath = ""

        ' A LAS export first moved every entity to world coordinates (translateEntitiesToOriginal): they go back.
        If TypeOf e.WorkUnit Is devDept.Eyeshot.Translators.WriteLAS Then
            ' Shifts each entity back by the same offset used on import, returning it to local
            ' coordinates after the LAS write.
            For Each curEntity As Entity In eyeVisualisation.Entities
                curEntity.Translate(-BELVETECVisLocalMVSettings.XTransform, -BELVETECVisLocalMVSettings.YTransform, 0)
            Next
        End If

        ' Reloads the CAD files when CAD data is marked as loaded in the viewer.
        If BELVETECVisCADManager.cadDataLoadedInMV Then
            loadCADFiles()
        End If
    End If

    ' The refresh runs only when an export finished or a CAD chain ended, not between files of a
    ' chain.
    If completeExport Then
        Refresh(False)
        If cadLoadComplete And cadLoadError = False Then
            ToolStripStatusLabel1.Text = "CAD import complete."
        End If
    End If
End Sub
''' <summary>
''' Appends the error to refreshLog with a short time stamp and shows the errors indicator, which
''' opens the log when clicked.
''' </summary>
Private Sub eyeVisualisation_WorkFailed(sender As Object, e As devDept.WorkFailedEventArgs) Handles eyeVisualisation.WorkFailed
    ToolStripStatusLabel1.Text = "Work failed."

    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ":  " & e.Error)
    tsErrorsFound.Visible = True

    MessageBox.Show("Model Viewer was unable to compute the operation. Please save your drawing, restart the software and try again.", "Model Viewer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
End Sub
''' <summary>
''' Switches between perspective and orthographic projection, reporting the new state on the status
''' bar.
''' </summary>
Private Sub btnCameraMode_Click(sender As Object, e As EventArgs) Handles btnCameraMode.Click
    If eyeVisualisation.ActiveViewport.Camera.ProjectionMode = devDept.Eyeshot.projectionType.Perspective Then
        eyeVisualisation.ActiveViewport.Camera.ProjectionMode = devDept.Eyeshot.projectionType.Orthographic
        ToolStripStatusLabel1.Text = "Orthographic mode ON."
    Else
        eyeVisualisation.ActiveViewport.Camera.ProjectionMode = devDept.Eyeshot.projectionType.Perspective
        ToolStripStatusLabel1.Text = "Orthographic mode OFF."
    End If
    eyeVisualisation.Refresh()
End Sub
Private Sub eyeVisualisation_KeyPress(sender As Object, e As KeyPressEventArgs) Handles eyeVisualisation.KeyPress
End Sub
''' <summary>
''' In walk navigation (mode 1), the camera height is reset to the ground whenever a camera move
''' begins.
''' </summary>
Private Sub eyeVisualisation_CameraMoveBegin(sender As Object, e As CameraMoveEventArgs) Handles eyeVisualisation.CameraMoveBegin
    If eyeVisualisation.Viewports(0).Navigation.Mode = CType(1, devDept.Eyeshot.Camera.navigationType) Then
        BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)
    End If
End Sub
''' <summary>
''' Toggles walk navigation. Entering walk mode sets navigation speeds, shows key help and sets
''' focal length 22. Leaving it restores action mode 2, standard navigation and focal length 50.
''' </summary>
Private Sub btnNavigationMode_Click(sender As Object, e As EventArgs) Handles btnNavigationMode.Click
    If eyeVisualisation.Viewports(0).Navigation.Mode = CType(0, devDept.Eyeshot.Camera.navigationType) Then

        Try
            ' Tooltips are suspended only if they were on. toolTipsOffTemp records this so leaving
            ' walk mode restores them.
            If BELVETECVisSettings.ShowTooltips Then
                toolTipsOffTemp = True
                BELVETECVisSettings.ShowTooltips = False
                tooltipTimer.Enabled = False
                CustomToolTip.GlobalForm.Visible = False
            End If
        Catch ex As Exception

        End Try

        eyeVisualisation.ActionMode = devDept.Eyeshot.actionType.None
        eyeVisualisation.Viewports(0).Navigation.Acceleration = 0.02
        eyeVisualisation.Viewports(0).Navigation.Speed = 0.1
        eyeVisualisation.Viewports(0).Navigation.RotationSpeed = 2

        eyeVisualisation.Viewports(0).Navigation.Mode = CType(1, devDept.Eyeshot.Camera.navigationType)

        ' Non-metric drawings scale acceleration and speed by 3.2, so speed 0.1 becomes 0.32.
        If zdat.myDefaults.isMetric = False Then
            eyeVisualisation.Viewports(0).Navigation.Acceleration = eyeVisualisation.Viewports(0).Navigation.Acceleration * 3.2
            eyeVisualisation.Viewports(0).Navigation.Speed = eyeVisualisation.Viewports(0).Navigation.Speed * 3.2
        End If

        Dim s As String = "Entering walk mode" + vbNewLine + vbNewLine
        s += "Press 'W' & 'S' to move forward and backwards" + vbNewLine
        s += "Press 'A' & 'D' to strafe left and right" + vbNewLine
        s += "Press 'Space Bar' to jump really high!" + vbNewLine
        s += "Hold down left mouse button for free look" + vbNewLine + vbNewLine
        s += "Elevations are interpolated from primary and base surfaces specified in 'Toggle Display'."
        Dim res As DialogResult = MessageBox.Show(s, "Walk Mode", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Runs after the help dialog closes and puts the camera at ground elevation.
        BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)
        eyeVisualisation.ActiveViewport.Camera.FocalLength = 22
        ToolStripStatusLabel1.Text = "Walk mode ON."
    Else

        ' Tooltips are turned back on only when walk mode itself turned them off.
        If toolTipsOffTemp Then
            toolTipsOffTemp = False
            tooltipTimer.Enabled = True
            BELVETECVisSettings.ShowTooltips = True
        End If

        eyeVisualisation.ActionMode = CType(2, devDept.Eyeshot.actionType)
        eyeVisualisation.Viewports(0).Navigation.Mode = CType(0, devDept.Eyeshot.Camera.navigationType)
        eyeVisualisation.ActiveViewport.Camera.FocalLength = 50
        ToolStripStatusLabel1.Text = "Walk mode OFF."
    End If
End Sub
Private Sub btnAnimate_MouseMove(sender As Object, e As MouseEventArgs) Handles btnAnimate.MouseMove
    ToolStripStatusLabel1.Text = "Play/pause animation."
End Sub
Private Sub btnCameraMode_MouseMove(sender As Object, e As MouseEventArgs) Handles btnCameraMode.MouseMove
    ToolStripStatusLabel1.Text = "Toggle on/off orthographical mode."
End Sub
Private Sub btnNavigationMode_MouseMove(sender As Object, e As MouseEventArgs) Handles btnNavigationMode.MouseMove
    ToolStripStatusLabel1.Text = "Toggle on/off walk mode."
End Sub
Private Sub tsErrorsFound_MouseMove(sender As Object, e As MouseEventArgs) Handles tsErrorsFound.MouseMove
    ToolStripStatusLabel1.Text = "Click to open log."
End Sub
Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
End Sub

''' <summary>
''' The guard keeps a second press from restarting a jump in progress. The start height is captured
''' so the peak can be measured from it.
''' </summary>
Private Sub initJump()
    If jumping = False Then
        jumpingUpDirection = True
        jumping = True
        jumpStartHeight = eyeVisualisation.ActiveViewport.Camera.Location.Z
        tmrJump.Enabled = True
        tmrJump.Start()
    End If
End Sub
''' <summary>
''' Each tick moves the camera 0.1 up until it is 20 above the start height, then 0.1 down. The
''' descent ends at cameraGroundElevation, not at the start height. For example, starting at ground
''' 10, about 200 ticks rise to 30 and about 200 ticks fall back to 10.
''' </summary>
Private Sub tmrJump_Tick(sender As Object, e As EventArgs) Handles tmrJump.Tick
    If jumping Then
        Dim newHeight As Double = eyeVisualisation.ActiveViewport.Camera.Location.Z
        If jumpingUpDirection Then
            newHeight += 0.1
            If newHeight >= (jumpStartHeight + 20) Then
                jumpingUpDirection = False
            End If
            eyeVisualisation.ActiveViewport.Camera.Location.Z = newHeight
        Else
            newHeight -= 0.1
            ' Snaps exactly to the ground so the last step cannot leave the camera below it.
            If newHeight <= cameraGroundElevation Then
                jumping = False
                tmrJump.Stop()
                tmrJump.Enabled = False
                eyeVisualisation.ActiveViewport.Camera.Location.Z = cameraGroundElevation
            Else
                eyeVisualisation.ActiveViewport.Camera.Location.Z = newHeight
            End If
        End If
        eyeVisualisation.Invalidate()
    End If
End Sub

''' <summary>
''' Keeps the walking camera on the ground after any camera change while in walk navigation.
''' </summary>
Private Sub eyeVisualisation_CameraChanged(sender As Object, e As CameraMoveEventArgs) Handles eyeVisualisation.CameraChanged
    If eyeVisualisation.Viewports(0).Navigation.Mode = CType(1, devDept.Eyeshot.Camera.navigationType) Then
        BELVETECVisualisation.updateCameraWalk(eyeVisualisation, cameraGroundElevation)
    End If
End Sub

Private Sub eyeVisualisation_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles eyeVisualisation.SelectionChanged
End Sub
''' <summary>
''' Clears the hint text when the pointer is over the status strip rather than a button.
''' </summary>
Private Sub StatusStrip1_MouseMove(sender As Object, e As MouseEventArgs) Handles StatusStrip1.MouseMove
    ToolStripStatusLabel1.Text = ""
End Sub

''' <summary>
''' Places a water drop at SelX/SelY. The primary surface is tried first and the base surface is the
''' fallback. A surface counts as missing when its name is empty or its elevation at the point is
''' below -1000. For example, a primary elevation of -9999 makes the base surface be tried. Errors
''' are swallowed.
''' </summary>
Private Sub addWaterDrop()
    Try
        Dim selectedPoint As New ardLibraries.AJEBGeom.point(SelX, SelY)

        Dim useSurface As Boolean = False

        Dim SurfaceName As String
        Dim elev As Double

        Dim useSurface2 As Boolean = False

        useSurface = True
        useSurface2 = True

        '----get surface

        SurfaceName = BELVETECVisLocalMVSettings.primarySurface.SurfaceName
        ' The elevation is rounded to two decimals via FormatNumber and converted back to Double.
        elev = FormatNumber(BELVETECUtilities.returnElevation(SurfaceName, SelX, SelY), 2)

        If SurfaceName = "" Or elev < -1000 Then
            useSurface = False
        End If

        If useSurface = False Then
            SurfaceName = BELVETECVisLocalMVSettings.baseSurface.SurfaceName
            elev = FormatNumber(BELVETECUtilities.returnElevation(SurfaceName, SelX, SelY), 2)

            If SurfaceName = "" Or elev < -1000 Then
                useSurface2 = False
            End If
        End If

        ' Stays True when the primary surface was usable, so the drop uses the primary surface. It
        ' is False only when both checks fail.
        If useSurface2 Then

            waterDropManager.createNewWaterDropMV(selectedPoint, SurfaceName, Nothing)

        End If
    Catch ex As Exception

    End Try

End Sub
Private Sub WaterDropToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WaterDropToolStripMenuItem.Click
    addWaterDrop()
End Sub
''' <summary>
''' The flipped transparency setting is written to RefreshFilePath and the material groups are
''' reloaded, so materials reflect it before the refresh.
''' </summary>
Private Sub btnTransparency_Click(sender As Object, e As EventArgs) Handles btnTransparency.Click
    If BELVETECVisLocalMVSettings.UseTransparency Then
        BELVETECVisLocalMVSettings.UseTransparency = False
        BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
    Else
        BELVETECVisLocalMVSettings.UseTransparency = True
        BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
    End If
    AJEBclsModelStyle.LoadMaterialGroups(BELVETECVisualisation.visform.eyeVisualisation)
    Refresh(False)
End Sub
Private Sub btnTransparency_MouseMove(sender As Object, e As MouseEventArgs) Handles btnTransparency.MouseMove
    ToolStripStatusLabel1.Text = "Toggle on/off transparency."
End Sub
''' <summary>
''' Flips fastRefresh, describes the cached behaviour in a dialog, then refreshes the scene.
''' </summary>
Private Sub btnFastRefresh_Click(sender As Object, e As EventArgs) Handles btnFastRefresh.Click
    If BELVETECVisLocalMVSettings.fastRefresh = True Then
        BELVETECVisLocalMVSettings.fastRefresh = False
        ToolStripStatusLabel1.Text = "Fast Refresh OFF."

        Dim s As String = "Fast Refresh mode is 'OFF'"
        Dim res As DialogResult = MessageBox.Show(s, "Fast Refresh", MessageBoxButtons.OK, MessageBoxIcon.Information)
    Else
        BELVETECVisLocalMVSettings.fastRefresh = True
        ToolStripStatusLabel1.Text = "Fast Refresh ON."

        Dim s As String = "Fast Refresh mode is 'ON'" + vbNewLine + vbNewLine
        s += "'Fast Refresh' will improve the performance when refreshing the scene by caching certain objects." + vbNewLine + vbNewLine
        s += "- Surface trimming of the 'base surface' will not be recalculated." + vbNewLine
        s += "- Line-marking will not be recalculated." + vbNewLine

        Dim res As DialogResult = MessageBox.Show(s, "Fast Refresh", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If

    Refresh(False)
End Sub
Private Sub btnFastRefresh_MouseMove(sender As Object, e As MouseEventArgs) Handles btnFastRefresh.MouseMove
    ToolStripStatusLabel1.Text = "Toggle on/off fast refresh."
End Sub
''' <summary>
''' A splitter distance of 0 collapses the ribbon pane. When the ribbon is shown, 132 is scaled for
''' the screen DPI.
''' </summary>
Private Sub btnToggleRibbon_Click(sender As Object, e As EventArgs) Handles btnToggleRibbon.Click
    If Ribbon1.Visible Then
        Ribbon1.Visible = False
        SplitContainer1.SplitterDistance = 0
        ToolStripStatusLabel1.Text = "Ribbon OFF."
    Else
        Ribbon1.Visible = True
        SplitContainer1.SplitterDistance = AJEBDPIScaling.ScaleValue(132)
        ToolStripStatusLabel1.Text = "Ribbon ON."
    End If
End Sub

Private Sub btnToggleRibbon_MouseMove(sender As Object, e As MouseEventArgs) Handles btnToggleRibbon.MouseMove
    ToolStripStatusLabel1.Text = "Toggle on/off ribbon display."
End Sub

Private Sub StatusStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) _
    Handles StatusStrip1.ItemClicked

End Sub

''' <summary>
''' Flips primary surface visibility and refreshes so the scene reflects it.
''' </summary>
Private Sub btnTogglePrimary_Click(sender As Object, e As EventArgs) Handles btnTogglePrimary.Click
    If BELVETECVisLocalMVSettings.primarySurface.Visible Then
        BELVETECVisLocalMVSettings.primarySurface.Visible = False
    Else
        BELVETECVisLocalMVSettings.primarySurface.Visible = True
    End If
    Refresh(False)
End Sub
Private Sub btnTogglePrimary_MouseMove(sender As Object, e As MouseEventArgs) Handles btnTogglePrimary.MouseMove
    ToolStripStatusLabel1.Text = "Toggle on/off primary design surface."
End Sub

''' <summary>
''' A running animation stops when the form loses focus, except while a video is recording, so
''' recording is not cut off.
''' </summary>
Private Sub AJEBfrmVisualisation_Deactivate(sender As Object, e As EventArgs) _
    Handles Me.Deactivate
    If animating = True And recordingVideo = False Then stopAnimation()
End Sub
''' <summary>
''' The viewer content is loaded on Shown only when FirstTimeLoad is set.
''' </summary>
Private Sub AJEBfrmVisualisation_Shown(sender As Object, e As EventArgs) _
    Handles Me.Shown
    If FirstTimeLoad Then
         LoadModelViewer(True)
    End If
End Sub

End Class
