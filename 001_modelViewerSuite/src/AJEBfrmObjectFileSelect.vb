' Shows a dialog that lists the .3DS, .OBJ and .IFC files in a directory and previews the selected
' one in an Eyeshot Model control. scanFiles fills the list and selects the first entry, and each
' selection change calls previewFile unless formLoading is set. previewFile clears the model,
' loads the file with the matching Eyeshot translator and fits the view. After the form closes,
' curFile holds the last previewed path and cancelled tells whether Open was pressed.
Imports devDept
Imports devDept.Eyeshot

Public Class AJEBfrmObjectFileSelect

  ''' <summary>
  ''' Full path of the file last passed to previewFile. It keeps its value after the form closes.
  ''' </summary>
  Public curFile As String = ""
  ''' <summary>
  ''' Starts True, so closing by Cancel or the window's close box reports a cancel. Only
  ''' btnOpen_Click sets it to False.
  ''' </summary>
  Public cancelled As Boolean = True
  ''' <summary>
  ''' While True, selection changes caused by clearing and refilling lstFiles do not start a
  ''' preview.
  ''' </summary>
  Dim formLoading As Boolean = True
  Dim firstLoad As Boolean = True

  Public Sub New(Optional initDir As String = "")
    InitializeComponent()

    Model1.ActiveViewport.OriginSymbol.Visible = False
    Model1.ActiveViewport.Grid.Visible = False
    Model1.ActiveViewport.Rotate.RotationMode = Eyeshot.rotationType.Turntable
    Model1.ActiveViewport.DisplayMode = Eyeshot.displayType.Rendered
    Model1.ActionMode = Eyeshot.actionType.SelectByBox
    ' "\Cars" is always appended. With initDir "C:\Models" the label becomes "C:\Models\Cars".
    ' With an empty initDir it is appended to the label's designer text.
    If initDir <> "" Then lblDirectory.Text = initDir
    lblDirectory.Text &= "\Cars"
  End Sub

  '  Change to the selected directory and scan the files for objects...
  Private Sub btnDir_Click(sender As Object, e As EventArgs) Handles btnDir.Click
    FolderBrowserDialog1.SelectedPath = lblDirectory.Text
    ' If the dialog is cancelled, the current directory is still rescanned when it exists.
    If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
      lblDirectory.Text = FolderBrowserDialog1.SelectedPath
    End If
    If IO.Directory.Exists(lblDirectory.Text) Then
      scanFiles(lblDirectory.Text)
    End If

  End Sub

  Private Sub AJEBfrmObjectFileSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' 364 is a design-time pixel height, scaled for the current DPI.
    lstFiles.Height = ardLibraries.AJEBDPIScaling.ScaleValue(364)
    scanFiles(lblDirectory.Text)
    ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
  End Sub

  '  Load the selected file for preview...
  Private Sub previewFile()
    ' Clearing first means a failed load leaves an empty view rather than the previous model.
    Model1.Clear()
    Try
      GroupBox2.Text = "Loading model..."
      ' Lets the "Loading model..." caption paint before the translator blocks the UI thread.
      Application.DoEvents()

      Dim translated As Boolean = False
      ' Eyeshot element declarations ----------------------------------------------------------
      Dim ReadIfc As Translators.ReadIFC
      Dim readObj As Translators.ReadOBJ
      '--------------------------------------------------------------------------------------

      curFile = lblDirectory.Text & "\" & lstFiles.SelectedItem.ToString

      If IO.File.Exists(curFile) Then

        Dim fileExtension As String = (IO.Path.GetExtension(curFile))

        If fileExtension.ToUpper = ".OBJ" Then
          '  TRANSLATE: OBJ ---------------------------------------------------------------------
          readObj = New Translators.ReadOBJ(curFile)
          ' DoWork runs the reader, and AddTo then copies its results into the model's document.
          Model1.DoWork(readObj)
          readObj.AddTo(Model1.Document)
          translated = True
          '-----------------------------------------------------------------------------------------
        End If

        If fileExtension.ToUpper = ".3DS" Then
          '  TRANSLATE: 3DS ---------------------------------------------------------------------

          '-----------------------------------------------------------------------------------------
        End If

        If fileExtension.ToUpper = ".IFC" Then
          ' TRANSLATE: IFC ------------------------------------------------------------------------
          ReadIfc = New Translators.ReadIFC(curFile, 0.0)
          Model1.DoWork(ReadIfc)

          ' Loop to center model at origin.
          If Not ReadIfc Is Nothing Then
            Dim initialPoint As Boolean = True
            Dim firstX As Double
            Dim firstY As Double

            ' Every entity is shifted by the negated X and Y of the first entity's first vertex.
            ' For example, a first vertex at (120, 45) moves all entities by (-120, -45), which
            ' puts that point at the origin.
            For Each entity In ReadIfc.Entities
              If initialPoint Then
                firstX = CType(entity.Vertices(0), Geometry.Point2D).X
                firstY = CType(entity.Vertices(0), Geometry.Point2D).Y
                initialPoint = False
              End If

              entity.Translate(-firstX, -firstY)

            Next  '----------------------------------------------------------------------------

            ' Add layers that are not present in the model ------------------------------------
            For Each layer As Eyeshot.Layer In ReadIfc.Layers
              ' An exception from adding a layer is ignored, so one failing layer does not stop
              ' the rest.
              Try
                Model1.Layers.Add(layer)
              Catch ex As Exception

              End Try
            Next
            Model1.Entities.AddRange(ReadIfc.Entities)
            ReadIfc.AddTo(Model1.Document)

          End If
          '-----------------------------------------------------------------------------------------
        End If

        ' Only the OBJ branch sets translated, so only OBJ models get these three successive
        ' 90-degree turns about Z, X and Y.
        If translated Then
          For Each ob As Eyeshot.Entities.Entity In Model1.Entities
            ob.Rotate(Geometry.Utility.DegToRad(90), Geometry.Vector3D.AxisZ)
            ob.Rotate(Geometry.Utility.DegToRad(90), Geometry.Vector3D.AxisX)
            ob.Rotate(Geometry.Utility.DegToRad(90), Geometry.Vector3D.AxisY)
          Next
        End If

        Model1.Invalidate()

        ' Replace the models in the viewport entities ---------------------------------------------
        Model1.Entities.Regen()
        Model1.ZoomFit()
        GroupBox2.Text = "Preview"
      End If
    Catch ex As Exception
      ' Any load error leaves the model cleared and shows this caption.
      GroupBox2.Text = "Unable to load preview"
      Exit Sub
    End Try



  End Sub


  '  Scan the specified directory for files...
  Private Sub scanFiles(curDirectory As String)
    Try
      formLoading = True
      lstFiles.Items.Clear()
      Dim curDir As New System.IO.DirectoryInfo(curDirectory)
      Dim fileList = curDir.GetFiles()

      For Each file As IO.FileInfo In fileList
        ' Names of four characters or fewer are skipped, so a file named ".obj" is never listed.
        If file.Name.Length > 4 Then

          Dim fileExtension As String = (IO.Path.GetExtension(file.Name.ToString))
          If fileExtension.ToUpper = ".3DS" Or fileExtension.ToUpper = ".OBJ" Or fileExtension.ToUpper = ".IFC" Then
            lstFiles.Items.Add(file.Name.ToString)
          End If

        End If
      Next

      formLoading = False
      ' formLoading is cleared first, so this selection fires SelectedIndexChanged and previews
      ' the first file.
      If lstFiles.Items.Count > 0 Then lstFiles.SelectedIndex = 0

    Catch ex As Exception
      ' Resetting the flag keeps later selections previewing, even though the list may be only
      ' partly filled.
      formLoading = False
      Exit Sub
    End Try
  End Sub

  '  Preview the file when the listbox selection has changed
  Private Sub lstFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFiles.SelectedIndexChanged
    If Not formLoading Then
      ' Lets the list box repaint the new selection before the preview blocks.
      Application.DoEvents()
      previewFile()
    End If
  End Sub

  '  Open the selected file and close the dialog.
  Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click


    cancelled = False
    Me.Close()
  End Sub

  '  Close the dialog.
  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

  '  When the x scale is physically adjusted, also change the other scales...
  Private Sub txtScaleX_TextChanged(sender As Object, e As EventArgs) Handles txtScaleX.TextChanged
    ' Copying X into Y and Z keeps the scale uniform. Edits made directly to Y or Z are not copied
    ' back.
    txtScaleY.Text = txtScaleX.Text
    txtScaleZ.Text = txtScaleX.Text
  End Sub
End Class
