' Declares the controls of a Windows Forms window, plus a few state fields, as one part of a
' partial class marked as designer generated. Every control field is Friend WithEvents, so a
' method in any part of the class can attach to its events with a Handles clause. Assigning a
' different control to such a field moves those handlers to the new control. The fields after the
' controls hold form state that all parts of the partial class share.
Imports Accord.MachineLearning
Imports LANTERIXApi
Imports LANTERIXCommon
Imports devDept.Eyeshot
Imports Microsoft.Win32
Imports modelViewerSuite.geometryEngine
Imports NetTopologySuite.Shape
Imports NetTopologySuite.Triangulate
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field holds Nothing until a control is assigned to it, so reading a
    ''' control's members before then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents Label14 As Label
    Friend WithEvents cboCol6 As ComboBox
    Friend WithEvents cboCol4 As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents cboCol5 As ComboBox
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents rdoPCSpace As RadioButton
    Friend WithEvents rdoPCComma As RadioButton
    Friend WithEvents cboCol10 As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents btnRemovePCFile As Button
    Friend WithEvents btnAddPCFile As Button
    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents rdoPCErrorContinue As RadioButton
    Friend WithEvents rdoPCErrorStop As RadioButton
    Friend WithEvents PCProgressBar As ProgressBar
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents PCProgressLabel As Label
    Friend WithEvents btnSatelliteImage As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveDisplayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenDisplayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Surface As GroupBox
    Friend WithEvents dgvSurfaceContours As DataGridView
    Friend WithEvents chkDisplay As DataGridViewCheckBoxColumn
    Friend WithEvents txtSurfaceName As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Label21 As Label
    Friend WithEvents dgvSurfaceList As DataGridView
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column3 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewComboBoxColumn
    ''' <summary>
    ''' Column objects raise no click events of their own; clicks on button or check box cells come
    ''' through the owning grid's events, such as CellContentClick.
    ''' </summary>
    Friend WithEvents Column2 As DataGridViewButtonColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents GroupBox15 As GroupBox
    Friend WithEvents rdoLegacySurface As RadioButton
    Friend WithEvents rdoKatoSurfaceEngine As RadioButton
    Friend WithEvents grpLegacy As GroupBox
    Friend WithEvents GroupBox16 As GroupBox
    Friend WithEvents chkTreatAllBdyAsHide As CheckBox
    Friend WithEvents GroupBox18 As GroupBox
    Friend WithEvents rdoEdgeMethod As RadioButton
    Friend WithEvents rdoPointMethod As RadioButton
    Friend WithEvents GroupBox19 As GroupBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txtGrade As TextBox
    Friend WithEvents txtLevelDifference As TextBox
    Friend WithEvents rdoGrade As RadioButton
    Friend WithEvents rdoLevelDifference As RadioButton
    Friend WithEvents chkSimplifySurface As CheckBox
    Friend WithEvents GroupBox21 As GroupBox
    Friend WithEvents grpFastRefresh As GroupBox
    Friend WithEvents Label22 As Label
    ''' <summary>
    ''' This field and the next are declared as Label despite the chk prefix, so they carry display
    ''' text only and have no Checked state to read.
    ''' </summary>
    Friend WithEvents chkCacheBase As Label
    Friend WithEvents chkUseTransparencyBase As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents txtTransparencyVale As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents chkFastRefresh As CheckBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents rdoTransparency As RadioButton
    Friend WithEvents rdoCacheBase As RadioButton
    Friend WithEvents chkShowLineMarking As CheckBox
    Friend WithEvents chkShowLabels As CheckBox
    Friend WithEvents pickDirection As Button
    Friend WithEvents btnPickPosition As Button
    Friend WithEvents btnDrawDirection As Button
    Friend WithEvents btnApplyLighting As Button
    Friend WithEvents TabPage11 As TabPage
    Friend WithEvents GroupBox35 As GroupBox
    Friend WithEvents btnSetupAnalysis As Button
    Friend WithEvents chkShowVerticalProfileAnalysis As CheckBox
    Friend WithEvents GroupBox36 As GroupBox
    Friend WithEvents dgvSurfaceAnalysis As DataGridView
    Friend WithEvents GroupBox34 As GroupBox
    Friend WithEvents txtModelLineWeight As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents cboModelName As ComboBox
    Friend WithEvents chkShowModelStrings As CheckBox
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewButtonColumn
    Friend WithEvents GroupBox37 As GroupBox
    Friend WithEvents btnSetupXSectAnalysis As Button
    Friend WithEvents chkShowXSectAnalysis As CheckBox

    ''' <summary>
    ''' Public so code outside the form can set or read it; as a Boolean field it starts False on
    ''' each new instance.
    ''' </summary>
    Public modelViewerReset As Boolean

    ''' <summary>
    ''' Starts as Nothing until assigned; VB's = operator treats Nothing like an empty string, but
    ''' calling a String method on it throws.
    ''' </summary>
    Public baseSurfaceType As String
    ''' <summary>
    ''' Built once per instance, before the constructor body runs, by joining commonFolder with a
    ''' fixed subpath, so commonFolder needs a trailing separator; for example "C:\Data\" gives
    ''' "C:\Data\Visualisation/Ribbon/", which Windows accepts despite the mixed separators.
    ''' </summary>
    Private ImagePath As String = zdat.filePaths.commonFolder & "Visualisation/Ribbon/"
    ''' <summary>
    ''' Private flag that starts False on every new instance of the form.
    ''' </summary>
    Private FormLoad As Boolean

End Class
