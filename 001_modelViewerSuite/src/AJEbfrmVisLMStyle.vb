' Edits line marking styles stored as files in a Visualisation folder. Init fills the material
' list and calls LoadStyles, which lists style names in cboLMStyle and then calls LoadForm to copy
' the chosen style's values into the controls. Nearly every field's change event calls Save, which
' rebuilds an ARDLineMarkingStyle from all the controls and writes it under the name in
' cboLMStyle. Add and delete act on that same name, so the combo box text decides which style
' every load and save touches.
Imports System.ComponentModel
Imports ardLibraries
Public Class AJEbfrmVisLMStyle

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the whole style from the current control values under the name in cboLMStyle. Any
    ''' exception is caught and ignored, so nothing is saved and no message is shown.
    ''' </summary>
    Private Sub Save()
        Try
            ' A blank name (for example after a cancelled InputBox) means there is nothing to save
            ' under.
            If cboLMStyle.Text = "" Then Exit Sub
            ' The constructor values are only starting values; every property except the name is
            ' overwritten from the controls below.
            Dim LMStyle As New ARDLineMarkingStyle(cboLMStyle.Text, False, 3, 9, 0.1, "White", 0.3, 0.15)
            'Small Variables
            LMStyle.CalculationInterval = txtCalcInterval.Text
            LMStyle.GapLength = txtGapLength.Text
            'Check Which Type Of Line Marking
            If rdoSingleLine.Checked = True Then
                LMStyle.Hatch = False
            Else
                LMStyle.Hatch = True
            End If
            LMStyle.LineLength = txtLineLength.Text
            LMStyle.MaterialName = cboMaterial.Text
            LMStyle.VerticalOffset = txtVerticalOffset.Text
            LMStyle.Width = txtWidth.Text
            'Weeding variables
            LMStyle.applyWeeding = chkApplyWeeding.Checked
            LMStyle.elevationWeed = txtElevationDiff.Text
            LMStyle.angleWeed = txtAngleDiff.Text
            LMStyle.distanceWeed = txtDistanceDiff.Text
            'Save it 
            LMStyle.SaveStyle()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves before closing so the last edit is kept, even if no change event fired for it.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Save()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the style list from the file names in the folder and selects DefaultStyle, or the
    ''' first file's name if DefaultStyle is empty, then loads that style into the form.
    ''' </summary>
    Public Sub LoadStyles(ByVal DefaultStyle As String)
        Try
            Dim rootdir As String
            ' The local setting chooses between the data folder and the common folder; both use
            ' the same subfolder.
            If BELVETECVisLocalMVSettings.RunLocally = True Then
                rootdir = zdat.filePaths.datafolder & "Visualisation\Line Marking Styles\"
            Else
                rootdir = zdat.filePaths.commonFolder & "Visualisation\Line Marking Styles\"
            End If

            Dim rootDirectory As New IO.DirectoryInfo(rootdir)
            Dim fileInfo() As IO.FileInfo = rootDirectory.GetFiles
            Dim NextFile As IO.FileInfo
            Dim Selected As Integer
            Selected = 0
            cboLMStyle.Items.Clear()
            'Add all the Style names to the combobox
            For Each NextFile In fileInfo
                ' The last four characters of each file name are removed to get the style name, so
                ' Edge.dat is listed as Edge. Names of four characters or fewer are skipped.
                If NextFile.Name.Length > 4 Then
                    cboLMStyle.Items.Add(NextFile.Name.ToString.Substring(0, NextFile.Name.ToString.Length - 4))
                    If Selected = 0 Then
                        If DefaultStyle = "" Then
                            cboLMStyle.Text = NextFile.Name.ToString.Substring(0, NextFile.Name.ToString.Length - 4)
                        Else
                            cboLMStyle.Text = DefaultStyle
                        End If
                        Selected = 1
                    End If
                End If
            Next
            ' Sets the default even when the folder has no files, so a new name can still be shown
            ' and saved.
            If DefaultStyle <> "" Then cboLMStyle.Text = DefaultStyle
            LoadForm()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each assignment below can raise the matching change handler, which calls Save with whatever
    ''' the controls hold at that moment.
    ''' </summary>
    Private Sub LoadForm()
        Try
            Dim LMStyle As New ARDLineMarkingStyle(cboLMStyle.Text, False, 3, 9, 0.1, "White", 0.3, 0.15)
            LMStyle.LoadStyle()
            txtCalcInterval.Text = LMStyle.CalculationInterval
            txtGapLength.Text = LMStyle.GapLength
            If LMStyle.Hatch = True Then
                rdoHatch.Checked = True
                rdoSingleLine.Checked = False
            Else
                rdoSingleLine.Checked = True
                rdoHatch.Checked = False
            End If
            txtLineLength.Text = LMStyle.LineLength
            cboMaterial.Text = LMStyle.MaterialName
            txtVerticalOffset.Text = LMStyle.VerticalOffset
            txtWidth.Text = LMStyle.Width
            'Weeding settings
            chkApplyWeeding.Checked = LMStyle.applyWeeding
            txtElevationDiff.Text = LMStyle.elevationWeed
            txtAngleDiff.Text = LMStyle.angleWeed
            txtDistanceDiff.Text = LMStyle.distanceWeed
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The material list is filled first so that LoadForm can set cboMaterial.Text to the loaded
    ''' material name.
    ''' </summary>
    Public Sub Init(ByVal DefaultStyle As String)
        AJEBclsModelStyle.PopulateMaterialGroupList(cboMaterial, False, False)
        LoadStyles(DefaultStyle)
    End Sub

    Private Sub cboLMStyle_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLMStyle.SelectedIndexChanged
        LoadForm()
    End Sub

    ''' <summary>
    ''' Only sets the name; the style file is written when Save next runs, for example from Save or
    ''' a field change.
    ''' </summary>
    Private Sub btnAddNew_Click(sender As System.Object, e As System.EventArgs) Handles btnAddNew.Click
        Dim answer As String = InputBox("Enter name for new Line Marking Style:", "New Line Marking Style")
        cboLMStyle.Text = answer
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim iq As Integer
        iq = MessageBox.Show("Are you sure you want to delete " & cboLMStyle.Text & "?", "Delete Line Marking Style", MessageBoxButtons.YesNo)
        If iq = vbYes Then
            ARDLineMarkingStyle.DeleteStyle(cboLMStyle.Text)
            ' An empty default makes the first remaining file the selected style.
            LoadStyles("")
        End If

    End Sub

    Private Sub AJEbfrmVisLMStyle_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)

        ' 429 by 573 is the base size before DPI scaling.
        Width = AJEBDPIScaling.ScaleValue(429)
        Height = AJEBDPIScaling.ScaleValue(573)

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub txtCalcInterval_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCalcInterval.TextChanged
        Save()
    End Sub

    Private Sub txtVerticalOffset_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtVerticalOffset.TextChanged
        Save()
    End Sub

    Private Sub cboMaterial_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboMaterial.SelectedIndexChanged
        Save()
    End Sub

    Private Sub txtWidth_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtWidth.TextChanged
        Save()
    End Sub

    Private Sub txtGapLength_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtGapLength.TextChanged
        Save()
    End Sub

    Private Sub txtLineLength_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtLineLength.TextChanged
        Save()
    End Sub

    ''' <summary>
    ''' Choosing hatch also unchecks single line, so this handler saves for both radio buttons.
    ''' </summary>
    Private Sub rdoSingleLine_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoSingleLine.CheckedChanged
        Save()
    End Sub

    Private Sub rdoHatch_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoHatch.CheckedChanged

    End Sub

    Private Sub chkApplyWeeding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyWeeding.CheckedChanged
        Save()
    End Sub

    Private Sub txtElevationDiff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtElevationDiff.TextChanged
        Save()
    End Sub

    Private Sub txtAngleDiff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAngleDiff.TextChanged
        Save()
    End Sub

    Private Sub txtDistanceDiff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDistanceDiff.TextChanged
        Save()
    End Sub
    Private Sub AJEbfrmVisLMStyle_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/MarkingStyle/MarkingStyle.htm") 'displays help file linked to a button
    End Sub
End Class
