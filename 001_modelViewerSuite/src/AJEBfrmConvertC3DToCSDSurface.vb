' Lists the drawing's Civil 3D surfaces in a checkable grid and, on Convert, rebuilds each checked
' one as a new surface whose name gets a "CSD-" prefix. Loading fills the grid. The convert
' handler reads offset settings, converts each surface to a mesh and passes its triangles as a
' flat point list to the surface creator. The form closes after conversion whether or not it
' succeeded.
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports System.Windows.Forms
Public Class AJEBfrmConvertC3DToCSDSurface
    Private Sub AJEBfrmConvertC3DToCSDSurface_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)

        ' The surface list is rebuilt first so findSurface below can resolve each name to an index
        ' for the Civil 3D test.
        zDat.mySurface.makeSUrfaceList()

        Dim surfaces As New List(Of String)
        LANTERIXApi.Lists.returnSurfaceList(surfaces, False)
        For Each s As String In surfaces
            Dim nsh As Integer = zDat.mySurface.findSurface(s)
            If zDat.mySurface.isCivil3D(nsh) Then
                ' A placeholder row is added and its cells are overwritten at once, so every
                ' listed surface starts checked.
                dgvSurfaceList.Rows.Add("Blank")
                With dgvSurfaceList.Rows(dgvSurfaceList.RowCount - 1)
                    .Cells(0).Value = True
                    .Cells(1).Value = s
                End With
            End If
        Next
    End Sub

    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click
        Try
            ' The X and Y offsets read here shift every vertex below, while Z is left unchanged.
            BELVETECVisLocalMVSettings.read(zDat.filePaths.datafolder & "modelViewer.dat")

            For Each r As DataGridViewRow In dgvSurfaceList.Rows
                If r.Cells(0).Value = True Then
                    Dim mySurface As katoSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(r.Cells(1).Value, False, False, False, True)
                    Dim p As New List(Of point)
                    If mySurface.eyeShotMesh IsNot Nothing Then
                        ' Each triangle adds three consecutive points, with shared vertices
                        ' repeated, so a mesh of 10 triangles yields 30 points.
                        For Each t In mySurface.eyeShotMesh.Triangles
                            Dim p1 As devDept.Geometry.Point3D = mySurface.eyeShotMesh.Vertices(t.V1)
                            Dim p2 As devDept.Geometry.Point3D = mySurface.eyeShotMesh.Vertices(t.V2)
                            Dim p3 As devDept.Geometry.Point3D = mySurface.eyeShotMesh.Vertices(t.V3)
                            p.Add(New point(p1.X + BELVETECVisLocalMVSettings.XTransform, p1.Y + BELVETECVisLocalMVSettings.YTransform, p1.Z))
                            p.Add(New point(p2.X + BELVETECVisLocalMVSettings.XTransform, p2.Y + BELVETECVisLocalMVSettings.YTransform, p2.Z))
                            p.Add(New point(p3.X + BELVETECVisLocalMVSettings.XTransform, p3.Y + BELVETECVisLocalMVSettings.YTransform, p3.Z))
                        Next
                        Dim failFlag As Boolean
                        LANTERIXApi.Utilities.CreateLANTERIXSurface("CSD-", CStr(r.Cells(1).Value), p, False, False, failFlag, "Standard", Nothing, Nothing, Nothing)
                    End If
                End If
            Next
        Catch ex As Exception
            debugPrintException(ex)
        End Try

        Me.Close()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnVideoLink_Click(sender As Object, e As EventArgs) Handles btnVideoLink.Click
        BELVETECUtilities.runFormVideoLink("C3D to CSD Surface")

    End Sub
End Class
