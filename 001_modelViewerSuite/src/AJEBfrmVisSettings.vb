' Runs a settings dialog for the model viewer's visualisation options. Init fills the style,
' material and visual-style lists and the label-style lists, then hands the form to
' BELVETECVisSettings.LoadForm, so the lists already hold their items when saved values are
' applied. The radio buttons share BackgroundChange to show or enable the colour or image group.
' Save passes the form to BELVETECVisSettings.Save before closing, while Close discards changes.
' The Load event runs belvetecTrans.evaluateForm over the form.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.IO
Imports ardLibraries.modPublics
Imports Accord.Math
Imports System.ComponentModel

Public Class AJEBfrmVisSettings

    ''' <summary>
    ''' The chosen colour is kept only as the button's BackColor; any dialog result other than
    ''' Cancel applies it.
    ''' </summary>
    Private Sub btnTopColour_Click(sender As Object, e As EventArgs) Handles btnTopColour.Click
        Try

            If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                btnTopColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Works like the top colour button, storing the pick in btnBottomColour.BackColor.
    ''' </summary>
    Private Sub btnBottomColour_Click(sender As Object, e As EventArgs) Handles btnBottomColour.Click
        Try

            If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                btnBottomColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Init()
        Try
            AJEBclsModelStyle.LoadRoadStyles(cboDefaultPrimary)
            AJEBclsModelStyle.PopulateMaterialGroupList(cboDefaultBase, False, False)
            cboVisualStyle.Items.Add("Rendered")
            cboVisualStyle.Items.Add("Rendered with Edges")
            cboVisualStyle.Items.Add("Shaded with Edges")
            cboVisualStyle.Items.Add("Shaded")
            cboVisualStyle.Items.Add("Wireframe")

            LoadLabelStyles()

            ' Must stay after the lists are filled, because LoadForm sets values on these same
            ' combo boxes.
            BELVETECVisSettings.LoadForm(Me)


        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills both label-style combos from the file names in the common Label Styles folder and
    ''' preselects the first name listed in both.
    ''' </summary>
    Sub LoadLabelStyles()
        Dim acStyle As New SightStyle
        Try


            Dim searchDirectory As String = zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
            Dim di As New DirectoryInfo(searchDirectory)
            Dim aryFi As FileInfo() = di.GetFiles()
            Dim fi As FileInfo
            Dim firstCount As Integer = 0
            ' Clearing first stops a repeated call from duplicating entries.
            cboRoadNamesStyle.Items.Clear()
            cboDesignDataStyle.Items.Clear()

            For Each fi In aryFi
                ' Names of four characters or fewer are skipped, since the Substring below would
                ' otherwise leave an empty or negative length.
                If (fi.Name.Length > 4) Then
                    ' Drops the last four characters, so "Standard.xyz" appears as "Standard".
                    cboRoadNamesStyle.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                    cboDesignDataStyle.Items.Add(fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4))
                    ' firstCount turns to 1 after the first added name, so only that name becomes
                    ' the default text.
                    If firstCount = 0 Then
                        cboRoadNamesStyle.Text = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        cboDesignDataStyle.Text = fi.Name.ToString.Substring(0, fi.Name.ToString.Length - 4)
                        firstCount = 1
                    End If
                End If
            Next fi
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each branch sets both groups' visibility and enablement, so the last checked radio fully
    ''' decides the layout.
    ''' </summary>
    Private Sub BackgroundChange()
        ' The default mode shows the colour group but disables it, so its values are visible and
        ' cannot be edited.
        If rdoDefaultBackground.Checked Then
            grpColour.Visible = True
            grpImage.Visible = False


            grpColour.Enabled = False
            grpImage.Enabled = False
        End If

        If rdoColourBackground.Checked Then
            grpColour.Visible = True
            grpImage.Visible = False


            grpColour.Enabled = True
            grpImage.Enabled = False
        End If

        If rdoImageBackground.Checked Then
            ' The image group is moved to DPI-scaled coordinates each time it is shown, so it
            ' keeps its place under any display scaling.
            grpImage.Top = ardLibraries.AJEBDPIScaling.ScaleValue(62)
            grpImage.Left = ardLibraries.AJEBDPIScaling.ScaleValue(17)
            grpColour.Visible = False
            grpImage.Visible = True

            grpColour.Enabled = False
            grpImage.Enabled = True
        End If
    End Sub
    Private Sub rdoDefaultBackground_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDefaultBackground.CheckedChanged
        BackgroundChange()
    End Sub

    Private Sub rdoColourBackground_CheckedChanged(sender As Object, e As EventArgs) Handles rdoColourBackground.CheckedChanged
        BackgroundChange()
    End Sub
    Private Sub rdoImageBackground_CheckedChanged(sender As Object, e As EventArgs) Handles rdoImageBackground.CheckedChanged
        BackgroundChange()
    End Sub

    Private Sub btnLoadImage_Click(sender As Object, e As EventArgs) Handles btnLoadImage.Click
        OpenFileDialog1.FileName = "*.*"
        OpenFileDialog1.Title = "All Images"
        OpenFileDialog1.RestoreDirectory = True
        ' lblFilename keeps the chosen path only when the dialog returns OK.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            lblFilename.Text = OpenFileDialog1.FileName
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        BELVETECVisSettings.Save(Me)
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Navigate to a URL.
        Dim sInfo As ProcessStartInfo = New ProcessStartInfo("https://developers.google.com/maps/documentation/elevation/get-api-key")

        ' UseShellExecute hands the address to the system shell, so it opens in the default
        ' browser.
        sInfo.UseShellExecute = True
        Process.Start(sInfo)


    End Sub

    ''' <summary>
    ''' Any text change, including one made in code, ticks the checkbox to use the key.
    ''' </summary>
    Private Sub txtGoogleElevationsKey_TextChanged(sender As Object, e As EventArgs) Handles txtGoogleElevationsKey.TextChanged
        chkUseGoogleElevationKey.Checked = True
    End Sub

    Private Sub AJEBfrmVisSettings_Load(sender As Object, e As EventArgs) Handles Me.Load

        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Private Sub TabPage5_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label29_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub rdoTransparent_CheckedChanged_1(sender As Object, e As EventArgs)
    End Sub

    Private Sub rdoCacheBaseSurface_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

	''' <summary>
	''' Opens the help topic for this dialog from the title-bar help button.
	''' </summary>
	Private Sub AJEBfrmVisSettings_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked
		BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/ViewerSettings/ViewerSettings.htm")
	End Sub
End Class
