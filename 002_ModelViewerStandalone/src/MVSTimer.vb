' One-shot timer that repaints MainDesign about a millisecond after construction: the first tick
' invalidates, refreshes and updates the canvas, then stops the timer.
Imports devDept.Eyeshot.Control

Public Class MVSTimer
    Inherits Timer

    ''' <summary>
    ''' Read when the instance is created, so ObjectStorage.MainForm must be set before
    ''' constructing.
    ''' </summary>
    Private mainDesign As Design = ObjectStorage.MainForm.MainDesign

    Public Sub New()
        Interval = 1
        AddHandler Tick, AddressOf UpdateScene
        Start()
    End Sub

    Public Sub UpdateScene()
        Me.mainDesign.Invalidate()
        Me.mainDesign.Refresh()
        Me.mainDesign.Update()
        MyBase.Stop()
    End Sub
End Class
