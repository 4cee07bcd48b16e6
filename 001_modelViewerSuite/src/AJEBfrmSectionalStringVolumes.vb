' Declares part of a partial Windows Forms class: the grid columns, buttons, check box and combo
' box that the form reaches through WithEvents fields, plus the state it keeps between handlers.
' That state is the current sectional volume calculation, chainage, sub-model and viewer window.
Imports Accord.MachineLearning
Imports LANTERIXApi
Imports LANTERIX.BIM.BELVETEC
Imports LANTERIX.BIM.IO.modBELVETEC
Imports LANTERIXCommon.Interop.modInterop
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports modelViewerSuite.BELVETEC
Imports NetTopologySuite.Index.Bintree
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AJEBfrmSectionalStringVolumes
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind handlers to these fields, and assigning a new object
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Column13 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents btnOpenState As Button
    Friend WithEvents btnSaveState As Button
    Friend WithEvents chkLevelOffsetStripping As CheckBox
    Friend WithEvents cboModels As ComboBox
    Friend WithEvents btnSetIncludesUsingModel As Button

    ''' <summary>
    ''' As a Const, this 1000-row limit is fixed at compile time and shared by every instance of the
    ''' form.
    ''' </summary>
    Const maxRowsForAutoUpdate As Integer = 1000
    ''' <summary>
    ''' Dim at class level makes these Private fields, which start as Nothing or 0 until the form
    ''' assigns them.
    ''' </summary>
    Dim curStringCalculation As BELVETECStringSectionalVolumes
    Dim curChainage As Double
    Dim curSubModel As BELVETECSubModel
    Dim sectionalViewer As AJEBfrmSectionalVolumesGridViewer
End Class
