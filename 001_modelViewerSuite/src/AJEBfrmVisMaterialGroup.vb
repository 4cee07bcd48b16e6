' Lets the user edit material groups in a grid and assign texture images to them by dragging file
' names from a thumbnail list built from the textures folder. Init must run after construction: it
' fills the thumbnail list first, then loads the grid and the transparency checkbox through
' AJEBclsModelStyle.LoadMaterialGroups. Colour picks and texture drops save the grid right away
' with SaveMaterialGroups, copy the checkbox into BELVETECVisLocalMVSettings, then reload the
' groups into the main viewport and regenerate and redraw it. Added and deleted rows change only
' the grid until a save runs.
Imports System.ComponentModel
Imports System.IO
Imports ardLibraries


Public Class AJEBfrmVisMaterialGroup


    Private bMouseIsDown As Boolean = False
    Private dragging As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Thumbnails load before the grid, so the texture list is filled even if loading the groups
    ''' fails.
    ''' </summary>
    Public Sub Init()

        LoadImages()
        AJEBclsModelStyle.LoadMaterialGroups(dgvMaterialGroups, chkTransparency)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each ListViewItem's image index is the position its image took in ImageList1.
    ''' </summary>
    Sub LoadImages()

        Dim TexturesDirectory As New DirectoryInfo(AJEBclsModelStyle.TexturesPath)
        Dim texturefileinfo As FileInfo() = TexturesDirectory.GetFiles()
        Dim TgtFile As FileInfo
        Dim iArrayCounter As Integer = 0
        'populate the listview with the textures
        Try
            ' A file whose image fails to load ends the loop through the Catch, so files after it
            ' are not listed.
            For Each TgtFile In texturefileinfo
                ' Names of four characters or fewer are skipped, e.g. "a.png" (5) is listed but
                ' "x.jp" (4) is not.
                If TgtFile.Name.Length > 4 Then
                    ' The path is built by joining strings, so TexturesPath must already end with
                    ' a directory separator.
                    ImageList1.Images.Add(Image.FromFile(AJEBclsModelStyle.TexturesPath + TgtFile.Name.ToString))

                    Dim item As New ListViewItem(TgtFile.Name.ToString, iArrayCounter)
                    item.IndentCount = 1
                    item.ToolTipText = TgtFile.Name.ToString
                    ' The counter moves only when an image is added, which keeps item indices in
                    ' step with the ImageList.
                    iArrayCounter = iArrayCounter + 1
                    Me.listView1.Items.Add(item)

                End If
            Next
        Catch ex As Exception
        End Try

        Me.listView1.Update()

    End Sub


    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so the check below leaves the grid unchanged.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim sAnswer As String
        sAnswer = InputBox("Please enter a name for the new Material Group.", "New Material Group")
        If sAnswer Is Nothing Or sAnswer = "" Then Exit Sub

        dgvMaterialGroups.Rows.Add(sAnswer)
        ' Columns 3 and 4 of a new row start at 0.001 and column 5 at 0; the new row is the last
        ' one, hence RowCount - 1.
        dgvMaterialGroups.Rows.Item(dgvMaterialGroups.RowCount - 1).Cells.Item(3).Value = 0.001
        dgvMaterialGroups.Rows.Item(dgvMaterialGroups.RowCount - 1).Cells.Item(4).Value = 0.001
        dgvMaterialGroups.Rows.Item(dgvMaterialGroups.RowCount - 1).Cells.Item(5).Value = 0

    End Sub

    Private Sub dgvMaterialGroups_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaterialGroups.CellContentClick

    End Sub

    ''' <summary>
    ''' Only column 1 reacts, and it stores the picked colour as the cell's back colour.
    ''' </summary>
    Private Sub dgvMaterialGroups_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvMaterialGroups.CellMouseClick

        Dim aStyle As New DataGridViewCellStyle
        Try

            If e.ColumnIndex = 1 Then

                If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then

                    aStyle.BackColor = ColorDialog1.Color
                    dgvMaterialGroups.Rows(e.RowIndex).Cells(1).Style = aStyle

                    ' Selection moves to column 0 because a selected cell is drawn in the
                    ' selection colour, which would hide the new back colour.
                    dgvMaterialGroups.Rows(e.RowIndex).Cells(1).Selected = False
                    dgvMaterialGroups.Rows(e.RowIndex).Cells(0).Selected = True

                    dgvMaterialGroups.Update()
                    dgvMaterialGroups.RefreshEdit()
                    dgvMaterialGroups.Refresh()

                    ' The save comes before the reload so the viewport reads the edited groups,
                    ' with transparency set first.
                    AJEBclsModelStyle.SaveMaterialGroups(dgvMaterialGroups, chkTransparency.Checked)

                    BELVETECVisLocalMVSettings.UseTransparency = chkTransparency.Checked

                    AJEBclsModelStyle.LoadMaterialGroups(BELVETECVisualisation.visform.eyeVisualisation)

                    BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen()
                    BELVETECVisualisation.visform.eyeVisualisation.Update()
                    BELVETECVisualisation.visform.eyeVisualisation.Refresh()

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub listView1_DragEnter(sender As Object, e As DragEventArgs) Handles listView1.DragEnter
        If listView1.SelectedItems.Count > 0 Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub listView1_MouseDown(sender As Object, e As MouseEventArgs) Handles listView1.MouseDown
    End Sub

    ''' <summary>
    ''' The tooltip holds the texture file name, and that string becomes the drag payload.
    ''' </summary>
    Private Sub listView1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles listView1.SelectedIndexChanged

        If listView1.SelectedItems.Count > 0 Then
            Dim sTextureName As String = listView1.SelectedItems(0).ToolTipText
            ' Clearing the selection lets the same item raise SelectedIndexChanged again when it
            ' is picked next time.
            listView1.SelectedItems.Clear()
            ' DoDragDrop blocks until the drop finishes or is cancelled.
            listView1.DoDragDrop(sTextureName, DragDropEffects.Copy)
        End If

    End Sub

    ''' <summary>
    ''' The grid is always saved; the settings file and viewport are updated only when
    ''' RefreshFilePath is set and, for the viewport, when it exists. The form closes in every case.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        AJEBclsModelStyle.SaveMaterialGroups(dgvMaterialGroups, chkTransparency.Checked)
        If BELVETECVisualisation.RefreshFilePath <> "" Then
            BELVETECVisLocalMVSettings.UseTransparency = chkTransparency.Checked
            BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
            If Not BELVETECVisualisation.visform.eyeVisualisation Is Nothing Then
                AJEBclsModelStyle.LoadMaterialGroups(BELVETECVisualisation.visform.eyeVisualisation)
            End If
        End If

        Me.Close()

    End Sub

    Private Sub dgvMaterialGroups_DragDrop(sender As Object, e As DragEventArgs) Handles dgvMaterialGroups.DragDrop

        Dim sFile As String = DirectCast(e.Data.GetData(DataFormats.StringFormat), String)

        Try
            Dim Rowindex As Integer
            Dim p As Point

            ' Drop coordinates come in screen space and must be turned into grid client space
            ' before the hit test.
            p = dgvMaterialGroups.PointToClient(New Point(e.X, e.Y))
            ' A drop outside any row gives RowIndex -1, so Rows.Item throws and the Catch leaves
            ' everything unchanged.
            Rowindex = dgvMaterialGroups.HitTest(p.X, p.Y).RowIndex

            e.Effect = DragDropEffects.None
            dgvMaterialGroups.Rows.Item(Rowindex).Cells.Item(2).Value = Image.FromFile(AJEBclsModelStyle.TexturesPath & sFile)
            ' The image carries no name, so the file name is also kept in the cell's tooltip.
            dgvMaterialGroups.Rows.Item(Rowindex).Cells.Item(2).ToolTipText = sFile

            AJEBclsModelStyle.SaveMaterialGroups(dgvMaterialGroups, chkTransparency.Checked)
            BELVETECVisLocalMVSettings.UseTransparency = chkTransparency.Checked
            AJEBclsModelStyle.LoadMaterialGroups(BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen()
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()
            BELVETECVisualisation.visform.eyeVisualisation.Invalidate()


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only string data is accepted, which matches the file name sent from the texture list.
    ''' </summary>
    Private Sub dgvMaterialGroups_DragEnter(sender As Object, e As DragEventArgs) Handles dgvMaterialGroups.DragEnter

        If (e.Data.GetDataPresent(DataFormats.StringFormat)) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    ''' <summary>
    ''' UseShellExecute opens the textures folder with the shell instead of running it as a program.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)

        Dim startinfo As New ProcessStartInfo
        startinfo.FileName = AJEBclsModelStyle.TexturesPath
        startinfo.UseShellExecute = True
        Process.Start(startinfo)

    End Sub

    ''' <summary>
    ''' Each selected row with a name asks for its own confirmation. A Nothing name counts as "" in
    ''' VB, so such rows are skipped without asking.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim iReply As Integer
        For Each row As DataGridViewRow In dgvMaterialGroups.SelectedRows

            Try
                Dim sGroupName As String = row.Cells(0).Value
                If sGroupName <> "" Then
                    iReply = MessageBox.Show("Are you sure you want to delete " & sGroupName & "?" & vbCrLf & vbCrLf & "Note: Please review Design Styles following deletion.", "Delete Material Group", MessageBoxButtons.YesNo)
                    If iReply = DialogResult.Yes Then
                        ' The row leaves only the grid; the stored groups change at the next save.
                        dgvMaterialGroups.Rows.Remove(row)
                    End If
                End If

            Catch ex As Exception

            End Try

        Next

    End Sub

    Private Sub chkTransparency_CheckedChanged(sender As Object, e As EventArgs) Handles chkTransparency.CheckedChanged


    End Sub

    ''' <summary>
    ''' Runs the same save, reload and redraw sequence as a colour pick without closing the form.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)

        AJEBclsModelStyle.SaveMaterialGroups(dgvMaterialGroups, chkTransparency.Checked)
        BELVETECVisLocalMVSettings.UseTransparency = chkTransparency.Checked
        AJEBclsModelStyle.LoadMaterialGroups(BELVETECVisualisation.visform.eyeVisualisation)
        BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen()
        BELVETECVisualisation.visform.eyeVisualisation.Update()
        BELVETECVisualisation.visform.eyeVisualisation.Refresh()

    End Sub

    Private Sub dgvMaterialGroups_BackgroundImageLayoutChanged(sender As Object, e As EventArgs) Handles dgvMaterialGroups.BackgroundImageLayoutChanged

    End Sub

    Private Sub AJEBfrmVisMaterialGroup_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked

        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/MaterialsGroup/MaterialsGroup.htm")

    End Sub

    ''' <summary>
    ''' On load, the form runs the DPI helpers for button images and group boxes, then passes itself
    ''' to evaluateForm.
    ''' </summary>
    Private Sub AJEBfrmVisMaterialGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Opens the textures folder in the shell so the user can add or remove texture files.
    ''' </summary>
    Private Sub btnOpenDirectory_Click(sender As Object, e As EventArgs) Handles btnOpenDirectory.Click
        Dim startinfo As New ProcessStartInfo
        startinfo.FileName = AJEBclsModelStyle.TexturesPath
        startinfo.UseShellExecute = True
        Process.Start(startinfo)
    End Sub
End Class
