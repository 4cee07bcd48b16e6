''' <summary>
''' Builds every ribbon tab of the visualisation form from ribbon controls and wires each item with
''' AddHandler, either to a method on the AJEBfrmVisualisation instance or to a shared method on a
''' helper class. InitRibbon lays down the fixed set of tabs once, while CreateDriveTab and
''' CreateSightDistanceTab append one extra tab on demand and make it active, and CloseTab later
''' removes such a tab by its label. The only shared state is ImagePath, from which every icon is
''' loaded with Image.FromFile. Each builder runs its construction inside a Try with an empty Catch
''' and ends by passing the tabs to the rescaling routine and to evaluateRibbonTabs, so new controls
''' are handled by those routines only after they are attached. CloseTab activates whatever tab sits
''' at index 0, which is Home when InitRibbon ran first.
''' </summary>
Public Class BELVETECVisRibbon
    ''' <summary>
    ''' Shared field initialiser: the path is built once, the first time the class is used, by
    ''' appending a relative folder with a trailing slash so file names can be concatenated
    ''' directly. If commonFolder changes after that, ImagePath keeps the old value. A missing icon
    ''' makes Image.FromFile throw FileNotFoundException, and a file that is not a valid image makes
    ''' it throw OutOfMemoryException; GDI+ also keeps each loaded file locked while its Image is
    ''' alive.
    ''' </summary>
    Public Shared ImagePath As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation/Ribbon/"
    ''' <summary>
    ''' Builds the "Sight Distance" tab, appends it to myForm.Ribbon1 and activates it; the Ribbon
    ''' argument is not what receives the tab. Each call creates a new tab, so calling it twice
    ''' without closing the first leaves two tabs with the same label, and CloseTab then removes the
    ''' later one.
    ''' </summary>
    Public Shared Sub CreateSightDistanceTab(ByVal myForm As AJEBfrmVisualisation, ByRef Ribbon As System.Windows.Forms.Ribbon)
        Dim firstItem As Boolean = True
        Dim SightDistanceTab As New Windows.Forms.RibbonTab
        Dim SightDistanceTabPanel As New Windows.Forms.RibbonPanel
        Dim SightTableList As New Windows.Forms.RibbonComboBox
        Dim DisplayVisible As New Windows.Forms.RibbonCheckBox
        Dim DisplayObstructed As New Windows.Forms.RibbonCheckBox
        Dim Reverse As New Windows.Forms.RibbonCheckBox
        Dim IntersectionCheck As New Windows.Forms.RibbonCheckBox
        Dim DataTable As New Windows.Forms.RibbonButton
        Dim SightCriteria As New Windows.Forms.RibbonButton
        Dim Intersection As New Windows.Forms.RibbonButton
        Dim planarSight As New Windows.Forms.RibbonButton
        Dim Report As New Windows.Forms.RibbonButton
        Dim CloseTab As New Windows.Forms.RibbonButton
        Dim CADOutput As Windows.Forms.RibbonButton

        ' Any exception inside this block, such as a missing icon, jumps to the empty Catch, so
        ' the items after the failing line are not configured and the tab is neither added nor
        ' activated; the method still goes on to the rescale and evaluate calls below.
        Try
            ' Hiding the panel's "more" corner button matches every other panel in this class;
            ' none of them attaches a handler to that button.
            SightDistanceTabPanel.ButtonMoreVisible = False

            SightTableList.Text = "Sight Tables: "
            SightTableList.DrawIconsBar = False
            ' Widths are in pixels before scaling; RescaleRibbonTabControls at the end of the
            ' method adjusts the finished tab, so these raw values should not be pre-scaled here.
            SightTableList.LabelWidth = 100
            SightTableList.TextBoxWidth = 200

            ' The list is filled before the TextBoxTextChanged handler is attached on the next
            ' line, so populating it and setting any initial text does not trigger
            ' RefreshSightDistance while the tab is still half built.
            AJEBsightTableManager.populateRibbonSightTableList(SightTableList)

            ' The table list and all four check boxes route to the same RefreshSightDistance
            ' method, so any change in this panel goes through one refresh path that must read the
            ' current state of all these controls.
            AddHandler SightTableList.TextBoxTextChanged, AddressOf myForm.RefreshSightDistance

            DisplayVisible.Text = "Show Visible Lines"
            DisplayVisible.Checked = False
            DisplayVisible.LabelWidth = 150
            AddHandler DisplayVisible.CheckBoxCheckChanged, AddressOf myForm.RefreshSightDistance

            DisplayObstructed.Text = "Show Obstructed Lines"
            DisplayObstructed.Checked = False
            DisplayObstructed.LabelWidth = 150
            AddHandler DisplayObstructed.CheckBoxCheckChanged, AddressOf myForm.RefreshSightDistance

            Reverse.Text = "Reverse Direction"
            Reverse.Checked = False
            Reverse.LabelWidth = 150
            AddHandler Reverse.CheckBoxCheckChanged, AddressOf myForm.RefreshSightDistance
            ' Reverse Direction is added to the panel and wired like the other check boxes but
            ' starts hidden, so setting Visible to True is enough to expose it with its handler
            ' already in place.
            Reverse.Visible = False

            IntersectionCheck.Text = "Intersection Check"
            IntersectionCheck.Checked = False
            IntersectionCheck.LabelWidth = 150
            AddHandler IntersectionCheck.CheckBoxCheckChanged, AddressOf myForm.RefreshSightDistance
            ' Same as Reverse: hidden but wired and added, and it is separate from the
            ' Intersection Check button below, which calls myForm.IntersectionCheck.
            IntersectionCheck.Visible = False

            DataTable.Text = "Manage Tables"
            ' The first Image.FromFile call in this method; if it throws, every button from here
            ' to the end of the Try stays without its handler and the tab is never added to the
            ' ribbon.
            DataTable.Image = Drawing.Image.FromFile(ImagePath & "SetupSpeedTable.png")
            AddHandler DataTable.Click, AddressOf myForm.SightTable

            SightCriteria.Text = "Sight Criteria"
            SightCriteria.Image = Drawing.Image.FromFile(ImagePath & "StyleEditorSightDistance32x32.png")
            AddHandler SightCriteria.Click, AddressOf myForm.SightStyle

            Intersection.Text = "Intersection Check"
            Intersection.Image = Drawing.Image.FromFile(ImagePath & "SightDistanceIntersection32x32.png")
            AddHandler Intersection.Click, AddressOf myForm.IntersectionCheck

            planarSight.Text = "Planar Check"
            planarSight.Image = Drawing.Image.FromFile(ImagePath & "SightDistancePlanar.png")
            AddHandler planarSight.Click, AddressOf myForm.planarSightCheck

            Report.Text = "Report"
            Report.Image = Drawing.Image.FromFile(ImagePath & "SpeedReport.png")
            AddHandler Report.Click, AddressOf myForm.SightDistanceReport

            CloseTab.Text = "Close"
            CloseTab.Image = Drawing.Image.FromFile(ImagePath & "Close32x32.png")
            AddHandler CloseTab.Click, AddressOf myForm.CloseSightDistanceTab

            ' CADOutput is declared without New and created here; the same myForm.CADOutput
            ' handler is also bound to the CAD Output buttons on the Line Marking and Outputs
            ' tabs, so changes to that handler affect all three.
            CADOutput = New Windows.Forms.RibbonButton
            CADOutput.Text = "CAD Output"

            CADOutput.Image = Drawing.Image.FromFile(ImagePath & "OutputToCAD.png")
            CADOutput.ToolTip = "Output line-marking, sight distance, and blocks into CAD."
            AddHandler CADOutput.Click, AddressOf myForm.CADOutput


            SightDistanceTabPanel.Text = "Sight Distance"

            SightDistanceTab.Text = "Sight Distance"
            ' Items appear in the panel in the order they are added, so this sequence sets the
            ' layout: the table list and check boxes first, then the buttons, with Close last.
            SightDistanceTabPanel.Items.Add(SightTableList)
            SightDistanceTabPanel.Items.Add(DisplayVisible)
            SightDistanceTabPanel.Items.Add(DisplayObstructed)
            SightDistanceTabPanel.Items.Add(Reverse)
            SightDistanceTabPanel.Items.Add(IntersectionCheck)
            SightDistanceTabPanel.Items.Add(DataTable)
            SightDistanceTabPanel.Items.Add(SightCriteria)
            SightDistanceTabPanel.Items.Add(Intersection)
            SightDistanceTabPanel.Items.Add(planarSight)
            SightDistanceTabPanel.Items.Add(Report)
            SightDistanceTabPanel.Items.Add(CADOutput)
            SightDistanceTabPanel.Items.Add(CloseTab)
            SightDistanceTab.Panels.Add(SightDistanceTabPanel)

            ' The tab goes into myForm.Ribbon1 before ActiveTab is set, so the tab being activated
            ' is already in the ribbon's collection when the ribbon switches to it.
            myForm.Ribbon1.Tabs.Add(SightDistanceTab)
            myForm.Ribbon1.ActiveTab = SightDistanceTab
        Catch ex As Exception

        End Try

        ' Outside the Try, so this runs even after a failure above; only the new tab is passed,
        ' which leaves tabs already rescaled by InitRibbon untouched.
        ardLibraries.AJEBDPIScaling.RescaleRibbonTabControls(SightDistanceTab)
        ' The whole tab collection is passed, not just the new tab, and the call comes after the
        ' Add, so the routine sees the new tab together with the existing ones.
        ardLibraries.modPublics.belvetecTrans.evaluateRibbonTabs(myForm.Ribbon1.Tabs)
    End Sub
    ''' <summary>
    ''' Adds a "Drive" tab to myForm.Ribbon1 and makes it active. The first road in the list is
    ''' preselected with its start chainage. The speed, eye and target values and two check boxes
    ''' start from BELVETECVisSettings.
    ''' </summary>
    Public Shared Sub CreateDriveTab(ByVal myForm As AJEBfrmVisualisation, ByRef Ribbon As System.Windows.Forms.Ribbon)
        Dim DrivingTab As New Windows.Forms.RibbonTab
        Dim DrivingTabPanel As New Windows.Forms.RibbonPanel
        ' Set before the Try, so it holds even if the icon loads below fail.
        DrivingTabPanel.ButtonMoreVisible = False
        Dim Road As New Windows.Forms.RibbonComboBox
        Dim Chainage As New Windows.Forms.RibbonTextBox
        Dim Speed As New Windows.Forms.RibbonTextBox
        Dim EyeHeight As New Windows.Forms.RibbonTextBox
        Dim EyeOffset As New Windows.Forms.RibbonTextBox
        Dim TargetHeight As New Windows.Forms.RibbonTextBox
        Dim TargetOffset As New Windows.Forms.RibbonTextBox
        Dim TargetDistance As New Windows.Forms.RibbonTextBox
        Dim DriveShowInfo As New Windows.Forms.RibbonLabel
        Dim StartDrive As New Windows.Forms.RibbonButton
        Dim CloseTab As New Windows.Forms.RibbonButton
        Dim DriveRecord As New Windows.Forms.RibbonButton
        Dim DriveShowReverse As New Windows.Forms.RibbonCheckBox
        Dim DriveShowTarget As New Windows.Forms.RibbonCheckBox
        Dim AnimateScene As New Windows.Forms.RibbonCheckBox

        ' As in CreateSightDistanceTab, a failure anywhere in this block skips the remaining setup
        ' and the Tabs.Add, while the rescale, refresh and evaluate calls after End Try still run.
        Try
            StartDrive.Text = "Drive"
            ' Value gives the item a fixed key that is kept separate from its label Text; the
            ' other Drive items get similar keys ("Close", "Drive", "Road", "Chainage" and so on).
            StartDrive.Value = "Start"
            StartDrive.Image = Drawing.Image.FromFile(ImagePath & "PlayPause32x32.png")
            AddHandler StartDrive.Click, AddressOf myForm.StartDrive

            CloseTab.Text = "Close"
            CloseTab.Value = "Close"
            CloseTab.Image = Drawing.Image.FromFile(ImagePath & "Close32x32.png")
            AddHandler CloseTab.Click, AddressOf myForm.CloseDriveTab
            ' The label "Drive" is the text CloseTab matches on, so the caller that closes this
            ' tab by name must use the same string.
            DrivingTab.Text = "Drive"
            DrivingTab.Value = "Drive"
            DrivingTabPanel.Text = "Drive"


            Road.Text = "Road: "
            Road.Value = "Road"
            Road.DrawIconsBar = False
            Road.LabelWidth = 100
            ' Unlike the other boxes on this tab, the Road handler is attached before the loop
            ' below assigns TextBoxText, so the first road is set with ChangeRoad_Drive already
            ' wired.
            AddHandler Road.TextBoxTextChanged, AddressOf myForm.ChangeRoad_Drive
            Dim roadTag As Boolean = True
            Dim startRoad As String = Nothing
            Dim tempRoad As String
            Dim tempRoadList As New List(Of String)
            ' The list is passed in empty and then iterated, so this call is what fills it with
            ' road names.
            LANTERIXApi.Lists.returnRoadList(tempRoadList, False)
            ' Each road becomes a drop-down button labelled with its name; with roads A, B, C the
            ' drop-down lists A, B, C in that order and the text box shows A.
            For Each tempRoad In tempRoadList
                Dim Menu As New Windows.Forms.RibbonButton
                Menu.Text = tempRoad
                Road.DropDownItems.Add(Menu)
                ' roadTag is True only on the first pass, so only the first road sets the box text
                ' and startRoad; later roads are just added to the drop-down.
                If roadTag = True Then
                    roadTag = False

                    Road.TextBoxText = tempRoad
                    startRoad = tempRoad
                End If

            Next

            ' Uses the road chosen in the loop; when the road list is empty, startRoad is still
            ' Nothing and that is what is passed to returnStartChainage.
            Chainage.TextBoxText = BELVETECUtilities.returnStartChainage(startRoad)
            Chainage.Value = "Chainage"
            Chainage.Text = "Chainage: "
            Chainage.LabelWidth = 100
            ' Attached after the initial chainage text is set, so filling in the start chainage
            ' does not call ShowDriveChainage.
            AddHandler Chainage.TextBoxTextChanged, AddressOf myForm.ShowDriveChainage


            ' The start values come from BELVETECVisSettings and are assigned before each box's
            ' handler is attached, so loading them does not trigger myForm.Drive.
            Speed.TextBoxText = BELVETECVisSettings.DriveSpeed
            Speed.Value = "Speed"
            Speed.Text = "Speed: "
            Speed.LabelWidth = 100
            ' Speed, eye height and offset, target height, offset and distance, and the Reverse
            ' and Show Target check boxes all route to myForm.Drive, so one handler reacts to
            ' every drive parameter change.
            AddHandler Speed.TextBoxTextChanged, AddressOf myForm.Drive

            EyeHeight.TextBoxText = BELVETECVisSettings.DriveEyeHeight
            EyeHeight.Value = "EyeHeight"
            EyeHeight.Text = "Eye Height: "
            EyeHeight.LabelWidth = 100
            AddHandler EyeHeight.TextBoxTextChanged, AddressOf myForm.Drive

            EyeOffset.TextBoxText = BELVETECVisSettings.DriveEyeOffset
            EyeOffset.Value = "EyeOffset"
            EyeOffset.Text = "Eye Offset: "
            EyeOffset.LabelWidth = 100
            AddHandler EyeOffset.TextBoxTextChanged, AddressOf myForm.Drive

            TargetHeight.TextBoxText = BELVETECVisSettings.DriveTargetHeight
            TargetHeight.Value = "TargetHeight"
            TargetHeight.Text = "Target Height: "
            TargetHeight.LabelWidth = 100
            AddHandler TargetHeight.TextBoxTextChanged, AddressOf myForm.Drive

            TargetOffset.TextBoxText = BELVETECVisSettings.DriveTargetOffset
            TargetOffset.Value = "TargetOffset"
            TargetOffset.Text = "Target Offset: "
            TargetOffset.LabelWidth = 100
            AddHandler TargetOffset.TextBoxTextChanged, AddressOf myForm.Drive


            TargetDistance.TextBoxText = BELVETECVisSettings.DriveTargetDistance
            TargetDistance.Value = "TargetDistance"
            TargetDistance.Text = "Target Distance: "
            TargetDistance.LabelWidth = 100
            AddHandler TargetDistance.TextBoxTextChanged, AddressOf myForm.Drive

            ' An empty label with a fixed width, placed after the value boxes; it starts blank and
            ' holds space in the panel layout.
            DriveShowInfo.Text = ""
            DriveShowInfo.LabelWidth = 100

            DriveShowReverse.Text = "Reverse Direction"
            ' Reverse and Show Target are read from BELVETECVisSettings before their handlers are
            ' attached.
            DriveShowReverse.Checked = BELVETECVisSettings.DriveShowReverse
            DriveShowReverse.LabelWidth = 100

            ' Attached after Checked is set from the settings, so the initial state does not call
            ' myForm.Drive.
            AddHandler DriveShowReverse.CheckBoxCheckChanged, AddressOf myForm.Drive

            DriveShowTarget.Text = "Show Target"
            DriveShowTarget.Checked = BELVETECVisSettings.DriveShowTarget

            DriveShowTarget.LabelWidth = 100
            ' Same ordering as Reverse Direction: the saved setting is applied first, then the
            ' handler is attached.
            AddHandler DriveShowTarget.CheckBoxCheckChanged, AddressOf myForm.Drive


            AnimateScene.Text = "Animate Scene"
            ' Animate Scene always starts unchecked; it does not read a saved value from
            ' BELVETECVisSettings.
            AnimateScene.Checked = False

            AnimateScene.LabelWidth = 100

            DriveRecord.Text = "Record Video"
            DriveRecord.Image = Drawing.Image.FromFile(ImagePath & "Record32x32.png")
            DriveRecord.ToolTip = "Create an AVI of the drive through. Once the record is setup, start the drive to begin recording."

            ' Recording and the drive itself are separate commands: DriveRecord sets up the
            ' recording, and StartDrive further down begins the drive.
            AddHandler DriveRecord.Click, AddressOf myForm.DriveRecord
            ' Add order sets the layout: road and chainage, the six value boxes, the info label,
            ' the check boxes and Record, then Drive and Close at the end.
            DrivingTabPanel.Items.Add(Road)
            DrivingTabPanel.Items.Add(Chainage)
            DrivingTabPanel.Items.Add(Speed)
            DrivingTabPanel.Items.Add(EyeHeight)
            DrivingTabPanel.Items.Add(EyeOffset)
            DrivingTabPanel.Items.Add(TargetHeight)
            DrivingTabPanel.Items.Add(TargetOffset)
            DrivingTabPanel.Items.Add(TargetDistance)

            DrivingTabPanel.Items.Add(DriveShowInfo)

            DrivingTabPanel.Items.Add(DriveShowReverse)
            DrivingTabPanel.Items.Add(DriveShowTarget)
            DrivingTabPanel.Items.Add(AnimateScene)
            DrivingTabPanel.Items.Add(DriveRecord)

            ' Drive and Close are added last, so they sit at the right-hand end of the panel.
            DrivingTabPanel.Items.Add(StartDrive)
            DrivingTabPanel.Items.Add(CloseTab)


            DrivingTab.Panels.Add(DrivingTabPanel)
            myForm.Ribbon1.Tabs.Add(DrivingTab)

            myForm.Ribbon1.ActiveTab = DrivingTab
        Catch ex As Exception

        End Try
        ' Runs after End Try, so it executes even when the tab was never added; only the Drive tab
        ' is passed.
        ardLibraries.AJEBDPIScaling.RescaleRibbonTabControls(DrivingTab)
        ' Refresh invalidates the ribbon and repaints it at once, and Update then flushes any area
        ' still marked invalid, so the new tab shows without waiting for the next paint message.
        myForm.Ribbon1.Refresh()
        myForm.Ribbon1.Update()


        ardLibraries.modPublics.belvetecTrans.evaluateRibbonTabs(myForm.Ribbon1.Tabs)
    End Sub
    ''' <summary>
    ''' Removes the tab whose Text equals TabName and then activates the tab at index 0. Matching is
    ''' exact and on the visible label, so it relies on the labels the create methods assign.
    ''' </summary>
    Public Shared Sub CloseTab(ByRef Ribbon As System.Windows.Forms.Ribbon, ByVal TabName As String)
        Dim x As Integer
        Dim deleteIndex As Integer
        ' The loop does not stop at a match, so when several tabs share the label, the last one
        ' wins; for example, with ten fixed tabs plus two "Drive" tabs at indexes 10 and 11, index
        ' 11 is removed.
        For x = 0 To Ribbon.Tabs.Count - 1
            If Ribbon.Tabs.Item(x).Text = TabName Then
                deleteIndex = x
            End If
        Next
        ' RemoveAt shifts later tabs down by one, which is why the index is found first and the
        ' removal comes after the loop.
        Ribbon.Tabs.RemoveAt(deleteIndex)
        ' Index 0 is Home when InitRibbon built the ribbon first, so closing a Drive or Sight
        ' Distance tab returns the user to Home.
        Ribbon.ActiveTab = Ribbon.Tabs.Item(0)
    End Sub
    ''' <summary>
    ''' Builds the fixed tabs onto the Ribbon1 argument, while every handler targets myForm or
    ''' shared helper methods. Tabs are added in this order: Home, Survey, Analysis, Objects, Line
    ''' Marking, Labels, Point Clouds, CAD, Solids, Outputs, and the Drive and Sight Distance tabs
    ''' are appended after them later.
    ''' </summary>
    Public Shared Sub InitRibbon(ByRef Ribbon1 As System.Windows.Forms.Ribbon, ByVal myForm As AJEBfrmVisualisation)
        ' One Try covers the whole build: a failure, such as a missing icon, stops at that line,
        ' tabs already added stay on the ribbon, and the rescale, evaluate and Refresh calls at
        ' the end are skipped because they sit inside this block.
        Try
            Dim HomeTab As New Windows.Forms.RibbonTab
            Dim homeTabRibbonPanel1 As New Windows.Forms.RibbonPanel
            Dim styleTabRibbonPanel3 As New Windows.Forms.RibbonPanel
            Dim settingsRibbonPanel1 As New Windows.Forms.RibbonPanel
            Dim cadImportRibbonPanel As New Windows.Forms.RibbonPanel
            ' The panels are created up front and filled later; a panel added to a tab early still
            ' shows items added to it afterwards because the tab holds a reference, not a copy.
            homeTabRibbonPanel1.ButtonMoreVisible = False
            styleTabRibbonPanel3.ButtonMoreVisible = False
            settingsRibbonPanel1.ButtonMoreVisible = False
            cadImportRibbonPanel.ButtonMoreVisible = False

            Dim point_refresh As New Windows.Forms.RibbonButton
            Dim point_disp As New Windows.Forms.RibbonButton
            Dim autoUpdateCheck As New Windows.Forms.RibbonCheckBox
            Dim RibbonTextBox5 As New System.Windows.Forms.RibbonComboBox

            Dim RibbonTextBox6 As New System.Windows.Forms.RibbonComboBox

            Dim surfRendered As New Windows.Forms.RibbonButton
            Dim surfRenderedEdges As New Windows.Forms.RibbonButton
            Dim surfShaded As New Windows.Forms.RibbonButton
            Dim surfShadedNoEdges As New Windows.Forms.RibbonButton
            Dim surfShadedWireFrame As New Windows.Forms.RibbonButton

            ' Panel and tab labels are what the user sees; CloseTab relies on tab labels only for
            ' the Drive and Sight Distance tabs.
            HomeTab.Text = "Home"
            homeTabRibbonPanel1.Text = "View"
            styleTabRibbonPanel3.Text = "Styles"
            settingsRibbonPanel1.Text = "Settings"
            cadImportRibbonPanel.Text = "CAD Overlay"

            ' The visual style is chosen by these drop-down buttons' own Click handlers; the
            ' Visual Style combo gets no TextBoxTextChanged handler, so typing into it does not
            ' change the style.
            surfRendered.Text = "Rendered"
            surfRendered.SmallImage = Drawing.Image.FromFile(ImagePath & "Rendered216x16.png")
            AddHandler surfRendered.Click, AddressOf myForm.SetRendered

            surfRenderedEdges.Text = "Rendered with Edges"
            surfRenderedEdges.SmallImage = Drawing.Image.FromFile(ImagePath & "RenderedEdges.png")
            AddHandler surfRenderedEdges.Click, AddressOf myForm.SetRenderedEdges

            surfShadedWireFrame.Text = "Shaded with Edges"
            surfShadedWireFrame.SmallImage = Drawing.Image.FromFile(ImagePath & "Shaded316x16.png")
            AddHandler surfShadedWireFrame.Click, AddressOf myForm.SetShadedEdges


            surfShaded.Text = "Shaded"
            surfShaded.SmallImage = Drawing.Image.FromFile(ImagePath & "Shaded-NoFrame216x16.png")
            AddHandler surfShaded.Click, AddressOf myForm.SetShaded

            surfShadedNoEdges.Text = "Wireframe"
            surfShadedNoEdges.SmallImage = Drawing.Image.FromFile(ImagePath & "Wireframe216x16.png")
            AddHandler surfShadedNoEdges.Click, AddressOf myForm.SetWireframe

            ' TextAlignment Center is set on the large Refresh, Toggle Display, Viewer Settings
            ' and Import CAD buttons only; the other buttons keep the control's default alignment.
            point_refresh.TextAlignment = Windows.Forms.RibbonItem.RibbonItemTextAlignment.Center
            point_refresh.Text = "Refresh Model"
            point_refresh.Image = Drawing.Image.FromFile(ImagePath & "Refresh32x32-3.png")
            point_refresh.ToolTip = "Rebuilds entire scene. Note: Use 'Fast Refresh' (CTRL-F) to rebuild scene without updating base surface and line-marking."
            ' rbnRefresh rebuilds the full scene; the tooltip points to a separate faster command
            ' that does not appear on this ribbon.
            AddHandler point_refresh.Click, AddressOf myForm.rbnRefresh

            point_disp.Text = "Toggle Display"
            point_disp.TextAlignment = Windows.Forms.RibbonItem.RibbonItemTextAlignment.Center
            point_disp.Image = Drawing.Image.FromFile(ImagePath & "2015-07-09.png")
            point_disp.ToolTip = "Toggle on/off surfaces, labels, contours, and point clouds."
            AddHandler point_disp.Click, AddressOf myForm.ToggleDisplay

            ' Despite its name, RibbonTextBox5 is a combo box; it shows the style list built from
            ' the five buttons above.
            RibbonTextBox5.Text = "Visual Style"
            RibbonTextBox5.LabelWidth = 80
            RibbonTextBox5.TextBoxWidth = 140
            ' The initial "Rendered" text is only a label in the box; it does not call
            ' SetRendered, so the scene's actual starting style is decided elsewhere.
            RibbonTextBox5.TextBoxText = "Rendered"

            RibbonTextBox5.DropDownItems.Add(surfRendered)
            RibbonTextBox5.DropDownItems.Add(surfRenderedEdges)
            RibbonTextBox5.DropDownItems.Add(surfShadedWireFrame)
            RibbonTextBox5.DropDownItems.Add(surfShaded)
            RibbonTextBox5.DropDownItems.Add(surfShadedNoEdges)


            autoUpdateCheck.Text = "Auto Update"
            ' Auto Update starts checked, and the handler is attached afterwards, so setting the
            ' initial value does not call myForm.AutoUpdate.
            autoUpdateCheck.Checked = True
            autoUpdateCheck.LabelWidth = 80
            autoUpdateCheck.ToolTip = "The scene will only be updated when the 'Refresh' (CTRL-R) command is used."
            AddHandler autoUpdateCheck.CheckBoxCheckChanged, AddressOf myForm.AutoUpdate


            RibbonTextBox6.Text = "Exaggeration"
            RibbonTextBox6.DrawIconsBar = False
            RibbonTextBox6.LabelWidth = 80
            RibbonTextBox6.TextBoxWidth = 140
            ' "1" is set before the Exaggeration handler is attached on the next lines, so the
            ' initial value does not trigger myForm.Exaggeration; any later text change does.
            RibbonTextBox6.TextBoxText = "1"

            AddHandler RibbonTextBox6.TextBoxTextChanged, AddressOf myForm.Exaggeration


            Dim EXG_1 As New Windows.Forms.RibbonButton
            ' Integer literals are assigned to the String Text property and converted implicitly,
            ' so each button shows the digits of its factor, for example 10 becomes "10".
            EXG_1.Text = 1
            Dim EXG_2 As New Windows.Forms.RibbonButton
            EXG_2.Text = 2
            Dim EXG_3 As New Windows.Forms.RibbonButton
            EXG_3.Text = 3
            Dim EXG_4 As New Windows.Forms.RibbonButton
            EXG_4.Text = 4
            Dim EXG_5 As New Windows.Forms.RibbonButton
            EXG_5.Text = 5
            Dim EXG_10 As New Windows.Forms.RibbonButton
            EXG_10.Text = 10
            Dim EXG_20 As New Windows.Forms.RibbonButton
            EXG_20.Text = 20
            Dim EXG_50 As New Windows.Forms.RibbonButton
            EXG_50.Text = 50
            Dim EXG_100 As New Windows.Forms.RibbonButton
            EXG_100.Text = 100
            ' The nine presets appear in the drop-down in this order: 1, 2, 3, 4, 5, 10, 20, 50,
            ' 100.
            RibbonTextBox6.DropDownItems.Add(EXG_1)
            RibbonTextBox6.DropDownItems.Add(EXG_2)
            RibbonTextBox6.DropDownItems.Add(EXG_3)
            RibbonTextBox6.DropDownItems.Add(EXG_4)
            RibbonTextBox6.DropDownItems.Add(EXG_5)
            RibbonTextBox6.DropDownItems.Add(EXG_10)
            RibbonTextBox6.DropDownItems.Add(EXG_20)
            RibbonTextBox6.DropDownItems.Add(EXG_50)
            RibbonTextBox6.DropDownItems.Add(EXG_100)


            ' Add order sets the View panel layout: Refresh and Toggle Display as large buttons,
            ' then the Auto Update check and the two combos.
            homeTabRibbonPanel1.Items.Add(point_refresh)
            homeTabRibbonPanel1.Items.Add(point_disp)

            homeTabRibbonPanel1.Items.Add(autoUpdateCheck)
            homeTabRibbonPanel1.Items.Add(RibbonTextBox5)
            homeTabRibbonPanel1.Items.Add(RibbonTextBox6)

            Dim surface_mat As New Windows.Forms.RibbonButton
            Dim surface_mat2 As New Windows.Forms.RibbonButton
            Dim stylemanager As New Windows.Forms.RibbonButton
            Dim settingsEditor As New Windows.Forms.RibbonButton


            surface_mat.Text = "Material Groups"
            surface_mat.Image = Drawing.Image.FromFile(ImagePath & "StyleEditor32x32.png")
            surface_mat.ToolTip = "Create/Edit materials that can be applied to mesh entities."
            AddHandler surface_mat.Click, AddressOf myForm.MaterialGroupsEditor

            surface_mat2.Text = "Design Styles"
            surface_mat2.Image = Drawing.Image.FromFile(ImagePath & "StyleEditorRoad232x32.png")
            surface_mat2.ToolTip = "Setup styles that control how textures are applied to design triangles (design triangles consist of 3 codes)."
            AddHandler surface_mat2.Click, AddressOf myForm.ModelStyleEditor


            stylemanager.Text = "Setup Wizard"
            stylemanager.Image = Drawing.Image.FromFile(ImagePath & "Wizard232x32.png")

            settingsEditor.TextAlignment = Windows.Forms.RibbonItem.RibbonItemTextAlignment.Center
            settingsEditor.Image = Drawing.Image.FromFile(ImagePath & "Settings.png")
            settingsEditor.Text = "Viewer Settings"
            ' Viewer Settings is the only item in the Settings panel.
            AddHandler settingsEditor.Click, AddressOf myForm.Settings


            ' The Styles panel holds Material Groups and Design Styles, and the Settings panel
            ' holds Viewer Settings.
            styleTabRibbonPanel3.Items.Add(surface_mat)
            styleTabRibbonPanel3.Items.Add(surface_mat2)
            settingsRibbonPanel1.Items.Add(settingsEditor)


            Dim importCadButton As New Windows.Forms.RibbonButton
            importCadButton.TextAlignment = Windows.Forms.RibbonItem.RibbonItemTextAlignment.Center
            importCadButton.Text = "Import CAD"
            importCadButton.Image = Drawing.Image.FromFile(ImagePath & "Refresh32x32-3.png")
            importCadButton.ToolTip = "Import a DWG or DXF into the scene."
            AddHandler importCadButton.Click, AddressOf myForm.importCAD
            cadImportRibbonPanel.Items.Add(importCadButton)


            ' Home is added first and so ends up at index 0, which is the tab CloseTab returns to;
            ' its panels are attached just after the Add, which still works because the tab is
            ' held by reference.
            Ribbon1.Tabs.Add(HomeTab)
            HomeTab.Panels.Add(homeTabRibbonPanel1)
            HomeTab.Panels.Add(styleTabRibbonPanel3)
            HomeTab.Panels.Add(settingsRibbonPanel1)

            ' The Survey tab's handlers are shared methods on BELVETECModelViewerSurvey and
            ' BELVETECPointToObjectMVManager rather than form methods, so they do not depend on
            ' the myForm argument.
            Dim SurveyTab As New Windows.Forms.RibbonTab
            Dim surveyTabRibbonPanel1 As New Windows.Forms.RibbonPanel
            Dim surveyTabRibbonPanel2 As New Windows.Forms.RibbonPanel
            Dim surveyTabRibbonPanel3 As New Windows.Forms.RibbonPanel
            Dim surveyTabRibbonPanel4 As New Windows.Forms.RibbonPanel

            surveyTabRibbonPanel1.ButtonMoreVisible = False
            surveyTabRibbonPanel2.ButtonMoreVisible = False
            surveyTabRibbonPanel3.ButtonMoreVisible = False
            surveyTabRibbonPanel4.ButtonMoreVisible = False

            SurveyTab.Text = "Survey"
            surveyTabRibbonPanel1.Text = "Settings"
            surveyTabRibbonPanel2.Text = "Display"
            surveyTabRibbonPanel3.Text = "Labels"
            surveyTabRibbonPanel4.Text = "Objects"

            Dim UserControlToolStripComboBox1 As New System.Windows.Forms.RibbonComboBox
            Dim UserControlToolStripComboBox2 As New System.Windows.Forms.RibbonComboBox
            Dim UserControlToolStripComboBox3 As New System.Windows.Forms.RibbonComboBox
            Dim StringerManager As New Windows.Forms.RibbonButton

            UserControlToolStripComboBox1.Text = "Point Group:"
            UserControlToolStripComboBox1.DrawIconsBar = False
            UserControlToolStripComboBox1.LabelWidth = 80
            UserControlToolStripComboBox1.TextBoxWidth = 160
            ' Changing the point group goes to updateFromRibbonFullRefresh, whereas label style,
            ' point size and the display and label toggles go to updateFromRibbon; Show Objects
            ' also uses the full refresh.
            AddHandler UserControlToolStripComboBox1.TextBoxTextChanged, AddressOf modelViewerSuite.BELVETECModelViewerSurvey.updateFromRibbonFullRefresh

            ' firstItem makes only the first group's name become the box text; when pointGroupList
            ' is empty no items are added and the text stays unset.
            Dim firstItem As Boolean = True
            ' The handler is already attached when the first group's name is written into the box;
            ' with groups A, B, C the drop-down lists all three and the box shows A.
            For Each groupItem As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                Dim Menu As New Windows.Forms.RibbonButton
                Menu.Text = groupItem.name
                UserControlToolStripComboBox1.DropDownItems.Add(Menu)
                If firstItem = True Then
                    UserControlToolStripComboBox1.TextBoxText = groupItem.name
                End If
                firstItem = False
            Next

            UserControlToolStripComboBox2.Text = "Label Style:"
            UserControlToolStripComboBox2.DrawIconsBar = False
            UserControlToolStripComboBox2.LabelWidth = 80
            UserControlToolStripComboBox2.TextBoxWidth = 160
            AddHandler UserControlToolStripComboBox2.TextBoxTextChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            ' Filled after the handler is attached, so whatever loadLabelStyles writes into the
            ' box goes through updateFromRibbon.
            BELVETECModelViewerSurvey.loadLabelStyles(UserControlToolStripComboBox2)

            UserControlToolStripComboBox3.Text = "Point Size:"
            UserControlToolStripComboBox3.DrawIconsBar = False
            UserControlToolStripComboBox3.LabelWidth = 80
            UserControlToolStripComboBox3.TextBoxWidth = 160
            ' The size handler is attached before the items and the default "Standard" text below,
            ' so setting that default already goes through updateFromRibbon.
            AddHandler UserControlToolStripComboBox3.TextBoxTextChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            Dim Small_1 As New Windows.Forms.RibbonButton
            Dim Std_1 As New Windows.Forms.RibbonButton
            Dim Large_1 As New Windows.Forms.RibbonButton
            Small_1.Text = "Small"
            Std_1.Text = "Standard"
            Large_1.Text = "Large"
            UserControlToolStripComboBox3.DropDownItems.Add(Small_1)
            UserControlToolStripComboBox3.DropDownItems.Add(Std_1)
            UserControlToolStripComboBox3.DropDownItems.Add(Large_1)
            ' "Standard" matches the text of the middle drop-down button, so the box starts on one
            ' of the three listed sizes.
            UserControlToolStripComboBox3.TextBoxText = "Standard"

            StringerManager.Text = "Survey Manager"
            StringerManager.Image = Drawing.Image.FromFile(ImagePath & "StringerManager.png")
            StringerManager.ToolTip = "Manage Survey Strings for the selected Point Group."
            ' Bound to a shared method, so the Survey Manager opens without any reference to the
            ' form passed in.
            AddHandler StringerManager.Click, AddressOf BELVETECModelViewerSurvey.showSurveyLineManager

            Dim DisplayPoints As New Windows.Forms.RibbonCheckBox
            Dim DisplayStringers As New Windows.Forms.RibbonCheckBox
            Dim DisplayLabels As New Windows.Forms.RibbonCheckBox

            DisplayPoints.Text = "Show Points"
            ' The three display toggles start checked and get their handlers after Checked is set,
            ' so the defaults do not trigger updateFromRibbon.
            DisplayPoints.Checked = True
            DisplayPoints.LabelWidth = 120
            DisplayPoints.ToolTip = "Show Cogo Points for the selected Point Group."
            AddHandler DisplayPoints.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            DisplayStringers.Text = "Show Survey Strings"
            DisplayStringers.Checked = True
            DisplayStringers.LabelWidth = 120
            DisplayStringers.ToolTip = "Show Survey Strings for the selected Point Group."
            AddHandler DisplayStringers.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            DisplayLabels.Text = "Show Labels"
            DisplayLabels.Checked = True
            DisplayLabels.LabelWidth = 120
            DisplayLabels.ToolTip = "Show Cogo Point labels for the selected Point Group."
            AddHandler DisplayLabels.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            Dim DisplayPointNumber As New Windows.Forms.RibbonCheckBox
            Dim DisplayElevation As New Windows.Forms.RibbonCheckBox
            Dim DisplayCode As New Windows.Forms.RibbonCheckBox

            DisplayPointNumber.Text = "Show Point Number"
            ' The three label-content toggles work the same way: checked by default, with the
            ' handler attached after the initial value.
            DisplayPointNumber.Checked = True
            DisplayPointNumber.LabelWidth = 120
            DisplayPointNumber.ToolTip = "Display the point number in the displayed Cogo Point label."
            AddHandler DisplayPointNumber.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            DisplayElevation.Text = "Show Elevation"
            DisplayElevation.Checked = True
            DisplayElevation.LabelWidth = 120
            DisplayElevation.ToolTip = "Display the elevation in the displayed Cogo Point label."
            AddHandler DisplayElevation.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            DisplayCode.Text = "Show Code"
            DisplayCode.Checked = True
            DisplayCode.LabelWidth = 120
            DisplayCode.ToolTip = "Display the code in the displayed Cogo Point label."
            AddHandler DisplayCode.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbon

            Dim DisplayModels As New Windows.Forms.RibbonCheckBox
            Dim PointObjectEditor As New Windows.Forms.RibbonButton

            DisplayModels.Text = "Show Objects"
            DisplayModels.Checked = True
            DisplayModels.LabelWidth = 80
            DisplayModels.ToolTip = "Show 3D models or cut-outs using selected Point Group."
            ' Show Objects goes to the full-refresh handler, the same one the point group box
            ' uses, unlike the other survey toggles.
            AddHandler DisplayModels.CheckBoxCheckChanged, AddressOf BELVETECModelViewerSurvey.updateFromRibbonFullRefresh

            PointObjectEditor.Text = "Point Objects"
            PointObjectEditor.Image = Drawing.Image.FromFile(ImagePath & "Points to Objects.png")
            PointObjectEditor.ToolTip = "Manage point to object table."
            AddHandler PointObjectEditor.Click, AddressOf BELVETECPointToObjectMVManager.showPointToObjectForm

            ' Add order: Settings panel gets the three combos and Survey Manager, Display gets
            ' points, strings and labels, Labels gets number, elevation and code, Objects gets
            ' Show Objects and Point Objects.
            surveyTabRibbonPanel1.Items.Add(UserControlToolStripComboBox1)
            surveyTabRibbonPanel1.Items.Add(UserControlToolStripComboBox2)
            surveyTabRibbonPanel1.Items.Add(UserControlToolStripComboBox3)
            surveyTabRibbonPanel1.Items.Add(StringerManager)
            surveyTabRibbonPanel2.Items.Add(DisplayPoints)
            surveyTabRibbonPanel2.Items.Add(DisplayStringers)
            surveyTabRibbonPanel2.Items.Add(DisplayLabels)
            surveyTabRibbonPanel3.Items.Add(DisplayPointNumber)
            surveyTabRibbonPanel3.Items.Add(DisplayElevation)
            surveyTabRibbonPanel3.Items.Add(DisplayCode)
            surveyTabRibbonPanel4.Items.Add(DisplayModels)
            surveyTabRibbonPanel4.Items.Add(PointObjectEditor)

            SurveyTab.Panels.Add(surveyTabRibbonPanel1)
            SurveyTab.Panels.Add(surveyTabRibbonPanel2)
            SurveyTab.Panels.Add(surveyTabRibbonPanel3)
            SurveyTab.Panels.Add(surveyTabRibbonPanel4)
            ' Added after its four panels are filled, unlike Home, which was added before; both
            ' orders give the same result.
            Ribbon1.Tabs.Add(SurveyTab)


            'SURFACES TAB
            'SURFACES TAB

            Dim SurfaceTab As New Windows.Forms.RibbonTab
            Dim surfaceTabRibbonPanel1 As New Windows.Forms.RibbonPanel
            surfaceTabRibbonPanel1.ButtonMoreVisible = False
            ' The variable is named SurfaceTab, but the tab the user sees is labelled "Analysis".
            SurfaceTab.Text = "Analysis"

            Dim DriveTour As New Windows.Forms.RibbonButton
            DriveTour.Text = "Drive Through"
            DriveTour.Image = Drawing.Image.FromFile(ImagePath & "Drive32x32.png")
            DriveTour.ToolTip = "Drive along any road from a first-person perspective."
            ' Drive Through calls myForm.DisplayDriveTab, and Sight Distance calls
            ' myForm.DisplaySightDistanceTab; the tabs themselves are built by CreateDriveTab and
            ' CreateSightDistanceTab in this class.
            AddHandler DriveTour.Click, AddressOf myForm.DisplayDriveTab


            Dim SightDistance As New Windows.Forms.RibbonButton
            SightDistance.Text = "Sight Distance"
            SightDistance.Image = Drawing.Image.FromFile(ImagePath & "SightDistance732x32.png")
            SightDistance.ToolTip = "Calculate sight distance along a road and at intersections."
            AddHandler SightDistance.Click, AddressOf myForm.DisplaySightDistanceTab

            ' The tab is added before its first panel is attached; the panels attached afterwards
            ' still show because the tab is held by reference.
            Ribbon1.Tabs.Add(SurfaceTab)

            surfaceTabRibbonPanel1.Text = "Road"
            surfaceTabRibbonPanel1.Items.Add(DriveTour)
            surfaceTabRibbonPanel1.Items.Add(SightDistance)

            SurfaceTab.Panels.Add(surfaceTabRibbonPanel1)

            Dim surfaceAnalysisPanel2 As New Windows.Forms.RibbonPanel
            surfaceAnalysisPanel2.ButtonMoreVisible = False

            Dim watershedButton As New Windows.Forms.RibbonButton
            watershedButton.Text = "Catchment Analysis"
            watershedButton.Image = Drawing.Image.FromFile(ImagePath & "WaterShed32x32.png")
            watershedButton.ToolTip = "Calculate and display ponding areas and low points on a surface"
            ' Catchment Analysis is the only item in this second panel; the panel gets no Text, so
            ' it shows no caption.
            AddHandler watershedButton.Click, AddressOf myForm.ShowCatchmentAnalysis
            surfaceAnalysisPanel2.Items.Add(watershedButton)
            SurfaceTab.Panels.Add(surfaceAnalysisPanel2)


            'HEC-RAS
            Dim hecRasPanel As New Windows.Forms.RibbonPanel

            hecRasPanel.ButtonMoreVisible = False
            ' Export and Import for this panel are separate form handlers, HECRASExport and
            ' HECRASImport.
            hecRasPanel.Text = "HEC-RAS 2D"

            Dim SurfaceToHec As New Windows.Forms.RibbonButton
            Dim SurfaceFromHec As New Windows.Forms.RibbonButton

            SurfaceToHec.Text = "Export"
            SurfaceToHec.Image = Drawing.Image.FromFile(ImagePath & "SurfacetoHec.png")
            SurfaceToHec.ToolTip = "Export a GeoTIFF file that can be imported into HEC-RAS for 2D flow analysis."

            AddHandler SurfaceToHec.Click, AddressOf myForm.HECRASExport

            SurfaceFromHec.Text = "Import"
            SurfaceFromHec.Image = Drawing.Image.FromFile(ImagePath & "SurfaceFromHEC.png")
            SurfaceFromHec.ToolTip = "Import HEC-RAS 2D flow data into the scene."
            AddHandler SurfaceFromHec.Click, AddressOf myForm.HECRASImport

            hecRasPanel.Items.Add(SurfaceToHec)
            hecRasPanel.Items.Add(SurfaceFromHec)

            ' The Analysis tab ends up with three panels in this order: Road, the catchment panel
            ' and this one.
            SurfaceTab.Panels.Add(hecRasPanel)

            'OBJECTS TAB
            'OBJECTS TAB
            Dim ObjectsTab As New Windows.Forms.RibbonTab
            Dim objectsImportPanel As New Windows.Forms.RibbonPanel
            Dim objectsEditPanel As New Windows.Forms.RibbonPanel
            Dim objectsDisplayPanel As New Windows.Forms.RibbonPanel
            Dim objectsReportsPanel As New Windows.Forms.RibbonPanel
            objectsImportPanel.ButtonMoreVisible = False
            objectsEditPanel.ButtonMoreVisible = False
            objectsDisplayPanel.ButtonMoreVisible = False
            objectsReportsPanel.ButtonMoreVisible = False

            ' The Objects tab has four panels: Import, Edit, Display and Reports.
            ObjectsTab.Text = "Objects"
            objectsImportPanel.Text = "Import"
            objectsEditPanel.Text = "Edit"
            objectsDisplayPanel.Text = "Display"
            objectsReportsPanel.Text = "Reports"

            Dim ObjectSelect As New Windows.Forms.RibbonButton
            Dim ObjectImport As New Windows.Forms.RibbonButton
            Dim ObjectGroups As New Windows.Forms.RibbonButton
            Dim ObjectEdit As New Windows.Forms.RibbonButton
            Dim ObjectCopy As New Windows.Forms.RibbonButton
            Dim ObjectDelete As New Windows.Forms.RibbonButton
            Dim ObjectList As New Windows.Forms.RibbonButton
            Dim Extrusions As New Windows.Forms.RibbonButton
            Dim ToggleExtrusions As New Windows.Forms.RibbonButton
            Dim ObjectReport As New Windows.Forms.RibbonButton

            Dim CutOutImport As New Windows.Forms.RibbonButton
            Dim ToggleCutOuts As New Windows.Forms.RibbonButton
            Dim CutOutList As New Windows.Forms.RibbonButton
            Dim ToggleTrees As New Windows.Forms.RibbonButton
            Dim PipeNetworks As New Windows.Forms.RibbonButton
            Dim Lofts As Windows.Forms.RibbonButton
            Dim LoftToggle As Windows.Forms.RibbonButton

            ObjectSelect.Text = "Select"
            ObjectSelect.Image = Drawing.Image.FromFile(ImagePath & "ObjectSelect232x32.png")
            ObjectSelect.ToolTip = "Select an object or cut-out for editing. After selection of an object, right-click to use the 'Object Manipulator'."

            ' Select is wired to myForm.SelectObject; the tooltip's right-click step is handled
            ' outside this class.
            AddHandler ObjectSelect.Click, AddressOf myForm.SelectObject

            ObjectImport.Text = "Import Object"
            ObjectImport.Image = Drawing.Image.FromFile(ImagePath & "ObjectsDownload32x32.png")
            ObjectImport.ToolTip = "Import OBJ, 3DS, and IFC files into the scene."
            AddHandler ObjectImport.Click, AddressOf myForm.ObjectImport


            ObjectGroups.Text = "Groups"
            ObjectGroups.Image = Drawing.Image.FromFile(ImagePath & "ObjGroups2.png")
            ObjectGroups.ToolTip = "Create object groups for the insertion of objects such as street lights and signage."
            AddHandler ObjectGroups.Click, AddressOf myForm.ObjectGroupManager

            CutOutImport.Text = "Import Cut-out"
            CutOutImport.Image = Drawing.Image.FromFile(ImagePath & "CutOutDownload32x32.png")
            CutOutImport.ToolTip = "Use cut-outs to import trees and other planar objects that always rotate to the camera. The performance of these objects are much better than 3d models."

            AddHandler CutOutImport.Click, AddressOf myForm.CutOutImport

            ObjectEdit.Text = "Edit"
            ObjectEdit.Image = Drawing.Image.FromFile(ImagePath & "ObjectsEdit232x32.png")

            AddHandler ObjectEdit.Click, AddressOf myForm.EditObject
            ObjectCopy.Text = "Copy"
            ObjectCopy.Image = Drawing.Image.FromFile(ImagePath & "ObjectsCopy32x32.png")

            ' Copy and Delete go to CopyBlock and DeleteBlock, while Edit goes to EditObject.
            AddHandler ObjectCopy.Click, AddressOf myForm.CopyBlock
            ObjectDelete.Text = "Delete"
            ObjectDelete.Image = Drawing.Image.FromFile(ImagePath & "ObjectsDelete32x32.png")

            AddHandler ObjectDelete.Click, AddressOf myForm.DeleteBlock

            ObjectList.Text = "Objects List"
            ObjectList.Image = Drawing.Image.FromFile(ImagePath & "ObjectList32x32.png")

            AddHandler ObjectList.Click, AddressOf myForm.ObjectList

            PipeNetworks.Text = "Pipe Networks"
            PipeNetworks.Image = Drawing.Image.FromFile(ImagePath & "ShowPipeNetwork.png")
            PipeNetworks.ToolTip = "Toggle the display of Civil Site Design pipe networks in the scene."

            AddHandler PipeNetworks.Click, AddressOf myForm.ShowPipeNetworks

            Extrusions.Text = "Extrusions"
            Extrusions.Image = Drawing.Image.FromFile(ImagePath & "Buildings32x32.png")

            Extrusions.ToolTip = "Display objects such as buildings in the scene. Extrusions reference polyline entities from CAD."

            AddHandler Extrusions.Click, AddressOf myForm.polylineExtrude

            ToggleExtrusions.Text = "Extrusions ON"
            ToggleExtrusions.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            ' Toggle buttons here start with their "ON" label; the label is only set at
            ' construction, so any change of text on click is up to the handler.
            AddHandler ToggleExtrusions.Click, AddressOf myForm.ToggleShowExtrusions

            Lofts = New Windows.Forms.RibbonButton
            Lofts.Text = "Lofts"
            ' Width 70 with height 0 sets only a minimum width, leaving the height to the ribbon
            ' layout.
            Lofts.MinimumSize = New Drawing.Size(70, 0)
            Lofts.Image = Drawing.Image.FromFile(ImagePath & "LoftExtrude.png")
            Lofts.ToolTip = "Define a shape (using a CAD polyline) and loft along a CSD string to create a solid."

            ' Bound to the shared BELVETECLoftManager.ShowLoftManager, not to a form method. The
            ' Lofts button on the Solids tab uses the same handler.
            AddHandler Lofts.Click, AddressOf BELVETECLoftManager.ShowLoftManager

            LoftToggle = New Windows.Forms.RibbonButton
            LoftToggle.Text = "Lofts ON"
            LoftToggle.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            AddHandler LoftToggle.Click, AddressOf myForm.ToggleLofts

            ObjectReport.Text = "Objects Report"
            ObjectReport.Image = Drawing.Image.FromFile(ImagePath & "ObjectReport32x32.png")
            AddHandler ObjectReport.Click, AddressOf myForm.ObjectReport

            ToggleCutOuts.Text = "Objects ON"
            ToggleCutOuts.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            AddHandler ToggleCutOuts.Click, AddressOf myForm.ToggleShowObjects

            CutOutList.Text = "Cut-out List"
            CutOutList.Image = Drawing.Image.FromFile(ImagePath & "CutOutList32x32.png")
            AddHandler CutOutList.Click, AddressOf myForm.TreeList

            ToggleTrees.Text = "Cut-outs ON"
            ToggleTrees.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            AddHandler ToggleTrees.Click, AddressOf myForm.ToggleShowTrees

            ' Added before the items are placed; the Display panel collects the list, the toggles,
            ' pipe networks, extrusions and lofts, so it is the widest panel on this tab.
            Ribbon1.Tabs.Add(ObjectsTab)
            objectsImportPanel.Items.Add(ObjectImport)
            objectsImportPanel.Items.Add(ObjectGroups)
            objectsImportPanel.Items.Add(CutOutImport)
            objectsEditPanel.Items.Add(ObjectSelect)
            objectsEditPanel.Items.Add(ObjectEdit)
            objectsEditPanel.Items.Add(ObjectCopy)
            objectsEditPanel.Items.Add(ObjectDelete)
            objectsDisplayPanel.Items.Add(ObjectList)
            objectsDisplayPanel.Items.Add(ToggleCutOuts)
            objectsDisplayPanel.Items.Add(CutOutList)
            objectsDisplayPanel.Items.Add(ToggleTrees)
            objectsDisplayPanel.Items.Add(PipeNetworks)
            objectsDisplayPanel.Items.Add(Extrusions)
            objectsDisplayPanel.Items.Add(ToggleExtrusions)
            objectsDisplayPanel.Items.Add(Lofts)
            objectsDisplayPanel.Items.Add(LoftToggle)
            objectsReportsPanel.Items.Add(ObjectReport)


            ' Panels are attached in the order Import, Edit, Display, Reports, which is their
            ' left-to-right order on the tab.
            ObjectsTab.Panels.Add(objectsImportPanel)
            ObjectsTab.Panels.Add(objectsEditPanel)
            ObjectsTab.Panels.Add(objectsDisplayPanel)
            ObjectsTab.Panels.Add(objectsReportsPanel)

            'LINE MARKING TAB
            'LINE MARKING TAB
            Dim MarkingTab As New Windows.Forms.RibbonTab
            Dim markingTabRibbonPanel1 As New Windows.Forms.RibbonPanel
            Dim markingTabRibbonPanel2 As New Windows.Forms.RibbonPanel
            Dim markingTabRibbonPanel4 As New Windows.Forms.RibbonPanel
            markingTabRibbonPanel1.ButtonMoreVisible = False
            markingTabRibbonPanel2.ButtonMoreVisible = False
            markingTabRibbonPanel4.ButtonMoreVisible = False

            ' Panels are attached in the order Setup, Display, Output, which differs from the
            ' order they are filled below.
            MarkingTab.Text = "Line Marking"
            markingTabRibbonPanel1.Text = "Setup"
            markingTabRibbonPanel2.Text = "Display"
            markingTabRibbonPanel4.Text = "Output"

            Dim lineMarkingMatrix_menu As New Windows.Forms.RibbonButton
            Dim lineMarkingStyle_menu As New Windows.Forms.RibbonButton
            Dim LineMarkingCharacteristics_menu As New Windows.Forms.RibbonButton
            Dim lineMarkingMinimumLength As New Windows.Forms.RibbonButton
            Dim lineMarkingOverrides As New Windows.Forms.RibbonButton
            Dim lineMarkingReport As New Windows.Forms.RibbonButton
            Dim toggleLineMarking As New Windows.Forms.RibbonButton
            Dim refreshLineMarking As New Windows.Forms.RibbonButton
            Dim calculateLaneOffsets As New Windows.Forms.RibbonButton
            Dim outputLineMarking As Windows.Forms.RibbonButton

            lineMarkingMatrix_menu.Text = "Marking Setup"
            lineMarkingMatrix_menu.Image = Drawing.Image.FromFile(ImagePath & "LinemarkingList32x32.png")
            lineMarkingMatrix_menu.ToolTip = "Add line-marking using a number of different methods."
            AddHandler lineMarkingMatrix_menu.Click, AddressOf myForm.LineMarkingTable


            lineMarkingStyle_menu.Text = "Marking Style"
            lineMarkingStyle_menu.Image = Drawing.Image.FromFile(ImagePath & "LinemarkingSettings32x32.png")
            AddHandler lineMarkingStyle_menu.Click, AddressOf myForm.LineMarkingStyle

            LineMarkingCharacteristics_menu.Text = "Lane Styles"
            LineMarkingCharacteristics_menu.Image = Drawing.Image.FromFile(ImagePath & "LaneMarkingSetup2.png")
            LineMarkingCharacteristics_menu.ToolTip = "Create styles to control how automatic line-marking from sight distance analysis is applied."

            AddHandler LineMarkingCharacteristics_menu.Click, AddressOf myForm.LaneStyles

            lineMarkingMinimumLength.Text = "Length Rules"
            lineMarkingMinimumLength.Image = Drawing.Image.FromFile(ImagePath & "LinemarkingMinimumLengths.png")
            lineMarkingMinimumLength.ToolTip = "Set minimum lengths of barrier (obstructed) line marking based off design speed."

            AddHandler lineMarkingMinimumLength.Click, AddressOf myForm.LengthRules


            lineMarkingOverrides.Text = "Marking Overrides"
            lineMarkingOverrides.Image = Drawing.Image.FromFile(ImagePath & "OverrideLinemarking.png")
            lineMarkingOverrides.ToolTip = "Trim out or replace line marking regions."
            AddHandler lineMarkingOverrides.Click, AddressOf myForm.LineMarkingOverrides

            lineMarkingReport.Text = "Marking Report"
            lineMarkingReport.Image = Drawing.Image.FromFile(ImagePath & "LinemarkingReport32x32.png")
            AddHandler lineMarkingReport.Click, AddressOf myForm.LineMarkingReport

            toggleLineMarking.Text = "Marking ON"
            toggleLineMarking.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            AddHandler toggleLineMarking.Click, AddressOf myForm.ToggleShowLineMarking

            refreshLineMarking.Text = "Refresh"
            refreshLineMarking.Image = Drawing.Image.FromFile(ImagePath & "Refresh32x32-3.png")
            AddHandler refreshLineMarking.Click, AddressOf myForm.RefreshLineMarking

            calculateLaneOffsets.Text = "Calculate Lanes"
            calculateLaneOffsets.Image = Drawing.Image.FromFile(ImagePath & "LineMarkingByLane.png")
            calculateLaneOffsets.ToolTip = "Re-calculates the automatic line marking based off sight distance analysis."
            ' Calculate Lanes calls updateAutoLineMarking, which is separate from the Refresh
            ' button's RefreshLineMarking handler.
            AddHandler calculateLaneOffsets.Click, AddressOf myForm.updateAutoLineMarking


            outputLineMarking = New Windows.Forms.RibbonButton
            outputLineMarking.Text = "CAD Output"

            outputLineMarking.Image = Drawing.Image.FromFile(ImagePath & "OutputToCAD.png")
            outputLineMarking.ToolTip = "Output line-marking, sight distance, and blocks into CAD."
            ' Same handler as the CAD Output buttons on the Sight Distance and Outputs tabs.
            AddHandler outputLineMarking.Click, AddressOf myForm.CADOutput

            ' The Setup panel takes the five setup buttons, Output takes the report and CAD
            ' output, and Display takes the toggle, Calculate Lanes and Refresh.
            Ribbon1.Tabs.Add(MarkingTab)
            markingTabRibbonPanel1.Items.Add(lineMarkingMatrix_menu)
            markingTabRibbonPanel1.Items.Add(lineMarkingStyle_menu)
            markingTabRibbonPanel1.Items.Add(LineMarkingCharacteristics_menu)
            markingTabRibbonPanel1.Items.Add(lineMarkingMinimumLength)
            markingTabRibbonPanel1.Items.Add(lineMarkingOverrides)

            markingTabRibbonPanel4.Items.Add(lineMarkingReport)
            markingTabRibbonPanel4.Items.Add(outputLineMarking)

            markingTabRibbonPanel2.Items.Add(toggleLineMarking)
            markingTabRibbonPanel2.Items.Add(calculateLaneOffsets)

            markingTabRibbonPanel2.Items.Add(refreshLineMarking)

            MarkingTab.Panels.Add(markingTabRibbonPanel1)
            MarkingTab.Panels.Add(markingTabRibbonPanel2)
            MarkingTab.Panels.Add(markingTabRibbonPanel4)


            'LABELTAB
            'LABELTAB
            Dim LabelsTab As New Windows.Forms.RibbonTab
            Dim LabelsTabPanel1 As New Windows.Forms.RibbonPanel
            Dim LabelsTabPanel2 As New Windows.Forms.RibbonPanel

            LabelsTabPanel1.ButtonMoreVisible = False
            LabelsTabPanel2.ButtonMoreVisible = False


            LabelsTab.Text = "Labels"
            LabelsTabPanel1.Text = "Labels"
            LabelsTabPanel2.Text = "Display"

            Dim addLabel As New Windows.Forms.RibbonButton
            Dim labelStyle As New Windows.Forms.RibbonButton
            Dim labelList As New Windows.Forms.RibbonButton
            Dim labelRefresh As New Windows.Forms.RibbonButton
            Dim labelToggle As New Windows.Forms.RibbonButton

            addLabel.Text = "Add"
            addLabel.Image = Drawing.Image.FromFile(ImagePath & "AddLabel32x32.png")
            ' Labels are added with myForm.AddLabel and refreshed with myForm.RefreshLabels, and
            ' the toggle calls ToggleShowLabels.
            AddHandler addLabel.Click, AddressOf myForm.AddLabel

            labelStyle.Text = "Label Styles"
            labelStyle.Image = Drawing.Image.FromFile(ImagePath & "LabelSettings32x32.png")
            AddHandler labelStyle.Click, AddressOf myForm.LabelStyle

            labelList.Text = "Label List"
            labelList.Image = Drawing.Image.FromFile(ImagePath & "LabelList32x32.png")
            AddHandler labelList.Click, AddressOf myForm.LabelList

            labelRefresh.Text = "Refresh Labels"
            labelRefresh.Image = Drawing.Image.FromFile(ImagePath & "Refresh32x32-3.png")
            AddHandler labelRefresh.Click, AddressOf myForm.RefreshLabels

            labelToggle.Text = "Labels ON"
            labelToggle.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            AddHandler labelToggle.Click, AddressOf myForm.ToggleShowLabels

            ' Add and Label Styles go in the first panel, and the list, the toggle and Refresh go
            ' in the Display panel.
            Ribbon1.Tabs.Add(LabelsTab)
            LabelsTabPanel1.Items.Add(addLabel)
            LabelsTabPanel1.Items.Add(labelStyle)

            LabelsTabPanel2.Items.Add(labelList)
            LabelsTabPanel2.Items.Add(labelToggle)
            LabelsTabPanel2.Items.Add(labelRefresh)


            LabelsTab.Panels.Add(LabelsTabPanel1)
            LabelsTab.Panels.Add(LabelsTabPanel2)

            'POINTCLOUD TAB
            'POINTCLOUD TAB
            Dim PointCloudTab As New Windows.Forms.RibbonTab
            Dim PointCloudTab1 As New Windows.Forms.RibbonPanel
            PointCloudTab1.ButtonMoreVisible = False

            ' The tab label is "Point Clouds" and its single panel is "Point Cloud".
            PointCloudTab.Text = "Point Clouds"
            PointCloudTab1.Text = "Point Cloud"

            Dim pointCloudSetup As New Windows.Forms.RibbonButton
            Dim pointCloudSelect As New Windows.Forms.RibbonButton
            Dim pointCloudDelete As New Windows.Forms.RibbonButton
            Dim pointCloudToSurface As New Windows.Forms.RibbonButton
            Dim pointCloudExport As New Windows.Forms.RibbonButton

            pointCloudSetup.Text = "Setup"
            pointCloudSetup.Image = Drawing.Image.FromFile(ImagePath & "PointCloudSettings.png")
            AddHandler pointCloudSetup.Click, AddressOf myForm.PointCloudSetup


            pointCloudSelect.Text = "Select"
            pointCloudSelect.Image = Drawing.Image.FromFile(ImagePath & "PointCloudSelect.png")
            AddHandler pointCloudSelect.Click, AddressOf myForm.SelectPointCloud

            pointCloudDelete.Text = "Delete"
            pointCloudDelete.Image = Drawing.Image.FromFile(ImagePath & "PointCloudDelete.png")
            AddHandler pointCloudDelete.Click, AddressOf myForm.DeletePointCloud

            pointCloudToSurface.Text = "Create Surface"
            pointCloudToSurface.Image = Drawing.Image.FromFile(ImagePath & "PointCloudToSurface.png")
            AddHandler pointCloudToSurface.Click, AddressOf myForm.CreateSurface_fromPointCloud
            ' Only the Export button has its own Try: if its icon fails to load, the handler is
            ' not attached, but the build continues and the button is still added below with its
            ' text only.
            Try
                pointCloudExport.Text = "Export"
                pointCloudExport.Image = Drawing.Image.FromFile(ImagePath & "PointCloudExport2.png")
                AddHandler pointCloudExport.Click, AddressOf myForm.exportPointCloud
            Catch ex As Exception

            End Try

            ' The tab is added before the items; all five buttons end up in the single panel in
            ' this order.
            Ribbon1.Tabs.Add(PointCloudTab)
            PointCloudTab1.Items.Add(pointCloudSetup)
            PointCloudTab1.Items.Add(pointCloudSelect)
            PointCloudTab1.Items.Add(pointCloudDelete)
            PointCloudTab1.Items.Add(pointCloudToSurface)
            PointCloudTab1.Items.Add(pointCloudExport)

            PointCloudTab.Panels.Add(PointCloudTab1)


            'CAD Tab
            Dim CADImportTab As New Windows.Forms.RibbonTab
            Dim cadImportRibbonPanel1 As New Windows.Forms.RibbonPanel
            Dim cadManageRibbonPanel1 As New Windows.Forms.RibbonPanel

            cadImportRibbonPanel1.ButtonMoreVisible = False
            cadManageRibbonPanel1.ButtonMoreVisible = False

            CADImportTab.Text = "CAD"
            cadImportRibbonPanel1.Text = "CAD Import"
            cadManageRibbonPanel1.Text = "CAD Manage"

            Dim importCAD_1 As New Windows.Forms.RibbonButton
            Dim manageCAD As New Windows.Forms.RibbonButton
            Dim syncCAD As New Windows.Forms.RibbonButton
            Dim unloadCAD As New Windows.Forms.RibbonButton
            importCAD_1.Text = "Import CAD"
            importCAD_1.Image = Drawing.Image.FromFile(ImagePath & "ImportCAD.png")
            importCAD_1.ToolTip = "Import a DWG or DXF file into the scene."
            ' Import CAD calls myForm.importCAD, the same handler as the Import CAD button created
            ' earlier for the CAD Overlay panel.
            AddHandler importCAD_1.Click, AddressOf myForm.importCAD
            manageCAD.Text = "Manage CAD"
            manageCAD.Image = Drawing.Image.FromFile(ImagePath & "ManageCAD.png")
            manageCAD.ToolTip = "Manage referenced DWG and DXF files."
            AddHandler manageCAD.Click, AddressOf myForm.manageCAD


            syncCAD.Text = "Load CAD"
            syncCAD.Image = Drawing.Image.FromFile(ImagePath & "SyncCAD.png")
            syncCAD.ToolTip = "Load or refresh referenced DWG or DXF files."
            ' Load CAD, labelled for loading or refreshing, calls loadCADFiles, and Unload CAD
            ' calls unloadCAD.
            AddHandler syncCAD.Click, AddressOf myForm.loadCADFiles
            unloadCAD.Text = "Unload CAD"
            unloadCAD.Image = Drawing.Image.FromFile(ImagePath & "UnloadCAD.png")
            unloadCAD.ToolTip = "Unload referenced DWG or DXF files from the scene."
            AddHandler unloadCAD.Click, AddressOf myForm.unloadCAD
            ' The manage panel takes Load, Manage and Unload, and the import panel takes Import
            ' CAD; import comes first on the tab because its panel is attached first.
            cadManageRibbonPanel1.Items.Add(syncCAD)
            cadManageRibbonPanel1.Items.Add(manageCAD)
            cadManageRibbonPanel1.Items.Add(unloadCAD)
            cadImportRibbonPanel1.Items.Add(importCAD_1)
            CADImportTab.Panels.Add(cadImportRibbonPanel1)
            CADImportTab.Panels.Add(cadManageRibbonPanel1)
            Ribbon1.Tabs.Add(CADImportTab)




            Dim BrepTab As New Windows.Forms.RibbonTab
            Dim brepPanel1 As New Windows.Forms.RibbonPanel
            Dim solidsPanel1 As New Windows.Forms.RibbonPanel
            Dim solidsOutputPanels1 As New Windows.Forms.RibbonPanel
            Dim solidsRailDesignPanel As New Windows.Forms.RibbonPanel

            ' The Solids tab mixes shared handlers on BELVETECSolidsModelViewer and
            ' BELVETECLoftManager with form handlers for extrusions, toggles and IFC export.
            BrepTab.Text = "Solids"
            brepPanel1.ButtonMoreVisible = False
            brepPanel1.Text = "BRep Models"
            solidsPanel1.ButtonMoreVisible = False
            solidsPanel1.Text = "Solids"

            solidsOutputPanels1.ButtonMoreVisible = False
            solidsOutputPanels1.Text = "Output"


            Dim BREPName As New Windows.Forms.RibbonComboBox
            BREPName.Text = "Models: "
            BREPName.DrawIconsBar = False
            BREPName.LabelWidth = 75
            BREPName.TextBoxWidth = 150
            ' The model list is filled before the panel is built, and the box gets no
            ' TextBoxTextChanged handler, so choosing a model does nothing until Build BRep Model
            ' is clicked.
            modelViewerSuite.BELVETECSolidsModelViewer.PopulateCSDModels(BREPName)

            Dim ShowBREP As New Windows.Forms.RibbonCheckBox
            ShowBREP.Text = "Show BRep"
            ' Starts checked, and the ToggleShowBRep handler is attached afterwards, so the
            ' default does not call the handler.
            ShowBREP.Checked = True
            ShowBREP.LabelWidth = 150

            ShowBREP.ToolTip = "Note: If toggled ON, BRep will automatically load when Model Viewer is loaded."

            AddHandler ShowBREP.CheckBoxCheckChanged, AddressOf BELVETECSolidsModelViewer.ToggleShowBRep

            Dim ShowBREPMeshCheck As New Windows.Forms.RibbonCheckBox
            ShowBREPMeshCheck.Text = "Show BRep as Mesh"
            ShowBREPMeshCheck.Checked = True
            ShowBREPMeshCheck.LabelWidth = 150

            ShowBREPMeshCheck.ToolTip = "Note: Toggle ON to allow export to IFC file and to render with materials."

            Dim MeshCheck As New Windows.Forms.RibbonCheckBox
            MeshCheck.Text = "Mesh Refinement"
            MeshCheck.Checked = True
            MeshCheck.LabelWidth = 150

            MeshCheck.ToolTip = "Note: Results in a more accurate BRep model that takes into account refinement at vertical curves."


            Dim Tolerance As New Windows.Forms.RibbonComboBox

            Tolerance.Text = "Tolerance: "
            Tolerance.DrawIconsBar = False
            Tolerance.LabelWidth = 75
            Tolerance.TextBoxWidth = 100
            ' Filled by a shared helper, as the model list is; like that box, the tolerance box
            ' gets no change handler here.
            modelViewerSuite.BELVETECSolidsModelViewer.PopulateTolerance(Tolerance)

            ' Two separators divide the BRep panel: one after Show BRep, one before the three
            ' model buttons.
            Dim firstSep As New Windows.Forms.RibbonSeparator
            Dim secondSep As New Windows.Forms.RibbonSeparator


            Dim AddBREP As New Windows.Forms.RibbonButton
            AddBREP.Text = "Build BRep Model"
            AddBREP.MinimumSize = New Drawing.Size(70, 0)
            AddBREP.Image = Drawing.Image.FromFile(ImagePath & "AddBREP.png")
            AddBREP.ToolTip = "Compute & display the selected BRep model in the current Model Viewer scene."

            ' Building, unloading and the layer manager are all shared methods on
            ' BELVETECSolidsModelViewer, not form methods.
            AddHandler AddBREP.Click, AddressOf BELVETECSolidsModelViewer.CalculateModel

            Dim unloadModel As New Windows.Forms.RibbonButton
            unloadModel.Text = "Unload BRep Model"
            unloadModel.MinimumSize = New Drawing.Size(80, 0)
            unloadModel.Image = Drawing.Image.FromFile(ImagePath & "UnloadBREP.png")
            unloadModel.ToolTip = "Unloads the BRep model from the current Model Viewer scene."
            AddHandler unloadModel.Click, AddressOf BELVETECSolidsModelViewer.UnloadBrepModel

            Dim layerBREP As New Windows.Forms.RibbonButton
            layerBREP.Text = "BRep Layers"
            layerBREP.MinimumSize = New Drawing.Size(80, 0)
            layerBREP.Image = Drawing.Image.FromFile(ImagePath & "2015-07-09.png")
            layerBREP.ToolTip = "Toggle ON/OFF BRep Layers."
            AddHandler layerBREP.Click, AddressOf BELVETECSolidsModelViewer.OpenLayerManager

            ' Panel order: model list, Show BRep, separator, mesh option, mesh refinement,
            ' tolerance, separator, then Build, Unload and Layers.
            brepPanel1.Items.Add(BREPName)
            brepPanel1.Items.Add(ShowBREP)
            brepPanel1.Items.Add(firstSep)
            brepPanel1.Items.Add(ShowBREPMeshCheck)

            ''NOTE: NOT CURRENTLY USING THE STAND-ALONE  MESH REFINEMENT OPTION/CHECKBOX 2/22/18 comment out line below if decision to reinstate is made.
            MeshCheck.Visible = False
            brepPanel1.Items.Add(MeshCheck)
            brepPanel1.Items.Add(Tolerance)
            brepPanel1.Items.Add(secondSep)
            brepPanel1.Items.Add(AddBREP)
            brepPanel1.Items.Add(unloadModel)
            brepPanel1.Items.Add(layerBREP)


            Dim Loft As New Windows.Forms.RibbonButton
            Loft.Text = "Lofts"
            Loft.MinimumSize = New Drawing.Size(70, 0)
            Loft.Image = Drawing.Image.FromFile(ImagePath & "LoftExtrude.png")
            Loft.ToolTip = "Define a shape (using a CAD polyline) and loft along a CSD string to create a solid."

            AddHandler Loft.Click, AddressOf BELVETECLoftManager.ShowLoftManager


            Dim solidsExtrusions As New Windows.Forms.RibbonButton
            solidsExtrusions.Text = "Extrusions"
            solidsExtrusions.Image = Drawing.Image.FromFile(ImagePath & "Buildings32x32.png")

            solidsExtrusions.ToolTip = "Display objects such as buildings in the scene. Extrusions reference polyline entities from CAD."

            ' The Solids panel repeats the loft and extrusion commands from the Objects tab with
            ' separate buttons bound to the same handlers.
            AddHandler solidsExtrusions.Click, AddressOf myForm.polylineExtrude

            Dim LoftsToggle As New Windows.Forms.RibbonButton
            LoftsToggle.Text = "Lofts ON"
            LoftsToggle.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")
            AddHandler LoftsToggle.Click, AddressOf myForm.ToggleLofts

            Dim ExtrusionsToggle As New Windows.Forms.RibbonButton
            ExtrusionsToggle.Text = "Extrusions ON"
            ExtrusionsToggle.Image = Drawing.Image.FromFile(ImagePath & "SwitchOn32x32.png")

            AddHandler ExtrusionsToggle.Click, AddressOf myForm.ToggleShowExtrusions
            solidsPanel1.Items.Add(Loft)
            solidsPanel1.Items.Add(LoftsToggle)
            solidsPanel1.Items.Add(solidsExtrusions)
            solidsPanel1.Items.Add(ExtrusionsToggle)


            Dim exportToIFC As New Windows.Forms.RibbonButton
            exportToIFC.Text = "Export IFC"

            exportToIFC.Image = Drawing.Image.FromFile(ImagePath & "ExportIFC2.png")

            exportToIFC.ToolTip = "Export the current Model Viewer scene to an .IFC file."
            ' Same exportIFC handler as the Outputs tab's Export IFC button.
            AddHandler exportToIFC.Click, AddressOf myForm.exportIFC
            solidsPanel1.Items.Add(exportToIFC)

            ' The Solids tab gets the BRep panel and then the Solids panel.
            BrepTab.Panels.Add(brepPanel1)
            BrepTab.Panels.Add(solidsPanel1)
            Ribbon1.Tabs.Add(BrepTab)

            Dim OutputTab As New Windows.Forms.RibbonTab
            Dim OutputTabPanel1 As New Windows.Forms.RibbonPanel
            Dim OutputTabPanel2 As New Windows.Forms.RibbonPanel
            Dim OutputTabPanel3 As New Windows.Forms.RibbonPanel
            Dim OutputTabPanel4 As New Windows.Forms.RibbonPanel
            Dim OutputTabPanel5 As New Windows.Forms.RibbonPanel

            OutputTabPanel1.ButtonMoreVisible = False
            OutputTabPanel2.ButtonMoreVisible = False
            OutputTabPanel3.ButtonMoreVisible = False
            OutputTabPanel4.ButtonMoreVisible = False
            OutputTabPanel5.ButtonMoreVisible = False


            Dim exportModel As New Windows.Forms.RibbonButton


            OutputTab.Text = "Outputs"
            OutputTabPanel1.Text = "Presentation"
            OutputTabPanel2.Text = "Surface"
            OutputTabPanel3.Text = "CAD"
            OutputTabPanel4.Text = "Reports"
            OutputTabPanel5.Text = "BIM"

            Dim outputLineReport_1 As New Windows.Forms.RibbonButton
            Dim outputObjectReport_1 As New Windows.Forms.RibbonButton
            Dim outputSightReport_1 As New Windows.Forms.RibbonButton
            Dim Areas As New Windows.Forms.RibbonButton
            Dim outputOBJ As New Windows.Forms.RibbonButton
            Dim screenshot As New Windows.Forms.RibbonButton
            Dim recordVideo As New Windows.Forms.RibbonButton
            Dim pasteSurface As New Windows.Forms.RibbonButton
            Dim outputToCAD As New Windows.Forms.RibbonButton
            Dim surfaceIntersect As New Windows.Forms.RibbonButton

            ' Despite its name, outputOBJ is the "Export IFC" button, and it calls exportIFC; OBJ
            ' export comes from the exportModel button, which calls OutputModel.
            outputOBJ.Text = "Export IFC"
            outputOBJ.Image = Drawing.Image.FromFile(ImagePath & "ExportIFC2.png")

            outputOBJ.ToolTip = "Export the current Model Viewer scene to an .IFC file."
            AddHandler outputOBJ.Click, AddressOf myForm.exportIFC

            outputLineReport_1.Text = "Marking Report"
            outputLineReport_1.Image = Drawing.Image.FromFile(ImagePath & "LinemarkingReport32x32.png")

            AddHandler outputLineReport_1.Click, AddressOf myForm.LineMarkingReport

            outputObjectReport_1.Text = "Objects Report"
            outputObjectReport_1.Image = Drawing.Image.FromFile(ImagePath & "ObjectReport32x32.png")

            AddHandler outputObjectReport_1.Click, AddressOf myForm.ObjectReport

            outputSightReport_1.Text = "Sight Report"
            outputSightReport_1.Image = Drawing.Image.FromFile(ImagePath & "SpeedReport.png")

            ' The Sight Report button shares SightDistanceReport with the Report button on the
            ' Sight Distance tab.
            AddHandler outputSightReport_1.Click, AddressOf myForm.SightDistanceReport

            Areas.Text = "Areas Report"
            Areas.Image = Drawing.Image.FromFile(ImagePath & "AreaReport.png")

            Areas.ToolTip = "Calculates 2d and 3d areas using textures assigned in the scene."
            AddHandler Areas.Click, AddressOf myForm.MaterialsReport

            surfaceIntersect.Text = "Surface Intersect"
            surfaceIntersect.Image = Drawing.Image.FromFile(ImagePath & "SurfaceIntersect.png")

            surfaceIntersect.ToolTip = "Outputs a polyline indicating the intersect location of 2 surfaces."
            AddHandler surfaceIntersect.Click, AddressOf myForm.outputMeshIntersect

            screenshot.Text = "Screenshot"

            screenshot.Image = Drawing.Image.FromFile(ImagePath & "Screenshot32x32.png")

            AddHandler screenshot.Click, AddressOf myForm.Screenshot
            recordVideo.Text = "Record Video"

            recordVideo.Image = Drawing.Image.FromFile(ImagePath & "Record32x32.png")
            AddHandler recordVideo.Click, AddressOf myForm.CreateVideo
            exportModel.Text = "Export"
            exportModel.Image = Drawing.Image.FromFile(ImagePath & "OutputToOBJ.png")

            exportModel.ToolTip = "Export the current model to OBJ, STL, LAS, or HTML (webGL) files."

            ' exportModel is declared earlier than the other Outputs buttons but is set up here
            ' and ends up first in the Presentation panel.
            AddHandler exportModel.Click, AddressOf myForm.OutputModel
            pasteSurface.Text = "Surface Paste"
            pasteSurface.Image = Drawing.Image.FromFile(ImagePath & "PasteSurface.png")

            pasteSurface.ToolTip = "Create a pasted surface by stacking existing surfaces on top of each other."
            AddHandler pasteSurface.Click, AddressOf myForm.OutputCombinedSurfaceRibbon

            outputToCAD.Text = "CAD Output"

            outputToCAD.Image = Drawing.Image.FromFile(ImagePath & "OutputToCAD.png")
            outputToCAD.ToolTip = "Output line-marking, sight distance, and blocks into CAD."
            AddHandler outputToCAD.Click, AddressOf myForm.CADOutput

            ' Outputs is the last fixed tab, so the Drive and Sight Distance tabs are appended
            ' after it.
            Ribbon1.Tabs.Add(OutputTab)
            OutputTabPanel4.Items.Add(Areas)
            OutputTabPanel4.Items.Add(outputObjectReport_1)
            OutputTabPanel4.Items.Add(outputLineReport_1)
            OutputTabPanel4.Items.Add(outputSightReport_1)
            OutputTabPanel1.Items.Add(exportModel)
            OutputTabPanel1.Items.Add(outputOBJ)

            OutputTabPanel1.Items.Add(screenshot)
            OutputTabPanel1.Items.Add(recordVideo)

            OutputTabPanel3.Items.Add(outputToCAD)
            OutputTabPanel3.Items.Add(surfaceIntersect)
            OutputTabPanel3.Items.Add(pasteSurface)
            ' Panels are attached in the order Presentation, CAD, Reports, which sets their
            ' left-to-right order on the tab.
            OutputTab.Panels.Add(OutputTabPanel1)
            OutputTab.Panels.Add(OutputTabPanel3)
            OutputTab.Panels.Add(OutputTabPanel4)
            ' The whole ribbon is rescaled once here, after every fixed tab exists; the create
            ' methods rescale only their own new tab.
            ardLibraries.AJEBDPIScaling.RescaleRibbonControls(Ribbon1)


            ' Called with the full tab collection after all fixed tabs are added, the same call
            ' the create methods make after adding their tab.
            ardLibraries.modPublics.belvetecTrans.evaluateRibbonTabs(Ribbon1.Tabs)

            ' The final repaint sits inside the Try, so it is skipped if any earlier step threw.
            Ribbon1.Refresh()
        Catch ex As Exception

        End Try


    End Sub
End Class
