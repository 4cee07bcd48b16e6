' Dialog that copies its check-box, radio-button and text-box settings into public fields when
' Save is clicked, then closes so the caller can read those fields.
Imports TermReplacer
Imports ardLibraries
Public Class AJEBfrmVisSurfaceSimplify

    Public SimplifySurface As Boolean
    Public UseLevelDifference As Boolean
    Public LevelDifference As Double
    Public UseGrade As Boolean
    Public Grade As Double
    Public UseFastRefresh As Boolean
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        SimplifySurface = chkSimplify.Checked
        UseLevelDifference = rdoLevelDifference.Checked
        ' The text is converted implicitly to Double, as is txtGrade.Text below.
        LevelDifference = txtLevelDifference.Text
        UseGrade = rdoGrade.Checked
        Grade = txtGrade.Text
        UseFastRefresh = chkFastRefresh.Checked
        Me.Close()
    End Sub

    Private Sub AJEBfrmVisSurfaceSimplify_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

End Class
