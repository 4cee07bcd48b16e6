' Entry points that open the survey string manager and the global code editor from AutoCAD.
' loadStringTheory does not launch a second manager while its form is visible. When no point group
' has survey strings, it offers to create them, seeds the creation dialog from saved style
' defaults, and launches the manager afterwards only if strings then exist.
Imports ardLibraries

Public Class BELVETECStringTheoryLoader

    Public Shared Sub loadCodeEditor()
        Dim frmSelectPg As New AJEBfrmSelectPG(False)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmSelectPg)
        ' A cancelled selection ends here. Otherwise the group is looked up by the combo box text,
        ' and an unknown name or an empty group also ends without launching.
        If frmSelectPg.cancelled Then Exit Sub

        Dim pointGroup As BELVETECCogoPointGroup
        pointGroup = BELVETECCogoPointManager.returnPointGroup(frmSelectPg.cboPointGroups.Text)
        If Not pointGroup Is Nothing Then
            If pointGroup.pointList.Count > 0 Then
                Dim myLauncher As New Launcher
                myLauncher.launchGlobalCodeEditor(pointGroup)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the form object exists and is visible; a hidden or never-created form
    ''' counts as not loaded.
    ''' </summary>
    Public Shared Function IsStringTheoryLoaded() As Boolean
        If Not formManager.frmStringTheory Is Nothing Then
            If formManager.frmStringTheory.Visible Then Return True
        End If
        Return False
    End Function
    Public Shared Sub loadStringTheory()
        If doSurveyLinesExist() Then
            If Not formManager.frmStringTheory Is Nothing Then
                If formManager.frmStringTheory.Visible Then
                    Exit Sub
                End If
            End If
            Dim myLauncher As New Launcher

            myLauncher.stringTheoryLaunch()
        Else
            Dim result As Integer = MessageBox.Show("No Survey Strings currently exist. Would you like to create Survey Lines?", "Create Survey Lines", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                Dim myDefaults As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")

                Dim layer As String
                Dim codeLayer As String
                Dim defaultColour As String

                Dim hasDefaults As Boolean = False

                ' Defaults are used only when the file was read and reports DataLoaded. Otherwise
                ' the dialog is built with its parameterless constructor.
                If Not myDefaults Is Nothing Then
                    If myDefaults.DataLoaded Then
                        myDefaults.GetDefaults(layer, defaultColour, codeLayer)
                        hasDefaults = True
                    End If

                End If

                Dim frmCreateSurveyLines As AJEBfrmCreateSurveyStrings

                If hasDefaults Then
                    frmCreateSurveyLines = New AJEBfrmCreateSurveyStrings(layer, codeLayer)
                Else
                    frmCreateSurveyLines = New AJEBfrmCreateSurveyStrings()
                End If

                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmCreateSurveyLines)
                ' The second doSurveyLinesExist call checks that the dialog actually produced
                ' strings, so ticking the launch box alone does not open the manager.
                If frmCreateSurveyLines.chkLaunchSurveyManager.Checked And doSurveyLinesExist() Then
                    Dim myLauncher As New Launcher
                    myLauncher.stringTheoryLaunch()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Uses the same first-match test as GetPointGroupContainingStrings, reduced to a yes or no
    ''' answer.
    ''' </summary>
    Public Shared Function doSurveyLinesExist() As Boolean
        For Each pointGroup In BELVETECCogoPointManager.pointGroupList
            If pointGroup.surveyStringsList.Count > 0 Then
                Return True
            End If
        Next
        Return False
    End Function


End Class
