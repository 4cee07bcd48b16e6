' Lets the user edit how a label is drawn (its text, font and colours, a line under it with an end
' marker, and a background with a transparency percentage) and shows a live preview of those
' choices. The constructor copies the caller's values into the properties and controls, attaches
' the handlers and fills the style list from the JSON files in the style folder, writing
' Default.json first if it is absent. Picker and text handlers update the properties and the
' preview as the user works. The Confirm button copies the controls back into the properties and
' closes with DialogResult.OK. Styles move between the properties and JSON files through export,
' import and the dropdown, which loads the chosen file by name.
Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' The public properties serve as both input and output: the constructor seeds them, the picker
''' handlers change them as the user works, and Confirm overwrites them from the controls.
''' </summary>
Public Class frmLabelStyle
    Property LabelText As String
    Property LabelFont As Font
    Property LabelColor As Color
    Property UnselectedColour As Color
    Property SelectedColour As Color
    Property LineColour As Color
    Property LineWidth As Single
    Property LineHeight As Single
    Property BackgroundColour As Color
    ''' <summary>
    ''' Percentage from 0 to 100, mirrored by barTransparency; the preview turns it into an alpha
    ''' value of 255 minus 2.55 per percent.
    ''' </summary>
    Property BackgroundTransparency As Integer

