' Keeps one shared frmMain and shows a new one as a modeless AutoCAD dialog.
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.ApplicationServices

Public Class formManager
    Public Shared frmStringTheory As frmMain = New frmMain

    Public Shared Sub loadStringTheoryForm()
        ' Each call replaces the shared form with a new instance instead of reusing it.
        frmStringTheory = New frmMain
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frmStringTheory)
    End Sub
End Class
