''' <summary>
''' Shows every section of a sectional volume calculation in a grid (Section Viewer), laid out
''' and drawn by BELVETECStringSectionalVolumes.DrawSectionsOnGrid.
''' </summary>
Public Class AJEBfrmSectionalVolumesGridViewer
    Inherits Form

    Friend WithEvents Design1 As New devDept.Eyeshot.Control.Design With {.Dock = DockStyle.Fill}
    Public Settings As New BELVETECSectionalVolumesGridViewSettings

    Public Sub New(calculation As BELVETECStringSectionalVolumes, subString As BELVETECSubString)
        Text = "Section Viewer"
        Size = New Size(1000, 700)
        Controls.Add(Design1)
        UpdateDisplay(calculation, subString)
    End Sub

    Public Sub UpdateDisplay(calculation As BELVETECStringSectionalVolumes, subString As BELVETECSubString)
        Design1.Entities.Clear()
        If calculation IsNot Nothing Then calculation.DrawSectionsOnGrid(subString, Design1, Settings)
        Design1.Invalidate()
    End Sub
End Class
