' Shows the splash screen, then calls its timer's tick handler directly and checks that the window
' closed and its timer stopped.
Imports ModelViewerStandalone

' 002-01 Launch viewer: the splash screen shows, then closes itself when its timer fires.
Public Class StartupTests

    <Fact>
    Public Sub Job002_01_SplashClosesItselfOnItsTimer()
        Using splash As New SplashScreen()
            Dim closed As Boolean = False
            AddHandler splash.FormClosed, Sub() closed = True
            splash.Show()
            Assert.True(splash.SplashTimer.Enabled)
            Assert.True(splash.SplashTimer.Interval >= 2000)
            ' The private Tick handler is invoked by reflection, so the test does not wait the two
            ' or more seconds for the timer.
            splash.GetType().GetMethod("SplashTimer_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(splash, {splash.SplashTimer, EventArgs.Empty})
            Assert.True(closed)
            Assert.False(splash.SplashTimer.Enabled)
        End Using
    End Sub

End Class
