' Provides a dialog for picking a cut-out image from a folder and placing it into the
' visualisation as one tree, as trees along an alignment, or as trees scattered at random inside a
' selected polyline, or for editing one existing tree. The constructor loads the folder into two
' parallel lists, the image list for display and ImageListFiles for paths, and CurrentImage
' indexes both. On import, each tree runs the same steps: setImageSize, then setImage, which may
' change CurrentImage, then a BELVETECVisTree built from the path at CurrentImage. After that come
' DisplayTree on the last TreeList entry, one SaveList, one RegenTrees and closing the form.
Imports System.ComponentModel
Imports System.IO
Imports ardLibraries
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput

Public Class AJEBfrmVisImportTrees

    ''' <summary>
    ''' Folder scanned for images when not editing; the constructor replaces it with the data or
    ''' common folder depending on RunLocally.
    ''' </summary>
    Public DefaultFolder As String = zdat.filePaths.commonFolder & "Visualisation\Cut-outs\Trees"
    ''' <summary>
    ''' Index into both ImageList1 and ImageListFiles; the two lists are filled together, so one
    ''' index names the same image in each.
    ''' </summary>
    Public CurrentImage As Integer = 0
    Public ImageListFiles As New List(Of String)
    Public EditMode As Boolean = False
    ''' <summary>
    ''' Positions in AJEBclsVisTrees.TreeEntities and TreeList of the tree being edited, supplied by
    ''' the caller in edit mode.
    ''' </summary>
    Public EntityIndex As Integer
    Public EntityTreeListIndex As Integer
    ''' <summary>
    ''' Stored insertion point for edit mode, already shifted by the local transform, used when the
    ''' point is not re-picked.
    ''' </summary>
    Public Xpos As Double
    Public Ypos As Double
    ''' <summary>
    ''' Inclusive-looking bounds passed to RandomNumber as (high, low); they are overwritten by the
    ''' range dialogs when a randomise box is ticked.
    ''' </summary>
    Public RanWidthLow As Integer = 1
    Public RanWidthHigh As Integer = 10
    Public RanHeightLow As Integer = 1
    Public RanHeightHigh As Integer = 10

    Public Sub New(ByVal SetEditMode As Boolean, Optional ByVal X As Double = 0.0, Optional ByVal Y As Double = 0.0, Optional ByVal Width As Double = 3.0, Optional ByVal Height As Double = 5.0, Optional ByVal Surface As String = "", Optional ByVal VertOffset As Double = 0.0, Optional ByVal FileName As String = "", Optional ByVal TreeEntitiesIndex As Integer = 0, Optional ByVal TreeListIndex As Integer = 0)
      Dim x1 As Integer = 0

      InitializeComponent()
      EditMode = SetEditMode
      If BELVETECVisLocalMVSettings.RunLocally = True Then
        DefaultFolder = zdat.filePaths.datafolder & "Visualisation\Cut-outs\Trees"
      Else
        DefaultFolder = zdat.filePaths.commonFolder & "Visualisation\Cut-outs\Trees"
      End If
      lblFolderLocation.Text = DefaultFolder
      If EditMode = False Then
        SetupImageList(DefaultFolder)
      End If

      PopulateSurfaceListCombo(cboSurfaceList, False)
      PopulateAlignmentListCombo(cboAlignmentList, False)

      If EditMode = True Then
        Me.Text = "Cut-out Edit"
        ' The incoming coordinates have XTransform/YTransform added, so a tree at X 100 with
        ' XTransform 5 is held as Xpos 105.
        Xpos = X + BELVETECVisLocalMVSettings.XTransform
        Ypos = Y + BELVETECVisLocalMVSettings.YTransform
        ' An edited tree stays a single point, so the multi-tree placement modes are disabled.
        rdoAlongAlignment.Enabled = False
        rdoEnclosedArea.Enabled = False
        ' The ratio lock is cleared before the size boxes are filled, otherwise setting txtWidth
        ' would recompute txtHeight from the image.
        chkRatio.Checked = False
        txtWidth.Text = Width
        txtHeight.Text = Height
        cboSurfaceList.Text = Surface
        txtVertOffset.Text = VertOffset
        btnImportTrees.Text = "Apply Edit"

        chkMovePoint.Visible = True
        lblPointStatus.Visible = False

        EntityIndex = TreeEntitiesIndex
        EntityTreeListIndex = TreeListIndex

        ' Edit mode loads the folder holding the tree's own image instead of the default folder,
        ' so the current file can be found in the list.
        Dim FileLocation As String = Path.GetDirectoryName(FileName)
        lblFolderLocation.Text = FileLocation
        SetupImageList(lblFolderLocation.Text)
        ' Finds the list position of the tree's file; if it is absent CurrentImage stays 0, and
        ' with duplicates the last match wins.
        For Each file In ImageListFiles
          If file = FileName Then
            CurrentImage = x1
          End If
          x1 += 1
        Next
        UpdatePreviewImage()

      End If
    End Sub

    Private Sub SetupImageList(ByVal FolderLocation As String)
      ImageList1.Images.Clear()
      ImageListFiles.Clear()
      ' Only the top folder is searched; matching ignores extension case, so ".png" and ".PNG"
      ' both load, and other types are skipped.
      Dim di As DirectoryInfo = New DirectoryInfo(FolderLocation)
      Dim fi As FileInfo
      For Each fi In di.GetFiles("*.*")
        Select Case fi.Extension.ToUpper()
          Case ".JPG"
            ImageList1.Images.Add(Image.FromFile(fi.FullName))
            ImageListFiles.Add(fi.FullName)
          Case ".BMP"
            ImageList1.Images.Add(Image.FromFile(fi.FullName))
            ImageListFiles.Add(fi.FullName)
          Case ".GIF"
            ImageList1.Images.Add(Image.FromFile(fi.FullName))
            ImageListFiles.Add(fi.FullName)
          Case ".PNG"
            ImageList1.Images.Add(Image.FromFile(fi.FullName))
            ImageListFiles.Add(fi.FullName)
        End Select
      Next
      ' With an empty folder both lists stay empty and the preview keeps its old image, since
      ' UpdatePreviewImage swallows the index error.
      UpdatePreviewImage()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnNextImage.Click
      ' Wraps forward: with 5 images, index 4 becomes 5, which resets to 0.
      CurrentImage += 1
      If CurrentImage >= ImageList1.Images.Count Then
        CurrentImage = 0
      End If
      UpdatePreviewImage()
    End Sub

    Private Sub btnPreviousImage_Click(sender As Object, e As EventArgs) Handles btnPreviousImage.Click
      ' Wraps backward: with 5 images, index 0 becomes -1, which resets to 4.
      CurrentImage -= 1
      If CurrentImage < 0 Then
        CurrentImage = ImageList1.Images.Count - 1
      End If
      UpdatePreviewImage()
    End Sub

    Sub UpdatePreviewImage()
      Try
        ' An out-of-range index or empty list raises here and is ignored, leaving the preview
        ' unchanged.
        picTreePreview.Image = ImageList1.Images.Item(CurrentImage)
      Catch ex As Exception
      End Try
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
      Try
        Dim fbdBrowse As FolderBrowserDialog = New FolderBrowserDialog()
        fbdBrowse.SelectedPath = DefaultFolder
        fbdBrowse.ShowNewFolderButton = False
        If (fbdBrowse.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
          lblFolderLocation.Text = fbdBrowse.SelectedPath
          Dim rootFolder = fbdBrowse.RootFolder
        End If
        ' Runs even when the dialog is cancelled, reloading whatever folder the label already
        ' shows.
        SetupImageList(lblFolderLocation.Text)
      Catch ex As Exception
      End Try
    End Sub

    Private Sub btnImportTrees_Click(sender As Object, e As EventArgs) Handles btnImportTrees.Click
      ' The old tree's entries are removed by index before the replacement is built, so
      ' TreeEntities and TreeList each lose one item and the new tree takes its place.
      If EditMode = True Then
        AJEBclsVisTrees.TreeEntities.Remove(AJEBclsVisTrees.TreeEntities(EntityIndex))
        AJEBclsVisTrees.TreeList.Remove(AJEBclsVisTrees.TreeList(EntityTreeListIndex))
        Dim AlignX As Double
        Dim AlignY As Double
        Dim Elev As Double
        Dim ImageWidth As Integer
        Dim ImageHeight As Integer

        If chkMovePoint.Checked = True Then
          getPointfromDrawing("Select location for cut-out insertion: ", AlignX, AlignY, Elev)
        Else
          AlignX = Xpos
          AlignY = Ypos
        End If
        ' Size is set before setImage because setImage may move CurrentImage to a random image,
        ' and the file name must be read after that.
        setImageSize(ImageWidth, ImageHeight)
        setImage()

        Dim FileName As String = ImageListFiles(CurrentImage)
        Dim newtree As New BELVETECVisTree(FileName, ImageWidth, ImageHeight, AlignX, AlignY, cboSurfaceList.Text, txtVertOffset.Text,
                                       False)

        AJEBclsVisTrees.SaveList()
        AJEBclsVisTrees.setCurrentPlane(BELVETECVisualisation.visform.eyeVisualisation, True, False)
        ' Displays the last TreeList entry, which this code takes to be the tree just created.
        AJEBclsVisTrees.DisplayTree(AJEBclsVisTrees.TreeList(AJEBclsVisTrees.TreeList.Count - 1))
        AJEBclsVisTrees.RegenTrees(BELVETECVisualisation.visform.eyeVisualisation, True)
        Me.Close()
      End If


      If EditMode = False Then
        ' Single point: the user picks one insertion location in the drawing and one tree is made
        ' there.
        If rdoSinglePoint.Checked = True Then
          Try
            Dim AlignX As Double
            Dim AlignY As Double
            Dim Elev As Double
            Dim ImageWidth As Integer
            Dim ImageHeight As Integer

            getPointfromDrawing("Select location for cut-out insertion: ", AlignX, AlignY, Elev)
            setImageSize(ImageWidth, ImageHeight)
            setImage()

            Dim FileName As String = ImageListFiles(CurrentImage)
            Dim newtree As New BELVETECVisTree(FileName, ImageWidth, ImageHeight, AlignX, AlignY, cboSurfaceList.Text, txtVertOffset.Text,
                                           False)
            AJEBclsVisTrees.SaveList()

            AJEBclsVisTrees.setCurrentPlane(BELVETECVisualisation.visform.eyeVisualisation, True, False)
            AJEBclsVisTrees.DisplayTree(AJEBclsVisTrees.TreeList(AJEBclsVisTrees.TreeList.Count - 1))
            AJEBclsVisTrees.RegenTrees(BELVETECVisualisation.visform.eyeVisualisation, True)
            Me.Close()

          Catch ex As Exception
          End Try

        End If

        If rdoAlongAlignment.Checked = True Then
          Try
            Dim aPts As New List(Of devDept.Geometry.Point3D)
            ' Fills aPts with points spaced by the interval and offset from the named alignment
            ' between the start and end stations.
            returnPointsIntervalAlignment(txtInterval.Text, txtOffset.Text, cboAlignmentList.Text, aPts, txtStart.Text, txtEnd.Text)
            AJEBclsVisTrees.setCurrentPlane(BELVETECVisualisation.visform.eyeVisualisation, True, False)

            Dim ImageWidth As Integer
            Dim imageHeight As Integer

            ' Size and image are chosen again for every point, so with randomising each tree along
            ' the alignment can differ.
            For Each pts In aPts
              setImageSize(ImageWidth, imageHeight)
              setImage()
              Dim FileName As String = ImageListFiles(CurrentImage)
              Dim newtree As New BELVETECVisTree(FileName, ImageWidth, imageHeight, pts.X, pts.Y, cboSurfaceList.Text, txtVertOffset.Text,
                                           False)
              AJEBclsVisTrees.DisplayTree(AJEBclsVisTrees.TreeList(AJEBclsVisTrees.TreeList.Count - 1))
            Next

            ' Saving and regenerating happen once after the loop rather than per tree.
            AJEBclsVisTrees.SaveList()

            AJEBclsVisTrees.RegenTrees(BELVETECVisualisation.visform.eyeVisualisation, True)
            Me.Close()

          Catch ex As Exception
          End Try

        End If

        If rdoEnclosedArea.Checked = True Then
          Try
            Dim bPline As New List(Of ardLibraries.BELVETECGeom.point)
            Dim bPBounding As New List(Of ardLibraries.BELVETECGeom.point)
            ' The polyline vertices give the boundary, and their bounding box is where random
            ' candidate points are drawn.
            ListPolylineVertices(bPline)
            getBoundingofPoints(bPline, bPBounding)
            Dim ImageWidth As Integer
            Dim imageHeight As Integer
            AJEBclsVisTrees.setCurrentPlane(BELVETECVisualisation.visform.eyeVisualisation, True, False)
            ' txtTreeCount is the number of attempts, not of trees: a candidate outside the
            ' polygon is dropped, so 10 attempts with 3 misses place 7 trees.
            For Index As Integer = 1 To txtTreeCount.Text
              Dim isInside As Boolean = False
              Dim trPt As New ardLibraries.BELVETECGeom.point

              returnRandomPointinPolygon(bPBounding, bPline, trPt, isInside)
              If isInside = True Then
                setImageSize(ImageWidth, imageHeight)
                setImage()
                Dim FileName As String = ImageListFiles(CurrentImage)
                Dim newtree As New BELVETECVisTree(FileName, ImageWidth, imageHeight, trPt.X, trPt.Y, cboSurfaceList.Text, txtVertOffset.Text,
                                             False)
                AJEBclsVisTrees.DisplayTree(AJEBclsVisTrees.TreeList(AJEBclsVisTrees.TreeList.Count - 1))
              Else

              End If
            Next
            AJEBclsVisTrees.SaveList()
            AJEBclsVisTrees.RegenTrees(BELVETECVisualisation.visform.eyeVisualisation, True)
            Me.Close()

          Catch ex As Exception
          End Try

        End If

      End If


    End Sub

    Private Sub setImage()
      ' The random image is drawn using the image count, and only when the random image option is
      ' ticked; otherwise the image the user browsed to is kept.
      Dim num As Integer = ImageList1.Images.Count
      If rdoRandomImage.Checked = True Then
        Try
          CurrentImage = RandomNumber(num, 0)
          UpdatePreviewImage()
        Catch ex As Exception
        End Try
      End If
    End Sub

    ''' <summary>
    ''' Returns the sizes through ByRef; typed values are converted implicitly to Integer, so a
    ''' fractional size such as 3.4 becomes 3.
    ''' </summary>
    Private Sub setImageSize(ByRef Width As Integer, ByRef Height As Integer)
      If chkWidthRandomise.Checked = True Then
        Width = RandomNumber(RanWidthHigh, RanWidthLow)
      Else

        Width = txtWidth.Text
      End If
      If chkHeightRandomise.Checked = True Then
        Height = RandomNumber(RanHeightHigh, RanHeightLow)
      Else
        Height = txtHeight.Text
      End If
    End Sub

    Private Sub picTreePreview_Click(sender As Object, e As EventArgs) Handles picTreePreview.Click
      ' Clicking the preview advances to the next image with the same wrap-around as the next
      ' button.
      CurrentImage += 1
      If CurrentImage >= ImageList1.Images.Count Then
        CurrentImage = 0
      End If
      UpdatePreviewImage()
    End Sub

    Private Sub chkWidthRandomise_CheckedChanged(sender As Object, e As EventArgs) Handles chkWidthRandomise.CheckedChanged
      If chkWidthRandomise.Checked = True Then
        Try
          ' The range dialog opens with the current bounds and its minimum and maximum are read
          ' back after it closes.
          Dim RandomNum As New AJEBfrmRandomNumber(RanWidthLow, RanWidthHigh)
          Application.ShowModalDialog(RandomNum)
          RanWidthLow = RandomNum.txtMinimum.Text
          RanWidthHigh = RandomNum.txtMaximum.Text
          ' While width is random, the typed width and the ratio lock are disabled, as a fixed
          ' proportion cannot apply.
          Me.txtWidth.Enabled = False
          Me.chkRatio.Enabled = False
        Catch ex As Exception
        End Try
      Else
        ' Unticking restores manual width entry and the ratio lock.
        Me.txtWidth.Enabled = True
        Me.chkRatio.Enabled = True
      End If
    End Sub

    Private Sub chkHeightRandomise_CheckedChanged(sender As Object, e As EventArgs) Handles chkHeightRandomise.CheckedChanged
      If chkHeightRandomise.Checked = True Then
        Try
          ' The same range dialog as for width, applied to the height bounds.
          Dim RandomNum As New AJEBfrmRandomNumber(RanHeightLow, RanHeightHigh)
          Application.ShowModalDialog(RandomNum)
          RanHeightLow = RandomNum.txtMinimum.Text
          RanHeightHigh = RandomNum.txtMaximum.Text
          Me.txtHeight.Enabled = False
          Me.chkRatio.Enabled = False
        Catch ex As Exception
        End Try
      Else
        Me.txtHeight.Enabled = True
        Me.chkRatio.Enabled = True
      End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
      Me.Close()
    End Sub

    Private Sub cboAlignmentList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAlignmentList.SelectedIndexChanged
      ' Rebuilds the alignment list and copies the start and end stations of the matching name,
      ' using 1-based indices, to two decimals.
      myalign.createAlignmentList()
      Dim c As Integer = myalign.count
      For i = 1 To c
        If myalign.name(i) = cboAlignmentList.Text Then
          txtStart.Text = FormatNumber(myalign.startIngStation(i), 2)
          txtEnd.Text = FormatNumber(myalign.endingStation(i), 2)
        End If
      Next

    End Sub

    Private Sub btnPickPointA_Click(sender As Object, e As EventArgs) Handles btnPickPointA.Click
      Try
        ' Sets the start station from a chainage picked on the chosen alignment; errors leave the
        ' box unchanged.
        txtStart.Text = pickChainage(cboAlignmentList.Text)
      Catch ex As Exception
      End Try
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
      Try
        ' Sets the end station in the same way as the start pick.
        txtEnd.Text = pickChainage(cboAlignmentList.Text)
      Catch ex As Exception
      End Try
    End Sub

    Private Sub rdoSinglePoint_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSinglePoint.CheckedChanged
      If rdoSinglePoint.Checked = True Then
        grpSinglePoint.Visible = True
        ' Each placement group is moved to the same scaled position, so the visible one fills the
        ' shared panel area.
        grpSinglePoint.Location = New Point(AJEBDPIScaling.ScaleValue(6), AJEBDPIScaling.ScaleValue(56))
        grpAlignment.Visible = False
        grpEnclosedArea.Visible = False
      End If
    End Sub

    Private Sub rdoAlongAlignment_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAlongAlignment.CheckedChanged
      If rdoAlongAlignment.Checked = True Then
        grpSinglePoint.Visible = False
        grpAlignment.Visible = True
        grpAlignment.Location = New Point(AJEBDPIScaling.ScaleValue(6), AJEBDPIScaling.ScaleValue(56))
        grpEnclosedArea.Visible = False

      End If
    End Sub

    Private Sub rdoEnclosedArea_CheckedChanged(sender As Object, e As EventArgs) Handles rdoEnclosedArea.CheckedChanged
      If rdoEnclosedArea.Checked = True Then
        grpSinglePoint.Visible = False
        grpAlignment.Visible = False
        grpEnclosedArea.Visible = True
        grpEnclosedArea.Location = New Point(AJEBDPIScaling.ScaleValue(6), AJEBDPIScaling.ScaleValue(56))

      End If
    End Sub

    Private Sub txtWidth_TextChanged(sender As Object, e As EventArgs) Handles txtWidth.TextChanged
      Try
        If chkRatio.Checked = True Then
          ' With the ratio locked, height follows the current image's proportions: a 200 by 400
          ' pixel image and width 3 give height 6.00.
          Dim bmp As New System.Drawing.Bitmap(ImageListFiles.Item(CurrentImage))
          Dim ProportionHW As Double = bmp.Height / bmp.Width
          txtHeight.Text = FormatNumber(txtWidth.Text * ProportionHW, 2)
        End If
      Catch ex As Exception
      End Try

    End Sub

    Private Sub txtHeight_TextChanged(sender As Object, e As EventArgs) Handles txtHeight.TextChanged
      Try
        If chkRatio.Checked = True Then
          ' The inverse of the width handler: a 200 by 400 pixel image and height 6 give width
          ' 3.00.
          Dim bmp As New System.Drawing.Bitmap(ImageListFiles.Item(CurrentImage))
          Dim ProportionHW As Double = bmp.Width / bmp.Height
          txtWidth.Text = FormatNumber(txtHeight.Text * ProportionHW, 2)
        End If
      Catch ex As Exception
      End Try
    End Sub

    Private Sub AJEBfrmVisImportTrees_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
      ' Opens the help page for the cut-out import command.
      displayHelp("ModelViewerHelp/Commands/ImportCutOuts/ImportCutOuts.htm")
    End Sub

    Private Sub AJEBfrmVisImportTrees_Load(sender As Object, e As EventArgs) Handles Me.Load
      ' Button images are rescaled for DPI and the form passed to belvetecTrans.evaluateForm when
      ' it loads.
      AJEBDPIScaling.RescaleButtonImages(Me)
      belvetecTrans.evaluateForm(Me, True)
    End Sub
  End Class
