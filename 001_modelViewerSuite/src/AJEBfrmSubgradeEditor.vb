' Declares fields for a designer-generated Windows Form: the ribbon controls it shows and three
' public fields that record the current selection. The ribbon controls are declared WithEvents, so
' handler methods in the partial class can subscribe to them through Handles clauses. The
' selection fields start as Nothing and are plain public fields, so any code holding the form can
' read or replace them.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports LANTERIX.BIM

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Microsoft.VisualBasic.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AJEBfrmSubgradeEditor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents turns each of these into a property, so assigning a different control to one of
    ''' them moves any Handles subscriptions onto the new control and drops them from the old one.
    ''' </summary>
    Friend WithEvents ribBtnResetSurfaceResolve As RibbonButton
    Friend WithEvents ribBtnSubBreaklineEditor As RibbonButton
    Friend WithEvents RibbonSeparator5 As RibbonSeparator
    Friend WithEvents RibbonPanel7 As RibbonPanel
    Friend WithEvents ribBtnOutputPolylines As RibbonButton
    Friend WithEvents RibbonButton4 As RibbonButton
    Friend WithEvents ribBtnExportCogoPoints As RibbonButton
    Friend WithEvents RibbonPanel8 As RibbonPanel
    Friend WithEvents ribBtnExport As RibbonButton
    Friend WithEvents ribBtnResetStringsToSectionStyle As RibbonButton
    Friend WithEvents ribBtnOutputFeatureLines As RibbonButton
    Friend WithEvents RibbonPanel9 As RibbonPanel
    Friend WithEvents ribChkShowPipeNetworks As RibbonCheckBox
    Friend WithEvents ribBtnPipeNetworks As RibbonButton
    Friend WithEvents ribChkShowStringLabels As RibbonCheckBox
    Friend WithEvents RibbonPanel10 As RibbonPanel
    Friend WithEvents ribBtnImportFile As RibbonButton
    Friend WithEvents ribBtnLoad As RibbonButton
    Friend WithEvents ribBtnManageCAD As RibbonButton
    Friend WithEvents ribBtnUnloadCAD As RibbonButton
    Friend WithEvents RibbonPanel11 As RibbonPanel
    ''' <summary>
    ''' Friend scope exposes these controls to any code in the same assembly, not only to this form.
    ''' </summary>
    Friend WithEvents ribCboStringList As RibbonComboBox
    Friend WithEvents ribCboChainage As RibbonComboBox
    Friend WithEvents RibbonSeparator3 As RibbonSeparator
    Friend WithEvents ribBtnNext As RibbonButton
    Friend WithEvents ribTextCameraLength As RibbonTextBox
    Friend WithEvents RibbonSeparator6 As RibbonSeparator
    Friend WithEvents ribTxtCameraHeight As RibbonTextBox
    Friend WithEvents ribBtnPreviousChainage As RibbonButton
    Friend WithEvents RibbonButton5 As RibbonButton
    Friend WithEvents RibbonButton3 As RibbonButton
    Friend WithEvents RibbonPanel12 As RibbonPanel
    Friend WithEvents ribBtnHomeReset As RibbonButton
    Friend WithEvents ribChkBuildSurface As RibbonCheckBox
    Friend WithEvents ribChkShowDesignSurface As RibbonCheckBox
    Friend WithEvents RibbonButton6 As RibbonButton
    Friend WithEvents RibbonButton7 As RibbonButton
    Friend WithEvents RibbonButton8 As RibbonButton
    Friend WithEvents ribChkShowOmittedRegions As RibbonCheckBox
    Friend WithEvents ribBtnExportC3DSurface As RibbonButton
    Friend WithEvents RibbonButton9 As RibbonButton
    Friend WithEvents btnDisplayManager As RibbonButton
    Friend WithEvents RibbonSeparator7 As RibbonSeparator
    Friend WithEvents RibbonPanel13 As RibbonPanel
    Friend WithEvents btnEditSectionStyles As RibbonButton

#Region "Public variables---------------------------------------------------"

    ''' <summary>
    ''' Typed as the base Eyeshot Entity, so it can reference an entity of any derived kind; it
    ''' stays Nothing until assigned, so readers need a Nothing check.
    ''' </summary>
    Public selectedEntity As devDept.Eyeshot.Entities.Entity

    Public selectedSubRegion As BELVETECSubRegion

    ''' <summary>
    ''' Setting this or the other selection fields raises no event, so code that depends on them has
    ''' to read them again after a change.
    ''' </summary>
    Public selectedBreakline As BELVETECSubBreakline
#End Region


End Class
