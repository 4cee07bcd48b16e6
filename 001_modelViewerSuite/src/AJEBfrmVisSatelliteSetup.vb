' A Windows Forms dialog inside AutoCAD that gathers the settings for draping satellite data,
' either as an image or as an elevation surface, then hands them to the next dialog. On load it
' fills the projection lists from DotSpatial, restores saved choices and loads point data from the
' data folder. The user picks a projection (an ESRI .prj file or a category/system pair), a
' colour, a transparency and, in surface mode, how elevations are shifted. Confirm saves the
' projection choices, opens AJEBfrmVisSatelliteImage or AJEBfrmVisSatelliteSurface modally, and in
' surface mode then builds a surface or cogo points from the returned grid points.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports DotSpatial.Projections
Public Class AJEBfrmVisSatelliteSetup
    ''' <summary>
    ''' Read, never assigned here: it names the created surface and its .sat file, so the caller
    ''' sets it before Confirm.
    ''' </summary>
    Public surfaceName As String
    ''' <summary>
    ''' Set True when the user closes the dialog, when the surface dialog is cancelled or when
    ''' surface creation reports an error; callers check it after the dialog closes.
    ''' </summary>
    Public cancelled As Boolean = False
    Public InserttoCADOnly As Boolean = False

    ''' <summary>
    ''' Top-left start location in drawing coordinates; 0 in either value means no start location is
    ''' used on Confirm.
    ''' </summary>
    Dim topLeftX As Double
    Dim topLeftY As Double
    ''' <summary>
    ''' Compared with "image" to choose the image path; any other value, such as "surface", takes
    ''' the surface path.
    ''' </summary>
    Dim mode As String
    ''' <summary>
    ''' Once set True it stays True for the life of the form.
    ''' </summary>
    Dim useStartPoint As Boolean = False
    Dim refX As Double
    Dim refY As Double
    Dim refZ As Double
    Dim baseSurface As String
    ''' <summary>
    ''' Elevation from the satellite elevation lookup at the picked reference point.
    ''' </summary>
    Dim googleZ As Double
    ''' <summary>
    ''' Added to the satellite elevations by the surface dialog; computed by btnPickPoint_Click or
    ''' set by the elevation option chosen on Confirm.
    ''' </summary>
    Dim elevationShift As Double

    Public Sub New(_topLeftX As Double, _topLeftY As Double, _mode As String, _basesurface As String, Optional insertToCADOnly As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        topLeftX = _topLeftX
        topLeftY = _topLeftY
        mode = _mode
        baseSurface = _basesurface
        InserttoCADOnly = insertToCADOnly

        ' The start location group is enabled only for insert-to-CAD-only use or surface mode.
        If insertToCADOnly = True Or mode = "surface" Then
            grpStartLocation.Enabled = True
        End If

    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Dim sInfo As New ProcessStartInfo()
        sInfo.UseShellExecute = True
        sInfo.FileName = "http://spatialreference.org/ref/"
        Process.Start(sInfo)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        cancelled = True
        Me.Close()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Try

            Dim fPath As String
            ' Opens the browser in the Visualisation\Projections folder under the common folder.
            fPath = zdat.filePaths.commonFolder & "Visualisation\Projections"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = fPath

            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = fPath

            OpenFileDialog1.Filter = "PRJ (*.prj) |*.prj"

            OpenFileDialog1.Title = "Specify Projection File"
            OpenFileDialog1.RestoreDirectory = True
        Catch ex As Exception

        End Try

        ' Call the ShowDialog method to show the dialog box.
        Try
            ' Process input if the user clicked OK.
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                lblFilename.Text = OpenFileDialog1.FileName
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnColour_Click(sender As Object, e As EventArgs) Handles btnColour.Click
        Try
            '     Call the ShowDialog method to show the dialog box.
            '     Process input if the user clicked OK.
            If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                btnColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the category list is filled, so these two names never reach the list.
    ''' </summary>
    Private Sub removeUnwantedProjections()

        cboCategory.Items.Remove("StatePlaneNad1983")
        cboCategory.Items.Remove("StatePlaneNad1983Harn")

    End Sub

    Private Sub AJEBfrmVisSatelliteImageSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Rescales button images to the screen DPI.
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)

        Dim projections As New ProjectedSystems()
        ' The first projected category name becomes the initial selection.
        For I = 0 To projections.Names.Length - 1
            cboCategory.Items.Add(projections.Names(I))
            If I = 0 Then
                cboCategory.Text = projections.Names(I)
            End If
        Next I

        removeUnwantedProjections()

        Try
            ' Restores the last .prj path saved by btnConfirm_Click; an empty value keeps the
            ' label's placeholder prompt.
            Dim optionCode As String = BELVETECVisLocalMVSettings.prjFile
            If optionCode <> "" Then
                lblFilename.Text = optionCode
            End If
        Catch ex As Exception

        End Try

        Try
            Dim optionCode As String = BELVETECVisLocalMVSettings.usePrj
            If optionCode <> "" Then
                ' The saved string is converted implicitly to a Boolean; with no saved value the
                ' .prj option is the default.
                rdoPRJ.Checked = optionCode
            Else
                rdoPRJ.Checked = True
            End If

            optionCode = BELVETECVisLocalMVSettings.projCategory
            If optionCode <> "" Then
                cboCategory.Text = optionCode
            End If

            optionCode = BELVETECVisLocalMVSettings.projSystem
            If optionCode <> "" Then
                cboSystem.Text = optionCode
            End If

        Catch ex As Exception

        End Try

        Try
            Dim optionCode As String

            optionCode = BELVETECVisLocalMVSettings.baseSurface.imagePath
            ' Transparency and colour come from the saved base surface settings; a blank
            ' transparency becomes 0.
            txtTransparency.Text = BELVETECVisLocalMVSettings.baseSurface.transparency

            If txtTransparency.Text = "" Then
                txtTransparency.Text = 0
            End If

            btnColour.BackColor = Color.FromArgb(BELVETECVisLocalMVSettings.baseSurface.colourR, BELVETECVisLocalMVSettings.baseSurface.colourG, BELVETECVisLocalMVSettings.baseSurface.colourB)
        Catch ex As Exception

        End Try

        ' Image mode disables the elevation and cogo point groups; the surface list is only filled
        ' in surface mode.
        If mode = "image" Then
            GroupBox1.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
            GroupBox6.Enabled = False
            chkCreateCogoPoints.Enabled = False

        Else
            GroupBox4.Visible = True


            GroupBox6.Visible = True
            chkCreateCogoPoints.Enabled = True


            BELVETECUtilities.PopulateSurfaceListCombo(cboSurfaces, False)
        End If

        Dim countryOfOrigin As String
        countryOfOrigin = country.returnCOuntry()
        ' For the U.S.A. the units default to feet; this choice is passed on as metres or not to
        ' the elevation lookup and the surface dialog.
        If countryOfOrigin = "U.S.A." Then
            rdoFeet.Checked = True
            rdoMetres.Checked = False
        End If
        Dim ignoreFileNotFound As Boolean = True
        ' The cogo point data (formats, styles, parameters, string sets, code sets, points and
        ' groups) is loaded from the data folder before the code set combo is filled from it.
        BELVETECCogoPointManager.checkDataFolder(ignoreFileNotFound)

        BELVETECPointFileFormatManager.read()

        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()

        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder & "surveyStringsSets.dat")

        BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")

        Dim pointFilePath As String = zdat.filePaths.datafolder & "cogoPoints.dat"

        Dim cogoPointList As List(Of BELVETECCogoPoint) = Nothing

        BELVETECCogoPointManager.readPoints(pointFilePath, cogoPointList, False)

        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)


        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        ' Adds a blank entry after the code sets.
        cboCodeStyleTables.Items.Add("")

        ' These run last, so the default project styles replace the category and system restored
        ' above; category is set first because changing it refills cboSystem.
        cboCategory.Text = mellavikProjectStylesDefault.GetDefaultProjectionCategory()
        cboSystem.Text = mellavikProjectStylesDefault.GetDefaultProjectionSystem()

        belvetecTrans.evaluateForm(Me, True)

    End Sub

    ''' <summary>
    ''' Each elevation option handler acts only when its own button becomes checked and enables only
    ''' the inputs that option uses.
    ''' </summary>
    Private Sub rdoNoShift_CheckedChanged(sender As Object, e As EventArgs) Handles rdoNoShift.CheckedChanged
        If rdoNoShift.Checked Then
            lblSurface.Enabled = False
            cboSurfaces.Enabled = False
            btnPickPoint.Enabled = False
            lblElevation.Enabled = False
            txtElevation.Enabled = False
        End If
    End Sub

    Private Sub rdoReferenceSurface_CheckedChanged(sender As Object, e As EventArgs) Handles rdoReferenceSurface.CheckedChanged
        If rdoReferenceSurface.Checked Then
            lblSurface.Enabled = True
            cboSurfaces.Enabled = True
            btnPickPoint.Enabled = True
            lblElevation.Enabled = False
            txtElevation.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refills the system list for the chosen category and selects its first system; if the
    ''' category lookup throws, the catch leaves cboSystem empty.
    ''' </summary>
    Private Sub cboCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategory.SelectedIndexChanged
        Dim projections As New ProjectedSystems()
        cboSystem.Items.Clear()
        Try
            For I = 0 To projections.GetCategory(cboCategory.Text).Names.Length - 1
                cboSystem.Items.Add(projections.GetCategory(cboCategory.Text).Names(I))
                If I = 0 Then
                    cboSystem.Text = projections.GetCategory(cboCategory.Text).Names(I)
                End If
            Next I
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows either the .prj file group or the category/system list, never both.
    ''' </summary>
    Private Sub rdoPRJ_CheckedChanged(sender As Object, e As EventArgs) Handles rdoPRJ.CheckedChanged
        If rdoPRJ.Checked Then
            grpPRJ.Visible = True
            grpProjectionList.Visible = False
        Else
            grpPRJ.Visible = False
            grpProjectionList.Visible = True
        End If
    End Sub

    Private Sub btnSetStartingLocation_Click(sender As Object, e As EventArgs) Handles btnSetStartingLocation.Click
        ' A Nothing result, such as a cancelled pick, leaves the previous start location
        ' unchanged.
        Dim pt2d As point = LANTERIXApi.onScreenPick.pick2dPoint("Select top left location:")

        If pt2d IsNot Nothing Then
            topLeftX = pt2d.X
            topLeftY = pt2d.Y
            lblStartLocation.Text = topLeftX & "," & topLeftY
        End If

    End Sub

    Private Sub cmdARDHelpSystem_Click(sender As Object, e As EventArgs) Handles cmdARDHelpSystem.Click
        BELVETECUtilities.runFormVideoLink("Satellite Surface")
    End Sub

    ''' <summary>
    ''' Converts projected X,Y into WGS 1984 geographic coordinates, using the .prj file when that
    ''' option is checked, otherwise the chosen category and system.
    ''' </summary>
    Private Sub getLatLng(ByRef Lat As Double, ByRef Lng As Double, X As Double, Y As Double, PrjFile As String)
        'function to get the latitude and longitude

        Dim prjInfo As ProjectionInfo
        Dim projections As New ProjectedSystems()
        Dim Sphere As ProjectionInfo = KnownCoordinateSystems.Geographic.World.WGS1984
        Dim filename As String

        If rdoPRJ.Checked Then
            filename = PrjFile
            prjInfo = ProjectionInfo.Open(filename)
        Else
            prjInfo = projections.GetCategory(cboCategory.Text).GetProjection(cboSystem.Text)
        End If

        Dim vertex() As Double = {X, Y}
        Dim outVertex(0) As Double
        ' ReprojectPoints overwrites the xy array in place, so the result is read back from
        ' vertex: index 0 holds longitude and index 1 latitude; outVertex is the z array.
        Reproject.ReprojectPoints(vertex, outVertex, prjInfo, Sphere, 0, 1)

        Lat = vertex(1)
        Lng = vertex(0)

    End Sub

    Private Sub btnPickPoint_Click(sender As Object, e As EventArgs) Handles btnPickPoint.Click
        Dim hasPRJFile As Boolean = True


        Dim mainFolder As String = zdat.filePaths.commonFolder
        Dim gridShiftFolder As String = mainFolder + "GridShift"

        ' External grid shift files are loaded only when a GridShift folder exists, and missing
        ' grids do not raise exceptions.
        If System.IO.Directory.Exists(gridShiftFolder) Then
            GridShift.InitializeExternalGrids(gridShiftFolder, False)
            GridShift.ThrowGridShiftMissingExceptions = False
        End If

        ' The label still holding its placeholder prompt means no .prj file was chosen; this only
        ' blocks the pick when the .prj option is selected.
        If lblFilename.Text = "Specify ESRI Prj FIle for projection" And rdoPRJ.Checked Then
            hasPRJFile = False
        End If


        If hasPRJFile Then
            Dim acDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim ptOpts As PromptPointOptions = New PromptPointOptions("Select reference point:")
            Dim ptRes As PromptPointResult = ed.GetPoint(ptOpts)

            ' Return if something goes wrong
            If ptRes.Status <> PromptStatus.OK Then
                Exit Sub
            End If

            Dim pt As Point3d = ptRes.Value

            Try
                ' The picked X and Y are stored while the document is locked and a transaction is
                ' open; any exception here is swallowed.
                Using acDoc.LockDocument()
                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                        refX = pt.X
                        refY = pt.Y

                        'Commit the changes
                        acTrans.Commit()
                    End Using
                End Using
            Catch ex As Exception

            End Try

            ' Reference elevation is the chosen surface's elevation at the picked point, run
            ' through returnPreExaggeratedZ.
            refZ = BELVETECVisualisation.returnPreExaggeratedZ(BELVETECUtilities.returnElevation(cboSurfaces.Text, refX, refY))

            Dim calclat As Double
            Dim calcLng As Double
            getLatLng(calclat, calcLng, refX, refY, lblFilename.Text)


            Dim X As New List(Of Double)
            Dim Y As New List(Of Double)
            Dim elevations As New List(Of Double)
            ' The lookup takes parallel latitude and longitude lists and fills elevations in the
            ' same order, so index 0 belongs to the single picked point.
            Y.Add(calclat)
            X.Add(calcLng)
            Try
                Dim googleElv As New AJEBclsSatelliteElevations(zdat.filePaths.commonFolder & "Visualisation\", rdoMetres.Checked)

                googleElv.getElevations(Y, X, elevations)
                googleZ = elevations(0)
                ' The shift lifts satellite elevations onto the surface, e.g. surface 105.2 and
                ' satellite 102.0 give a shift of 3.2; if the lookup fails the previous shift is
                ' kept.
                elevationShift = refZ - googleZ
            Catch ex As Exception

            End Try

        Else
            MsgBox("Please select a projection file for the satellite data.", vbInformation, "Satellite Data")
        End If

    End Sub

    Private Sub rdoSpecifyElevation_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSpecifyElevation.CheckedChanged
        If rdoSpecifyElevation.Checked Then
            lblSurface.Enabled = False
            cboSurfaces.Enabled = False
            btnPickPoint.Enabled = False
            lblElevation.Enabled = True
            txtElevation.Enabled = True
        End If
    End Sub
    Private Sub btnConfirm_Click(sender As Object, e As EventArgs) Handles btnConfirm.Click
        Dim hasPRJFile As Boolean = True

        ' Same placeholder test as in btnPickPoint_Click.
        If lblFilename.Text = "Specify ESRI Prj FIle for projection" And rdoPRJ.Checked Then
            hasPRJFile = False
        End If


        If hasPRJFile Then

            Try
                Try
                    ' Removes the AerialPhoto material from the visualisation before new data is
                    ' made; both catches ignore a missing visualisation or material.
                    BELVETECVisualisation.visform.eyeVisualisation.Materials.Remove("AerialPhoto")
                Catch ex As Exception
                End Try
            Catch ex As Exception

            End Try

            ' The projection choices are saved before the next dialog opens, so the next Load
            ' restores them.
            BELVETECVisLocalMVSettings.prjFile = lblFilename.Text
            BELVETECVisLocalMVSettings.usePrj = rdoPRJ.Checked
            BELVETECVisLocalMVSettings.projCategory = cboCategory.Text
            BELVETECVisLocalMVSettings.projSystem = cboSystem.Text

            If mode = "image" Then
                ' Image mode passes the start location, colour, transparency and projection
                ' straight to the image dialog and closes this form afterwards.
                Dim frmSatelliteImage As New AJEBfrmVisSatelliteImage(lblFilename.Text, topLeftX, topLeftY, txtTransparency.Text, btnColour.BackColor.R, btnColour.BackColor.G, btnColour.BackColor.B, baseSurface, rdoPRJ.Checked, cboCategory.Text, cboSystem.Text)
                frmSatelliteImage.InserttoCADOnly = InserttoCADOnly
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmSatelliteImage)
                Me.Close()
            Else
                Dim surfaceCorner As New ardLibraries.BELVETECGeom.point(0, 0)
                Dim errorOccured As Boolean

                If rdoNoShift.Checked Then
                    ' The three elevation options set the shift in turn; with the reference option
                    ' the shift is the one computed by the last pick, or 0 if there was none.
                    elevationShift = 0
                End If

                If rdoSpecifyElevation.Checked Then
                    ' Implicit conversion: the text must be numeric for the assignment to succeed.
                    elevationShift = txtElevation.Text
                End If

                If rdoReferenceSurface.Checked Then
                    useStartPoint = True
                    ' The reference surface's top-left corner is the default start corner.
                    surfaceCorner = BELVETECUtilities.returnTopLeftSurfaceCood(cboSurfaces.Text)
                End If

                ' A start location with both coordinates non-zero overrides the surface corner,
                ' e.g. topLeftX 0 and topLeftY 5000 leave the corner unchanged; otherwise the
                ' corner stays at (0,0) unless the reference surface option set it.
                If topLeftX <> 0 And topLeftY <> 0 Then
                    useStartPoint = True
                End If

                If topLeftX <> 0 And topLeftY <> 0 Then
                    surfaceCorner = New ardLibraries.BELVETECGeom.point(topLeftX, topLeftY)
                End If
                Dim surfaceData As New AJEBfrmVisSatelliteSurface(lblFilename.Text, zdat.filePaths.commonFolder & "Visualisation\", txtTransparency.Text, btnColour.BackColor.R, btnColour.BackColor.G, btnColour.BackColor.B, elevationShift, surfaceCorner.X, surfaceCorner.Y, useStartPoint, rdoMetres.Checked, rdoPRJ.Checked, cboCategory.Text, cboSystem.Text)


                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(surfaceData)
                ' The grid points returned by the surface dialog become either cogo points or a
                ' surface prefixed "SAT-", not both.
                If surfaceData._cancelled = False Then

                    If chkCreateCogoPoints.Checked Then
                        Dim cogoCodeList As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
                        If cogoCodeList IsNot Nothing Then
                            'don't create the cogo points if no codeset list was found
                            BELVETECCogoPointUtilities.createPointsFromList(txtCode.Text, BELVETECCogoPointStyleManager.returnDefaultPointStyle(), cogoCodeList, surfaceData._gridPoints, "", Nothing)
                        End If
                    Else
                        'create the surface
                        LANTERIXApi.Utilities.CreateLANTERIXSurface("SAT-", surfaceName, surfaceData._gridPoints, True, True, errorOccured, "Standard", Nothing, Nothing, Nothing)

                        'write to file
                        Dim surfaceFolder As String = zdat.filePaths.datafolder & "\SatSurfaces"

                        ' The grid points are also written to SatSurfaces\<surfaceName>.sat under
                        ' the data folder, which is created if absent; write errors are ignored.
                        Try
                            If Directory.Exists(surfaceFolder) Then
                            Else
                                Directory.CreateDirectory(surfaceFolder)
                            End If

                            surfaceFolder = surfaceFolder & "\" & surfaceName & ".sat"
                            BELVETECUtilities.writePointstoFile(surfaceFolder, surfaceData._gridPoints)
                        Catch ex As Exception

                        End Try
                    End If

                    ' errorOccured is passed only to the surface creation call, so on the cogo
                    ' point path it stays False.
                    If errorOccured Then
                        cancelled = True
                    End If
                    ' Toolspaces are refreshed after either result so the new surface or points
                    ' appear.
                    LANTERIXApi.Utilities.updateToolspaces()


                Else
                    cancelled = True
                End If

                ' Surface mode always closes this form after the surface dialog, whether it was
                ' cancelled or not.
                Me.Close()
            End If

        Else
            MsgBox("Please select a projection file for the satellite data.", vbInformation, "Satellite Data")
        End If

    End Sub
End Class
