' Entry points that load saved settings into SurveyStringManager before opening the main form, and
' that open the global code editor for a point group as a modeless AutoCAD dialog.
Imports ardLibraries.modPublics.zdat
Imports LANTERIXApi

Public Class Launcher

    Public Sub stringTheoryLaunch()
        initSettings()

        formManager.loadStringTheoryForm()
    End Sub

    Public Sub launchGlobalCodeEditor(curPointGroup As BELVETECCogoPointGroup)
        Dim curForm As New frmGlobalEditor(curPointGroup)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(curForm)

    End Sub

    Public Sub initSettings()
        SurveyStringManager.Settings = SettingsIO.Read()

    End Sub


End Class
