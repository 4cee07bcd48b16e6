' Lets the user choose a 3D model file and set its scale, name and placement, then fills the
' public NewObject, which is read after the form closes. The constructor picks which input panel
' is shown from the import type. For a single object, the import button validates through
' CheckContinue and then copies the filename, name, scales and position into NewObject. Browsing
' records the chosen folder and lists its .OBJ files, so the next and previous buttons can cycle
' through them with their matching .png previews. For editing, EditMode and NewObject are set
' first and Init is then called, which loads the existing values and locks the file and name.
Imports ardLibraries
Imports devDept.Geometry
Imports System.IO
Imports System.ComponentModel


Public Class AJEBfrmVisImportObject
    ''' <summary>
    ''' Folder of the last browsed file; the preview and file paths built by the navigation buttons
    ''' are joined onto it.
    ''' </summary>
    Public curDir As String
    ''' <summary>
    ''' Bare file names, without folder, of the .OBJ files found in curDir, in the order GetFiles
    ''' returned them.
    ''' </summary>
    Public objList As New List(Of String)
    ''' <summary>
    ''' Index into objList of the file currently shown by the next and previous buttons.
    ''' </summary>
    Public curIndex As Integer
    Public NewObject As New SolmeFenObject
    ''' <summary>
    ''' Starts True and in this form is cleared only by btnClose, so it tells whether the dialog was
    ''' dismissed rather than completed.
    ''' </summary>
    Public CreateObject As Boolean = True
    Public EditMode As Boolean = False
    ''' <summary>
    ''' Set True in edit mode when any scale text box differs from NewObject's stored scale; nothing
    ''' here resets it to False.
    ''' </summary>
    Public ScaleEdit As Boolean = False
    Dim referenceAlignment As String
    Dim importType As BELVETECEnums.objectImportType
    ''' <summary>
    ''' Set by btnBrowse from the chosen file's extension; it changes how CheckContinue and
    ''' btnSetPosition treat the position.
    ''' </summary>
    Public importingIFC As Boolean = False

    Public Sub New(importType As BELVETECEnums.objectImportType, Optional referenceAlignment As String = "")

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.referenceAlignment = referenceAlignment
        Me.importType = importType
        ' Hiding every panel first means exactly one panel is visible for the first four import
        ' types and none for bySections.
        turnAllPanelsOff()
        Select Case importType
            Case BELVETECEnums.objectImportType.singleObject
                pnl1.Visible = True
            Case BELVETECEnums.objectImportType.chainageRangeInterval
                pnl2.Visible = True
                ' For every type except singleObject the name label and box are hidden, so no name
                ' is entered on this form for those types.
                Label2.Visible = False
                txtBlockName.Visible = False
            Case BELVETECEnums.objectImportType.singleChainage
                pnl3.Visible = True
                Label2.Visible = False
                txtBlockName.Visible = False
            Case BELVETECEnums.objectImportType.fromSpeedTable
                pnl4.Visible = True
                Label2.Visible = False
                txtBlockName.Visible = False
            Case BELVETECEnums.objectImportType.bySections
                pnl1.Visible = False
                pnl2.Visible = False
                pnl3.Visible = False
                pnl4.Visible = False
        End Select

    End Sub

    Private Sub turnAllPanelsOff()
        pnl1.Visible = False
        pnl2.Visible = False
        pnl3.Visible = False
        pnl4.Visible = False

    End Sub
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click

        ' Call the shared function to open the 3D Model File Dialogue
        Dim startFolder As String
        Try
            If RunLocally = True Then
                ' If reading either path throws, the error is swallowed and startFolder stays
                ' Nothing when it is passed to the file dialog.
                startFolder = zdat.filePaths.datafolder & "Visualisation\Objects"
            Else
                startFolder = zdat.filePaths.commonFolder & "Visualisation\Objects"
            End If
        Catch ex As Exception

        End Try

        Dim xScale As Double
        Dim yScale As Double
        Dim zScale As Double

        Dim abort As Boolean
        Try
            Dim fName As String = ""
            BELVETECUtilities.open3dModelFile(abort, fName, xScale, yScale, zScale, startFolder)

            If abort = False Then
                lblFilename.Text = fName
                ' Setting X first fires txtScaleX_TextChanged, which copies X into Y and Z; the
                ' next two lines then overwrite them, so unequal scales from the file survive.
                txtScaleX.Text = xScale
                txtScaleY.Text = yScale
                txtScaleZ.Text = zScale
            End If
            Dim ext = Path.GetExtension(fName)
            ' Only an exact lowercase ".ifc" extension counts as IFC; for IFC the position is
            ' seeded as a fixed XY point from XTransform and YTransform, and the name box is
            ' locked.
            If ext = ".ifc" Then
                importingIFC = True
                NewObject.position.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(XTransform, YTransform)
                NewObject.position.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY
                txtBlockName.Enabled = False
            Else
                importingIFC = False
                txtBlockName.Enabled = True
            End If

            curDir = Path.GetDirectoryName(fName)
            Dim pngFName As String
            pngFName = Path.GetFileNameWithoutExtension(fName)
            pngFName = Path.Combine(curDir, pngFName & ".png")

            If File.Exists(pngFName) Then
                PictureBox1.Image = System.Drawing.Image.FromFile(pngFName)
            End If

            ' The list is rebuilt from the chosen file's folder on each browse.
            objList.Clear()

            Dim fileInfo As DirectoryInfo = New DirectoryInfo(curDir)

            Dim f As FileInfo
            For Each f In fileInfo.GetFiles("*.*")
                Dim extension = f.Extension.ToUpper
                Select Case extension
                    Case ".OBJ"
                        objList.Add(f.Name.ToString)
                        ' curIndex is reset to 0 for each .OBJ found, so the next button moves to
                        ' the second listed file whichever file was picked.
                        curIndex = 0
                    Case Else
                End Select
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnPickPoint_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        CreateObject = False
        Me.Close()
    End Sub

    Private Function CheckContinue() As Boolean

        ' this function checks all of the common elements that are need for object interaction.
        ' if any are not passing to check then pass false...
        Dim canContinue As Boolean = True
        ' IFC imports return True here, bypassing the filename, position and name checks below.
        If importingIFC Then

            ' if the IFC does not have a defined position in the model it is read from, we need to get
            ' the location from the current user co-ordinate system
            If NewObject.position Is Nothing Then
                NewObject.position.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(XTransform, YTransform)
                NewObject.position.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY
            End If

            Return True

        End If

        ' Each check runs only while canContinue is still True, so the user sees just the first
        ' failing message, in the order filename, position, name.
        If lblFilename.Text = "" And canContinue Then
            'Check to ensure a file path is specified by the user
            MsgBox("Please specify file path for object.", vbInformation, "Object Import")
            canContinue = False
        End If

        ' The position requirement applies only to singleObject imports.
        If importType = BELVETECEnums.objectImportType.singleObject And NewObject.position Is Nothing And canContinue Then
            MsgBox("Please specify insertion location for object using 'Setup Position'.", vbInformation, "Object Import")
            canContinue = False
        End If


        If txtBlockName.Text = "" And canContinue Then
            'Check to ensure a name is specified by the user
            MsgBox("Please specify name for object.", vbInformation, "Object Import")
            canContinue = False
        End If


        Return canContinue

    End Function
    Private Sub btnImportObject_Click(sender As Object, e As EventArgs) Handles btnImportObject.Click
        ' Other import types close without validation and leave CreateObject True.
        If importType = BELVETECEnums.objectImportType.singleObject Then
            If CheckContinue() = True Then
                ' Editing keeps the existing filename and block name; only rotation, start and
                ' insertion coordinates, and scales are refreshed. Start and insertion points both
                ' come from NewObject.position: the point location gives X and Y, and the vertical
                ' elevation gives Z.
                If EditMode = True Then
                    NewObject.currentRotation = 0
                    NewObject.StartX = NewObject.position.horizontal.pointLocation.X
                    NewObject.StartY = NewObject.position.horizontal.pointLocation.Y
                    NewObject.StartZ = NewObject.position.vertical.elevation
                    NewObject.InsertionX = NewObject.StartX
                    NewObject.InsertionY = NewObject.StartY
                    NewObject.InsertionZ = NewObject.StartZ
                    ' The text is compared with the numeric scale through VB's implicit
                    ' conversion; any of the three differing marks ScaleEdit.
                    If txtScaleX.Text = NewObject.ScaleX Then
                    Else
                        ScaleEdit = True
                    End If

                    If txtScaleY.Text = NewObject.ScaleY Then
                    Else
                        ScaleEdit = True
                    End If

                    If txtScaleZ.Text = NewObject.ScaleZ Then
                    Else
                        ScaleEdit = True
                    End If

                    ' Scales are written back only after the comparisons, since comparing
                    ' afterwards would always match.
                    NewObject.ScaleX = txtScaleX.Text
                    NewObject.ScaleY = txtScaleY.Text
                    NewObject.ScaleZ = txtScaleZ.Text
                Else
                    NewObject.BlockName = txtBlockName.Text
                    NewObject.Filename = lblFilename.Text
                    NewObject.ScaleX = txtScaleX.Text
                    NewObject.ScaleY = txtScaleY.Text
                    NewObject.ScaleZ = txtScaleZ.Text
                    NewObject.StartX = NewObject.position.horizontal.pointLocation.X
                    NewObject.StartY = NewObject.position.horizontal.pointLocation.Y
                    NewObject.StartZ = NewObject.position.vertical.elevation
                    NewObject.InsertionX = NewObject.StartX
                    NewObject.InsertionY = NewObject.StartY
                    NewObject.InsertionZ = NewObject.StartZ
                End If
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub chkSurfaceDrape_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Sub Init()
        ' Must be called after EditMode and NewObject are set; outside edit mode it changes
        ' nothing.
        If EditMode = True Then
            Me.Text = "Edit Object"
            lblFilename.Text = NewObject.Filename
            lblFilename.Enabled = False
            btnBrowse.Enabled = False
            txtBlockName.Text = NewObject.BlockName
            txtBlockName.Enabled = False

            txtScaleX.Text = NewObject.ScaleX
            txtScaleY.Text = NewObject.ScaleY
            txtScaleZ.Text = NewObject.ScaleZ
            btnImportObject.Text = "Edit Object"
            btnImportObject.Image = My.Resources.Edit_16x16
        End If
    End Sub


    Private Sub chkUseElevation_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub rdoAlignment_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub rdoSinglePoint_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub cboAlignmentList_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnPickPointA_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub txtScaleX_TextChanged(sender As Object, e As EventArgs) Handles txtScaleX.TextChanged
        ' Typing in X forces a uniform scale; entering 2.5 sets Y and Z to 2.5, so Y or Z must be
        ' edited afterwards to get unequal scales.
        txtScaleY.Text = txtScaleX.Text
        txtScaleZ.Text = txtScaleX.Text
    End Sub

    Private Sub btnSetPosition_Click(sender As Object, e As EventArgs) Handles btnSetPosition.Click
        ' For an IFC single object the position is reset to the XTransform, YTransform point
        ' before the position dialog opens, replacing any earlier position.
        If importingIFC And importType = BELVETECEnums.objectImportType.singleObject Then
            NewObject.position.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(XTransform, YTransform)
            NewObject.position.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY
        End If
        NewObject.position.showDialog(True, True, False, False, True)
    End Sub


    Private Sub btnPnl5Pick1_Click(sender As Object, e As EventArgs) Handles btnPnl5Pick1.Click

        ' Each pick button fills its chainage box from a pick against the alignment passed to the
        ' constructor, which defaults to an empty name.
        txtChainage.Text = BELVETECUtilities.pickChainage(referenceAlignment)

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        txtStartChainage.Text = BELVETECUtilities.pickChainage(referenceAlignment)


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        txtEndChainage.Text = BELVETECUtilities.pickChainage(referenceAlignment)
    End Sub

    Private Sub AJEBfrmVisImportObject_Load(sender As Object, e As EventArgs) Handles Me.Load

        RescaleButtonImages(Me)
        belvetecTrans.evaluateForm(Me)

    End Sub

    Private Sub btnNextImage_Click(sender As Object, e As EventArgs) Handles btnNextImage.Click

        Try


            ' Wraps around: with three files, index 2 goes to 3, which exceeds Count - 1 = 2, so
            ' it returns to 0.
            curIndex = curIndex + 1

            If curIndex > objList.Count - 1 Then
                curIndex = 0
            End If
            Dim pngFName As String
            pngFName = Path.GetFileNameWithoutExtension(objList(curIndex))
            pngFName = Path.Combine(curDir, pngFName & ".png")

            If File.Exists(pngFName) Then
                PictureBox1.Image = System.Drawing.Image.FromFile(pngFName)
                ' The image and filename change only when a matching .png exists; otherwise
                ' curIndex still moves, so the selection can step past a file without showing it.
                ' With an empty list, objList(0) throws and the catch leaves the form unchanged.
                lblFilename.Text = curDir & "\" & objList(curIndex)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPreviousImage_Click(sender As Object, e As EventArgs) Handles btnPreviousImage.Click

        Try

            curIndex = curIndex - 1

            If curIndex < 0 Then
                ' Going back from index 0 wraps to the last file; with a Count of 3 that gives
                ' index 2.
                curIndex = objList.Count - 1
            End If
            Dim pngFName As String
            pngFName = Path.GetFileNameWithoutExtension(objList(curIndex))
            pngFName = Path.Combine(curDir, pngFName & ".png")

            If File.Exists(pngFName) Then
                PictureBox1.Image = System.Drawing.Image.FromFile(pngFName)
                lblFilename.Text = curDir & "\" & objList(curIndex)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AJEBfrmVisImportObject_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        ' Opens the object import help page when the title-bar help button is clicked.
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/ImportObjects/ImportObjects.htm")

    End Sub
End Class
