' Declares part of a Windows Forms window for working with cogo point groups: menu items and
' separators held in WithEvents fields, two public point fields, and a loading flag. The menus
' cover duplicates, convex hull output, moving, scaling, offsetting and combining.
Imports System.ComponentModel
Imports Accord.MachineLearning
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports AutoCADPoint2d = Autodesk.AutoCAD.Geometry.Point2d
Imports AutoCADPoint3d = Autodesk.AutoCAD.Geometry.Point3d
Imports LANTERIX.BIM.QUATALIXCogoPoints

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AJEBfrmCogoPointGroups
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses catch these items' events. Assigning a new item
    ''' to a field moves those handlers to the new item.
    ''' </summary>
    Friend WithEvents DuplicatesKeepHighestElevationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OutputConvexHullToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents MoveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DMoveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OffsetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CombineDuplicateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents OpenInGoogleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator

    ''' <summary>
    ''' Public, so code holding the form can read or replace these directly.
    ''' </summary>
    Public curPointGroup As BELVETECCogoPointGroup
    Public tmpPoint As BELVETECCogoPoint

    ''' <summary>
    ''' Form is currently loading
    ''' </summary>
    Private loading As Boolean
End Class
