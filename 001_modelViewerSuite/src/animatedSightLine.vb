' Draws one sight line that steps through a sight table by chainage during viewport animation. The
' constructor reads the chainage range of the eye position's reference alignment and draws the
' first frame. Each Animate call then runs update, which moves the two vertices onto the latest
' applicable sight check and colours it by its state. update then advances the chainage by one and
' redraws the viewer on the visualisation form. An empty reference alignment name leaves the line
' inert.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Drawing
Public Class animatedSightLine
    Inherits LinearPath
    ''' <summary>
    ''' Step added per frame; curChainage is an Integer, so it moves in whole units.
    ''' </summary>
    Private Const chainageIncrement As Double = 1
    Private curSightTable As AJEBsightTable
    ''' <summary>
    ''' Starts at 0 rather than the alignment start, so the first lap begins at chainage 0. After a
    ''' wrap it restarts at the start chainage, rounded to Integer on assignment.
    ''' </summary>
    Private curChainage As Integer = 0

    Private alignmentStartChainage As Double
    Private alignmentEndChainage As Double

    Private isValid As Boolean = True
    ''' <summary>
    ''' pointsList needs at least two points, because update writes Vertices(0) and Vertices(1).
    ''' </summary>
    Public Sub New(ByVal curSightTable As AJEBsightTable, ByVal pointsList As List(Of Point3D))
        MyBase.New(pointsList)
        Me.curSightTable = curSightTable
        ' When isValid is False, update and Animate return at once. The range lookup is skipped,
        ' so both chainages stay 0.
        If curSightTable.eyePosition.horizontal.referenceAlignment = "" Then isValid = False : Exit Sub

        alignmentStartChainage = LANTERIXApi.Alignments.returnStartChainage(curSightTable.eyePosition.horizontal.referenceAlignment)
        alignmentEndChainage = LANTERIXApi.Alignments.returnEndChainage(curSightTable.eyePosition.horizontal.referenceAlignment)


        Me.update()
    End Sub

    Private Sub update()

        If isValid = False Then Exit Sub
        BELVETECVisualisation.visform.Text = curChainage & ": " & Me.Vertices(0).X

        ' Every check with Chainage <= curChainage overwrites the line, so the last such check in
        ' list order wins. With checks at 0, 10, 20 in that order and curChainage 15, the check at
        ' 10 is shown. If none qualifies, the vertices and colour stay as they were.
        For Each cursight In curSightTable.sightCheck

            If curChainage >= cursight.Chainage Then

                ' The three tests are mutually exclusive: NotValid takes precedence and draws
                ' grey.
                If cursight.NotValid = True Then
                    Me.Vertices(0).X = cursight.StartPoint.X
                    Me.Vertices(0).Y = cursight.StartPoint.Y
                    Me.Vertices(0).Z = cursight.StartPoint.Z

                    Me.Vertices(1).X = cursight.EndPoint.X
                    Me.Vertices(1).Y = cursight.EndPoint.Y
                    Me.Vertices(1).Z = cursight.EndPoint.Z

                    Me.ColorMethod = colorMethodType.byLayer
                    Me.Color = Drawing.Color.Gray

                    Me.LineWeightMethod = colorMethodType.byLayer
                    Me.LineWeight = cursight.Style.VisLineweight

                End If
                ' A valid but obstructed sight takes the style's obstructed RGB colour.
                If cursight.NotValid = False And cursight.Obstructed = True Then
                    Me.Vertices(0).X = cursight.StartPoint.X
                    Me.Vertices(0).Y = cursight.StartPoint.Y
                    Me.Vertices(0).Z = cursight.StartPoint.Z

                    Me.Vertices(1).X = cursight.EndPoint.X
                    Me.Vertices(1).Y = cursight.EndPoint.Y
                    Me.Vertices(1).Z = cursight.EndPoint.Z

                    Me.ColorMethod = colorMethodType.byLayer
                    Me.Color = Drawing.Color.FromArgb(cursight.Style.ObsColR, cursight.Style.ObsColG, cursight.Style.ObsColB)

                    Me.LineWeightMethod = colorMethodType.byLayer
                    Me.LineWeight = cursight.Style.ObsLineweight
                End If
                ' A valid, unobstructed sight takes the style's visible RGB colour.
                If cursight.NotValid = False And cursight.Obstructed = False Then
                    Me.Vertices(0).X = cursight.StartPoint.X
                    Me.Vertices(0).Y = cursight.StartPoint.Y
                    Me.Vertices(0).Z = cursight.StartPoint.Z

                    Me.Vertices(1).X = cursight.EndPoint.X
                    Me.Vertices(1).Y = cursight.EndPoint.Y
                    Me.Vertices(1).Z = cursight.EndPoint.Z

                    Me.ColorMethod = colorMethodType.byLayer
                    Me.Color = Drawing.Color.FromArgb(cursight.Style.VisColR, cursight.Style.VisColG, cursight.Style.VisColB)

                    Me.LineWeightMethod = colorMethodType.byLayer
                    Me.LineWeight = cursight.Style.ObsLineweight
                End If

            End If
        Next

        curChainage += chainageIncrement
        ' Wrap example: start 100, end 250. From 249 the value becomes 250, and 250 >= 250 resets
        ' it to 100, so chainage 250 itself is never shown.
        If curChainage >= alignmentEndChainage Then curChainage = alignmentStartChainage

        ' Vertex edits only appear after entities are regenerated and the viewport is repainted.
        BELVETECVisualisation.visform.eyeVisualisation.Update()
        BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen()
        BELVETECVisualisation.visform.eyeVisualisation.Invalidate()

    End Sub
    ''' <summary>
    ''' frameNumber is ignored: each call advances exactly one chainage step, so playback speed
    ''' follows the animation frame rate.
    ''' </summary>
    Protected Overrides Sub Animate(frameNumber As Integer)
        If isValid = False Then Exit Sub
        Me.update()

    End Sub

End Class
