''' <summary>
''' Closes the splash form on the first timer tick, stopping the timer first.
''' </summary>
Public Class SplashScreen
    Private Sub SplashTimer_Tick(sender As Object, e As EventArgs) Handles SplashTimer.Tick
        SplashTimer.Stop()
        Me.Close()
    End Sub
End Class
