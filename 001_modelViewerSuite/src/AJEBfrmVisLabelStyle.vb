' Lets the user pick, create, edit, save and delete label styles, each stored as a file in the
' folder given by AJEBclsVisLabels.LabelStylePath. Load only rescales button images and translates
' the form, so the caller must run Init to fill the font, size, weight and style lists. Init then
' calls LoadStyles, which selects a style and calls BELVETECVisLabelStyle.LoadStyleIntoForm to
' show its settings. Font and fill colours live in the BackColor of their buttons until Save packs
' them, with the other control values, into a BELVETECVisLabelStyle and writes it. ReturnStyle
' hands the chosen style name back to the caller after the form closes.
Imports System.ComponentModel
Imports System.IO
Imports ardLibraries

Public Class AJEBfrmVisLabelStyle
    ''' <summary>
    ''' Set only by Close and Save, so it stays Nothing if the form is shut any other way, such as
    ''' the window's close box.
    ''' </summary>
    Public ReturnStyle As String

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ReturnStyle = cboLabelStyle.Text
        Me.Close()
    End Sub


    Private Sub AJEBfrmVisLabelStyle_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        belvetecTrans.evaluateForm(Me, True)

    End Sub

    ''' <summary>
    ''' Lists each file in the style folder with its last four characters cut off, so "Default.xyz"
    ''' becomes "Default". GetFiles runs before Items.Clear, so a missing folder throws first, the
    ''' error is swallowed and the old list stays.
    ''' </summary>
    Sub LoadStyles(ByVal DefaultStyle As String)

        Dim TempStyle As New SightStyle

        Try
            Dim LabelstylePath As String = AJEBclsVisLabels.LabelStylePath
            Dim dir As New DirectoryInfo(LabelstylePath)

            Dim fileList() As FileInfo = dir.GetFiles
            Dim inFile As FileInfo
            Dim counter As Integer = 0

            cboLabelStyle.Items.Clear()

            For Each inFile In fileList

                ' Names of four characters or fewer are skipped, since cutting four characters
                ' would leave nothing.
                If inFile.Name.Length > 4 Then
                    cboLabelStyle.Items.Add(inFile.Name.ToString.Substring(0, inFile.Name.ToString.Length - 4))

                    ' The counter makes sure only the first listed file sets the selection and
                    ' loads a style. Without DefaultStyle that file's name is used.
                    If counter = 0 Then
                        If DefaultStyle = "" Then
                            cboLabelStyle.Text = inFile.Name.ToString.Substring(0, inFile.Name.ToString.Length - 4)
                        Else
                            cboLabelStyle.Text = DefaultStyle
                        End If
                        ' Runs after Text is set, so the form shows the chosen style's settings.
                        BELVETECVisLabelStyle.LoadStyleIntoForm(Me)

                        counter = 1
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fonts are bound first and the size and style defaults are set next. LoadStyles runs last so
    ''' any values it puts into the form come after these defaults.
    ''' </summary>
    Sub Init(ByVal DefaultStyle As String)
        BindComboBox()

        cboFontSize.Items.Clear()
        cboFontSize.Items.Add("8")
        cboFontSize.Items.Add("9")
        cboFontSize.Items.Add("10")
        cboFontSize.Items.Add("11")
        cboFontSize.Items.Add("12")
        cboFontSize.Items.Add("14")
        cboFontSize.Items.Add("16")
        cboFontSize.Items.Add("18")
        cboFontSize.Items.Add("20")
        cboFontSize.Items.Add("22")
        cboFontSize.Items.Add("24")
        cboFontSize.Items.Add("26")
        cboFontSize.Items.Add("28")
        cboFontSize.Items.Add("36")
        cboFontSize.Items.Add("48")
        cboFontSize.Items.Add("72")
        cboFontSize.Text = "10"

        cboFontStyle.Items.Clear()
        cboFontStyle.Items.Add("Bold")
        cboFontStyle.Items.Add("Italic")
        cboFontStyle.Items.Add("Regular")
        cboFontStyle.Items.Add("Strikeout")
        cboFontStyle.Items.Add("Underline")
        cboFontStyle.Text = "Italic"

        LoadStyles(DefaultStyle)

    End Sub

    Private Sub BindComboBox()
        ' cboFont is the comboBox. Set its drawmode to OwnerDrawVariable
        '  so that it can set heights for each item in list
        cboFont.Items.Clear()
        ' OwnerDrawVariable hands painting to cboFont_DrawItem, which expects every item to be a
        ' Font.
        cboFont.DrawMode = DrawMode.OwnerDrawVariable
        cboFont.Font = New System.Drawing.Font("Microsoft Sans Serif, 9pt", 9)
        cboFont.ItemHeight = ardLibraries.AJEBDPIScaling.ScaleValue(20)

        ' add fonts to combobox
        Dim oFont As FontFamily
        Dim newFont As Font
        Dim iFonts As New System.Drawing.Text.InstalledFontCollection
        ' For each installed family, the first available of Regular, Bold or Italic is used at 9
        ' points.
        For Each oFont In iFonts.Families
            ' use the font here or collect the font names as string 

            If oFont.IsStyleAvailable(FontStyle.Regular) Then
                newFont = New Font(oFont, 9, FontStyle.Regular)
            ElseIf oFont.IsStyleAvailable(FontStyle.Bold) Then
                newFont = New Font(oFont, 9, FontStyle.Bold)
            ElseIf oFont.IsStyleAvailable(FontStyle.Italic) Then
                newFont = New Font(oFont, 9, FontStyle.Italic)
            End If

            Dim newItem As New ListViewItem
            With newItem
                .Font = newFont
                .Text = newFont.FontFamily.Name
                cboFont.Items.Add(newFont)
            End With

        Next
    End Sub

    ''' <summary>
    ''' Draws each entry's name in its own font, so the list previews every typeface.
    ''' </summary>
    Private Sub cboFont_DrawItem(
     ByVal sender As Object,
     ByVal e As System.Windows.Forms.DrawItemEventArgs) _
     Handles cboFont.DrawItem

        ' Draw the background of the ComboBox control for each item.
        e.DrawBackground()

        ' Make the selected item rectangle

        If CBool(e.State And DrawItemState.Focus) Then

            '' Show the item
            e.DrawFocusRectangle()

        End If

        Dim drawBrush As System.Drawing.Brush = Nothing

        Try
            ' Fill the listItem
            ' Create a solid color brush to draw the item with.
            drawBrush = New SolidBrush(e.ForeColor)
            ' Draw the item text 
            e.Graphics.DrawString(CType(cboFont.Items.Item(e.Index), Font).Name, CType(cboFont.Items.Item(e.Index), Font), drawBrush, e.Bounds)
        Finally
            ' Disposing in Finally frees the brush even when DrawString throws.
            If drawBrush IsNot Nothing Then drawBrush.Dispose()
            drawBrush = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Cancel leaves the button colour as it was. Save later reads the R, G and B values from this
    ''' BackColor.
    ''' </summary>
    Private Sub btnFontColour_Click(sender As Object, e As EventArgs) Handles btnFontColour.Click
        Try
            If ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
                btnFontColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnFillColour_Click(sender As Object, e As EventArgs) Handles btnFillColour.Click
        Try
            If ColorDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
                btnFillColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ReturnStyle is set before the conversions. If CDbl or CInt fail on non-numeric text, nothing
    ''' is saved, yet the form still closes and the name is still returned.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Try


            ReturnStyle = cboLabelStyle.Text

            Dim thisStyle As New BELVETECVisLabelStyle(cboLabelStyle.Text, cboFont.Text, CDbl(cboFontSize.Text), cboFontStyle.Text,
                                                   btnFontColour.BackColor.R, btnFontColour.BackColor.G, btnFontColour.BackColor.B, chkBackgroundFill.Checked, btnFillColour.BackColor.R, btnFillColour.BackColor.G, btnFillColour.BackColor.B, CInt(txtFillTransparency.Text))
            thisStyle.SaveStyle()

        Catch ex As Exception

        End Try

        Me.Close()
    End Sub

    ''' <summary>
    ''' Only sets the combo text. Nothing is written until Save, and a cancelled InputBox leaves the
    ''' text empty.
    ''' </summary>
    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim NewStyle As String
        NewStyle = InputBox("Enter name for new Label Style:", "New Label Style")
        cboLabelStyle.Text = NewStyle
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim iAnswer As Integer
        iAnswer = MessageBox.Show("Are you sure you want to delete " & cboLabelStyle.Text & "?", "Delete Label Style", _
        MessageBoxButtons.YesNo)

        ' After deleting, LoadStyles runs with an empty default, so the first remaining file is
        ' selected.
        If iAnswer = vbYes Then
            BELVETECVisLabelStyle.DeleteStyle(cboLabelStyle.Text)
            LoadStyles("")
        End If
    End Sub

    ''' <summary>
    ''' Each change of selection reloads the stored settings into the form's controls.
    ''' </summary>
    Private Sub cboLabelStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLabelStyle.SelectedIndexChanged
        BELVETECVisLabelStyle.LoadStyleIntoForm(Me)
    End Sub

    Private Sub AJEBfrmVisLabelStyle_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/LabelStyles/LabelStyles.htm")
    End Sub
End Class
