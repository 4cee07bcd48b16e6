Imports ardLibraries
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports System.Text.Json
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports System.Threading
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports GMap.NET.MapProviders
Imports System.Data.Common
Imports System.ComponentModel
Imports AecPropDataMgd
Imports System.Runtime.CompilerServices
Imports devDept.Eyeshot.Translators
Imports TermReplacer
Imports modelViewerSuite.globalModule
Imports modelViewerSuite.Enums
Imports modelViewerSuite.LANTERIXSettings
Imports LANTERIXApi
Imports Accord.Math
Imports System.Windows.Forms.Design

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents AppendCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ribBtnBuildSurface As RibbonButton
    Friend WithEvents ribChkUpdateSurface As RibbonCheckBox
    Friend WithEvents RibbonButton1 As RibbonButton
    Friend WithEvents RibbonButton2 As RibbonButton
    Friend WithEvents RibbonSeparator6 As RibbonSeparator
    Friend WithEvents ribBtnSetParameters As RibbonButton
    Friend WithEvents ribBtnAutoNumberPoints As RibbonButton
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents CADZoomToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ribBtnSettings As RibbonButton
    Friend WithEvents RibbonSeparator7 As RibbonSeparator
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblStatus As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents lblCoordinates As ToolStripStatusLabel

    ''' <summary>
    ''' aerialImage is Public and is Nothing until an image is assigned, so code outside the form
    ''' can replace or clear it.
    ''' </summary>
    Public aerialImage As devDept.Eyeshot.Entities.Picture
    ''' <summary>
    ''' workerThread is Nothing until a Thread is created. A Thread cannot be started a second time
    ''' once it has run, so each new run needs a new Thread object.
    ''' </summary>
    Dim workerThread As Thread

    Dim curSurveyString As BELVETECSurveyString
    Dim curSurveyString2 As BELVETECSurveyString
    Dim curCogoPoint As BELVETECCogoPoint
    Dim curCogoPoint2 As BELVETECCogoPoint

    ''' <summary>
    ''' System.Drawing.Point is a structure of integer pixels, so this field is never Nothing and
    ''' reads (0, 0) before the first mouse position is stored. curMouseLocation holds an ardLibraries
    ''' point instead, and the two are separate fields that are not kept in step automatically.
    ''' </summary>
    Dim curMouseLocationScreen As System.Drawing.Point

    ''' <summary>
    ''' curZoomLevel reads 0.0 until it is first assigned.
    ''' </summary>
    Public curZoomLevel As Double

End Class
