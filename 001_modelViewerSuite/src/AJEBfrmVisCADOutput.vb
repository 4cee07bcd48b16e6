' Dialog that chooses which line-marking styles, 3D objects and sight tables are drawn to CAD, on
' which layers and with which blocks, and then runs that output. Init fills three grids with
' default rows. It then overlays the settings held by AJEBCADUtilities after loadCAD, matching
' rows by the name in column 1, and tints a row or combo light blue when its saved layer no longer
' exists. Every path that stores settings calls saveForm(Me) before saveCAD, so the form's current
' state is what gets saved or drawn. Open and Save exchange settings with a chosen .out file, and
' another button clears CADEntities and deletes the two VisCAD data files.
Imports System.ComponentModel
Imports System.IO
Imports ardLibraries
Imports ardLibraries.AJEBDPIScaling
Imports ardLibraries.modPublics
Imports ardLibraries.modStandardRoutines

Public Class AJEBfrmVisCADOutput

    ''' <summary>
    ''' Folder holding the Save and Open button icons, built once per form instance;
    ''' zdat.filePaths.commonFolder must end in a path separator for the concatenation to give a
    ''' valid path.
    ''' </summary>
    Dim ImagePath As String = zdat.filePaths.commonFolder & "Visualisation/Ribbon/"

    ''' <summary>
    ''' Closing through this button stores the current grids and checkboxes as the default settings
    ''' (saveCAD with False and an empty name, the same pair Init passes to loadCAD).
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        AJEBCADUtilities.saveForm(Me)
        AJEBCADUtilities.saveCAD(False, "")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds every grid from scratch, so it can run again after a file is opened. Default rows
    ''' are added first, each ticked for output, and saved settings are then matched to them by the
    ''' name in column 1.
    ''' </summary>
    Public Sub Init()
        'List Sight tables
        Call AJEBsightTableManager.populateSightTableList(dgvSightTables)

        'List Line marking styles
        dgvLMTable.Rows.Clear()
        Dim obj As New List(Of String)
        obj = BELVETECUtilities.PopulateLineMarkingStyles(False)

        For Each s In obj
            ' The placeholder only creates the row; every cell used is then overwritten through
            ' RowCount - 1, the row just added.
            dgvLMTable.Rows.Add("Blank")
            With dgvLMTable.Rows(dgvLMTable.RowCount - 1)
                .Cells(0).Value = True
                .Cells(1).Value = s
                ' Each row's layer combo needs its own item list before a layer name can be
                ' assigned to cell 2.
                Call BELVETECUtilities.PopulateCADLayersDGV(CType(.Cells(2), DataGridViewComboBoxCell))
            End With
        Next

        'List Default Layers
        BELVETECUtilities.PopulateCADLayersCombo(cboVisibleLayer)
        BELVETECUtilities.PopulateCADLayersCombo(cboObstructedLayer)

        'List 3D Objects
        Dim objList As New List(Of String)
        objList = BELVETECUtilities.Populate3dObjects()
        dgvObjTable.Rows.Clear()

        For Each s In objList
            dgvObjTable.Rows.Add("Blank")
            With dgvObjTable.Rows(dgvObjTable.RowCount - 1)
                .Cells(0).Value = True
                .Cells(1).Value = s
                ' Column 4 holds the rotate flag and defaults to True; a saved _Rotate value
                ' replaces it later.
                .Cells(4).Value = True
                Call BELVETECUtilities.PopulateCADLayersDGV(CType(.Cells(2), DataGridViewComboBoxCell))
                Call BELVETECUtilities.PopulateCADBlocks3DObjectsDGV(CType(.Cells(3), DataGridViewComboBoxCell))
            End With
        Next

        btnSave.Image = Image.FromFile(ImagePath & "Save.ico")
        btnOpen.Image = Image.FromFile(ImagePath & "Open.ico")

        'Load from form output and update UI
        Try
            ' Reads the default saved settings. An exception here or anywhere below in this Try
            ' silently ends the overlay, leaving the grids at their defaults or only partly
            ' updated.
            Call AJEBCADUtilities.loadCAD(False, "")

            'defaults
            If AJEBCADUtilities.layerExist(AJEBCADUtilities.SightDistanceOutput._ObstructedLayer) Then
                cboObstructedLayer.Text = AJEBCADUtilities.SightDistanceOutput._ObstructedLayer
            Else
                cboObstructedLayer.BackColor = System.Drawing.Color.LightBlue
            End If

            If AJEBCADUtilities.layerExist(AJEBCADUtilities.SightDistanceOutput._VisibleLayer) Then
                cboVisibleLayer.Text = AJEBCADUtilities.SightDistanceOutput._VisibleLayer
            Else
                cboVisibleLayer.BackColor = System.Drawing.Color.LightBlue
            End If

            'line marking styles
            For Each lm As AJEBLMOutput In AJEBCADUtilities.LineMarkingOutput
                ' b records whether any row matched. Every matching row is updated, so rows that
                ' share a name in column 1 all receive the saved values.
                Dim b As Boolean = False

                For Each r As DataGridViewRow In dgvLMTable.Rows
                    If r.Cells(1).Value = lm._Style Then
                        b = True
                        r.Cells(0).Value = lm._Output
                        ' The layer list is refreshed before the saved layer is assigned, so the
                        ' combo offers the current drawing layers.
                        Call BELVETECUtilities.PopulateCADLayersDGV(CType(r.Cells(2), DataGridViewComboBoxCell))
                        If AJEBCADUtilities.layerExist(lm._Layer) Then
                            r.Cells(2).Value = lm._Layer
                        Else
                            r.DefaultCellStyle.BackColor = System.Drawing.Color.LightBlue
                        End If
                    End If
                Next

                ' Saved styles with no default row are appended rather than dropped, and they are
                ' ticked for output whatever their saved _Output value.
                If Not b Then
                    dgvLMTable.Rows.Add("Blank")
                    With dgvLMTable.Rows(dgvLMTable.RowCount - 1)
                        .Cells(0).Value = True
                        .Cells(1).Value = lm._Style
                        Call BELVETECUtilities.PopulateCADLayersDGV(CType(.Cells(2), DataGridViewComboBoxCell))
                        If AJEBCADUtilities.layerExist(lm._Layer) Then
                            .Cells(2).Value = lm._Layer
                        Else
                            .DefaultCellStyle.BackColor = System.Drawing.Color.LightBlue
                        End If
                    End With
                End If
            Next

            ' Unlike line-marking styles, saved objects with no matching row are not added to the
            ' grid.
            For Each objout As BELVETECObjectOutput In AJEBCADUtilities.ObjectOutput
                Dim b As Boolean = False

                For Each r As DataGridViewRow In dgvObjTable.Rows
                    If r.Cells(1).Value = objout._ObjectName Then
                        b = True
                        r.Cells(0).Value = objout._Output
                        r.Cells(4).Value = objout._Rotate
                        If AJEBCADUtilities.layerExist(objout._Layer) Then
                            r.Cells(2).Value = objout._Layer
                        Else
                            r.DefaultCellStyle.BackColor = System.Drawing.Color.LightBlue
                        End If
                        ' The block name is assigned without the existence check applied to the
                        ' layer.
                        r.Cells(3).Value = objout._BlockName
                    End If
                Next
            Next

            For Each s As BELVETECSightTableCADEntry In AJEBCADUtilities.SightDistanceOutput.sightTableList
                Dim b As Boolean = False

                For Each r As DataGridViewRow In dgvSightTables.Rows
                    If r.Cells(1).Value = s.name Then
                        b = True
                        r.Cells(0).Value = s.outputCAD
                    End If
                Next

                ' Sight tables absent from the list built by populateSightTableList are appended
                ' with their saved output flag.
                If Not b Then
                    dgvSightTables.Rows.Add("Blank")
                    With dgvSightTables.Rows(dgvSightTables.RowCount - 1)
                        .Cells(0).Value = s.outputCAD
                        .Cells(1).Value = s.name
                    End With
                End If
            Next
        Catch ex As Exception
        End Try

        ' Kept in a separate Try so that the four output switches are still restored when the grid
        ' overlay above fails.
        Try
            chkAutoUpdate.Checked = AJEBCADUtilities.AutoUpdate
            chkLineMarking.Checked = AJEBCADUtilities.OutputLinemarking
            chkSightDistance.Checked = AJEBCADUtilities.OutputSightDistance
            chkObjects.Checked = AJEBCADUtilities.OutputObjects
        Catch ex As Exception
        End Try


        'Rescale button images
        Call RescaleButtonImages(Me)

    End Sub

    ''' <summary>
    ''' Order matters: saveForm captures the form before setupEntities and drawEntities run, and
    ''' saveCAD then stores the state as the default. On any exception the message points to missing
    ''' layers or blocks, and the form closes either way.
    ''' </summary>
    Private Sub btnOutput_Click(sender As Object, e As EventArgs) Handles btnOutput.Click

        'Output entities
        Try
            Call AJEBCADUtilities.saveForm(Me)
            Call AJEBCADUtilities.setupEntities(True)
            Call AJEBCADUtilities.drawEntities(False, False, "SightDistance")
            Call AJEBCADUtilities.saveCAD(False, "")
        Catch ex As Exception
            Dim returnValue As String = MsgBox("Please ensure all Layers and Blocks exist. Error: " & ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Information, "CAD Output Error")
            Call debugPrintException(ex)
        End Try
        'Close form
        Me.Close()
        Exit Sub

    End Sub


    ''' <summary>
    ''' Creates the sight distance layers, selects "_Visible" and "_Obstructed" and clears the
    ''' missing-layer tint. If the creation throws, the combos are left unchanged.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try

            Call AJEBCADUtilities.createSightDistanceLayers()
            cboVisibleLayer.Text = "_Visible"
            cboObstructedLayer.Text = "_Obstructed"
            cboObstructedLayer.BackColor = System.Drawing.Color.White
            cboVisibleLayer.BackColor = System.Drawing.Color.White
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current form state to the chosen file; a cancelled dialog saves nothing.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveFileDialog1.Filter = "CAD Output Style Files (*.out*)|*.out"
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Call AJEBCADUtilities.saveForm(Me)
            AJEBCADUtilities.saveCAD(True, SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        OpenFileDialog1.Filter = "CAD Output Style Files (*.out*)|*.out"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' Init then rebuilds the grids, and Init itself calls loadCAD(False, "") before it
            ' applies settings to the rows.
            AJEBCADUtilities.loadCAD(True, OpenFileDialog1.FileName)
            Me.Init()
        End If
    End Sub

    ''' <summary>
    ''' Each delete has its own Try, so a failure on VisCAD.txt does not stop the attempt on
    ''' VisCAD2.txt. Close is called after each delete that succeeds.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        AJEBCADUtilities.CADEntities.Clear()
        Try
            File.Delete(zdat.filePaths.datafolder & "VisCAD.txt")
            Me.Close()
        Catch ex As Exception
        End Try
        Try
            File.Delete(zdat.filePaths.datafolder & "VisCAD2.txt")
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvLMTable_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLMTable.CellContentClick

    End Sub

    ''' <summary>
    ''' Any data error in this grid, such as a combo value that is not among its items, empties the
    ''' whole grid until Init runs again.
    ''' </summary>
    Private Sub dgvLMTable_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLMTable.DataError
        Try
            dgvLMTable.Rows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvObjTable_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObjTable.CellContentClick

    End Sub

    ''' <summary>
    ''' Same handling as the line-marking grid: any data error removes every object row.
    ''' </summary>
    Private Sub dgvObjTable_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvObjTable.DataError
        Try
            dgvObjTable.Rows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Replaces the object grid with one row per .obj file in a chosen folder. A name needs more
    ''' than four characters, so "a.obj" (5) qualifies. Each row is ticked for output and rotate,
    ''' gets layer "0" and the file name with its extension, and for "sign.obj" the block "sign" is
    ''' chosen only if that block exists.
    ''' </summary>
    Private Sub btnAutoReadBlocks_Click(sender As Object, e As EventArgs) Handles btnAutoReadBlocks.Click
        Dim ObjFolder As String = Nothing
        Try
            ' The grid is cleared before the dialog opens, so cancelling leaves it empty:
            ' ObjFolder stays Nothing, DirectoryInfo throws, and the outer Catch ends the method.
            dgvObjTable.Rows.Clear()

            FolderBrowserDialog1.Description = "Select OBJ Folder"
            FolderBrowserDialog1.ShowNewFolderButton = True

            Dim SelectFileRoot As Environment.SpecialFolder
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then

                ObjFolder = FolderBrowserDialog1.SelectedPath
                SelectFileRoot = FolderBrowserDialog1.RootFolder
            End If

            Dim dir As New DirectoryInfo(ObjFolder)
            Dim files As FileInfo() = dir.GetFiles
            Dim fi As FileInfo
            For Each fi In files
                If fi.Name.Length > 4 Then

                    If IO.Path.GetExtension(fi.Name.ToString) = ".obj" Then
                        ' A failure on one file skips only that file's row.
                        Try

                            Dim strFullName As String = IO.Path.GetFileName(fi.Name.ToString)
                            Dim strName As String = IO.Path.GetFileNameWithoutExtension(fi.Name.ToString)
                            dgvObjTable.Rows.Add("Blank")
                            With dgvObjTable.Rows(dgvObjTable.RowCount - 1)
                                ' Both combo item lists are filled before the cell values are set,
                                ' so that "0" and the block name have lists to match against.
                                Call BELVETECUtilities.PopulateCADLayersDGV(CType(.Cells(2), DataGridViewComboBoxCell))
                                Call BELVETECUtilities.PopulateCADBlocks3DObjectsDGV(CType(.Cells(3), DataGridViewComboBoxCell))
                                .Cells(0).Value = True
                                .Cells(1).Value = strFullName
                                .Cells(4).Value = True
                                .Cells(2).Value = "0"
                                If BELVETECUtilities.blockExists(strName) Then
                                    .Cells(3).Value = strName
                                End If
                            End With
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts grid column widths and group boxes for DPI scaling, then passes the form to
    ''' belvetecTrans.evaluateForm.
    ''' </summary>
    Private Sub AJEBfrmVisCADOutput_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        Call AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        belvetecTrans.evaluateForm(Me)
    End Sub

    Private Sub AJEBfrmVisCADOutput_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Opens the CAD output help page, given by this relative path.
        Call BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/CADOutput/CADOutput.htm")
    End Sub
End Class
