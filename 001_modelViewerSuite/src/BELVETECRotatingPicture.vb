' Draws a picture entity under an extra transform while its stored Plane stays untouched. Each
' draw clones the picture and lets AJEBclsVisTrees.UpdatePlane set the clone's plane against the
' visualisation viewport. The Align3D mapping from Plane to that plane then wraps the base draw.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

Public Class BELVETECRotatingPicture
    Inherits Picture

    Public creationIndex As Integer
    Public Sub New(another As Picture, Optional Index As Integer = -1)
        MyBase.New(another)
        Lighted = True
        Accelerated = True
        creationIndex = Index
    End Sub

    Protected Overrides Sub Draw(data As DrawParams)
        If BELVETECVisualisation.visform IsNot Nothing Then
            ' While an object is being selected the picture is drawn without the transform. When
            ' visform is Nothing, nothing is drawn.
            If BELVETECVisualisation.visform.SelectingObject = False Then
                Dim other As Picture = Clone()

                AJEBclsVisTrees.UpdatePlane(other, BELVETECVisualisation.visform.eyeVisualisation, True, False)

                Dim location As Point3D
                Dim [to] As Vector3D
                Dim up As Vector3D
                Dim renderCtx As Vector3D
                data.Viewport.Camera.GetFrame(location, [to], up, renderCtx)

                Dim align As New Align3D(Plane, other.Plane)

                ' Push and pop keep the alignment from reaching entities drawn afterwards.
                data.RenderContext.PushModelView()
                data.RenderContext.MultMatrixModelView(align.MatrixAsVectorByColumn)
                MyBase.Draw(data)
                data.RenderContext.PopModelView()
            Else
                MyBase.Draw(data)
            End If
        End If
    End Sub


End Class
