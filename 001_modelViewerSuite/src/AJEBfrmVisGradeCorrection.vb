' Fills a check box and sixteen text boxes from a GradeCorrection (four U and four D
' grade/correction pairs), then passes the form to belvetecTrans.evaluateForm.
Imports ardLibraries

Public Class AJEBfrmVisGradeCorrection

    Private Sub AJEBfrmVisGradeCorrection_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Any exception while copying is discarded, so controls keep whatever was assigned before the
    ''' failing line.
    ''' </summary>
    Public Sub Init(MyData As GradeCorrection)
        Try
            Me.chkUseGradeCorrection.Checked = MyData.ApplyGradeCorrection
            Me.txtUGrade1.Text = MyData.UGrade1
            Me.txtUGrade2.Text = MyData.UGrade2
            Me.txtUGrade3.Text = MyData.UGrade3
            Me.txtUGrade4.Text = MyData.UGrade4

            Me.txtUCorrect1.Text = MyData.UCorrection1
            Me.txtUCorrect2.Text = MyData.UCorrection2
            Me.txtUCorrect3.Text = MyData.UCorrection3
            Me.txtUCorrect4.Text = MyData.UCorrection4

            Me.txtDGrade1.Text = MyData.DGrade1
            Me.txtDGrade2.Text = MyData.DGrade2
            Me.txtDGrade3.Text = MyData.DGrade3
            Me.txtDGrade4.Text = MyData.DGrade4

            Me.txtDCorrect1.Text = MyData.DCorrection1
            Me.txtDCorrect2.Text = MyData.DCorrection2
            Me.txtDCorrect3.Text = MyData.DCorrection3
            Me.txtDCorrect4.Text = MyData.DCorrection4

        Catch ex As Exception

        End Try
        ' Sits outside the Try so it runs even when copying fails partway.
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' The button's only action is closing the form.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Me.Close()
    End Sub
End Class
