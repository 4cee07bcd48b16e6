' A Windows Forms dialog for editing model styles. It lists the style files from a styles folder,
' loads the chosen style into the grid dgvCodeSetup, and lets the user give rows a material group.
' Giving a row a group puts a texture bitmap in column 4, found through MaterialGroups.xml and
' returnBitmap with bitMapStore. Init fills the style list, the material group list, the two
' checkboxes from VisUseCodePrefix.dat and the model list. Button6 writes the checkbox settings
' and the grid back to the style and closes, while Button5 closes without saving; both set
' CurrentStyle.
Imports System.ComponentModel
Imports System.IO
Imports ardLibraries
Imports Eyeshot_Extension.Base
Imports Eyeshot_Extension.Visualisation

Public Class AJEBfrmVisModelStyleEditor
    ''' <summary>
    ''' Set to the style combo's text by Button6 and Button5 just before the form closes.
    ''' </summary>
    Public CurrentStyle As String

    ''' <summary>
    ''' Passed to LoadModelStyle and to every returnBitmap call in this form when a material preview
    ''' is filled in.
    ''' </summary>
    Public bitMapStore As New List(Of bitmapStoreEntry)


    ''' <summary>
    ''' True from construction until late in Init, so the CheckedChanged raised while Init restores
    ''' chkAddStringPrefix does not reach AJEBclsModelStyle.useUniqueCoding.
    ''' </summary>
    Dim Loading As Boolean = True

    Public Sub Init(DefaultStyle As String)
        Loading = True
        LoadModelStyles()

        'Load material Code Setup Table Combo
        AJEBclsModelStyle.PopulateMaterialGroupList(cboMaterialGroupList, False, False)

        ' The file has two lines, the Boolean text of chkAddStringPrefix and then chkDontSort, as
        ' Button6_Click writes them; a missing second line reads as Nothing, which
        ' Convert.ToBoolean turns into False.
        Dim strAttFile As String = zdat.filePaths.datafolder & "VisUseCodePrefix.dat"
        If File.Exists(strAttFile) Then
            Dim MYFILE As New StreamReader((strAttFile))
            Dim s = MYFILE.ReadLine
            Dim t = MYFILE.ReadLine
            chkAddStringPrefix.Checked = Convert.ToBoolean(s)
            chkDontSort.Checked = Convert.ToBoolean(t)
            MYFILE.Close()
        Else
            ' Only chkAddStringPrefix is reset here; chkDontSort keeps whatever state it already
            ' had.
            chkAddStringPrefix.Checked = False
        End If

        cboModels.Items.Clear()

        'Only load surfaces and bodies not the terrain model for the moment.
        Dim surfCount = zdat.mysurface.count()
        ' Surfaces are indexed from 1 up to the count.
        For surfIndex As Integer = 1 To surfCount
            Dim useTheGUID As Boolean = False
            Dim surfaceName As String = zdat.mysurface.name(surfIndex)
            ' Blank names and Civil 3D surfaces are skipped, and GUID-named surfaces are listed
            ' under the name given by nameForGradingGUID.
            If Trim(surfaceName) <> "" Then
                If zdat.mysurface.iscivil3d(surfIndex) = False Then
                    If isGUID(surfaceName) = True Then
                        surfaceName = modPublics.roadBridge.nameForGradingGUID(surfaceName)
                        useTheGUID = True
                    End If

                    cboModels.Items.Add(surfaceName)
                    ' The first model added becomes the combo's shown text.
                    If cboModels.Items.Count = 1 Then
                        cboModels.Text = surfaceName
                    End If
                End If
            End If
        Next

        ' Loading is cleared only after the checkbox restore above. Setting cboModelStyle.Text
        ' raises TextChanged, which clears the grid if the text matches no listed style. An empty
        ' DefaultStyle keeps the first style picked by LoadModelStyles.
        Try
            Loading = False
            If DefaultStyle = "" Then
            Else
                cboModelStyle.Text = DefaultStyle
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)


    End Sub


    ''' <summary>
    ''' Each file in StylesPath with a name longer than four characters is listed without its last
    ''' four characters, so "Urban.xml" becomes "Urban". The first file in GetFiles order becomes
    ''' the selected text.
    ''' </summary>
    Public Sub LoadModelStyles()
        Dim StylesPath As String = AJEBclsModelStyle.StylesPath

        Dim diFiles As New DirectoryInfo(StylesPath)
        Dim GetFiles() As FileInfo = diFiles.GetFiles
        Dim FirstStyleFound = 0
        cboModelStyle.Items.Clear()
        For Each TFile As FileInfo In GetFiles
            If TFile.Name.Length > 4 Then
                cboModelStyle.Items.Add(TFile.Name.ToString.Substring(0, TFile.Name.ToString.Length - 4))
                If FirstStyleFound = 0 Then
                    cboModelStyle.Text = TFile.Name.ToString.Substring(0, TFile.Name.ToString.Length - 4)
                    FirstStyleFound = 1
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Order matters here: CurrentStyle is taken from the combo before LoadModelStyles runs,
    ''' because reloading resets the combo text to the first style file.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Dim strAttFile = zdat.filePaths.datafolder & "VisUseCodePrefix.dat"
        Dim MYFILE As New StreamWriter(strAttFile)
        MYFILE.WriteLine(chkAddStringPrefix.Checked)
        MYFILE.WriteLine(chkDontSort.Checked)
        MYFILE.Close()

        AJEBclsModelStyle.SaveModelStyle(cboModelStyle.Text, dgvCodeSetup)
        CurrentStyle = cboModelStyle.Text
        LoadModelStyles()
        Close()
    End Sub

    ''' <summary>
    ''' Closes without saving the grid or the checkbox file.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        CurrentStyle = cboModelStyle.Text
        Close()
    End Sub


    Private Sub cboModelStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboModelStyle.SelectedIndexChanged
        Try
            ' Any error from loading the style is swallowed, so the grid keeps what it held
            ' before.
            AJEBclsModelStyle.LoadModelStyle(cboModelStyle.Text, dgvCodeSetup, bitMapStore)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Text that matches no listed item, such as a name typed in or set by btnAddNew, empties the
    ''' grid so a new style starts blank. Matching text is left for SelectedIndexChanged to load.
    ''' The comparison is case-sensitive.
    ''' </summary>
    Private Sub cboModelStyle_TextChanged(sender As Object, e As EventArgs) Handles cboModelStyle.TextChanged
        Dim i As Integer
        Dim Nospace As Boolean = False
        Try
            For i = 0 To cboModelStyle.Items.Count - 1
                If cboModelStyle.Text = cboModelStyle.Items(i).ToString Then
                    Nospace = True
                End If
            Next
            If Nospace = False Then
                dgvCodeSetup.Rows.Clear()
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Tw As Integer = MessageBox.Show("Are you sure you want to clear the table?", "Clear Table", MessageBoxButtons.YesNo)
        If Tw = DialogResult.Yes Then
            dgvCodeSetup.Rows.Clear()
        End If
    End Sub


    Private Sub dgvCodeSetup_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCodeSetup.CellEndEdit

    End Sub
    Private Sub dgvCodeSetup_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvCodeSetup.CellFormatting
    End Sub


    Private Sub dgvCodeSetup_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCodeSetup.CellValueChanged

    End Sub

    Private Sub dgvCodeSetup_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvCodeSetup.DataError
        ' A value the grid cannot show is replaced by "NONE", the same marker Button4 looks for to
        ' find rows with no material group.
        dgvCodeSetup(e.ColumnIndex, e.RowIndex).Value = "NONE"

    End Sub
    ''' <summary>
    ''' DoubleBuffered is not public on Control, so reflection sets it to True on the given control.
    ''' </summary>
    Public Shared Sub SetDoubleBuffered(control As Control)
        GetType(Control).InvokeMember("DoubleBuffered",
                                   Reflection.BindingFlags.NonPublic Or
                                   Reflection.BindingFlags.Instance Or
                                   Reflection.BindingFlags.SetProperty,
                                   Nothing, control, New Object() {True})
    End Sub

    Private Sub AJEBfrmVisModelStyleEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.RescaleDataGridViewColumsInForm(Me)
        BELVETECTrans.evaluateForm(Me, True)
        ' Double buffering is switched on for the grid after scaling and translation.
        SetDoubleBuffered(dgvCodeSetup)
    End Sub

    ''' <summary>
    ''' Only sets the combo text. TextChanged then clears the grid for a name not yet listed, and
    ''' nothing is written until Button6 saves.
    ''' </summary>
    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim AnsStr As String = InputBox("Enter name for new Design Style:", "New Design Style")

        cboModelStyle.Text = AnsStr

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim Tw As Integer = MessageBox.Show("Are you sure you want to delete " & cboModelStyle.Text & "?", "Delete Style", MessageBoxButtons.YesNo)
        If Tw = DialogResult.Yes Then
            ' The style list is reloaded afterwards, which selects the first remaining style.
            AJEBclsModelStyle.DeleteModelStyle(cboModelStyle.Text)
            LoadModelStyles()
        End If
    End Sub

    Private Sub dgvCodeSetup_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCodeSetup.CellContentClick

    End Sub

    Private Sub dgvCodeSetup_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCodeSetup.CellMouseLeave
    End Sub

    Private Sub dgvCodeSetup_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvCodeSetup.CellMouseClick

    End Sub
    Private Sub dgvCodeSetup_SelectionChanged(sender As Object, e As EventArgs) Handles dgvCodeSetup.SelectionChanged

    End Sub

    Private Sub dgvCodeSetup_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvCodeSetup.EditingControlShowing
        ' Column 3 holds the material group combo. The grid reuses its editing control, so the
        ' handler is removed before it is added to stop it being attached and fired more than
        ' once.
        If dgvCodeSetup.CurrentCell.ColumnIndex = 3 Then 'Desired Column
            Dim cb As ComboBox = CType(e.Control, ComboBox)
            If cb IsNot Nothing Then
                RemoveHandler cb.SelectionChangeCommitted, AddressOf ComboBox_SelectionchangeCommitted
                AddHandler cb.SelectionChangeCommitted, AddressOf ComboBox_SelectionchangeCommitted

            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the Material value for the chosen group in MaterialGroups.xml, prefixes
    ''' TexturesPath, and puts the resulting bitmap in column 4 of the current row. Any failure
    ''' leaves the preview unchanged.
    ''' </summary>
    Private Sub ComboBox_SelectionchangeCommitted(sender As Object, e As EventArgs)

        Dim strPath As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"
        Dim cb As ComboBox = CType(sender, ComboBox)
        Try
            Dim strgroup = cb.Text
            dgvCodeSetup.Rows(dgvCodeSetup.CurrentCell.RowIndex).Cells(4).Value = bitmapStoreEntry.returnBitmap(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(strPath, "/MaterialGroups/" & strgroup, "Material"), bitMapStore, True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gives every selected row the group shown in cboMaterialGroupList: the name goes in column 3
    ''' and its texture bitmap in column 4. A failing row is skipped and the loop goes on.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim i As Int32
        Dim StrFile As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"
        For i = 0 To dgvCodeSetup.SelectedRows.Count - 1
            Try
                dgvCodeSetup.Rows(dgvCodeSetup.SelectedRows(i).Index).Cells(3).Value = cboMaterialGroupList.Text
                dgvCodeSetup.Rows(dgvCodeSetup.SelectedRows(i).Index).Cells(4).Value = bitmapStoreEntry.returnBitmap(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(StrFile, "/MaterialGroups/" & cboMaterialGroupList.Text, "Material"), bitMapStore, True)

            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        ' Shows the quick code setup modally through AutoCAD, reloads the standard urban codes,
        ' and then passes the grid and the model named in cboModels to AddModelCombo.
        Dim VIS As New BELVETECVisualisation()

        Dim AJEBfmVisQuickCodeSetup As New AJEBfmVisQuickCodeSetup()
        Try
            AJEBfmVisQuickCodeSetup.Init()
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(AJEBfmVisQuickCodeSetup)
            BELVETECVisualisation.LoadStandardUrbanCodes()
            VIS.AddModelCombo(dgvCodeSetup, cboModels.Text, True)
        Catch ex As Exception
        End Try


    End Sub

    Private Sub dgvCodeSetup_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvCodeSetup.ColumnHeaderMouseClick
        Try
            ' Always sorts ascending, so clicking the same header again does not reverse the
            ' order.
            dgvCodeSetup.Sort(dgvCodeSetup.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills in defaults: only rows whose group is still "NONE" get the group from
    ''' cboMaterialGroupList and its bitmap. Rows(Rows(i).Index) is simply row i.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim i As Int32
        Dim StrFile As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"
        For i = 0 To dgvCodeSetup.Rows.Count - 1
            Try
                If dgvCodeSetup.Rows(dgvCodeSetup.Rows(i).Index).Cells(3).Value = "NONE" Then
                    dgvCodeSetup.Rows(dgvCodeSetup.Rows(i).Index).Cells(3).Value = cboMaterialGroupList.Text
                    dgvCodeSetup.Rows(dgvCodeSetup.Rows(i).Index).Cells(4).Value = bitmapStoreEntry.returnBitmap(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(StrFile, "/MaterialGroups/" & cboMaterialGroupList.Text, "Material"), bitMapStore, True)
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnCodePrefix_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' After Init, each toggle updates the setting at once, but the file keeps it only after
    ''' Button6 saves.
    ''' </summary>
    Private Sub chkAddStringPrefix_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddStringPrefix.CheckedChanged
        If Loading = False Then
            AJEBclsModelStyle.useUniqueCoding = chkAddStringPrefix.Checked
        End If
    End Sub
    ''' <summary>
    ''' Opens the design styles help page.
    ''' </summary>
    Private Sub AJEBfrmVisModelStyleEditor_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/DesignStyles/DesignStyles.htm")
    End Sub


End Class
