' Runs the actions behind the model viewer's ribbon buttons: it opens the tool dialogs, adds the
' Drive and Sight Distance tabs, and redraws sight distance lines in the Eyeshot viewport. Several
' handlers end by redrawing the model or the sight distance, but only when
' BELVETECVisLocalMVSettings.AutoUpdate is set. Sight distance settings are read back from the
' first panel of the Sight Distance tab. Item 0 of that panel is the sight table combo box, and
' items 1 and 2 are the check boxes for values and lines. The shared loading flag stops
' RefreshSightDistance from doing anything while that tab is being built.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports System.Windows.Forms
Imports System.Drawing
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports ar = Autodesk.AutoCAD.ApplicationServices
Imports dbApp = Autodesk.AutoCAD.DatabaseServices
Imports devDept.Geometry
Imports System.IO
Imports devDept.Graphics
Imports TeltaLor

Partial Public Class AJEBfrmVisualisation
  Inherits System.Windows.Forms.Form

#Region "Ribbon Interactions"

  Public Sub IntersectionCheck()

    Dim i As Integer

    'Run Dialog
    Dim displayDialog As New AJEBfrmVisIntersectionCheck
    displayDialog.Init()
    Me.WindowState = FormWindowState.Normal
    ' ShowModalDialog blocks until the dialog closes, so the ribbon update below sees the table
    ' the user picked in the dialog.
    ar.Application.ShowModalDialog(displayDialog)

    'Set ribbon
    Try
      ' The sight table list is rebuilt and the combo text is set to the dialog's table.
      ' RefreshSightDistance later reads that combo text, so the dialog's choice drives the
      ' recalculation.
      For i = 0 To Ribbon1.Tabs.Count - 1
        If Ribbon1.Tabs.Item(i).Text = "Sight Distance" Then
          Dim rcb As RibbonComboBox = Ribbon1.Tabs.Item(i).Panels.Item(0).Items.Item(0)
          AJEBsightTableManager.populateRibbonSightTableList(rcb)
          If displayDialog.curSightTable IsNot Nothing Then
            rcb.TextBoxText = displayDialog.curSightTable.name
          End If
        End If
      Next
    Catch ex As Exception
    End Try

    'Recalculate the sight distance.
    If BELVETECVisLocalMVSettings.AutoUpdate = True Then RefreshSightDistance()

  End Sub

  Public Sub clearSightDistanceLines()
    Dim toErase As New List(Of LinearPath)
    Try
      ' Only entities whose exact runtime type is LinearPath match, because the type name is
      ' compared as a string, so subclasses are skipped. Unlike RefreshSightDistance, this removes
      ' every LinearPath, whatever its EntityData.
      For Each ent As devDept.Eyeshot.Entities.Entity In Me.eyeVisualisation.Entities
        If ent.GetType.ToString = "devDept.Eyeshot.Entities.LinearPath" Then
          toErase.Add(ent)
        End If
      Next

      ' Matches are collected first and removed afterwards, so the entity collection isn't changed
      ' while it is being enumerated.
      For Each lp As LinearPath In toErase
        Me.eyeVisualisation.Entities.Remove(lp)
      Next

    Catch ex As Exception

    End Try
  End Sub

  Public Sub RefreshSightDistance()

    Dim warningMessage As String
    ' This is true while DisplaySightDistanceTab builds the tab, so calls made during that build
    ' return at once.
    If Not loading Then
      ' For example, an exaggeration of 2 shows the message and returns before anything is
      ' cleared. The existing lines stay on screen.
      If BELVETECVisLocalMVSettings.Exaggeration <> 1 Then
        warningMessage = MsgBox("Sight distance analysis must be calculated at a vertical exaggeration of '1'.", vbInformation, "Sight Distance")
        Exit Sub
      End If

      'Clear old Sight Distance objects
      Dim ToErase As New List(Of LinearPath)
      Try
        For Each ent As devDept.Eyeshot.Entities.Entity In Me.eyeVisualisation.Entities
          If ent.GetType.ToString = "devDept.Eyeshot.Entities.LinearPath" Then
            ' Only lines tagged with MVSBase data of type SightDistance are removed here. Other
            ' LinearPath entities in the model are kept.
            If TypeOf ent.EntityData Is MVSBase Then
              Dim base As MVSBase = ent.EntityData
              If base.Type = MVSType.SightDistance Then
                ToErase.Add(ent)
              End If
            End If
          End If
        Next

        For Each lp As LinearPath In ToErase
          Me.eyeVisualisation.Entities.Remove(lp)
        Next

      Catch ex As Exception

      End Try

      'Get sight distance data.
      Try
        Dim st As AJEBsightTable = Nothing
        Dim displayValues As Boolean
        Dim displayLines As Boolean
        ' If more than one tab is titled "Sight Distance", the values from the last one win.
        For i = 0 To Ribbon1.Tabs.Count - 1
          If Ribbon1.Tabs.Item(i).Text = "Sight Distance" Then
            Dim rcbSightTable As RibbonComboBox = Ribbon1.Tabs.Item(i).Panels.Item(0).Items.Item(0)
            st = AJEBsightTableManager.returnSightTable(rcbSightTable.TextBoxText)
            Dim rcb1 As RibbonCheckBox = Ribbon1.Tabs.Item(i).Panels.Item(0).Items.Item(1)
            displayValues = rcb1.Checked
            Dim rcb2 As RibbonCheckBox = Ribbon1.Tabs.Item(i).Panels.Item(0).Items.Item(2)
            displayLines = rcb2.Checked
          End If
        Next

        If st.isIntersectionCheck = False Then
          ' When both check boxes are off, nothing is computed. The old lines were already removed
          ' above, so the view ends up with no sight distance drawn.
          If displayValues = False And displayLines = False Then
          Else
            'No need for parameters
            Me.mySightDistance = New AJEBclsSightDistance("Marin St", 0.0, 10, 1, 0, 1, 0, 10, False, False, Me.eyeVisualisation) 'This mySightDistance is important
            ' The new instance is stored in the form's field, so it outlives this call. False
            ' selects the ordinary (non-intersection) calculation.
            Me.mySightDistance.ComputeSightDistance(st, False, displayValues, displayLines, Me.eyeVisualisation, Nothing)
          End If
        Else
          Try

            '>>REFRESH<<
            st.sightCheck.Clear()

            Call AJEBclsSightDistance.SetupIntersectionCheck(st, True)
            Call AJEBclsSightDistance.SetupIntersectionCheck(st, False)

            'No need for parameters
            Me.mySightDistance = New AJEBclsSightDistance("Marin St", 0.0, 10, 1, 0, 1, 0, 10, False, False, Me.eyeVisualisation) 'This mySightDistance is important
            Me.mySightDistance.ComputeSightDistance(st, True, displayValues, displayLines, Me.eyeVisualisation, Nothing)

          Catch ex As Exception
          End Try
        End If

        ' The report refresh has its own Try, so a failure there doesn't undo or hide the drawing
        ' already done.
        Try
          AJEBclsSightDistance.frmSightReport.refreshReport()
        Catch ex As Exception
        End Try
      Catch ex As Exception
      End Try

    End If

  End Sub

  Public Sub SightStyle()
    Dim frmSightStyle As New AJEBfrmVisSightStyle
    frmSightStyle.Init("")
    ar.Application.ShowModalDialog(frmSightStyle)
    'Recalculate the sight distance.
    If BELVETECVisLocalMVSettings.AutoUpdate = True Then RefreshSightDistance()

  End Sub

  Public Sub DriveRecord()
    Dim frmDriveRecord As New AJEBfrmVisRecord
    ' The note label is made visible before Init runs, so Init can still change it.
    frmDriveRecord.lblNote.Visible = True
    frmDriveRecord.Init()
    ar.Application.ShowModalDialog(frmDriveRecord)
  End Sub

  Public Sub CreateVideo()
    Dim objCreateVideo As Form
    Dim exists As Boolean = False
    ' The dialog counts as open when any open form has the caption "Video Manager". One message
    ' box is shown for each form that matches.
    For Each objCreateVideo In System.Windows.Forms.Application.OpenForms
      If objCreateVideo.Text = "Video Manager" Then
        Dim message As String = MsgBox("The Create Video dialog window is already displayed. Please use the current dialog window to create video.", vbInformation, "Create Video")
        exists = True
      End If
    Next objCreateVideo

    If exists = False Then
      Dim frmCreate As New AJEBfrmVisCreateVideo
      ' The dialog is modeless, so this returns at once and the user can keep using the viewer.
      ar.Application.ShowModelessDialog(frmCreate)
    End If
  End Sub

  Public Sub MaterialGroupsEditor()

    Dim displayDialog As New AJEBfrmVisMaterialGroup
    displayDialog.Init()
    ar.Application.ShowModalDialog(displayDialog)

  End Sub

  Public Sub LabelList()
    Dim displayDialog As New AJEBfrmVisLabelList
    displayDialog.Init()
    Me.WindowState = FormWindowState.Normal
    ar.Application.ShowModalDialog(displayDialog)
    ' The model is redrawn only when AutoUpdate is on, unlike ShowPipeNetworks, which always
    ' redraws.
    If BELVETECVisLocalMVSettings.AutoUpdate = True Then Refresh(False) 'Update the model
  End Sub

  Public Sub manageCAD()
    Dim displayDialog As New AJEBfrmVisManageCAD(BELVETECEnums.eyeshotModelType.modelViewer)
    ar.Application.ShowModalDialog(displayDialog)
  End Sub

  Public Sub ShowPipeNetworks()
    Dim displayDialog As New AJEBfrmVisPipePitDisplay(BELVETECEnums.eyeshotModelType.modelViewer)
    ar.Application.ShowModalDialog(displayDialog)

    Refresh(False)

  End Sub

  Public Sub ObjectList()
    Dim objList As Form
    Dim exists As Boolean = False
    ' A single instance is enforced by matching the form caption "Object List".
    For Each objList In System.Windows.Forms.Application.OpenForms
      If objList.Text = "Object List" Then
        Dim message As String = MsgBox("The Object List dialog window is already displayed. Please use the current dialog window.", vbInformation, "Object List")
        exists = True
      End If
    Next objList
    If exists = False Then
      Dim displayDialog As New AJEBfrmVisObjectList
      displayDialog.Init()
      ar.Application.ShowModelessDialog(displayDialog)
    End If
  End Sub

  Public Sub TreeList()
    Dim objList As Form
    Dim exists As Boolean = False
    For Each objList In System.Windows.Forms.Application.OpenForms
      If objList.Text = "Cut-out List" Then
        Dim message As String = MsgBox("The Cut-out List dialog window is already displayed. Please use the current dialog window.", vbInformation, "Cut-out List")
        exists = True
      End If
    Next objList
    If exists = False Then
      Dim displayDialog As New AJEBfrmVisTreeList
      displayDialog.Init()
      ar.Application.ShowModelessDialog(displayDialog)
      ' This runs right after the modeless list opens, not when it closes, and it doesn't depend
      ' on AutoUpdate.
      Refresh(False) 'Update the model
    End If
  End Sub

  Public Sub ToggleDisplay()
    Dim displayDialog As New AJEBfrmVisToggleDisplay
    ' Init gets False when the refresh file already exists and True when it doesn't.
    If File.Exists(BELVETECVisualisation.RefreshFilePath) Then
      displayDialog.Init(False)
    Else
      displayDialog.Init(True)
    End If

    ar.Application.ShowModalDialog(displayDialog)

    ' When the dialog reports a reset, the viewer closes itself instead of redrawing.
    If displayDialog.modelViewerReset = True Then
      Me.Close()
    Else
      If BELVETECVisLocalMVSettings.AutoUpdate = True Then Refresh(False)
      ' The ribbon toggle states are resynced with the display settings the dialog may have
      ' changed.
      SetRibbonExtrusionsStatus()
      SetRibbonLabelStatus()
      SetRibbonLineMarkingtatus()
      SetRibbonObjectStatus()
      SetRibbonTreeStatus()
      SetRibbonLoftsStatus()
    End If

  End Sub

  Public Sub DisplayDriveTab()
    'First, look to see if a Drive tab already exists. If it does, then abort.
    Dim i As Integer
    Dim present As Boolean = False
    For i = 0 To Ribbon1.Tabs.Count - 1
      ' The loop finishes even after a match, so duplicates still resolve to present = True.
      If Ribbon1.Tabs.Item(i).Text = "Drive" Then present = True
    Next

    If present = False Then
      BELVETECVisRibbon.CreateDriveTab(Me, Ribbon1)
    End If

  End Sub

  Public Sub DisplaySightDistanceTab()
    'First, look to see if a Sight Distance tab already exists. If it does, then abort.
    Dim i As Integer
    Dim present As Boolean = False
    For i = 0 To Ribbon1.Tabs.Count - 1
      If Ribbon1.Tabs.Item(i).Text = "Sight Distance" Then present = True
    Next

    If present = False Then
      loading = True 'We don't re-draw the sight distance with each edit until the form has loaded.
      ' Building the tab can call RefreshSightDistance through the loading check; with loading set
      ' to True, those calls do nothing.
      BELVETECVisRibbon.CreateSightDistanceTab(Me, Ribbon1)
      loading = False
    End If

  End Sub

  Public Sub ChangeRoad_Drive()
    'First, we get the necessary values.
    Try
      Dim tabIndex As Integer
      Dim roadName As String
      Dim startChainage As Double
      For i = 0 To Ribbon1.Tabs.Count - 1
        ' Here the tab is matched on its Value, whereas the other handlers match on Text.
        If Ribbon1.Tabs.Item(i).Value = "Drive" Then

          tabIndex = i

          'Update the drive record prior to refresh.
          Dim rcb As RibbonComboBox = Ribbon1.Tabs.Item(i).Panels.Item(0).Items.Item(0)
          roadName = rcb.TextBoxText
          Dim rtb As RibbonTextBox = Ribbon1.Tabs.Item(i).Panels.Item(0).Items.Item(1)
          ' The start chainage is looked up from the road name in the combo box. It is written
          ' into the text box at item 1 and implicitly converted to text there.
          startChainage = BELVETECUtilities.returnStartChainage(roadName)

          rtb.TextBoxText = startChainage

        End If
      Next
    Catch ex As Exception
    End Try

    'We then call the refresh to update the drive.
    Drive()
  End Sub

  Public Sub editDriveAnimate()
  End Sub

#End Region

End Class
