' Provides a dialog for editing one COGO point in place: the caller passes the point object, and
' the form changes it directly while holding a clone for reverting. On load the form takes that
' clone, lists the properties of the point's style and shows style, block and format details.
' Editing happens through a property grid bound to the selected property. Update pushes the
' changes back to the point, the drawing, Civil 3D, point groups and survey strings, and saves
' cogoPoints.dat. Cancelling on close or pressing Button1 restores the clone. The initial* fields
' hold the baseline that updatePoint compares against and are refreshed after each full update.
Imports System.ComponentModel
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports TermReplacer
Imports ardLibraries
Imports modelViewerSuite.BELVETECCogoPointTypes

Public Class AJEBfrmCogoPointEdit

    ''' <summary>
    ''' Clone of curPoint taken in Load before any edit; the revert paths clone it again, so it
    ''' stays usable after a revert.
    ''' </summary>
    Public backupPoint As BELVETECCogoPoint
    Public curPoint As BELVETECCogoPoint
    ''' <summary>
    ''' Property currently bound to PropertyGrid1; replaced on selection, on add and on revert.
    ''' </summary>
    Public curPointProperty As BELVETECCogoPointTypes.pointProperty

    ''' <summary>
    ''' Baseline values captured by updatePointDetails; updatePoint compares the point's current
    ''' code, scale and rotation against them to decide what to reapply.
    ''' </summary>
    Public initialCode As String
    Public initialScale As Double
    Public initialDrawingScale As Double
    Public initialRotation As Double
    Public initialUserScale As Double

    ''' <summary>
    ''' When True, the Closing handler skips the cancel prompt; it is set only by btnClose, and only
    ''' after Update was pressed.
    ''' </summary>
    Public userClosed As Boolean = False
    Public userAppliedChanges As Boolean = False
    ''' <summary>
    ''' Raised while controls are filled programmatically so the CheckedChanged handlers don't write
    ''' the initial checkbox states back into the point.
    ''' </summary>
    Public loading As Boolean = False

    ''' <summary>
    ''' The point is kept by reference, so every edit made by this form acts on the caller's object.
    ''' </summary>
    Public Sub New(ByRef curPoint As BELVETECCogoPoint)
        InitializeComponent()
        loading = True
        Me.curPoint = curPoint
        updatePointDetails()
        loading = False
    End Sub

    ''' <summary>
    ''' Records the baseline; initialScale comes from the "User Scale" property, where a blank value
    ''' or 0 both give 1, and stays 1 when the property is absent.
    ''' </summary>
    Private Sub updatePointDetails()
        Try
            initialScale = 1
            Dim scaleProperty As BELVETECCogoPointTypes.pointProperty = Nothing
            If curPoint.doesPropertyExists("User Scale", scaleProperty) Then
                ' The precision is set before reading, so the value is taken at four decimal
                ' places.
                scaleProperty.precision = ".0001"
                ' Any failure here, such as a non-numeric value in CDbl, is swallowed and leaves
                ' the fields as far as they were set.
                If scaleProperty.value = "" Then initialScale = 1 Else initialScale = CDbl(scaleProperty.value)
                If initialScale = 0 Then initialScale = 1
            End If
            initialCode = curPoint.pointDetails.code
            initialDrawingScale = curPoint.scale
            initialRotation = curPoint.rotation

        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If Me.userAppliedChanges = False Then userClosed = False Else userClosed = True
        Me.Close()
    End Sub

    Private Sub AJEBfrmCogoPointEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstPropertyList.Height = AJEBDPIScaling.ScaleValue(302)
        AJEBDPIScaling.RescaleButtonImages(Me)
        'set loading property to true to disable automatic updating of the point
        Me.loading = True
        ' Taken while loading is True, before anything else has touched the point, so a revert
        ' returns to the state when the dialog opened.
        Me.backupPoint = Me.curPoint.clone
        BELVETECCogoPointUtilities.setupCoreProperties()
        ' Writes the point set to cogoPoints.dat in the data folder once before editing begins.
        BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        lstPropertyList.Items.Clear()
        For Each pointProperty In Me.curPoint.style.propertyList
            Me.lstPropertyList.Items.Add(pointProperty.propertyName)
        Next
        refreshTempPropertyList()

        Try
            ' Selecting index 0 fires SelectedIndexChanged, which binds the first property to the
            ' grid; an empty list throws and is ignored.
            Me.lstPropertyList.SelectedIndex = 0
        Catch ex As Exception
        End Try

        'set dynamic ui
        Me.chkIsDynamic.Checked = Me.curPoint.useDynamicPosition
        Me.chkCalcSecondElevation.Checked = Me.curPoint.useDynamicPositionSecondElevation

        Dim blockname As String
        blockname = Path.GetFileName(Me.curPoint.style.blockFileName)
        If Me.curPoint.codeFormat IsNot Nothing Then
            Me.lblInfo.Text = "Style: '" & Me.curPoint.style.styleName & "' - Block: '" & blockname & "' - Format: '" & Me.curPoint.codeFormat.name & "'"

        Else
            Me.lblInfo.Text = "Style: '" & Me.curPoint.style.styleName & "' - Block: '" & blockname & "'"
        End If
        belvetecTrans.evaluateForm(Me, True)

        Me.loading = False

    End Sub

    ''' <summary>
    ''' Mirrors the style's property names into tempPropertyList; it is called after every add or
    ''' delete so it stays in step with the list box.
    ''' </summary>
    Private Sub refreshTempPropertyList()
        tempPropertyList.Clear()
        For Each curPointProperty In Me.curPoint.style.propertyList
            tempPropertyList.Add(curPointProperty.propertyName)
        Next
    End Sub

    Private Sub updatePropertyList()
        Me.lstPropertyList.Items.Clear()
        For Each curPointProperty In Me.curPoint.style.propertyList
            Me.lstPropertyList.Items.Add(curPointProperty.propertyName)
        Next
    End Sub

    Private Sub lstPropertyList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPropertyList.SelectedIndexChanged
        Try
            ' Looks the property up by its displayed name. Scale and Rotation are refused, and the
            ' grid then keeps showing the previous property.
            Me.curPointProperty = Me.curPoint.style.returnProperty(Me.lstPropertyList.SelectedItem.ToString)
            If Me.curPointProperty IsNot Nothing Then
                Dim cannotEdit As Boolean = False
                If Me.curPointProperty.propertyName = "Scale" Or Me.curPointProperty.propertyName = "Rotation" Then cannotEdit = True
                If cannotEdit = True Then
                    MsgBox("This property cannot be edited. Use CAD commands to edit scale and rotation of the block.")
                Else
                    'update property grid
                    Me.PropertyGrid1.SelectedObject = Me.curPointProperty
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies edits in this order: core properties, code-driven values with user-scale handling,
    ''' rotation, positions and attributes. With updateAll, it also syncs Civil 3D, groups and
    ''' strings, saves, and resets the baseline. The revert in Closing passes False to skip that
    ''' last stage.
    ''' </summary>
    Private Sub updatePoint(Optional updateAll As Boolean = True)
        Dim blankUserScale As Boolean = False
        'determine initial scale of point
        Dim initialScaleValue As Double = Me.initialScale / Me.curPoint.scale

        'WRITE CORE PROPERTIES TO CUR POINT
        Me.curPoint.setupCoreFromProperties(Me.chkIsDynamic.Checked)
        If Me.curPoint.codeFormat IsNot Nothing Then
            ' The code-driven block runs only when the point has a code format and its code
            ' differs from the baseline.
            If curPoint.pointDetails.code <> Me.initialCode Then
                'If a scale was entered, apply this value to the user scale attribute and then reset the scale variable to 1
                Dim userScale As Double = -9999
                Dim scaleProperty As BELVETECCogoPointTypes.pointProperty = Nothing
                If Me.curPoint.doesPropertyExists("User Scale", scaleProperty) Then
                    If scaleProperty.value = "" Then blankUserScale = True
                    If blankUserScale = False Then
                        userScale = CDbl(scaleProperty.value)
                        ' A stored user scale of 0 is treated as 1, the same as in
                        ' updatePointDetails.
                        If userScale = 0 Then userScale = 1
                        Me.curPoint.setPropertyValue("User Scale", -9999)
                    End If
                End If

                curPoint.codeString = curPoint.pointDetails.code
                curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)

                If Me.initialScale <> 0 And blankUserScale = False Then
                    If Me.curPoint.doesPropertyExists("User Scale", scaleProperty) Then
                        ' If the marker survived parsing, the code supplied no scale, so both the
                        ' property and the block scale fall back to 1.
                        If CDbl(scaleProperty.value) = -9999 Then
                            scaleProperty.value = 1
                            Me.curPoint.scale = 1
                        End If
                        ' Rescales only when the parsed user scale differs from the remembered
                        ' one. Example: point scale 5 and initialScale 2 give a factor of 2.5; the
                        ' drawing scale is then restored to its baseline.
                        If userScale <> CDbl(scaleProperty.value) Then
                            initialScaleValue = Me.curPoint.scale / Me.initialScale
                            scaleCOGOPoint(Me.curPoint, initialScaleValue)
                            Me.curPoint.scale = Me.initialDrawingScale
                        End If
                    End If
                End If

                'set rotation
                If Me.initialRotation <> Me.curPoint.rotation Then rotateCOGOPoint(curPoint, curPoint.rotation)

            End If
        End If

        'update point positions and attributes
        updatePointPositions()
        ' Non-Civil 3D points are updated as blocks here; Civil 3D points are pushed through
        ' updatePointsToCivil3D below, and only when updateAll is True.
        If Me.curPoint.isCivil3D = False Then
            updateCOGOPointScaleAndPosition(Me.curPoint)
            updatePointAttributes(Me.curPoint)
        End If


        If updateAll = True Then
            If Me.curPoint.isCivil3D = True Then
                ' updatePointsToCivil3D takes a list, so the single point is wrapped in a
                ' one-element list.
                Dim tempList As New List(Of BELVETECCogoPoint)(New BELVETECCogoPoint() {curPoint})
                updatePointsToCivil3D(tempList)
                AJEBC3DCogoPointUtils.updateAllPointGroups()
            End If

            'update survey strings
            Dim updatelist = New List(Of String)
            ' Each point group is refreshed before survey strings are rebuilt and the points are
            ' saved.
            For Each curPointGroup As BELVETECCogoPointGroup In pointGroupList
                curPointGroup.update(Nothing, True)
            Next

            updateSurveyStrings(Nothing, False)
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

            'update scale and rotation to avoid unintential rescaling
            updatePointDetails()
        End If

    End Sub

    Private Sub btnUpdatePoint_Click(sender As Object, e As EventArgs) Handles btnUpdatePoint.Click
        updatePoint()
        ' Marks that changes were applied, which lets btnClose close without the cancel prompt.
        Me.userAppliedChanges = True
    End Sub

    Private Sub btnBasePosition_Click(sender As Object, e As EventArgs) Handles btnBasePosition.Click
        ' For a static point, the horizontal reference is seeded with the point's current XY
        ' before the position dialog opens, so the dialog starts from where the point is.
        If Me.chkIsDynamic.Checked = False Then
            Me.curPoint.dynamicPosition.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY
            Me.curPoint.dynamicPosition.horizontal.pointLocation.X = Me.curPoint.pointDetails.X
            Me.curPoint.dynamicPosition.horizontal.pointLocation.Y = Me.curPoint.pointDetails.Y
        End If
        Me.curPoint.dynamicPosition.showDialog(True, True, False, False, True)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim propertyName As String = InputBox("Please specify a name for the new Property: ", "Property Name")
        ' A cancelled or empty InputBox returns "", and then nothing happens. A name that already
        ' exists in the style is rejected without a message.
        If propertyName <> "" Then
            Dim pointPropertyNameValid As Boolean = True
            For Each pointProperty In Me.curPoint.style.propertyList
                If pointProperty.propertyName = propertyName Then pointPropertyNameValid = False
            Next

            If pointPropertyNameValid = True Then

                'add a new property
                Me.curPointProperty = New BELVETECCogoPointTypes.pointProperty(propertyName, "", ".001", False, 1, "None", "None", "None", "", "", "", "", propertyName)

                'update the property grid and property list
                Me.PropertyGrid1.SelectedObject = Me.curPointProperty
                Me.curPoint.style.propertyList.Add(Me.curPointProperty)
                Me.refreshTempPropertyList()
                updatePropertyList()
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' Core properties are protected by name. If nothing is selected, SelectedItem throws
            ' and the outer Try ends the handler silently.
            If coreProperties.Contains(Me.lstPropertyList.SelectedItem.ToString) Then
                MsgBox("You cannot delete a core property.")
            Else
                Dim response = MessageBox.Show("Are you sure you want to delete " & Me.lstPropertyList.SelectedItem.ToString & "?", "Delete Property", MessageBoxButtons.YesNo)
                If response = vbYes Then
                    Dim pointpropertytodelete = Me.curPoint.style.returnProperty(Me.lstPropertyList.SelectedItem.ToString)
                    ' Removal is from the style's property list, so it affects the style itself.
                    Me.curPoint.style.propertyList.Remove(pointpropertytodelete)
                    Me.refreshTempPropertyList()
                    updatePropertyList()
                    Try
                        Me.lstPropertyList.SelectedIndex = 0
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkIsDynamic_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsDynamic.CheckedChanged
        ' Applies the checkbox straight to the point; the position is recomputed only by a later
        ' updatePoint.
        If Me.loading = False Then
            Me.curPoint.useDynamicPosition = Me.chkIsDynamic.Checked
        End If
    End Sub

    Private Sub btnDeletePoint_Click(sender As Object, e As EventArgs) Handles btnDeletePoint.Click
        Dim response = MessageBox.Show("Are you sure you want to delete this point?", "Delete Point", MessageBoxButtons.YesNo)
        If response = vbYes Then

            ' After deletion, groups and survey strings are refreshed and the point set is saved
            ' before the dialog closes.
            deletePoint(curPoint, True)
            For Each curPointGroup As BELVETECCogoPointGroup In pointGroupList
                curPointGroup.update(Nothing, True)
            Next
            updateSurveyStrings(Nothing, True)
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
            Me.Close()
        End If
    End Sub

    Private Sub btnCalcSecondElevation_Click(sender As Object, e As EventArgs) Handles btnCalcSecondElevation.Click
        Me.curPoint.dynamicPositionSecondElevation.showDialog(False, True, False, False, True)
    End Sub

    Private Sub chkCalcSecondElevation_CheckedChanged(sender As Object, e As EventArgs) Handles chkCalcSecondElevation.CheckedChanged
        If Me.loading = False Then
            Me.curPoint.useDynamicPositionSecondElevation = Me.chkCalcSecondElevation.Checked
        End If
    End Sub

    Private Sub btnChangeStyle_Click(sender As Object, e As EventArgs) Handles btnChangeStyle.Click
        Dim response = MessageBox.Show("Are you sure you want to replace the point style?", "Replace Point Style", MessageBoxButtons.YesNo)
        If response = vbYes Then
            Dim frm As AJEBfrmCogoSelectStyle
            ' A style and a format are passed to preselect in the chooser only when both exist;
            ' otherwise the chooser starts blank.
            If Me.curPoint.codeFormat IsNot Nothing And Me.curPoint.style IsNot Nothing Then
                frm = New AJEBfrmCogoSelectStyle(Me.curPoint.style.styleName, Me.curPoint.codeFormat.name)
            Else
                frm = New AJEBfrmCogoSelectStyle("", "")
            End If
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)
            If frm.cancelled = True Then Exit Sub
            replaceStyle(Me.curPoint, frm.cboPointStyle.Text, frm.cboFormat.Text, True, True, "")
            ' Setting a code that differs from the point's code makes updatePoint take the
            ' code-driven branch, so the new style's format reapplies the code.
            Me.initialCode = "XXXFFF"
            Me.updatePointDetails()
            updatePoint()
            ' After the full update, the baseline code is set to the point's current code before
            ' the form closes.
            Me.initialCode = curPoint.pointDetails.code
            Me.Close()
        End If
    End Sub

    Private Sub AJEBfrmCogoPointEdit_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Closing without an applied Update asks the user. Yes restores the clone and updates only
        ' positions and attributes; No keeps the edits and runs a full update.
        If Me.userClosed = False Then
            Dim response = MessageBox.Show("Are you sure you want to cancel edits to the point?", "Edit Cogo Point", MessageBoxButtons.YesNo)
            If response = vbYes Then
                'revert background point
                Me.curPoint = backupPoint.clone
                updatePoint(False)
                ' Reads the list selection; if nothing is selected this throws outside the Try
                ' below.
                Me.curPointProperty = Me.curPoint.style.returnProperty(Me.lstPropertyList.SelectedItem.ToString)
                Try
                    Me.lstPropertyList.SelectedIndex = 0
                Catch ex As Exception
                End Try
            Else
                updatePoint()
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Reverts to the opening state without closing: restores the clone, runs a full update,
        ' and rebinds the grid to "Point Number" when the style has it.
        Me.curPoint = Me.backupPoint.clone
        updatePoint()
        Me.curPointProperty = Me.curPoint.style.returnProperty(Me.lstPropertyList.SelectedItem.ToString)

        Try
            Me.curPointProperty = Me.curPoint.style.returnProperty("Point Number")
            If Me.curPointProperty IsNot Nothing Then
                Me.PropertyGrid1.SelectedObject = Me.curPointProperty
            End If
            Try
                Me.lstPropertyList.SelectedIndex = 0
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPointAtt_Click(sender As Object, e As EventArgs) Handles btnPointAtt.Click
        ' Opens the attribute editor for this point's GUID, modelessly, so CAD stays usable; it
        ' does nothing unless the attribute database is set up.
        If StringerAttributeManager.IsDatabaseSetup = True Then
            Dim editForm = New frmStringerAttributesObjectEdit(Me.curPoint.GUID)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(editForm)
        End If
    End Sub

    Private Sub btnGoogle_Click(sender As Object, e As EventArgs) Handles btnGoogle.Click
        Try
            ' 1) Load defaults
            Dim defaults As mellavikProjectStylesDefault =
            mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")

            ' Conversion needs a projection category; a missing defaults file or an empty category
            ' both stop here with the same message.
            If defaults Is Nothing Then
                MessageBox.Show("No projection defaults are set. Please configure them in Survey Defaults.", "Google Launch")
                Exit Sub
            End If

            If defaults.DefaultProjectionCategory = "" Then
                MessageBox.Show("No projection defaults are set. Please configure them in Survey Defaults.", "Google Launch")
                Exit Sub
            End If

            ' 2) Convert point XY to WGS84 using defaults
            Dim lon As Double, lat As Double
            Dim x As Double = Me.curPoint.pointDetails.X
            Dim y As Double = Me.curPoint.pointDetails.Y

            ' Converts the point's X and Y with the default projection; on failure nothing is
            ' opened.
            Dim ok As Boolean =
                GeoLauncher.XYtoWgs84(x, y, False, defaults.DefaultProjectionCategory, defaults.DefaultProjectionSystem, lon, lat, Nothing)

            If Not ok Then
                MessageBox.Show("Unable to convert point coordinates to WGS84.", "Google Launch")
                Exit Sub
            End If

            ' 3) Launch Google Maps + StreetView + Earth
            GeoLauncher.OpenGoogleMaps(lon, lat, 19)
            GeoLauncher.OpenStreetView(lon, lat, 0, 0, 80)
            GeoLauncher.OpenGoogleEarth(lon, lat, 1000, 0, 0)

        Catch ex As Exception
            MessageBox.Show("Error launching Google pages: " & ex.Message, "Google Launch")
        End Try
    End Sub

End Class
