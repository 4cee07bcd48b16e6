Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports ardLibraries.BELVETECGeom

''' <summary>
''' Drags a 2D polyline preview of the water drop path from the cursor position over the given
''' surface.
''' </summary>
Public Class WaterDropJig
    Inherits EntityJig

    ' Stores the start point for the water drop
    Private _startPoint As New Point3d
    Private is2dPolyline As Boolean = True
    Private curSurface As katoSurface
    Private layerName As String

    ''' <summary>
    ''' When is2dPolyline is True, ld must be a Polyline, since Update casts the jig entity to that
    ''' type.
    ''' </summary>
    Public Sub New(is2dPolyline As Boolean, curSurface As katoSurface, ByVal ld As Autodesk.AutoCAD.DatabaseServices.Entity)
        MyBase.New(ld)
        Me.is2dPolyline = is2dPolyline
        Me.curSurface = curSurface
        _started = False
    End Sub

    Protected Overrides Function Sampler(ByVal prompts As JigPrompts) As SamplerStatus
        ' Acquire a point to specify the start of the water drop
        Dim jpo As New JigPromptPointOptions

        ' Set up input controls for point input
        jpo.UserInputControls = (UserInputControls.Accept3dCoordinates Or UserInputControls.NoNegativeResponseAccepted)
        jpo.Message = vbLf & "Select start point for water drop:"

        Dim jpr As PromptPointResult = prompts.AcquirePoint(jpo)

        ' Check whether the user pressed Esc
        If jpr.Status = PromptStatus.Cancel Then
            Return SamplerStatus.Cancel
        End If

        ' If we have the same point as last time round, there is nothing to update
        If _startPoint = jpr.Value Then
            ' Returning NoChange skips Update, so the path is not recalculated while the cursor
            ' rests.
            Return SamplerStatus.NoChange
        ElseIf (jpr.Status = PromptStatus.OK) Then
            _startPoint = jpr.Value
            Return SamplerStatus.OK
        End If

        ' Reached when the point changed but the status is not OK; the jig then ends as cancelled.
        Return SamplerStatus.Cancel
    End Function

    Protected Overrides Function Update() As Boolean
        Try
            waterDrop.curPoint = New point(_startPoint.X, _startPoint.Y)
            Dim curWD As waterDrop
            Dim curPoly As Polyline
            If Me.is2dPolyline Then
                curPoly = Entity
                ' Clears the previous preview's vertices before the new path is added.
                curPoly.Reset(False, 0)
                curWD = New waterDrop(waterDrop.curPoint, Me.curSurface.surfaceName, Me.layerName, jalvotecEnums.waterDropStyle.poly2d, False)
            End If
            ' The iteration cap for previews comes from the shared maxIterationsForJig, 5000 by
            ' default.
            curWD.calculate(Me.curSurface, CInt(waterDrop.maxIterationsForJig))

            'make the entity visible
            If Not _started Then
                _started = True
            Else
                curPoly.Visible = True
            End If

            ' _started is always True by this point, so vertices are added from the first call;
            ' only Visible waits for the second.
            If _started = True Then
                Dim NumVerts As Integer = 0

                'add the vertices of the water drop path
                For Each curPath In curWD.SegmentList
                    ' NumVerts stays 0, so vertices land in reverse path order, as in
                    ' waterDrop.draw.
                    curPoly.AddVertexAt(NumVerts, New Autodesk.AutoCAD.Geometry.Point2d(curPath.P0.X, curPath.P0.Y), 0.0, 0.0, 0.0)
                Next
                curPoly.AddVertexAt(NumVerts, New Autodesk.AutoCAD.Geometry.Point2d(curWD.SegmentList.Last.P1.X, curWD.SegmentList.Last.P1.Y), 0.0, 0.0, 0.0)
            End If
        Catch ex As Exception
        End Try
        ' Errors are swallowed and True is still returned, so the drag continues after a failed
        ' trace.
        Return True
    End Function

    ' When this is set to False, the first time a
    ' jig has its Update method called it doesn't
    ' draw the entity, as it isn't mapped to the
    ' screen yet.
    Private _started As Boolean
End Class
