''' <summary>
''' Shows a text summary of one survey string and lets the user edit its arc, tangent and
''' sampling-mode settings. The constructor keeps the string, Load passes the form to
''' belvetecTrans.evaluateForm and then fills the controls from it, and Apply copies the three
''' edited values back onto that string, writes point groups to the data folder and closes the form.
''' </summary>
Public Class frmStringProperties

    Public _curString As BELVETECSurveyString
    Public Sub New(ByRef curString As BELVETECSurveyString)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _curString = curString

    End Sub

    Private Sub frmStringProperties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        updateDetails()
    End Sub

    Private Sub updateDetails()

        ' The length and self-intersection count both come from this AIString. It is built before
        ' the Try, so an exception here is not turned into the error text below.
        Dim aiString As New AIString(_curString.PointList, 0, False)

        Try
            txtStringProperties.Text = ""
            txtStringProperties.Text = "Code: " & _curString.Code & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Point Count: " & _curString.PointList.Count & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Length: " & FormatNumber(aiString.stringLength, 2) & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Survey Line Set: " & _curString.SurveyStringSetTable.Name & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Survey Line Style: " & _curString.SurveyStringStyle.Code & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Create 2d Linework: " & _curString.SurveyStringStyle.Create2DLinework & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "2d Layer: " & _curString.SurveyStringStyle.Layer2D & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Create 3d Linework: " & _curString.SurveyStringStyle.Create3DLinework & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "3d Layer: " & _curString.SurveyStringStyle.Layer3D & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Is Breakline: " & _curString.SurveyStringStyle.AddAsBreakline & vbCrLf
            txtStringProperties.Text = txtStringProperties.Text & "Self Intersects: " & aiString.intersectionCount & vbCrLf
            ' Moves the caret to the start with nothing selected, so the box does not open with
            ' its text highlighted.
            txtStringProperties.Select(0, 0)

            txtArcToChord.Text = _curString.ArcSampleRate
            txtSampleRate.Text = _curString.TangentSampleRate
            chkUseTangentSampling.Checked = _curString.UseTangentSampleRate

        Catch ex As Exception
            ' Any exception replaces the whole summary with the message and stack trace. The
            ' sampling fields after it may be left unset.
            txtStringProperties.Text = "Error loading String information." & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
        End Try

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click

        ' The text box strings are assigned straight to the properties, so they are converted
        ' implicitly to whatever types those properties declare.
        _curString.ArcSampleRate = txtArcToChord.Text
        _curString.TangentSampleRate = txtSampleRate.Text
        _curString.UseTangentSampleRate = chkUseTangentSampling.Checked

        ' The file name is joined directly to datafolder, so that path needs a trailing separator.
        BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
        Me.Close()

    End Sub
End Class
