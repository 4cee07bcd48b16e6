' A LinearPath subclass that draws its vertices as plain lines in every display mode. Hidden-line,
' flat, rendered and wireframe drawing all call the one Draw override, which passes the vertex
' array to the render context's DrawLines.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Graphics
Public Class clsMyLinearPatheyeshot11
    Inherits LinearPath

    ''' <summary>
    ''' Builds the path from an existing LinearPath through the base copy constructor.
    ''' </summary>
    Public Sub New(another As LinearPath)
        MyBase.New(another)

    End Sub
    Protected Overrides Sub Draw(data As DrawParams)
        data.RenderContext.DrawLines(Vertices)
    End Sub

    Protected Overrides Sub DrawHiddenLines(data As DrawParams)
        Draw(data)
    End Sub

    Protected Overrides Sub DrawFlat(data As DrawParams)
        Draw(data)
    End Sub

    ''' <summary>
    ''' Rendered mode reuses Draw, so it looks the same as wireframe.
    ''' </summary>
    Protected Overrides Sub Render(data As RenderParams)
        Draw(data)
    End Sub

    Protected Overrides Sub DrawWireframe(data As DrawParams)
        Draw(data)
    End Sub

End Class
