' Edits the intersection sight-distance tables held in AJEBsightTableManager.sightTables, one
' table at a time through curSightTable. Selecting a table in lstSightTables copies it onto the
' controls with setToForm, and most control changes copy the controls back into it with
' setFromForm. The loading flag is raised while the form is being filled, so those change handlers
' do not write half-filled data into a table. Chainages are picked in the drawing: a clicked point
' is converted to a station on the chosen main-road alignment. Hovering over controls swaps an
' explanatory picture, and closing the form saves every table through AJEBsightTableManager.write.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO
Imports ardLibraries
''' <summary>
''' Form whose controls mirror a single AJEBsightTable at a time, with the table list on one side
''' and the selected table's settings in grpSightTable.
''' </summary>
Public Class AJEBfrmVisIntersectionCheck

    ''' <summary>
    ''' Guard flag for the change handlers. While True, they do not call setFromForm. It starts True
    ''' so that control events raised during construction and Init cannot overwrite a table. Init,
    ''' btnAddTable_Click and lstSightTables_SelectedIndexChanged set it True and back to False
    ''' around their bulk updates.
    ''' </summary>
    Public loading As Boolean = True
    ''' <summary>
    ''' The table being edited. It is replaced on list selection and when a table is added.
    ''' setFromForm writes into this object, so it must point at the table the controls currently
    ''' show.
    ''' </summary>
    Public curSightTable As New AJEBsightTable

    ''' <summary>
    ''' Folder of the hover illustrations, fixed when the form is constructed. The MouseMove
    ''' handlers append a file name to it and load that picture into Picture1.
    ''' </summary>
    Dim ImagePath As String = zdat.filePaths.commonFolder & "Visualisation/Images/"

    ''' <summary>
    ''' Drawing coordinates of point A. btnPickPointA_Click sets them and clearSightTable resets
    ''' them to 0. They are public, unlike the chainages, which are kept in text boxes.
    ''' </summary>
    Public StartPointX As Double
    Public StartPointY As Double


    Private Sub Label12_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Label3_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub GroupBox2_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub btnDisplayResults_Click(sender As System.Object, e As System.EventArgs) Handles btnDisplayResults.Click

    End Sub

    ''' <summary>
    ''' Asks the user to click a point and returns its station on the alignment whose name matches
    ''' AlignmentName, ignoring case. A cancelled prompt leaves through Exit Function, and a name
    ''' with no match, or any exception, also ends without assigning a value, so the caller gets 0.
    ''' The pick buttons therefore put 0 in their text box in those cases.
    ''' </summary>
    Private Function returnChainage(ByVal AlignmentName As String) As Double

        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor


        ' Declared outside the inner Try. If locking or the transaction fails, they stay 0 and the
        ' station is then computed for the drawing origin instead of the clicked point.
        Dim ePt3dStartX As Double
        Dim ePt3dStartY As Double

        Try

            Dim Station As Double
            Dim Offset As Double
            Dim MCL_X As Double

            Dim ppr2 As Autodesk.AutoCAD.EditorInput.PromptPointResult
            Dim ppo2 As New Autodesk.AutoCAD.EditorInput.PromptPointOptions("Select chainage:")

            ppr2 = ed.GetPoint(ppo2)
            If ppr2.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Exit Function

            ' The point is read from the prompt result, so these coordinates are in the current
            ' user coordinate system as the editor returns them.
            Dim pt3dStart As Autodesk.AutoCAD.Geometry.Point3d = ppr2.Value

            Try

                Using tr1 As Autodesk.AutoCAD.ApplicationServices.DocumentLock = acDoc.LockDocument

                    Using acTrans As Autodesk.AutoCAD.DatabaseServices.Transaction = acCurDb.TransactionManager.StartTransaction()

                        'Get point position
                        ePt3dStartX = pt3dStart.X
                        ePt3dStartY = pt3dStart.Y


                        acTrans.Commit()
                    End Using

                End Using

            Catch ex As Exception

            End Try

            ' myalign is indexed from 1 to count. Only the first alignment whose upper-cased name
            ' matches is used, because of Exit For.
            For ii As Integer = 1 To myalign.count

                If (myalign.name(ii).ToUpper = AlignmentName.ToUpper) Then

                    ' stationOffset fills Station, Offset and MCL_X through its ByRef arguments;
                    ' only Station is used here.
                    myalign.stationOffset(ii, ePt3dStartX, ePt3dStartY, Station, Offset, MCL_X)

                    ' FormatNumber rounds to two decimals and returns a string, which is converted
                    ' back to Double on assignment. For example, a station of 123.456 becomes
                    ' "123.46" and then 123.46.
                    returnChainage = FormatNumber(Station, 2)

                    Exit For
                End If

            Next ii


        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Stores the clicked point as point A and marks the label. Cancelling the prompt keeps the
    ''' previous point and label.
    ''' </summary>
    Private Sub btnPickPointA_Click(sender As System.Object, e As System.EventArgs) Handles btnPickPointA.Click

        Try


            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

            Dim ppr2 As Autodesk.AutoCAD.EditorInput.PromptPointResult
            Dim ppo2 As New Autodesk.AutoCAD.EditorInput.PromptPointOptions("Select intersection check start point:")

            ppr2 = ed.GetPoint(ppo2)
            If ppr2.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Exit Sub

            Dim pt3dStart As Autodesk.AutoCAD.Geometry.Point3d = ppr2.Value

            Try

                Using tr1 As Autodesk.AutoCAD.ApplicationServices.DocumentLock = acDoc.LockDocument

                    Using acTrans As Autodesk.AutoCAD.DatabaseServices.Transaction = acCurDb.TransactionManager.StartTransaction()

                        ''Get point position
                        StartPointX = pt3dStart.X
                        StartPointY = pt3dStart.Y
                        lblStartPointSelected.Text = "Point specified."

                        acTrans.Commit()

                        ' Runs after the commit and only when not loading, so the new StartPointX
                        ' and StartPointY reach curSightTable at once. The point has no text box
                        ' whose TextChanged handler could do it.
                        If loading = False Then curSightTable.setFromForm(Me)

                    End Using

                End Using

            Catch ex As Exception

            End Try


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The returned chainage goes into the text box, and its TextChanged handler validates it and
    ''' saves it to curSightTable. The main-road combo is used for all three pick buttons, including
    ''' points B and C.
    ''' </summary>
    Private Sub btnPickIntersection_Click(sender As System.Object, e As System.EventArgs) Handles btnPickIntersection.Click
        Try

            txtIntersectionChainage.Text = returnChainage(cboMainRoadAlignmentList.Text)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPickPointB_Click(sender As System.Object, e As System.EventArgs) Handles btnPickPointB.Click
        Try
            txtPointBChainage.Text = returnChainage(cboMainRoadAlignmentList.Text)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnPickPointC_Click(sender As System.Object, e As System.EventArgs) Handles btnPickPointC.Click
        Try

            txtPointCChainage.Text = returnChainage(cboMainRoadAlignmentList.Text)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the form before it is shown. It sets the base picture, both alignment combos, the
    ''' sight-criteria combos and the table list, then selects the first table. loading stays True
    ''' throughout, so none of this is written back into a table.
    ''' </summary>
    Sub Init()

        loading = True

        'Load base image
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - BASE.png")


        cboSideRoadAlignmentList.Items.Clear()
        cboMainRoadAlignmentList.Items.Clear()

        ' Both combos are filled from the same alignment list with the same False argument, so the
        ' side road and main road offer identical choices.
        BELVETECUtilities.PopulateAlignmentListCombo(cboSideRoadAlignmentList, False)
        BELVETECUtilities.PopulateAlignmentListCombo(cboMainRoadAlignmentList, False)

        'Populate Sight Criteria Combos
        Try

            Dim Path As String
            ' Every file in this folder becomes a sight-criteria style. If the folder is missing,
            ' GetFiles throws, the Catch swallows it, and both criteria combos stay empty.
            Path = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"

            Dim thisDir As New DirectoryInfo(Path)
            Dim x(), f As FileInfo
            x = thisDir.GetFiles

            Dim xItem As Integer

            xItem = 0

            cboPointBSightCriteria.Items.Clear()
            cboPointCSightCriteria.Items.Clear()

            For Each f In x
                ' Names of four characters or fewer are skipped, so that removing the last four
                ' characters never gives an empty or negative-length string. For example,
                ' "Urban.abc" is listed as "Urban".
                If f.Name.Length > 4 Then
                    cboPointBSightCriteria.Items.Add(f.Name.ToString.Substring(0, f.Name.ToString.Length - 4))
                    cboPointCSightCriteria.Items.Add(f.Name.ToString.Substring(0, f.Name.ToString.Length - 4))

                    ' xItem turns 1 after the first accepted file, so both combos default to the
                    ' first style found in the order GetFiles returns.
                    If xItem = 0 Then cboPointBSightCriteria.Text = f.Name.ToString.Substring(0, f.Name.ToString.Length - 4)
                    If xItem = 0 Then cboPointCSightCriteria.Text = f.Name.ToString.Substring(0, f.Name.ToString.Length - 4)
                    xItem = 1
                End If

            Next f

        Catch ex As Exception

        End Try

        ' Selecting index 0 raises lstSightTables_SelectedIndexChanged, which loads that table
        ' into the controls. With an empty list, setting it throws and the Catch ignores it;
        ' refreshSightTableList has then already cleared and disabled the table fields.
        refreshSightTableList()

        Try
            lstSightTables.SelectedIndex = 0
        Catch ex As Exception

        End Try


        loading = False

    End Sub

    ''' <summary>
    ''' Copies the controls into the current table once more before saving every table, so an edit
    ''' without a handler of its own, such as a change to point A, is not lost on close.
    ''' </summary>
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click

        curSightTable.setFromForm(Me)
        AJEBsightTableManager.write()

        Me.Close()

    End Sub

    Private Sub AJEBfrmVisIntersectionCheck_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' 572 is a design-time height that is scaled for the screen DPI before the layout is used.
        lstSightTables.Height = AJEBDPIScaling.ScaleValue(572)
        AJEBDPIScaling.RescaleButtonImages(Me)
        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Private Sub cboMainRoadAlignmentList_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cboMainRoadAlignmentList.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Main Road Alignment.png")
    End Sub

    ''' <summary>
    ''' Alignment choices are saved at once. The chainages already in the text boxes are not
    ''' recalculated for the new alignment.
    ''' </summary>
    Private Sub cboMainRoadAlignmentList_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboMainRoadAlignmentList.SelectedIndexChanged

        If loading = False Then curSightTable.setFromForm(Me)
    End Sub

    ''' <summary>
    ''' Finds the point where the two named alignments cross and returns its station measured along
    ''' Alignment2. Names must match exactly, including case. If a name occurs twice, the later
    ''' index wins; if a name is not found, its index stays 0. Any exception returns 0.
    ''' </summary>
    Private Function returnIntersectionChainage(ByVal Alignment1 As String, ByVal Alignment2 As String) As Double

        Dim MainRoadAlignment As Integer
        Dim SideRoadAlignment As Integer
        Dim ISD As Double = 0
        Dim distance As Double
        ' Index 0 and 1 hold the X and Y of the crossing point, which intersectAlignments fills.
        Dim xyz(1) As Double

        Try

            Dim nn As Integer


            ' Get intersection between alignments
            For nn = 1 To myalign.count
                If myalign.name(nn) = Alignment1 Then MainRoadAlignment = nn
                If myalign.name(nn) = Alignment2 Then SideRoadAlignment = nn
            Next nn

            myalign.intersectAlignments(MainRoadAlignment, SideRoadAlignment, xyz)

            Dim pX As Double
            Dim pY As Double

            pX = xyz(0)
            pY = xyz(1)
            ' The same variable receives both the offset and the last output, so only ISD, the
            ' station, is meaningful afterwards.
            myalign.stationOffset(SideRoadAlignment, pX, pY, ISD, distance, distance)


        Catch ex As Exception

        End Try

        Return ISD

    End Function

    ''' <summary>
    ''' When checked, points B and C are not placed by chainage, so their chainage boxes, labels and
    ''' pick buttons are hidden. When unchecked, they are shown again. clearSightTable checks the
    ''' box, so a cleared or new table starts with them hidden.
    ''' </summary>
    Private Sub chkUseCriteriaDistance_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseCriteriaDistance.CheckedChanged

        If chkUseCriteriaDistance.Checked = True Then

            txtPointBChainage.Visible = False
            btnPickPointB.Visible = False
            txtPointCChainage.Visible = False
            btnPickPointC.Visible = False
            lblPtBChainage.Visible = False
            lblPtCChainage.Visible = False

        Else

            txtPointBChainage.Visible = True
            btnPickPointB.Visible = True
            txtPointCChainage.Visible = True
            btnPickPointC.Visible = True
            lblPtBChainage.Visible = True
            lblPtCChainage.Visible = True

        End If


        If loading = False Then curSightTable.setFromForm(Me)
    End Sub

    ''' <summary>
    ''' Opens the style editor for the style currently named in the point B criteria combo and waits
    ''' until it closes. The combo list is not reloaded afterwards.
    ''' </summary>
    Private Sub btnEditStyle1_Click(sender As System.Object, e As System.EventArgs) Handles btnEditStyle1.Click

        Dim frmStyle As New AJEBfrmVisSightStyle
        frmStyle.Init(cboPointBSightCriteria.Text)
        Application.ShowModalDialog(frmStyle)

    End Sub

    Private Sub btnEditStyle2_Click(sender As System.Object, e As System.EventArgs) Handles btnEditStyle2.Click

        Dim frmStyle As New AJEBfrmVisSightStyle
        frmStyle.Init(cboPointCSightCriteria.Text)
        Application.ShowModalDialog(frmStyle)

    End Sub

    Private Sub txtIntersectionChainage_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtIntersectionChainage.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Main Road Intersection.png")
    End Sub

    Private Sub txtIntersectionChainage_TextChanged(sender As Object, e As System.EventArgs) Handles txtIntersectionChainage.TextChanged

        If loading = False Then

            ' Non-numeric text, including an empty box, is replaced by 0. Setting Text raises this
            ' handler again with "0", which saves it. The outer call then saves a second time. For
            ' example, typing "abc" ends as "0" with setFromForm called twice.
            If Not IsNumeric(txtIntersectionChainage.Text) Then txtIntersectionChainage.Text = 0


            curSightTable.setFromForm(Me)

        End If

    End Sub


    Private Sub txtCheckInterval_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtCheckInterval.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - ChainageIncrement.png")
    End Sub

    Private Sub txtCheckInterval_TextChanged(sender As Object, e As System.EventArgs) Handles txtCheckInterval.TextChanged

        If loading = False Then

            ' Same pattern as the chainage boxes, except that the fallback is 2, matching the
            ' default interval set in clearSightTable.
            If Not IsNumeric(txtCheckInterval.Text) Then txtCheckInterval.Text = 2


            curSightTable.setFromForm(Me)

        End If

    End Sub

    Private Sub cboSideRoadAlignmentList_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cboSideRoadAlignmentList.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Side Road Alignment.png")
    End Sub

    Private Sub cboSideRoadAlignmentList_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboSideRoadAlignmentList.SelectedIndexChanged

        If loading = False Then curSightTable.setFromForm(Me)

    End Sub

    Private Sub txtEyeChainage_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtEyeChainage.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Side Road Chainage.png")
    End Sub

    Private Sub txtEyeChainage_TextChanged(sender As Object, e As System.EventArgs) Handles txtEyeChainage.TextChanged

    End Sub


    ''' <summary>
    ''' The picture changes only while the point B box is enabled; otherwise the previous picture
    ''' stays.
    ''' </summary>
    Private Sub txtPointBChainage_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtPointBChainage.MouseMove
        If txtPointBChainage.Enabled = True Then Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Start Target Chainage.png")
    End Sub

    Private Sub txtPointBChainage_TextChanged(sender As Object, e As System.EventArgs) Handles txtPointBChainage.TextChanged

        If loading = False Then

            If Not IsNumeric(txtPointBChainage.Text) Then txtPointBChainage.Text = 0


            curSightTable.setFromForm(Me)

        End If
    End Sub

    ''' <summary>
    ''' The picture follows the method chosen with chkUseCriteriaDistance, so the same combo is
    ''' explained differently for the distance and chainage methods.
    ''' </summary>
    Private Sub cboPointBSightCriteria_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cboPointBSightCriteria.MouseMove
        If chkUseCriteriaDistance.Checked = True Then
            Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Start Target ISD - Criteria Style.png")
        Else
            Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Start Target Chainage - Criteria Style.png")
        End If
    End Sub

    Private Sub cboPointBSightCriteria_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboPointBSightCriteria.SelectedIndexChanged
        If loading = False Then curSightTable.setFromForm(Me)
    End Sub


    Private Sub txtPointCChainage_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtPointCChainage.MouseMove
        If txtPointBChainage.Enabled = True Then Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - End Target Chainage.png")
    End Sub

    Private Sub txtPointCChainage_TextChanged(sender As Object, e As System.EventArgs) Handles txtPointCChainage.TextChanged

        If loading = False Then

            If Not IsNumeric(txtPointCChainage.Text) Then txtPointCChainage.Text = 0


            curSightTable.setFromForm(Me)

        End If
    End Sub

    Private Sub cboPointCSightCriteria_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cboPointCSightCriteria.MouseMove

        If chkUseCriteriaDistance.Checked = True Then
            Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - End Target ISD - Criteria Style.png")
        Else
            Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - End Target Chainage - Criteria Style.png")
        End If

    End Sub

    Private Sub cboPointCSightCriteria_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboPointCSightCriteria.SelectedIndexChanged

        If loading = False Then curSightTable.setFromForm(Me)

    End Sub

    Private Sub chkUseCriteriaDistance_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chkUseCriteriaDistance.MouseMove
        If chkUseCriteriaDistance.Checked = True Then
            Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - By Distance Method - Criteria.png")
        Else
            Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - By Chainage Method - Criteria.png")
        End If
    End Sub

    Private Sub AJEBfrmVisIntersectionCheck_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - BASE.png")
    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - BASE.png")
    End Sub

    Private Sub GroupBox2_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox2.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - BASE.png")
    End Sub

    Private Sub GroupBox3_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub GroupBox3_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox3.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - BASE.png")
    End Sub

    Private Sub GroupBox4_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub GroupBox4_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox4.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - BASE.png")
    End Sub


    Private Sub lblStartPointSelected_Click(sender As System.Object, e As System.EventArgs) Handles lblStartPointSelected.Click

    End Sub

    Private Sub Picture1_Click(sender As System.Object, e As System.EventArgs) Handles Picture1.Click

    End Sub

    ''' <summary>
    ''' After the quick-code setup closes, the standard urban codes are reloaded so that the edited
    ''' codes take effect.
    ''' </summary>
    Private Sub btnQuickCodes_Click(sender As System.Object, e As System.EventArgs) Handles btnQuickCodes.Click

        Dim frmQuickCodes As New AJEBfmVisQuickCodeSetup

        frmQuickCodes.Init()
        Application.ShowModalDialog(frmQuickCodes)
        BELVETECVisualisation.LoadStandardUrbanCodes()
    End Sub

    Private Sub btnSetEyePosition_Click(sender As System.Object, e As System.EventArgs) Handles btnPointBPosition.Click
        ' Edits the point B position object held inside curSightTable directly, so the result
        ' needs no setFromForm. Point C passes the same flags, while point A passes False as the
        ' third one.
        curSightTable.pointBPosition.showDialog(True, True, True, False, True)
    End Sub

    Private Sub lblStartPointSelected_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lblStartPointSelected.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Side Road Chainage.png")
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnPointCPosition.Click
        curSightTable.pointCPosition.showDialog(True, True, True, False, True)
    End Sub

    Private Sub btnSetEyePosition_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnPointBPosition.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - Start Target ISD - Criteria Style.png")
    End Sub

    Private Sub Button1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnPointCPosition.MouseMove
        Picture1.Image = Image.FromFile(ImagePath & "Sight Distance Drawing - End Target ISD - Criteria Style.png")
    End Sub

    ''' <summary>
    ''' Rebuilds the list from all managed tables, keeping only those flagged isIntersectionCheck.
    ''' It does not select an item itself. With no such table, the settings group is disabled and
    ''' the fields are reset.
    ''' </summary>
    Private Sub refreshSightTableList()

        Dim sightTable As AJEBsightTable

        lstSightTables.Items.Clear()

        For Each sightTable In AJEBsightTableManager.sightTables
            If sightTable.isIntersectionCheck = True Then lstSightTables.Items.Add(sightTable.name)
        Next

        If lstSightTables.Items.Count = 0 Then
            grpSightTable.Enabled = False
            Call clearSightTable()
        End If
    End Sub

    ''' <summary>
    ''' loading is raised first so that clearSightTable and the name assignment below do not run
    ''' setFromForm against the previously selected table. The cleared field values reach the new
    ''' table only on a later setFromForm.
    ''' </summary>
    Private Sub btnAddTable_Click(sender As System.Object, e As System.EventArgs) Handles btnAddTable.Click

        loading = True

        clearSightTable()
        curSightTable = New AJEBsightTable
        curSightTable.isIntersectionCheck = True
        AJEBsightTableManager.sightTables.Add(curSightTable)

        grpSightTable.Enabled = True
        ' The guid lets the manager exclude the new table itself when checking the name for
        ' uniqueness among the other tables.
        curSightTable.name = AJEBsightTableManager.setUniqueNameSightTable("Unnamed Intersection Sight Table", curSightTable.guid)
        txtSightTableName.Text = curSightTable.name

        ' The new table appears in the list but is not selected, so the list selection can still
        ' point at another table while the fields show the new one.
        refreshSightTableList()
        loading = False

    End Sub

    ''' <summary>
    ''' Deletes the selected table after a Yes/No confirmation. With nothing selected, SelectedItem
    ''' is Nothing, the ToString call throws, and the outer Catch ends the handler without asking.
    ''' </summary>
    Private Sub btnDeleteTable_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteTable.Click

        Try

            Dim result As Integer = MessageBox.Show("Are you sure you want to delete " & lstSightTables.SelectedItem.ToString & "?", "Delete Sight Table", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                Dim sightTable As AJEBsightTable

                ' Lookup is by display name. The unique names given in btnAddTable_Click and
                ' txtSightTableName_TextChanged keep this lookup unambiguous.
                sightTable = AJEBsightTableManager.returnSightTable(lstSightTables.SelectedItem.ToString)
                AJEBsightTableManager.sightTables.Remove(sightTable)
                refreshSightTableList()
                Try
                    ' Reselecting the first item loads it into the controls. Setting index 0 on an
                    ' empty list throws; the inner Catch ignores it, and refreshSightTableList has
                    ' already cleared the fields in that case.
                    lstSightTables.SelectedIndex = 0
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty name is ignored, and the table keeps its last name. Otherwise the text is made
    ''' unique among the other tables, and writing it back raises this handler once more with a name
    ''' that is already unique.
    ''' </summary>
    Private Sub txtSightTableName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSightTableName.TextChanged

        If loading = False Then
            If txtSightTableName.Text <> "" Then
                txtSightTableName.Text = AJEBsightTableManager.setUniqueNameSightTable(txtSightTableName.Text, curSightTable.guid)
                curSightTable.setFromForm(Me)
                refreshSightTableList()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected table into the controls. loading is held True while setToForm fills them,
    ''' so their change handlers do not write back into the table during the load.
    ''' </summary>
    Private Sub lstSightTables_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSightTables.SelectedIndexChanged


        loading = True

        Try
            ' No selection makes SelectedItem Nothing and throws here. The Catch then lowers
            ' loading, and curSightTable keeps the previous table.
            curSightTable = AJEBsightTableManager.returnSightTable(lstSightTables.SelectedItem.ToString)
            curSightTable.setToForm(Me)
            If Not curSightTable Is Nothing Then grpSightTable.Enabled = True
        Catch ex As Exception
            loading = False
        End Try

        loading = False

    End Sub

    Private Sub btnPtAPosition_Click(sender As System.Object, e As System.EventArgs) Handles btnPtAPosition.Click
        ' Point A passes False as the third flag, where points B and C pass True.
        curSightTable.pointAPosition.showDialog(True, True, False, False, True)
    End Sub

    Private Sub AJEBfrmVisIntersectionCheck_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/SightDistance/SightDistance.htm")
    End Sub

    ''' <summary>
    ''' Resets the table fields to their defaults: chainages 0, check interval 2, the
    ''' criteria-distance method, and point A at 0,0. These values match the fallbacks the
    ''' TextChanged handlers use for non-numeric input. Outside loading, each assignment raises its
    ''' change handler, which saves the value into curSightTable.
    ''' </summary>
    Public Sub clearSightTable()

        'Intersection Chainage
        txtIntersectionChainage.Text = 0

        'Sight Table Check Interval
        txtCheckInterval.Text = 2
        ' Setting True raises CheckedChanged only if the box was unchecked, and that hides the
        ' point B and C chainage controls.
        chkUseCriteriaDistance.Checked = True


        'Start of View B
        StartPointX = 0
        StartPointY = 0
        lblStartPointSelected.Text = "No point specified"

        'Point B (Start of View Point from start Eye Position)
        txtPointBChainage.Text = 0

        'Point C (End point just beyond the intersection)
        txtPointCChainage.Text = 0

    End Sub

End Class
