''' <summary>
''' Builds a simplified and optionally extended copy of a chosen surface, or overwrites the
''' original. On load it fills the list with surface names that do not start with "MOD-". On build
''' it converts the selected surface to a katoSurface mesh and can thin its vertices by centroid
''' downsampling over a voxel size. It then shifts the points and boundary segments by the X and Y
''' transforms in modelViewer.dat, can offset the boundary outward, and passes both to
''' CreateLANTERIXSurface under a "MOD-" prefix or an empty one.
''' </summary>
Public Class AJEBfrmSimplifySurface
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub AJEBfrmSimplifySurface_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstSurfaces.Height = ardLibraries.AJEBDPIScaling.ScaleValue(287)
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)

        Dim list As New List(Of String)
        Call LANTERIXApi.Lists.returnSurfaceList(list, False)
        For Each txt As String In list
            ' Names of four characters or fewer are always listed, so a name that is exactly
            ' "MOD-" still appears; only longer names are checked for the prefix.
            If txt.Length > 4 Then
                If Mid(txt, 1, 4) <> "MOD-" Then
                    lstSurfaces.Items.Add(txt)
                End If
            Else
                lstSurfaces.Items.Add(txt)
            End If
        Next
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnBuild_Click(sender As Object, e As EventArgs) Handles btnBuild.Click
        ' The settings must be read before the XTransform and YTransform values are used below.
        Call BELVETECVisLocalMVSettings.read(ardLibraries.modPublics.zdat.filePaths.datafolder & "modelViewer.dat")
        Try
            ' With no selection, SelectedItem is Nothing and ToString raises an exception, which
            ' the outer Catch passes to debugPrintException.
            Dim selectedSurface As String = lstSurfaces.SelectedItem.ToString
            Dim surfaceIndex As Integer = ardLibraries.modPublics.zdat.mysurface.findSurface(selectedSurface)
            Dim pointList As New List(Of ardLibraries.BELVETECGeom.point)
            Dim segList As New List(Of ardLibraries.BELVETECGeom.segment)
            Dim segList2 As New List(Of ardLibraries.BELVETECGeom.segment)

            If selectedSurface <> "" Then
                Dim modsurf As katoSurface
                ' A Civil 3D surface and a LANTERIX surface need different converters to reach the
                ' same katoSurface form.
                If ardLibraries.modPublics.zdat.mysurface.iscivil3d(surfaceIndex) = True Then
                    modsurf = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(selectedSurface, False, False, False, True)
                Else
                    modsurf = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(selectedSurface, False, False, False, True)
                End If
                lblInfo.Text = "Original point count: " & modsurf.eyeShotMesh.Vertices.Count
                Dim cloud As New devDept.Eyeshot.Entities.PointCloud(modsurf.eyeShotMesh.Vertices)
                Dim fpCloud As New MyFastPointCloud(cloud.ConvertToFastPointCloud, Nothing)

                If chkSimplify.Checked = True Then 'Simplify mod

                    ' A failure in downsampling only replaces the label text, and the build goes
                    ' on with the unsimplified cloud.
                    Try
                        If txtVoxelSize.Text > 0 Then
                            fpCloud.CentroidDownsampling(txtVoxelSize.Text)
                        Else
                            lblInfo.Text = "Enter a voxel greater than 0."
                        End If
                    Catch ex As Exception
                        lblInfo.Text = "Error simplifying " & ex.Message
                    End Try
                End If

                Dim counter = 0
                ' PointArray holds flat x, y, z triples, so the loop runs once per point; with 9
                ' entries, UBound is 8 and j runs from 0 to (8 + 1) / 3 - 1 = 2, giving three
                ' points.
                For j = 0 To (UBound(fpCloud.PointArray) + 1) / 3 - 1
                    ' Only X and Y are shifted by the transforms, and Z is kept as it is.
                    pointList.Add(New ardLibraries.BELVETECGeom.point(fpCloud.PointArray(counter) + BELVETECVisLocalMVSettings.XTransform,
                                                    fpCloud.PointArray(counter + 1) + BELVETECVisLocalMVSettings.YTransform,
                                                    fpCloud.PointArray(counter + 2)))
                    counter += 3
                Next
                lblInfo.Text &= vbCrLf & "New point count: " & pointList.Count

                'transform boundary
                modsurf.updateSurfaceBoundary()
                For Each seg In modsurf.boundarySegments
                    Dim p0 As New ardLibraries.BELVETECGeom.point(seg.P0.X + BELVETECVisLocalMVSettings.XTransform, seg.P0.Y + BELVETECVisLocalMVSettings.YTransform, seg.P0.Z)
                    Dim p1 As New ardLibraries.BELVETECGeom.point(seg.P1.X + BELVETECVisLocalMVSettings.XTransform, seg.P1.Y + BELVETECVisLocalMVSettings.YTransform, seg.P1.Z)
                    segList.Add(New ardLibraries.BELVETECGeom.segment(p0, p1))
                Next

                'if included, need to offset the boundary
                If chkExtend.Checked = True Then
                    ' The offset result goes into segList2 and is then copied back, so segList
                    ' holds the final boundary either way.
                    Call BELVETECSurfaceUtilities.returnOffsetSegments(segList, segList2, txtOffset.Text, True)
                    segList.Clear()
                    For Each seg In segList2
                        segList.Add(seg)
                    Next
                    lblInfo.Text &= vbCrLf & "Surface extended by : " & txtOffset.Text
                End If

                Dim surfaceName As String = selectedSurface
                Dim prefix As String = "MOD-"

                ' The prefix stays "MOD-" unless the surface is not from Civil 3D and the user
                ' answers Yes, in which case an empty prefix writes over the existing surface.
                If chkModifySpecified.Checked = True Then
                    surfaceIndex = ardLibraries.modPublics.zdat.mysurface.findSurface(surfaceName)
                    'Need to evaluate if the surface is a civil3d surface. If it is then we cannot modify
                    If ardLibraries.modPublics.zdat.mysurface.iscivil3d(surfaceIndex) = True Then
                        MessageBox.Show("Cannot modify a Civil3D surface. MOD-" & surfaceName & " will be created.",
                                        "Modify Surface", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else 'If user selects "Yes", we will modify the surface, otherwise we will add the "MOD-" extension
                        Dim response As Integer
                        response = MessageBox.Show("Warning: Are you sure you want to modify " & surfaceName &
                                                   "? Modifications to an existing surface can not be undone.",
                                                   "Modify Surface", MessageBoxButtons.YesNo)

                        If response = vbYes Then
                            prefix = ""
                        End If
                    End If
                End If
                ' This status is written before creation and is replaced below if the offset left
                ' no boundary.
                If prefix = "" Then
                    lblInfo.Text &= vbCrLf & surfaceName & " modified."
                Else
                    lblInfo.Text &= vbCrLf & "MOD-" & surfaceName & " created."
                End If
                'check if a boundary creation error (i.e., when offsetting)
                If segList.Count = 0 And chkExtend.Checked = True Then
                    lblInfo.Text = "Unable to offset boundary in order to extend the surface."
                Else
                    Dim interpolatedPoints As Boolean
                    Call LANTERIXApi.Utilities.CreateLANTERIXSurface(prefix, surfaceName, pointList, True, False, interpolatedPoints, "Standard", segList, Nothing, Nothing)
                End If

            End If
        Catch ex As Exception
            ardLibraries.modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub
    Private Sub cmdARDHelpSystem_Click(sender As Object, e As EventArgs) Handles cmdARDHelpSystem.Click
        Call BELVETECUtilities.runFormVideoLink("Modify Surface Form")
    End Sub
End Class
