' Dialog that edits a list of 2D points, shown as "X,Y" lines and grown by on-screen picks; the
' list box is rebuilt from pointList after each change, and Apply only closes the form, so the
' caller's own list holds the edits.
Imports System.ComponentModel

Public Class AJEBfrmPasteSurfaceShowPoints
    Public pointList As New List(Of ardLibraries.BELVETECGeom.point)
    ''' <summary>
    ''' A non-Nothing argument is used directly, not copied.
    ''' </summary>
    Public Sub New(_pointList As List(Of ardLibraries.BELVETECGeom.point))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If _pointList IsNot Nothing Then pointList = _pointList

    End Sub

    Private Sub AJEBfrmPasteSurfaceShowPoints_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstPoints.Height = ardLibraries.AJEBDPIScaling.ScaleValue(167)
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        If pointList Is Nothing Then pointList = New List(Of ardLibraries.BELVETECGeom.point)
        refreshList()
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub refreshList()
        lstPoints.Items.Clear()
        For Each point As ardLibraries.BELVETECGeom.point In pointList
            ' Rows keep pointList order, so a row index equals its list index.
            lstPoints.Items.Add(point.X & "," & point.Y)
        Next
    End Sub

    Private Sub btnAddPoint_Click(sender As Object, e As EventArgs) Handles btnAddPoint.Click
        Try
            Dim point As ardLibraries.BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select location of the show point:")
            If point IsNot Nothing Then
                pointList.Add(point)
                refreshList()
            End If
        Catch ex As Exception
            '--- junky squabbles
        End Try
    End Sub

    Private Sub btnRemovePoint_Click(sender As Object, e As EventArgs) Handles btnRemovePoint.Click
        Try
            ' With no row selected SelectedIndex is -1, RemoveAt throws, and the Catch leaves
            ' everything unchanged.
            pointList.RemoveAt(lstPoints.SelectedIndex)
            refreshList()
        Catch ex As Exception
            '--- junky squabbles
        End Try
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Me.Close()
    End Sub
End Class
