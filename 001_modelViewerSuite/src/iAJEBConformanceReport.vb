' Declares a conformance report contract: name and heading, a WinForms panel and grid, and
' calculate and getPanelData steps.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Windows.Forms

Public Interface iBELVETECConformanceReport

    Property name As String
    Property heading As String
    Property displayPanel As Panel
    Property displayDGV As DataGridView

    Sub calculate()
    Sub getPanelData()

End Interface
