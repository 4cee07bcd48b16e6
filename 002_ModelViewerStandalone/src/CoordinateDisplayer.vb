' Tracks the mouse over the MainDesign canvas, keeping its last screen position and the world
' point ScreenToWorld returns for it, so other code can query both. Mouse-move updates both values
' and repaints. Mouse-down, mouse-leave and disabling clear only the world point, so GetMouseWorld
' then returns Nothing while GetMouseScreen keeps the last position. Nothing is tracked until
' Attach hooks the canvas events.
Option Strict On
Option Explicit On
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports Color = System.Drawing.Color

''' <summary>
''' 实时跟随鼠标位置（世界坐标）～光标右下角。
''' 与现有点选/拖拽逻辑零冲突；可随时启停。
''' </summary>
Public Class CoordinateDisplayer
    Private ReadOnly host As Design
    Private ReadOnly hostForm As Form1
    ''' <summary>
    ''' Every handler exits early while this is False, so the stored values stop changing.
    ''' </summary>
    Private _enabled As Boolean = True

    Private lastWorld As Point3D
    Private lastMouse As Point

    ''' <param name="hostForm">持有画布 Design 实例（MainDesign）的主窗体。</param>
    Public Sub New(hostForm As Form1)
        Me.hostForm = hostForm
        Me.host = hostForm.MainDesign
    End Sub

    ''' <summary>打开/关闭显示（比如工具栏切换）。</summary>
    Public Sub SetEnabled(flag As Boolean)
        _enabled = flag
        If Not _enabled Then
            ' Clearing the world point and repainting drops the stale position at once instead of
            ' waiting for the next mouse move.
            lastWorld = Nothing
            host.Invalidate()
        End If
    End Sub

    ''' <summary>在窗体 Load 或画布准备好后调用一次。</summary>
    Public Sub Attach()
        ' Each call adds another set of handlers, so running it twice makes every event handled
        ' twice.
        AddHandler host.MouseMove, AddressOf Host_MouseMove
        AddHandler host.MouseDown, AddressOf Host_MouseDown
        AddHandler host.MouseLeave, AddressOf Host_MouseLeave
        AddHandler host.Paint, AddressOf Host_PaintOverlay
    End Sub

    ''' <summary>当前鼠标所指向的世界坐标（如果在视图内）。</summary>
    Public Function GetMouseWorld() As Point3D
        Return lastWorld
    End Function

    ''' <summary>当前鼠标屏幕坐标（相对于画布）。</summary>
    Public Function GetMouseScreen() As Point
        Return lastMouse
    End Function

    '=== 内部逻辑 ===

    Private Sub Host_MouseMove(sender As Object, e As MouseEventArgs)
        If Not _enabled Then Exit Sub
        Dim screenPoint = e.Location
        lastMouse = screenPoint
        lastWorld = host.ScreenToWorld(screenPoint) ' Ray–Plane 自动完成
        host.Invalidate()
    End Sub

    Private Sub Host_MouseDown(sender As Object, e As MouseEventArgs)
        If Not _enabled Then Exit Sub
        ' 用户可能刚点了相机/点选/平移，随时重新计算，避免“尾带”
        lastWorld = Nothing
        host.Invalidate()
    End Sub

    Private Sub Host_MouseLeave(sender As Object, e As EventArgs)
        If Not _enabled Then Exit Sub
        lastWorld = Nothing
        host.Invalidate()
    End Sub

    Private Sub Host_PaintOverlay(sender As Object, e As PaintEventArgs)
    End Sub

End Class
