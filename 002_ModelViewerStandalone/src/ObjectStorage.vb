' Holds shared references to the main form and the coordinate, measurement, manipulation, label
' and ink managers, reachable from anywhere; each starts as Nothing until assigned.
Imports devDept.Eyeshot.Control
Imports System.Windows.Forms
Public Class ObjectStorage
    Public Shared MainForm As Form1 = Nothing
    Public Shared HoverDisplayer As CoordinateDisplayer = Nothing
    Public Shared DistanceMeasurer As DistanceMeasurer = Nothing
    Public Shared PointManipulator As PointManipulator = Nothing
    Public Shared LabelMgr As LabelManager = Nothing
    Public Shared InkMgr As InkManager = Nothing

End Class
