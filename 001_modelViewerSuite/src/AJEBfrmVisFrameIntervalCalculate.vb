Public Class AJEBfrmVisFrameIntervalCalculate
    ''' <summary>
    ''' Stays 0.5 unless Apply succeeds. The caller reads it after the dialog closes.
    ''' </summary>
    Public frameInterval As Double = 0.5

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Try
            ' Non-numeric text makes CDbl throw, and the catch skips Close, so the dialog stays
            ' open.
            Dim frameRate As Double = CDbl(txtFrameRate.Text)
            Dim speedValue As Double = CDbl(txtSpeed.Text)

            ' For example, 60 km/h at 30 fps is 16.67 m/s, or about 0.556 m per frame.
            If rdoKMH.Checked = True Then
                'breakdown the km/h to m/s
                Dim distance_m_s As Double = speedValue * 0.277778
                'get frame interval by convert to m/frame
                frameInterval = distance_m_s / frameRate
            Else
                'convert m/h to m/s
                Dim distance_m_s As Double = speedValue * 0.44704
                'get frame interval by convert to m/frame
                frameInterval = distance_m_s / frameRate

            End If


            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AJEBfrmVisFrameIntervalCalculate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me)
    End Sub
End Class
