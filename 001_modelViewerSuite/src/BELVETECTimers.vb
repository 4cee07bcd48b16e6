' Holds two shared timers that drive the visualisation form. The WinForms Timer raises
' driveTimer_Tick on the UI thread at the animation frame rate; the System.Timers.Timer raises
' chainageTimerTick every second on a thread-pool thread. init attaches both to handlers on
' BELVETECVisualisation.visform, and the init*Timer methods recreate a missing timer, rewire it
' and start it.
Imports System.Windows.Forms
Public Class BELVETECTimers
    Public Shared driveTimer As New Timer
    Public Shared chainageTimer As New Timers.Timer

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Each handler is removed before it is added, so repeated calls leave one subscription per
    ''' handler; any error from the removal is ignored.
    ''' </summary>
    Public Shared Sub init()
        Try
            RemoveHandler chainageTimer.Elapsed, AddressOf BELVETECVisualisation.visform.chainageTimerTick
            RemoveHandler driveTimer.Tick, AddressOf BELVETECVisualisation.visform.driveTimer_Tick
        Catch ex As Exception

        End Try
        Try
            If driveTimer Is Nothing Then
                driveTimer = New Timer
            End If
        Catch ex As Exception

        End Try
        Try
            If chainageTimer Is Nothing Then
                chainageTimer = New Timers.Timer
            End If
        Catch ex As Exception

        End Try
        AddHandler chainageTimer.Elapsed, AddressOf BELVETECVisualisation.visform.chainageTimerTick
        AddHandler driveTimer.Tick, AddressOf BELVETECVisualisation.visform.driveTimer_Tick
    End Sub
    ''' <summary>
    ''' init runs only when the timer had to be recreated; starting always sets a one-second
    ''' interval.
    ''' </summary>
    Public Shared Sub initChainageTimer(startTimer As Boolean)

        If chainageTimer Is Nothing Then
            chainageTimer = New Timers.Timer
            init()
        End If


        If startTimer Then
            chainageTimer.Interval = 1000
            chainageTimer.Start()
        End If
    End Sub
    ''' <summary>
    ''' The interval is one frame in milliseconds, e.g. a FrameRate of 25 gives 40 ms and 30 gives
    ''' 33 ms after conversion to Integer. Starting is skipped while visform.animating is True.
    ''' </summary>
    Public Shared Sub initDriveTimer(startTimer As Boolean)
        If driveTimer Is Nothing Then
            driveTimer = New Timer
            init()
        End If
        If BELVETECVisualisation.visform.animating = False Then
            If startTimer Then
                driveTimer.Interval = 1000 / BELVETECVisAVI.FrameRate
                driveTimer.Start()

            End If
        End If
    End Sub
    Public Shared Sub stopDriveTimer()
        If driveTimer IsNot Nothing Then
            driveTimer.Stop()
        End If
    End Sub
    Public Shared Sub stopChainageTimer()
        If chainageTimer IsNot Nothing Then
            chainageTimer.Stop()
        End If
    End Sub
End Class
