' Declares part of a Windows Forms form class. Its Dispose override releases the designer's
' component container before handing off to the base form. The toolbar buttons, menu items, status
' labels, tooltip and two timers are declared WithEvents, so handler methods elsewhere in the
' class can bind to them with Handles clauses. The remaining fields hold shared state for the
' form, as Boolean flags, Eyeshot entities, coordinates and references to other objects.
Imports LANTERIXApi
Imports LANTERIX.CORE
Imports LANTERIXCommon
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization.
            ' It stays Nothing when the designer added no components, which the Nothing check
            ' covers.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in every case, so the base form's own cleanup is never skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents VarySectionSlopeAndWidthToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopyCodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripMenuItem
    Friend WithEvents InsertSlopeBatterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertFixedWidthBatterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsErrorsFound As ToolStripStatusLabel
    ''' <summary>
    ''' Both timers are Windows Forms timers, so their Tick handlers run on the UI thread and may
    ''' touch controls directly.
    ''' </summary>
    Friend WithEvents animationTimer As System.Windows.Forms.Timer
    Friend WithEvents btnAnimate As ToolStripDropDownButton
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents btnCameraMode As ToolStripDropDownButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnNavigationMode As ToolStripDropDownButton
    Friend WithEvents tmrJump As System.Windows.Forms.Timer
    Friend WithEvents WaterDropToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents btnTransparency As ToolStripDropDownButton
    Friend WithEvents btnFastRefresh As ToolStripDropDownButton
    Friend WithEvents btnToggleRibbon As ToolStripDropDownButton
    Friend WithEvents btnTogglePrimary As ToolStripDropDownButton

    ''' <summary>
    ''' Boolean fields start False and numeric fields start 0 until code elsewhere sets them. Public
    ''' fields can be changed directly by other classes.
    ''' </summary>
    Public refreshing As Boolean

    Private loading As Boolean

    Public cameraAnimating As Boolean
    Public recordingVideo As Boolean

    Public recordVideoForm As AJEBfrmVisCreateVideo

    Public animateDriveRunning As Boolean

    Public animating As Boolean

    Public blockRefCameraControlSet As Boolean

    Public eyeshotAnimationMode As Boolean
    Public FirstTimeLoad As Boolean

    Public BaseSurfaceExistsinMV As Boolean

    Public SelectingObject As Boolean

    Public selectedEnt As Entity

    Public myDrive As AJEBclsDrive

    Public mySightDistance As AJEBclsSightDistance

    Public ShowSightDistanceDetails As Boolean

    Public NSMesh As Mesh

    Public BaseSurface_Geometry As TriangleNet.Geometry.Polygon

    Public DriveRunning As Boolean

    Public DefaultDriveTimer As Integer

    ''' <summary>
    ''' Only this object field is created at declaration, so it is an empty list rather than Nothing
    ''' when the form is constructed.
    ''' </summary>
    Public allMesh As New EntityList

    Public SelString As String

    Public SelAlignmentName As String

    Public SelChainage As Double

    Public SelX As Double

    Public SelY As Double

    Public curMouseX As Double

    Public curMouseY As Double

    Private controlMouseX As Double

    Private controlMouseY As Double

    Private toolTipsOffTemp As Boolean

    Private fixHTMLfilePath As String

    Private jumping As Boolean

    Private curJumpHeight As Double

    Private jumpingUpDirection As Boolean

    Private jumpStartHeight As Double

    Private cameraGroundElevation As Double

    Private sectionDesignDataFormOpened As Boolean

    Private formIsClosing As Boolean

End Class
