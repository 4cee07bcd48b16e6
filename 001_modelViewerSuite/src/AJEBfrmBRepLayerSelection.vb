''' <summary>
''' Shows each BRep layer as a grid row with a visibility checkbox, and applies the grid's
''' visibility to the visualisation viewport. Loading fills the grid from the manager's layers; the
''' update and on/off buttons all end in UpdateDisplay, which looks up viewport layers by a key
''' built from the grid and then passes the grid back to the manager.
''' </summary>
Public Class AJEBfrmBRepLayerSelection

    Private Sub AJEBfrmBRepLayerSelection_Load(sender As Object, e As EventArgs) Handles Me.Load
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        For Each k In AJEBBRepManager.BRepDisplay.BRepLayers
            ' Adds a placeholder row and then overwrites its cells, so the column order must stay
            ' fixed: checkbox, then the four key parts.
            dgvBRepLayers.Rows.Add("Blank")
            With dgvBRepLayers.Rows(dgvBRepLayers.RowCount - 1)
                .Cells(0).Value = k.Value.Displayed
                .Cells(1).Value = k.Value.StringName
                .Cells(2).Value = k.Value.Section
                .Cells(3).Value = k.Value.LayerIndex
                .Cells(4).Value = k.Value.MaterialName
            End With
        Next
    End Sub

    Private Sub UpdateDisplay()
        Try
            If BELVETECVisualisation.visform Is Nothing = False Then
                For Each r As DataGridViewRow In dgvBRepLayers.Rows
                    ' For example, name A, section B, index 3 and material M give the key
                    ' "A|B|3|M", which must match the viewport layer's name.
                    Dim s As String = r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value & "|" & r.Cells(4).Value
                    Dim lay As devDept.Eyeshot.Layer
                    If BELVETECVisualisation.visform.eyeVisualisation.Layers.TryGetValue(s, lay) = True Then
                        ' Rows with no matching layer are skipped silently.
                        lay.Visible = r.Cells(0).Value
                    End If
                Next
                AJEBBRepManager.UpdateFromDGV(dgvBRepLayers)
                ' Regen runs before the redraw so that the new visibility shows up.
                BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen()
                BELVETECVisualisation.visform.eyeVisualisation.Refresh()
                BELVETECVisualisation.visform.eyeVisualisation.Update()
            End If
        Catch ex As Exception
            'Error caught
        End Try
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        UpdateDisplay()
    End Sub

    Private Sub btnSelectedON_Click(sender As Object, e As EventArgs) Handles btnSelectedON.Click
        For Each r As DataGridViewRow In dgvBRepLayers.Rows
            ' Only the selected rows change; the others keep their checkbox values.
            If r.Selected = True Then
                r.Cells(0).Value = True
            End If
        Next
        UpdateDisplay()
    End Sub

    Private Sub btnSelectedOFF_Click(sender As Object, e As EventArgs) Handles btnSelectedOFF.Click
        For Each r As DataGridViewRow In dgvBRepLayers.Rows
            If r.Selected = True Then
                r.Cells(0).Value = False
            End If
        Next
        UpdateDisplay()
    End Sub
End Class
