' Shows a splash screen and, once it appears, checks off the UI thread whether the second argument
' names an existing file. After at least two seconds it opens the main form with or without that
' file. Closing the main form ends the message loop.
Imports System.IO

Public Class StartupContext
    Inherits ApplicationContext

    Private ReadOnly _args As String()
    Private _splash As SplashScreen
    Private _main As Form1

    Public Sub New(args As String())
        _args = args

        _splash = New SplashScreen()
        AddHandler _splash.Shown, AddressOf OnSplashShown
        _splash.Show()
    End Sub

    Private Async Sub OnSplashShown(sender As Object, e As EventArgs)
        ' Started before the file check, so the check runs within the two seconds instead of after
        ' them.
        Dim delay = Task.Delay(2000)
        Dim launchFile As String = Nothing

        Await Task.Run(Sub()
                           ' Element 0 is skipped; with fewer than two arguments no file is
                           ' opened.
                           If _args IsNot Nothing AndAlso _args.Length > 1 Then
                               Dim candidate = _args(1)
                               If File.Exists(candidate) Then
                                   launchFile = candidate
                               End If
                           End If
                       End Sub)

        Await delay

        If launchFile IsNot Nothing Then
            _main = New Form1(launchFile)
        Else
            _main = New Form1()
        End If

        AddHandler _main.FormClosed, Sub() ExitThread()

        If _splash IsNot Nothing Then
            _splash.Hide()
            _splash.Dispose()
            _splash = Nothing
        End If

        _main.Show()
    End Sub
End Class
