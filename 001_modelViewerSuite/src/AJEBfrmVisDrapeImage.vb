' Edits the drape image settings of the base surface in a dialog. Init copies the current
' baseSurface values into the text boxes and the colour button. btnPickImage_Click refills those
' controls from a newly chosen raster through CurrentImage. btnClose_Click parses the controls
' with CDbl, writes them back, and closes the form. Empty Catch blocks swallow parse and
' conversion errors, so a bad entry stops the remaining steps silently.
Imports ardLibraries

''' <summary>
''' Dialog for the base-surface drape image. The controls only reach
''' BELVETECVisLocalMVSettings.baseSurface through btnClose_Click.
''' </summary>
Public Class AJEBfrmVisDrapeImage
    ''' <summary>
    ''' Holds the properties of the most recently picked raster, as read back after
    ''' GetRasterImageProperties receives it.
    ''' </summary>
    Public CurrentImage As New CADImage

    Public Sub Init()
        Try
            Dim filename As String = BELVETECVisLocalMVSettings.baseSurface.imagePath

            ' The controls are filled only when the refresh file exists; otherwise they keep
            ' whatever text they already had.
            If IO.File.Exists(BELVETECVisualisation.RefreshFilePath) = True Then
                lblFilename.Text = filename
                txtWidth.Text = CStr(BELVETECVisLocalMVSettings.baseSurface.width)
                txtHeight.Text = CStr(BELVETECVisLocalMVSettings.baseSurface.height)
                txtX.Text = CStr(BELVETECVisLocalMVSettings.baseSurface.X)
                txtY.Text = CStr(BELVETECVisLocalMVSettings.baseSurface.Y)
                txtRotation.Text = CStr(BELVETECVisLocalMVSettings.baseSurface.rotation)
                txtTransparency.Text = CStr(BELVETECVisLocalMVSettings.baseSurface.transparency)
                ' Gives the close handler's CDbl a number to parse instead of a blank
                ' transparency.
                If txtTransparency.Text = "" Then
                    txtTransparency.Text = CStr(0)
                End If

                ' Each component must lie between 0 and 255, or FromArgb throws. The empty Catch
                ' then leaves the button colour unchanged.
                btnColour.BackColor = Color.FromArgb(BELVETECVisLocalMVSettings.baseSurface.colourR, BELVETECVisLocalMVSettings.baseSurface.colourG, BELVETECVisLocalMVSettings.baseSurface.colourB)

            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Try


            ' These range checks only show a notice. The rotation is still saved below, so -120
            ' shows the message once and is then stored.
            If CDbl(txtRotation.Text) >= -270 And CDbl(txtRotation.Text) <= -180 Then
                Dim output As String = MsgBox("Images rotated more than 180 degrees cannot be draped onto the surface. Flip the image in another program and re-import into CAD", vbInformation, "Model Viewer")
            End If

            If CDbl(txtRotation.Text) >= -180 And CDbl(txtRotation.Text) <= -90 Then
                Dim output As String = MsgBox("Images rotated more than 180 degrees cannot be draped onto the surface. Flip the image in another program and re-import into CAD", vbInformation, "Model Viewer")
            End If

            ' An empty filename skips every write, so closing before any image is set leaves
            ' baseSurface untouched. The fields convert in order: "abc" in txtX leaves imagePath,
            ' width and height written, but X onward unchanged.
            If lblFilename.Text <> "" Then
                BELVETECVisLocalMVSettings.baseSurface.imagePath = lblFilename.Text
                BELVETECVisLocalMVSettings.baseSurface.width = CDbl(txtWidth.Text)
                BELVETECVisLocalMVSettings.baseSurface.height = CDbl(txtHeight.Text)
                BELVETECVisLocalMVSettings.baseSurface.X = CDbl(txtX.Text)
                BELVETECVisLocalMVSettings.baseSurface.Y = CDbl(txtY.Text)

                BELVETECVisLocalMVSettings.baseSurface.rotation = CDbl(txtRotation.Text)
                BELVETECVisLocalMVSettings.baseSurface.transparency = CDbl(txtTransparency.Text)
                BELVETECVisLocalMVSettings.baseSurface.colourR = btnColour.BackColor.R
                BELVETECVisLocalMVSettings.baseSurface.colourG = btnColour.BackColor.G
                BELVETECVisLocalMVSettings.baseSurface.colourB = btnColour.BackColor.B
            End If

        Catch ex As Exception
        End Try

        ' Sits outside the Try, so the dialog closes even when a field fails to parse.
        Me.Close()
    End Sub

    Private Sub btnPickImage_Click(sender As Object, e As EventArgs) Handles btnPickImage.Click

        BELVETECVisualisation.GetRasterImageProperties(CurrentImage)
        lblFilename.Text = CurrentImage.Path


        ' The extension comparison is case-sensitive. The label and the values below are still
        ' filled for an ECW path.
        If IO.Path.GetExtension(CurrentImage.Path) = ".ecw" Then
            Dim msg As String = MsgBox("Model Viewer does not currently support ECW image files. However, the free program 'ER Viewer' can be used to convert this file to a JPG." & vbCrLf & vbCrLf & "Would you like to download ER Viewer now? ", vbYesNo, "Model Viewer")
            If msg = vbYes Then
                Dim psi As New ProcessStartInfo()
                psi.FileName = "https://download.hexagongeospatial.com/downloads/imagine/erdas-er-viewer-2014-v14-01"
                psi.UseShellExecute = True
                Process.Start(psi)
            End If
        End If

        ' FormatNumber adds group separators, so 12345.678 becomes "12,345.68" under an en-US
        ' culture. CDbl parses that back as 12345.68 under the same culture.
        txtWidth.Text = FormatNumber(CurrentImage.Width, 2)
        txtHeight.Text = FormatNumber(CurrentImage.Height, 2)
        txtX.Text = FormatNumber(CurrentImage.X, 2)
        txtY.Text = FormatNumber(CurrentImage.Y, 2)
        ' Each new pick resets transparency to 0, whatever was entered before.
        txtTransparency.Text = CStr(0)
        txtRotation.Text = CStr(CurrentImage.Rotation)


    End Sub

    Private Sub btnColour_Click(sender As Object, e As EventArgs) Handles btnColour.Click
        Try
            ' vbCancel has the same value, 2, as DialogResult.Cancel, so only a cancelled dialog
            ' keeps the old colour.
            If ColorDialog1.ShowDialog() <> vbCancel Then
                btnColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rescales the button images first, then passes the form to evaluateForm with True.
    ''' </summary>
    Private Sub AJEBfrmVisDrapeImage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnAddMaterialGroup_Click(sender As Object, e As EventArgs) Handles btnAddMaterialGroup.Click

    End Sub
End Class