#Region "Initialize"
    ''' <summary>
    ''' Every argument is stored unchanged except content, where an empty string becomes "Label";
    ''' font must not be Nothing, because its Name and Size are read for the font button caption.
    ''' </summary>
    Public Sub New(content As String, font As Font, textColour As Color, unselColour As Color, selColour As Color, lineCol As Color, width As Single, height As Single, bgCol As Color, bgTrans As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.FormBorderStyle = FormBorderStyle.FixedSingle

        LabelText = If(content = "", "Label", content)
        LabelFont = font
        LabelColor = textColour
        UnselectedColour = unselColour
        SelectedColour = selColour
        LineColour = lineCol
        LineWidth = width
        LineHeight = height
        BackgroundColour = bgCol
        BackgroundTransparency = bgTrans

        txtContent.Text = LabelText
        btnFont.Text = $"{LabelFont.Name}, {LabelFont.Size}pt"
        AddHandler btnFont.Click, AddressOf OnFontClick
        ' Colour buttons carry their value in BackColor, which is where the Confirm handler reads
        ' it back from.
        btnColour.Text = "     "
        btnColour.BackColor = LabelColor
        AddHandler btnColour.Click, AddressOf OnColorClick
        btnUnselectedColour.Text = "     "
        btnUnselectedColour.BackColor = UnselectedColour
        AddHandler btnUnselectedColour.Click, AddressOf btnUnselectedColour_Click
        btnSelectedColour.Text = "     "
        btnSelectedColour.BackColor = SelectedColour
        AddHandler btnSelectedColour.Click, AddressOf btnSelectedColour_Click
        btnLineColour.Text = "     "
        btnLineColour.BackColor = LineColour
        AddHandler btnLineColour.Click, AddressOf btnLineColour_Click
        ' The width and height boxes are filled before their TextChanged handlers are attached, so
        ' setting them here does not run ChangeWidth or ChangeHeight.
        txtWidth.Text = LineWidth.ToString()
        AddHandler txtWidth.TextChanged, AddressOf ChangeWidth
        txtHeight.Text = LineHeight.ToString()
        AddHandler txtHeight.TextChanged, AddressOf ChangeHeight
        btnBgColour.Text = "     "
        btnBgColour.BackColor = BackgroundColour
        AddHandler btnBgColour.Click, AddressOf btnBgColour_Click
        ' Value must lie within the trackbar's Minimum and Maximum; a bgTrans outside that range
        ' throws here.
        barTransparency.Value = BackgroundTransparency
        lblTransNum.Text = $"{BackgroundTransparency.ToString()}%"

        ' Attached after txtContent was filled, so the initial text does not call ChangePreview;
        ' the preview is set up by the lines below instead.
        AddHandler txtContent.TextChanged, AddressOf ChangePreview
        lblPreview.Text = LabelText
        lblPreview.Font = LabelFont
        lblPreview.ForeColor = LabelColor
        ' Percent to alpha: 0% gives 255 (opaque), 50% gives 255 - 127.5, which Color.FromArgb
        ' receives as 128, and 100% gives 0 (invisible background).
        lblPreview.BackColor = Color.FromArgb(255 - (BackgroundTransparency * 2.55), BackgroundColour)
        lblPreview.TextAlign = ContentAlignment.MiddleCenter
        Dim panWidth = panLabelLine.Width
        Dim lblWidth = lblPreview.Width
        ' Offset that centres the line panel under the label: a 100-pixel label and a 10-pixel
        ' panel give |10 - 100| / 2 = 45.
        Dim x As Integer = Math.Abs(panWidth - lblWidth) / 2

        ' Places the panel directly below the label's bottom edge, shifted right by the centring
        ' offset.
        panLabelLine.Location = New Point(lblPreview.Location.X + x, lblPreview.Location.Y + lblPreview.Height)
        ' Clicking either the preview text or the line panel toggles the marker between its
        ' selected and unselected colours.
        AddHandler lblPreview.Click, AddressOf ShowSelectedColour
        AddHandler panLabelLine.Click, AddressOf ShowSelectedColour
        lblSelected.Text = "(Unselected)"

        ' With DialogResult set on the button, clicking it makes ShowDialog return OK.
        btnConfirm.DialogResult = DialogResult.OK
        ' Every setting is read back from its control. An empty width or height box becomes 0, and
        ' non-numeric text makes Convert.ToSingle throw a FormatException.
        AddHandler btnConfirm.Click, Sub()
                                         ' Save the values of label config
                                         LabelText = txtContent.Text
                                         LabelFont = btnFont.Font
                                         LabelColor = btnColour.BackColor
                                         UnselectedColour = btnUnselectedColour.BackColor
                                         SelectedColour = btnSelectedColour.BackColor
                                         LineColour = btnLineColour.BackColor
                                         LineWidth = If(String.IsNullOrEmpty(txtWidth.Text), 0, Convert.ToSingle(txtWidth.Text))
                                         LineHeight = If(String.IsNullOrEmpty(txtHeight.Text), 0, Convert.ToSingle(txtHeight.Text))
                                         BackgroundColour = btnBgColour.BackColor
                                         BackgroundTransparency = barTransparency.Value

                                         Me.Close()
                                     End Sub
        ' Cancel closes without re-reading the controls, but the properties the picker handlers
        ' already changed keep their new values.
        AddHandler btnCancel.Click, Sub()
                                        ' Close without saving
                                        Me.Close()
                                    End Sub

        ' Directory.GetFiles throws on a missing directory, so the folder is created first.
        If Not Directory.Exists(Settings.STYLE_PATH) Then Directory.CreateDirectory(Settings.STYLE_PATH)

        Dim files As String() = Directory.GetFiles(Settings.STYLE_PATH, "*.json")
        dropboxStyleList.Items.Clear()
        Dim defaultExists = False

        ' "Default" is always put at index 0 whatever order GetFiles returns; every other name is
        ' appended in the order it is found.
        For Each styleFile As String In files
            Dim fileName As String = Path.GetFileNameWithoutExtension(styleFile)
            If fileName = "Default" Then
                dropboxStyleList.Items.Insert(0, fileName)
                defaultExists = True
            Else
                dropboxStyleList.Items.Add(fileName)
            End If
        Next

        ' With no Default.json on disk, one is written with built-in values and still listed
        ' first, even if the write failed.
        If Not defaultExists Then
            ForceAddDefaultStyle()
            dropboxStyleList.Items.Insert(0, "Default")
        End If

    End Sub

    ''' <summary>
    ''' Writes Default.json using the same keys that readStyleInfo reads, with colours as names that
    ''' ColorTranslator.FromHtml accepts. StreamWriter replaces any existing file at that path, and
    ''' a failure is only reported in a message box, so the caller continues either way.
    ''' </summary>
    Private Sub ForceAddDefaultStyle()
        Dim styleName As String = dropboxStyleList.Text.ToString()

        Dim filePath As String = $"{Settings.STYLE_PATH}Default.json"

        Try
            ' Write to JSON file
            Using writer As New StreamWriter(filePath)
                ' Style 0 is FontStyle.Regular. FontAll is written for completeness, but
                ' readStyleInfo rebuilds the font from Font, Style and Size only.
                Dim json As String = JsonConvert.SerializeObject(New With {
                    .Colour = "Black", ' Colour default to black
                    .Font = "Segoe UI", ' Font Name default to Segoe UI
                    .Style = 0, ' Font style defaults to 0
                    .Size = 9.0, ' Font size default to 9
                    .FontAll = "Segoe UI, 9pt", ' Font, size default to Segoe UI, 9pt
                    .UnselectedColour = "Red", ' Unselected colour defaults to point script colour
                    .SelectedColour = "LimeGreen", ' Selected colour defaults to selected script colour
                    .LineColour = "Black", ' Line colour defaults to black
                    .LineWidth = 1.0, ' Line width defaults to 1
                    .LineHeight = 5.0, ' Line height defaults to 5
                    .BackgroundColour = "White", ' Background colour defaults to white
                    .BackgroundTransparency = 50 ' Background transparency defaults to 50%
                }, Formatting.Indented)

                writer.Write(json)
            End Using

        Catch ex As Exception
            MessageBox.Show($"Failed to export style: {ex.Message}", "Export Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the text box into the preview and hides the label when the text is empty, then
    ''' recentres the line panel under it. It is also called after font and style changes so the
    ''' panel follows the label's new width.
    ''' </summary>
    Private Sub ChangePreview(sender As Object, e As EventArgs)
        lblPreview.Text = txtContent.Text
        If Not String.IsNullOrEmpty(txtContent.Text) Then
            lblPreview.Visible = True
        Else
            lblPreview.Visible = False
        End If

        Dim panWidth = panLabelLine.Width
        Dim lblWidth = lblPreview.Width
        ' Signed offset: a 100-pixel label over a 10-pixel panel gives 45, and a 4-pixel label
        ' gives -3, moving the panel left so its centre still meets the label's.
        Dim x As Integer = (lblWidth - panWidth) / 2

        panLabelLine.Location = New Point(lblPreview.Location.X + x, lblPreview.Location.Y + lblPreview.Height)

    End Sub

    ''' <summary>
    ''' Toggled by clicks on the preview and forced back to False by every repaint of the line
    ''' panel.
    ''' </summary>
    Dim isPointSelected As Boolean = False
    ''' <summary>
    ''' Draws the marker straight onto the panel through CreateGraphics rather than through Paint,
    ''' so the next repaint (LabelLinePaint) draws the unselected marker again and clears the
    ''' selected state.
    ''' </summary>
    Private Sub ShowSelectedColour(sender As Object, e As EventArgs)
        isPointSelected = Not isPointSelected

        lblSelected.Text = If(isPointSelected, "(Selected)", "(Unselected)")

        Dim g As Graphics = panLabelLine.CreateGraphics()

        ' Pick the colour for the current selection state
        Dim selectedBrush As Color = If(isPointSelected, SelectedColour, UnselectedColour)

        Using brush As New SolidBrush(selectedBrush)
            ' Size of the point (8x8 pixels)
            Const ballSize As Integer = 8

            ' Draw a filled rectangle at the bottom center of the panel
            g.FillRectangle(brush, CInt(panLabelLine.Width / 2) - (ballSize \ 2), panLabelLine.Height - ballSize, ballSize, ballSize)
        End Using
    End Sub

    ''' <summary>
    ''' ChangePreview runs even when the dialog is cancelled; it only recentres the panel for the
    ''' unchanged font.
    ''' </summary>
    Private Sub OnFontClick(sender As Object, e As EventArgs)
        Using fontDlg As New FontDialog()
            ' Set the current font as the default font in the dialog
            fontDlg.Font = LabelFont
            fontDlg.ShowColor = False ' Hide the color option 
            If fontDlg.ShowDialog() = DialogResult.OK Then
                LabelFont = fontDlg.Font
                btnFont.Text = $"{fontDlg.Font.Name}, {fontDlg.Font.Size}pt"
                btnFont.Font = fontDlg.Font
                lblPreview.Font = fontDlg.Font
            End If
        End Using

        ChangePreview(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Changes only the text colour; the preview updates immediately through ForeColor.
    ''' </summary>
    Private Sub OnColorClick(sender As Object, e As EventArgs)
        Using colorDlg As New ColorDialog()
            colorDlg.Color = LabelColor
            If colorDlg.ShowDialog() = DialogResult.OK Then
                LabelColor = colorDlg.Color
                btnColour.BackColor = colorDlg.Color
                lblPreview.ForeColor = colorDlg.Color
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the list with the same rules as the constructor, clearing it first so repeated
    ''' calls after export or import do not duplicate entries.
    ''' </summary>
    Private Sub UpdateDropList()
        dropboxStyleList.Items.Clear()
        Dim files As String() = Directory.GetFiles(Settings.STYLE_PATH, "*.json")
        Dim defaultExists = False

        For Each styleFile As String In files
            Dim fileName As String = Path.GetFileNameWithoutExtension(styleFile)
            If fileName = "Default" Then
                dropboxStyleList.Items.Insert(0, fileName)
                defaultExists = True
            Else
                dropboxStyleList.Items.Add(fileName)
            End If
        Next

        If Not defaultExists Then
            ForceAddDefaultStyle()
            dropboxStyleList.Items.Insert(0, "Default")
        End If

    End Sub

    ''' <summary>
    ''' Saves the current properties to a JSON file chosen by the user, then refreshes the list and
    ''' puts the saved name in the box.
    ''' </summary>
    Private Sub btnExportStyle_Click(sender As Object, e As EventArgs) Handles btnExportStyle.Click
        Using saveDlg As New SaveFileDialog()
            ' Set the filter and title for the dialog
            saveDlg.Filter = "JSON file|*.json"
            saveDlg.Title = "Save Label Style Config"
            saveDlg.FileName = "NewStyle.json"
            saveDlg.InitialDirectory = Settings.STYLE_PATH ' Optional

            ' Check if the user clicked "OK"
            If saveDlg.ShowDialog() = DialogResult.OK Then

                Dim styleName As String = dropboxStyleList.Text.ToString()

                Dim filePath As String = saveDlg.FileName

                Try
                    ' Write to JSON file
                    Using writer As New StreamWriter(filePath)
                        ' Keys match those readStyleInfo expects, so an exported file can be
                        ' loaded again from the dropdown.
                        Dim json As String = JsonConvert.SerializeObject(New With {
                            .Colour = LabelColor,
                            .Font = LabelFont.FontFamily.Name,
                            .Style = LabelFont.Style,
                            .Size = LabelFont.Size,
                            .FontAll = LabelFont,
                            .UnselectedColour = UnselectedColour,
                            .SelectedColour = SelectedColour,
                            .LineColour = LineColour,
                            .LineWidth = LineWidth,
                            .LineHeight = LineHeight,
                            .BackgroundColour = BackgroundColour,
                            .BackgroundTransparency = BackgroundTransparency
                        }, Formatting.Indented)

                        writer.Write(json)
                    End Using

                    ' Notify user of successful export
                    MessageBox.Show($"Style exported successfully to {filePath}", "Export Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    UpdateDropList()
                    ' The list holds only files from the style folder, so a file saved elsewhere
                    ' shows by name here but is not one of the items.
                    dropboxStyleList.Text = Path.GetFileNameWithoutExtension(filePath)

                Catch ex As Exception
                    MessageBox.Show($"Failed to export style: {ex.Message}", "Export Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Loads the style file named by the dropdown text into the properties, the controls and the
    ''' preview.
    ''' </summary>
    Private Sub readStyleInfo(sender As Object, e As EventArgs) Handles dropboxStyleList.SelectedValueChanged
        ' Returns only when there is neither a selected item nor typed text; any other value is
        ' treated as a file name.
        If dropboxStyleList.SelectedItem Is Nothing AndAlso dropboxStyleList.Text = "" Then Return

        Try
            ' Built by plain concatenation, like the Default.json path, so STYLE_PATH has to end
            ' with a directory separator for the file to be found inside the folder.
            Dim json As String = File.ReadAllText($"{Settings.STYLE_PATH}{dropboxStyleList.Text}.json")

            ' Json.NET gives integers as Long, decimals as Double and text as String; the Convert
            ' calls below accept any of these. A missing key throws KeyNotFoundException, which
            ' the Catch reports.
            Dim data As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(json)

            LabelColor = ColorTranslator.FromHtml(data("Colour").ToString())

            Dim family = New FontFamily(data("Font").ToString())
            ' Style holds FontStyle flags, for example 0 for Regular, 1 for Bold and 3 for Bold
            ' with Italic.
            Dim style As FontStyle = CType(data("Style"), Integer)
            Dim fontSize As Single = Convert.ToSingle(data("Size"))

            LabelFont = New Font(family, fontSize, style)
            btnFont.Font = LabelFont
            btnFont.Text = $"{LabelFont.Name}, {fontSize}pt"
            UnselectedColour = ColorTranslator.FromHtml(data("UnselectedColour").ToString())
            SelectedColour = ColorTranslator.FromHtml(data("SelectedColour").ToString())
            LineColour = ColorTranslator.FromHtml(data("LineColour").ToString())
            LineWidth = Convert.ToSingle(data("LineWidth"))
            LineHeight = Convert.ToSingle(data("LineHeight"))
            BackgroundColour = ColorTranslator.FromHtml(data("BackgroundColour").ToString())

            Dim bgTrans = Convert.ToInt32(data("BackgroundTransparency"))
            ' Values above 100 become 0, so a stored 150 loads as a fully opaque background.
            BackgroundTransparency = If(bgTrans > 100, 0, bgTrans)

            btnFont.Text = $"{LabelFont.Name}, {LabelFont.Size}pt"
            btnColour.BackColor = LabelColor
            btnUnselectedColour.BackColor = UnselectedColour
            btnSelectedColour.BackColor = SelectedColour
            btnLineColour.BackColor = LineColour
            txtWidth.Text = LineWidth.ToString()
            txtHeight.Text = LineHeight.ToString()
            btnBgColour.BackColor = BackgroundColour
            ' Setting Value from code does not raise the trackbar's Scroll event, so the
            ' percentage label and the preview colour are set by hand below.
            barTransparency.Value = BackgroundTransparency
            lblTransNum.Text = $"{BackgroundTransparency.ToString()}%"

            lblPreview.Font = LabelFont
            lblPreview.ForeColor = LabelColor
            lblPreview.BackColor = Color.FromArgb(255 - (BackgroundTransparency * 2.55), BackgroundColour)
            ChangePreview(Nothing, Nothing)
            ' Calls the paint routine directly with a fresh Graphics so the line and marker redraw
            ' in the loaded colours at once; this also resets the marker to unselected.
            LabelLinePaint(panLabelLine, New PaintEventArgs(panLabelLine.CreateGraphics(), panLabelLine.ClientRectangle))

        Catch ex As Exception
            MessageBox.Show($"Failed to import style: {ex.Message}", "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the new unselected colour and redraws the panel at once, because the unselected
    ''' marker is the one painted by default.
    ''' </summary>
    Private Sub btnUnselectedColour_Click(sender As Object, e As EventArgs)
        Using colorDlg As New ColorDialog()
            colorDlg.Color = LabelColor
            If colorDlg.ShowDialog() = DialogResult.OK Then
                UnselectedColour = colorDlg.Color
                btnUnselectedColour.BackColor = colorDlg.Color
                LabelLinePaint(panLabelLine, New PaintEventArgs(panLabelLine.CreateGraphics(), panLabelLine.ClientRectangle))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' No redraw here; the new colour first appears when a click toggles the marker to selected.
    ''' </summary>
    Private Sub btnSelectedColour_Click(sender As Object, e As EventArgs)
        Using colorDlg As New ColorDialog()
            colorDlg.Color = LabelColor
            If colorDlg.ShowDialog() = DialogResult.OK Then
                SelectedColour = colorDlg.Color
                btnSelectedColour.BackColor = colorDlg.Color
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Redraws the panel immediately so the line takes the new colour.
    ''' </summary>
    Private Sub btnLineColour_Click(sender As Object, e As EventArgs)
        Using colorDlg As New ColorDialog()
            colorDlg.Color = LabelColor
            If colorDlg.ShowDialog() = DialogResult.OK Then
                LineColour = colorDlg.Color
                btnLineColour.BackColor = colorDlg.Color
                LabelLinePaint(panLabelLine, New PaintEventArgs(panLabelLine.CreateGraphics(), panLabelLine.ClientRectangle))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Keeps the current transparency and applies it to the new background colour.
    ''' </summary>
    Private Sub btnBgColour_Click(sender As Object, e As EventArgs)
        Using colorDlg As New ColorDialog()
            colorDlg.Color = LabelColor
            If colorDlg.ShowDialog() = DialogResult.OK Then
                BackgroundColour = colorDlg.Color
                btnBgColour.BackColor = colorDlg.Color
                lblPreview.BackColor = Color.FromArgb(255 - (BackgroundTransparency * 2.55), BackgroundColour)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Raised while the user drags the bar; keeps the property, the percentage text and the preview
    ''' alpha in step.
    ''' </summary>
    Private Sub UpdateTransparency(sender As Object, e As EventArgs) Handles barTransparency.Scroll
        BackgroundTransparency = barTransparency.Value
        lblTransNum.Text = $"{BackgroundTransparency.ToString()}%"
        lblPreview.BackColor = Color.FromArgb(255 - (BackgroundTransparency * 2.55), BackgroundColour)
    End Sub

    ''' <summary>
    ''' Paints a vertical line down the centre of the panel and an 8x8 unselected marker under it.
    ''' For a 20x40 panel the line runs from (10,0) to (10,32) and the square covers x 6 to 14 and y
    ''' 32 to 40. Each call also resets the selection state.
    ''' </summary>
    Private Sub LabelLinePaint(sender As Object, e As PaintEventArgs) Handles panLabelLine.Paint
        Dim g As Graphics = e.Graphics
        Using pen As New Pen(LineColour, LineWidth)
            ' The line stops 8 pixels above the bottom, exactly where the marker square begins.
            g.DrawLine(pen, CInt(panLabelLine.Width / 2), 0, CInt(panLabelLine.Width / 2), panLabelLine.Height - 8)
        End Using
        isPointSelected = False
        lblSelected.Text = "(Unselected)"
        Using brush As New SolidBrush(UnselectedColour)
            ' Size of the point (8x8 pixels)
            Const ballSize As Integer = 8

            ' Draw a filled rectangle at the bottom center of the panel
            g.FillRectangle(brush, CInt(panLabelLine.Width / 2) - (ballSize \ 2), panLabelLine.Height - ballSize, ballSize, ballSize)
        End Using

    End Sub

    ''' <summary>
    ''' Invalidate makes the panel repaint with the new pen width, which also returns the marker to
    ''' unselected. Non-numeric text makes Convert.ToSingle throw.
    ''' </summary>
    Private Sub ChangeWidth(sender As Object, e As EventArgs)
        If String.IsNullOrEmpty(txtWidth.Text) Then
            LineWidth = 0
        Else
            LineWidth = Convert.ToSingle(txtWidth.Text)
        End If
        panLabelLine.Invalidate()
    End Sub

    ''' <summary>
    ''' Updates only the property; the panel is not repainted.
    ''' </summary>
    Private Sub ChangeHeight(sender As Object, e As EventArgs)
        If String.IsNullOrEmpty(txtHeight.Text) Then
            LineHeight = 0
        Else
            LineHeight = Convert.ToSingle(txtHeight.Text)
        End If

    End Sub

    ''' <summary>
    ''' Copies a chosen JSON file into the style folder without applying it; it becomes selectable
    ''' once the list is refreshed.
    ''' </summary>
    Private Sub btnImportLabelStyle_Click(sender As Object, e As EventArgs) Handles btnImportStyle.Click
        Using openDlg As New OpenFileDialog()
            ' Set the filter and title for the dialog
            openDlg.Filter = "JSON file|*.json"
            openDlg.Title = "Import Label Style Config"
            openDlg.InitialDirectory = Settings.STYLE_PATH ' Optional

            ' Check if the user clicked "OK"
            If openDlg.ShowDialog() = DialogResult.OK Then

                Dim sourceFilePath = openDlg.FileName

                ' Step 1: Derive the destination file path in STYLE_PATH
                Dim destinationFilePath As String = Path.Combine(Settings.STYLE_PATH, Path.GetFileName(sourceFilePath))

                Try
                    Dim fileNameWithoutExtension As String = Path.GetFileNameWithoutExtension(destinationFilePath)
                    Dim extension As String = Path.GetExtension(destinationFilePath)

                    ' Picks a free name by appending a counter: if Style.json and Style(1).json
                    ' both exist, the copy becomes Style(2).json.
                    Dim counter As Integer = 1
                    While File.Exists(destinationFilePath)
                        destinationFilePath = Path.Combine(Settings.STYLE_PATH, $"{fileNameWithoutExtension}({counter}){extension}")
                        counter += 1
                    End While

                    ' Step 2: Copy the selected file to the STYLE_PATH
                    File.Copy(sourceFilePath, destinationFilePath)

                    ' Notify user of successful import
                    MessageBox.Show($"Style imported successfully to {destinationFilePath}", "Import Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    UpdateDropList()

                Catch ex As Exception
                    MessageBox.Show($"Failed to import style: {ex.Message}", "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

#End Region

End Class
