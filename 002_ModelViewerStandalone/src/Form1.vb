' Main window of a standalone model viewer that displays design files and lets the user measure,
' label, ink and vertically exaggerate the model. On load the form builds the ribbon, creates its
' helper managers (distance measurer, point mover, hover coordinate display, labels, ink), wires
' every handler and publishes the managers through ObjectStorage. Loading clears the design and
' manager lists, reads the file, then turns hidden marker entities carrying MVSBase data back into
' labels, measurements, ink strokes and the exaggeration factor before removing them. Saving
' reverses this by adding temporary markers, writing the file and removing them again. Handlers
' that start one interaction mode first end any other active mode, using the checked state of the
' ribbon buttons as the record of which mode is on.
Imports devDept.Graphics
Imports modelViewerSuite

Imports System.Windows.Forms.VisualStyles
Imports System.Reflection
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators

Public Class Form1

    ''' <summary>
    ''' Vertical scale currently applied to entity Z values and the camera. It is set from a loaded
    ''' file (1.0 when the file has none) and from setExaggeration, and StoreExaggeration writes it
    ''' into saved files.
    ''' </summary>
    Public zExaggeration As Double = 1
    ''' <summary>
    ''' Factor the geometry is already scaled by. setExaggeration scales by new/prevExag rather than
    ''' by the new value, so going from 2 to 5 multiplies Z by 2.5, not 5. After every successful
    ''' change it equals zExaggeration.
    ''' </summary>
    Dim prevExag As Double = 1
    Dim originalEntities As New List(Of Entity)

    ''' <summary>
    ''' Builds and maintains the object tree shown in treeObjectGroup. It is rebuilt after a file
    ''' loads and after rescaling, because its items refer to the entities' data objects.
    ''' </summary>
    Dim groupTree As ObjectGroup


    Public measurer As DistanceMeasurer
    Private mover As PointManipulator

    ''' <summary>
    ''' Switched between ThreeD and TwoD by ToggleDistanceMeasureType. The toggle button's initial
    ''' text "3D Distance" matches this default, and that text is what the toggle compares against.
    ''' </summary>
    Public distanceType = Constants.MeasurementType.ThreeD ' Sets the default distance type to 3D

    Private hoverDisplayer As CoordinateDisplayer

    Public labelMgr As LabelManager

    Public inkMgr As InkManager


    ''' <summary>
    ''' Remembers the colour method and colour each entity had before NormalizeBlackEntityColors
    ''' turned it green, so RestoreOriginalEntityColors can undo it. Only the first recorded value
    ''' per entity is kept, so running the shaded styles twice does not overwrite the true original
    ''' with green.
    ''' </summary>
    Private originalEntityColors As New Dictionary(Of Entity, Tuple(Of colorMethodType, Color))

    ''' <summary>
    ''' The ribbon controls below are declared WithEvents, but their Click handlers are attached
    ''' with AddHandler in AddAllHandler once setUpRibbon has replaced the field values with the
    ''' real instances.
    ''' </summary>
    Private WithEvents openButton As RibbonButton
    Private WithEvents refreshMainDesign As RibbonButton
    Private WithEvents visRendered As RibbonButton
    Private WithEvents visRenderedEdges As RibbonButton
    Private WithEvents visShadedEdges As RibbonButton
    Private WithEvents visShaded As RibbonButton
    Private WithEvents visWireframe As RibbonButton

    ''' <summary>
    ''' This initial instance is replaced in setUpRibbon. Its TextBoxText is the value
    ''' setExaggeration parses, and LoadMVRFile writes the loaded factor back into it.
    ''' </summary>
    Private WithEvents txtExaggeration As New RibbonComboBox

    Private WithEvents btnObjects As RibbonButton
    Private WithEvents btnToggleTransparency As RibbonButton


    Private WithEvents setBackgroundColour As New RibbonButton
    Private WithEvents resetBackgroundColour As New RibbonButton

    Private WithEvents infoButton As New RibbonButton

    ''' <summary>
    ''' Its Checked state marks distance-add mode. Toolbar, Escape, export, save, ink and select
    ''' handlers read it to decide whether to end that mode.
    ''' </summary>
    Public WithEvents addDistanceMeasurement As New RibbonButton
    Private WithEvents showHideDistance As New RibbonButton
    Private WithEvents toggleDistanceType As New RibbonButton
    ''' <summary>
    ''' Dropdown item texts "Gizmo Move" and "Free Move" are compared literally in
    ''' OnMeasurementMoveModeChanged, so renaming an item here breaks that handler.
    ''' </summary>
    Private WithEvents measurementMoveMode As New RibbonComboBox
    Private WithEvents addAreaMeasurement As New RibbonButton
    Private WithEvents showHideArea As New RibbonButton
    Private WithEvents toggleAreaType As New RibbonButton

    Private WithEvents SnapToVertex As New RibbonButton
    Private WithEvents snapToEdge As New RibbonButton

    Public WithEvents addLabelButton As New RibbonButton
    Public WithEvents addInkButton As New RibbonButton

    Public WithEvents toggleLabelVisibility As New RibbonButton

    Public WithEvents toggleInkVisibility As New RibbonButton


    Private WithEvents outputRendered As New RibbonButton
    Private WithEvents outputMVS As New RibbonButton
    Private WithEvents exportFiles As New RibbonButton

    ''' <summary>
    ''' Item texts are in the form "WIDTHxHEIGHT"; ExportImage splits them on "x" to get the bitmap
    ''' size.
    ''' </summary>
    Private imageResDropDown As New RibbonComboBox
    Private labelImageRes As New RibbonLabel

    ''' <summary>
    ''' Set only by the path constructor. Form1_Load opens currentFile after the managers exist,
    ''' because LoadMVRFile clears and fills their lists.
    ''' </summary>
    Private loadFileOnStartUp As Boolean = False
    Private currentFile As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the path and defers loading to Form1_Load. The design's tree, measurer, label and ink
    ''' managers are not created until then.
    ''' </summary>
    Public Sub New(filePath As String)
        InitializeComponent()
        currentFile = filePath
        loadFileOnStartUp = True
    End Sub

    ''' <summary>
    ''' The order of steps matters: the ribbon must exist before handlers are attached, the managers
    ''' before AddAllHandler binds to their events and methods, and everything before a startup file
    ''' is loaded.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' These form buttons are hidden and disabled. Their select, hide and group actions are
        ' reached through the viewport toolbar buttons wired in AddAllHandler and through the
        ' Handles clauses further down.
        btnGroup.Text = "Group"

        btnGroup.Visible = False
        btnGroup.Enabled = False
        btnRefreshObj.Visible = False
        btnRefreshObj.Enabled = False
        btnSelectMode.Visible = False
        btnSelectMode.Enabled = False
        btnHideSelected.Visible = False
        btnHideSelected.Enabled = False

        Me.WindowState = FormWindowState.Maximized
        ' KeyPreview lets the form's KeyDown handlers (Delete for measurements, labels and ink,
        ' Escape for leaving modes) see keys even while the viewport has focus.
        Me.KeyPreview = True

        ' Set up ribbon tabs and panels for view operations
        setUpRibbon()

        MainDesign.ActiveViewport.Grid.Visible = False
        MainDesign.ActiveViewport.OriginSymbol.Visible = False

        MainDesign.SetView(viewType.Isometric)
        ' Single-pick selection is the resting mode; every handler that leaves an add mode or box
        ' selection sets ActionMode back to this value.
        MainDesign.ActionMode = actionType.SelectVisibleByPick
        ' Turntable rotation keeps the model's vertical axis upright while orbiting, which suits
        ' terrain-like models with exaggerated Z.
        MainDesign.Rotate.RotationMode = devDept.Eyeshot.rotationType.Turntable
        MainDesign.MinimumFramerate = 30



        MainDesign.AskForAntiAliasing = True
        MainDesign.AntiAliasing = True
        ' Sixteen-sample anti-aliasing is requested here; AskForAntiAliasing lets the control
        ' negotiate it with the graphics hardware.
        MainDesign.AntiAliasingSamples = antialiasingSamplesNumberType.x16

        MainDesign.AskForHardwareAcceleration = True

        MainDesign.ActiveViewport.DisplayMode = displayType.Rendered
        ' Transparent materials also write depth, which ToggleObjectTransparency relies on when it
        ' switches material alpha between the stored value and 255.
        MainDesign.WriteDepthForTransparents = True

        MainDesign.Background.TopColor = Settings.DEFAULT_BACKGROUND_COLOUR_TOP
        MainDesign.Background.BottomColor = Settings.DEFAULT_BACKGROUND_COLOUR_BOT

        ' groupTree must exist before AddAllHandler runs, because AddressOf
        ' groupTree.OnNodeMouseClick binds the handler to the instance present at that moment.
        groupTree = New ObjectGroup(Me)
        InitializeTreeViewStateImages()

        ' Each manager gets the form and is attached to the viewport before AddAllHandler runs.
        ' The measurer is created first because the PointManipulator is given it.
        measurer = New DistanceMeasurer(Me)
        measurer.Attach()

        mover = New PointManipulator(Me, measurer)
        mover.Attach()

        hoverDisplayer = New CoordinateDisplayer(Me)
        hoverDisplayer.Attach()

        labelMgr = New LabelManager(Me)
        labelMgr.Attach()

        inkMgr = New InkManager(Me)
        inkMgr.Attach()


        ' Called after all managers exist, since it subscribes to mover.DragStarted/DragEnded and
        ' binds labelMgr and inkMgr methods directly.
        AddAllHandler(sender, e)

        ' ObjectStorage is a shared registry through which other classes reach this form and its
        ' managers, so these assignments must happen before any of them need it.
        ObjectStorage.MainForm = Me
        ObjectStorage.HoverDisplayer = hoverDisplayer
        ObjectStorage.DistanceMeasurer = measurer
        ObjectStorage.PointManipulator = mover
        ObjectStorage.LabelMgr = labelMgr
        ObjectStorage.InkMgr = inkMgr

        ' Loading runs last, so the file's markers can be turned into labels, measurements and ink
        ' in managers that already exist.
        If loadFileOnStartUp = True Then
            LoadMVRFile(currentFile)
        End If
    End Sub


    ' This function initializes a ribbon with a default tab, panel, and button.
    ' Most of the ribbon elements like tab, panel, buttons etc are created in this function
    ' and added to the ribbon object. If more ribbon items need to created, it should be done 
    ' through this function
    Private Sub setUpRibbon()

        ' Builds four tabs (Home, Measurement, Mark-Up, Output) in the order they are added to
        ' ribbon1 at the end; Home is made active.
        Dim tab As New RibbonTab("Home")
        Dim panel As New RibbonPanel("File")
        ' Define the button for opening a file
        openButton = New RibbonButton With {
            .Text = "Open/Import",
            .TextAlignment = RibbonItem.RibbonItemTextAlignment.Center,
            .ToolTip = "Open a MVS/DWG file to view in the model viewer.",
            .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OpenFileMVS32x32-2.png")
        }
        ' Large ribbon buttons keep their default width, but their height is capped at 70 pixels;
        ' the same cap is applied to each large button below.
        openButton.MaximumSize = New System.Drawing.Size(openButton.MaximumSize.Width, 70)

        ' Added the button to the panel and panel into tab
        panel.Items.Add(openButton)
        ' An empty compact label works as trailing spacing inside the panel; the same pattern
        ' closes most panels.
        panel.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})

        panel.ButtonMoreVisible = False
        tab.Panels.Add(panel)

        ' Defines the View tab
        Dim panel1 As New RibbonPanel("View")

        refreshMainDesign = New RibbonButton With {
            .Text = "Refresh",
            .ToolTip = "Refresh the model viewer.",
            .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Refresh32x32-3.png")
        }
        refreshMainDesign.MaximumSize = New System.Drawing.Size(refreshMainDesign.MaximumSize.Width, 70)

        Dim separator1 As New RibbonSeparator

        ' Create a ComboBox for selecting visual styles
        Dim visualStyleComboBox As New RibbonComboBox With {
            .Text = "Visual Style",
            .ToolTip = "Select the visual style for the model.",
            .LabelWidth = 120,
            .TextBoxWidth = 200,
            .AllowTextEdit = False
        }

        visRendered = New RibbonButton With {
        .Text = "Rendered",
        .ToolTip = "Rendered view with no edges.",
        .SmallImage = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Rendered216x16.png")
    }

        visRenderedEdges = New RibbonButton With {
        .Text = "Rendered Edges",
        .ToolTip = "Rendered view with edges.",
        .SmallImage = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "RenderedEdges.png")
    }

        visShadedEdges = New RibbonButton With {
        .Text = "Shaded Edges",
        .ToolTip = "Shaded view with edges.",
        .SmallImage = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Shaded316x16.png")
    }

        visShaded = New RibbonButton With {
        .Text = "Shaded",
        .ToolTip = "Shaded view without edges.",
        .SmallImage = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Shaded-NoFrame216x16.png")
    }
        visWireframe = New RibbonButton With {
        .Text = "Wireframe",
        .ToolTip = "Wireframe view.",
        .SmallImage = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Wireframe216x16.png")
    }


        visualStyleComboBox.DropDownItems.Add(Me.visRendered)
        visualStyleComboBox.DropDownItems.Add(Me.visRenderedEdges)
        visualStyleComboBox.DropDownItems.Add(Me.visShadedEdges)
        visualStyleComboBox.DropDownItems.Add(Me.visShaded)
        visualStyleComboBox.DropDownItems.Add(Me.visWireframe)

        ' Rendered is preselected to match the DisplayMode that Form1_Load sets on the viewport.
        visualStyleComboBox.SelectedItem = Me.visRendered

        ' Create a ComboBox for setting the exaggeration level
        txtExaggeration = New RibbonComboBox With {
        .Text = "Exaggeration",
        .ToolTip = "Set the vertical exaggeration factor for the model.",
        .TextBoxText = "1.0",
        .LabelWidth = 120,
        .TextBoxWidth = 200
    }
        ' Picking a preset fires DropDownItemClicked, and setExaggeration then parses TextBoxText
        ' rather than the clicked item's text, so the preset takes effect through the combo box
        ' text.
        txtExaggeration.DropDownItems.Add(New RibbonButton("0.1"))
        txtExaggeration.DropDownItems.Add(New RibbonButton("0.5"))
        txtExaggeration.DropDownItems.Add(New RibbonButton("1.0"))
        txtExaggeration.DropDownItems.Add(New RibbonButton("2.0"))
        txtExaggeration.DropDownItems.Add(New RibbonButton("5.0"))
        txtExaggeration.DropDownItems.Add(New RibbonButton("10.0"))
        txtExaggeration.DropDownItems.Add(New RibbonButton("100.0"))

        btnObjects = New RibbonButton With {
        .Text = "Objects",
        .ToolTip = "Show the object tree view.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "MVObjectList.png"),
        .Checked = False
    }
        btnObjects.MaximumSize = New System.Drawing.Size(btnObjects.MaximumSize.Width, 70)

        ' The button text doubles as the on/off state: ToggleObjectTransparency and SaveAsMVS
        ' compare it against the exact strings "Transparency ON" and "Transparency OFF".
        btnToggleTransparency = New RibbonButton With {
        .Text = "Transparency ON",
        .ToolTip = "Transparency of each object is ON.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OnButtonMVS.png")
    }
        btnToggleTransparency.MaximumSize = New System.Drawing.Size(btnToggleTransparency.MaximumSize.Width, 70)


        panel1.Items.Add(Me.refreshMainDesign)
        panel1.Items.Add(separator1)

        panel1.Items.Add(visualStyleComboBox)
        panel1.Items.Add(txtExaggeration)

        panel1.Items.Add(btnObjects)
        panel1.Items.Add(btnToggleTransparency)
        panel1.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})
        panel1.ButtonMoreVisible = False

        tab.Panels.Add(panel1)

        Dim panel2 As New RibbonPanel("Background")

        setBackgroundColour = New RibbonButton With {
            .Text = "Set Colour",
            .ToolTip = "Set the background colour of the model viewer.",
            .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "BackgroundColour32x32.png")
        }

        setBackgroundColour.MaximumSize = New System.Drawing.Size(setBackgroundColour.MaximumSize.Width, 70)

        resetBackgroundColour = New RibbonButton With {
            .Text = "Reset Default",
            .ToolTip = "Reset background of the design to the default colour.",
            .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "BackgroundColourReset32x32.png")
        }
        resetBackgroundColour.MaximumSize = New System.Drawing.Size(resetBackgroundColour.MaximumSize.Width, 70)

        panel2.Items.Add(setBackgroundColour)
        panel2.Items.Add(resetBackgroundColour)
        panel2.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})
        panel2.ButtonMoreVisible = False


        tab.Panels.Add(panel2)

        Dim panel3 As New RibbonPanel("Info")


        infoButton = New RibbonButton With {
        .Text = "Info",
        .ToolTip = "View information about the Model Review.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "InformationIcon.png")
    }
        infoButton.MaximumSize = New System.Drawing.Size(infoButton.MaximumSize.Width, 70)

        panel3.Items.Add(infoButton)
        panel3.ButtonMoreVisible = False

        tab.Panels.Add(panel3)

        Dim measureTab As New RibbonTab("Measurement")

        Dim distancePanel As New RibbonPanel("Distance")

        ' CheckOnClick lets the button stay pressed to show that distance-add mode is on;
        ' StartMeasure runs on each click.
        addDistanceMeasurement = New RibbonButton With {
        .Text = "Add",
        .ToolTip = "Add a distance measurement between two points.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Measure2Points.png"),
        .CheckOnClick = True,
        .Checked = False
    }
        addDistanceMeasurement.MaximumSize = New System.Drawing.Size(addDistanceMeasurement.MaximumSize.Width, 70)

        ' As with transparency, the text "Measurement ON"/"Measurement OFF" is the state that
        ' ShowHideMeasurements reads to decide which way to flip.
        showHideDistance = New RibbonButton With {
        .Text = "Measurement ON",
        .ToolTip = "Visibility of distance measurements is ON.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OnButtonMVS.png")
    }
        showHideDistance.MaximumSize = New System.Drawing.Size(showHideDistance.MaximumSize.Width, 70)

        toggleDistanceType = New RibbonButton With {
        .Text = "3D Distance",
        .ToolTip = "Distance is now measured in 3D.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "MVMeasure3D32x32.png")
    }
        toggleDistanceType.MaximumSize = New System.Drawing.Size(toggleDistanceType.MaximumSize.Width, 70)

        ' Text editing is disabled so only the two listed move modes can be chosen.
        measurementMoveMode = New RibbonComboBox With {
        .Text = "Move Mode",
        .ToolTip = "Select how measurement endpoints move when dragged.",
        .LabelWidth = 80,
        .TextBoxWidth = 120,
        .AllowTextEdit = False
    }
        ' Add move mode options
        Dim modeGizmo As New RibbonButton With {
        .Text = "Gizmo Move",
        .ToolTip = "Move along selected axis (X, Y, or Z)."
    }
        Dim modeFreeSurface As New RibbonButton With {
        .Text = "Free Move",
        .ToolTip = "Move to surface like label points."
    }
        measurementMoveMode.DropDownItems.Add(modeFreeSurface)
        measurementMoveMode.DropDownItems.Add(modeGizmo)
        ' Free Move is listed first and preselected; the selection reaches the PointManipulator
        ' only when the user clicks an item, through OnMeasurementMoveModeChanged.
        measurementMoveMode.SelectedItem = modeFreeSurface ' default option


        distancePanel.Items.Add(addDistanceMeasurement)
        distancePanel.Items.Add(toggleDistanceType)
        distancePanel.Items.Add(measurementMoveMode)
        distancePanel.Items.Add(showHideDistance)

        distancePanel.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})
        distancePanel.ButtonMoreVisible = False

        measureTab.Panels.Add(distancePanel)


        Dim areaPanel As New RibbonPanel("Area")

        addAreaMeasurement = New RibbonButton With {
        .Text = "Add Area",
        .ToolTip = "Add an area measurement."
    }
        addAreaMeasurement.MaximumSize = New System.Drawing.Size(addAreaMeasurement.MaximumSize.Width, 70)


        showHideArea = New RibbonButton With {
        .Text = "Show/Hide Area Measurement",
        .ToolTip = "Toggle the visibility of area measurements."
    }
        showHideArea.MaximumSize = New System.Drawing.Size(showHideArea.MaximumSize.Width, 70)

        toggleAreaType = New RibbonButton With {
        .Text = "2D/3D Area",
        .ToolTip = "Toggle between 2D area and 3D area measurement."
    }
        toggleAreaType.MaximumSize = New System.Drawing.Size(toggleAreaType.MaximumSize.Width, 70)

        areaPanel.Items.Add(addAreaMeasurement)
        areaPanel.Items.Add(toggleAreaType)
        areaPanel.Items.Add(showHideArea)

        areaPanel.ButtonMoreVisible = False

        Dim snapPanel As New RibbonPanel("Snap")

        ' ToggleSnapToVertex negates the measurer and label manager flags instead of copying
        ' Checked, so the button and both flags move together only from matching starting states.
        SnapToVertex = New RibbonButton With {
        .Text = "Vertex",
        .ToolTip = "Enable or disable snapping to vertex when measuring.",
        .CheckOnClick = True,
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "SnapVertex.png")
    }
        SnapToVertex.MaximumSize = New System.Drawing.Size(SnapToVertex.MaximumSize.Width, 70)

        snapToEdge = New RibbonButton With {
        .Text = "Edge",
        .ToolTip = "Enable or disable snapping to edge when measuring.",
        .CheckOnClick = True,
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "SnapEdge.png")
    }
        snapToEdge.MaximumSize = New System.Drawing.Size(snapToEdge.MaximumSize.Width, 70)

        snapPanel.Items.Add(SnapToVertex)
        snapPanel.Items.Add(snapToEdge)
        snapPanel.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})
        snapPanel.ButtonMoreVisible = False

        measureTab.Panels.Add(snapPanel)

        Dim tabAnnotation As New RibbonTab("Mark-Up")

        Dim panelLabel As New RibbonPanel("Label")

        ' Checked marks label-add mode for the other handlers; the click itself always calls
        ' labelMgr.StartAddMode through the lambda in AddAllHandler.
        addLabelButton = New RibbonButton With {
        .Text = "Add Label",
        .ToolTip = "Add a label to the model.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "AddLabel.png"),
        .CheckOnClick = True,
        .Checked = False
    }
        addLabelButton.MaximumSize = New System.Drawing.Size(addLabelButton.MaximumSize.Width, 70)

        toggleLabelVisibility = New RibbonButton With {
        .Text = "Label ON",
        .ToolTip = "All labels are now displayed.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OnButtonMVS.png")
    }

        toggleLabelVisibility.MaximumSize = New System.Drawing.Size(toggleLabelVisibility.MaximumSize.Width, 70)

        panelLabel.Items.Add(addLabelButton)
        panelLabel.Items.Add(toggleLabelVisibility)
        panelLabel.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})
        panelLabel.ButtonMoreVisible = False

        tabAnnotation.Panels.Add(panelLabel)

        Dim panelInk As New RibbonPanel("Ink")
        ' OnAddInkToggled treats Checked as the new state, entering ink mode when it is True and
        ' leaving it when it is False.
        addInkButton = New RibbonButton With {
        .Text = "Add Ink",
        .ToolTip = "Add ink annotations to the model.",
        .CheckOnClick = True,
        .Checked = False,
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Markup32x32.png")
    }
        addInkButton.MaximumSize = New System.Drawing.Size(addInkButton.MaximumSize.Width, 70)

        toggleInkVisibility = New RibbonButton With {
        .Text = "Ink ON",
        .ToolTip = "All ink sketches are now shown.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OnButtonMVS.png")
    }
        toggleInkVisibility.MaximumSize = New System.Drawing.Size(toggleInkVisibility.MaximumSize.Width, 70)


        panelInk.Items.Add(addInkButton)
        panelInk.Items.Add(toggleInkVisibility)
        panelInk.Items.Add(New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact})
        panelInk.ButtonMoreVisible = False

        tabAnnotation.Panels.Add(panelInk)


        Dim tabOutput As New RibbonTab("Output")

        Dim panel4 As New RibbonPanel("")

        outputRendered = New RibbonButton With {
        .Text = "Export Image",
        .ToolTip = "Export the current viewport as an image.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Screenshot32x32.png")
    }
        outputRendered.MaximumSize = New System.Drawing.Size(outputRendered.MaximumSize.Width, 70)

        outputMVS = New RibbonButton With {
        .Text = "Save MVR",
        .ToolTip = "Export the current model as a new MVR file.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "SaveMVS32x32.png")
    }
        outputMVS.MaximumSize = New System.Drawing.Size(outputMVS.MaximumSize.Width, 70)

        exportFiles = New RibbonButton With {
        .Text = "Export Files",
        .ToolTip = "Export the model to a specific chosen file format.",
        .Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Export32x32.png")
    }
        exportFiles.MaximumSize = New System.Drawing.Size(exportFiles.MaximumSize.Width, 70)

        labelImageRes = New RibbonLabel With {
        .Text = "Image Resolution:",
        .LabelWidth = 120
    }

        imageResDropDown = New RibbonComboBox With {
        .ToolTip = "Select the resolution for the exported image.",
        .LabelWidth = 120,
        .TextBoxWidth = 200,
        .AllowTextEdit = False
    }


        ' These three texts must stay in WIDTHxHEIGHT form, because ExportImage converts each part
        ' with CInt.
        imageResDropDown.DropDownItems.Add(New RibbonButton("3840x2160")) ' 4K
        imageResDropDown.DropDownItems.Add(New RibbonButton("2560x1440")) ' 2K
        imageResDropDown.DropDownItems.Add(New RibbonButton("1920x1080")) ' Full HD (Default)

        ' Index 2 is "1920x1080", the third item added above.
        imageResDropDown.SelectedItem = imageResDropDown.DropDownItems(2) ' Set default option

        Dim group As New RibbonItemGroup()
        group.Items.Add(labelImageRes)
        group.Items.Add(imageResDropDown)

        Dim separator3 As New RibbonLabel With {.Text = "", .MaxSizeMode = RibbonElementSizeMode.Compact}
        Dim label5 As New RibbonSeparator

        panel4.Items.Add(outputMVS)
        panel4.Items.Add(label5)
        panel4.Items.Add(outputRendered)

        panel4.Items.Add(separator3)  ' Add spacer
        panel4.Items.Add(labelImageRes)

        panel4.Items.Add(imageResDropDown)

        panel4.ButtonMoreVisible = False

        tabOutput.Panels.Add(panel4)

        ' Tabs appear in the order added; setting ActiveTab afterwards opens the Home tab first.
        ribbon1.Tabs.Add(tab)
        ribbon1.Tabs.Add(measureTab)
        ribbon1.Tabs.Add(tabAnnotation)
        ribbon1.Tabs.Add(tabOutput)


        ribbon1.ActiveTab = tab
    End Sub

    ' Add event handlers to buttons
    Private Sub AddAllHandler(sender As Object, e As EventArgs)


        ' Handlers are attached here instead of by Handles clauses because setUpRibbon assigns new
        ' instances to the fields at runtime.
        AddHandler infoButton.Click, AddressOf ShowInfoBox

        AddHandler openButton.Click, AddressOf OpenFile
        AddHandler refreshMainDesign.Click, AddressOf RefreshViewport

        AddHandler visRendered.Click, AddressOf setRendered
        AddHandler visRenderedEdges.Click, AddressOf setRenderedEdges
        AddHandler visShadedEdges.Click, AddressOf setShadedEdges
        AddHandler visShaded.Click, AddressOf setShaded
        AddHandler visWireframe.Click, AddressOf setWireframe

        AddHandler setBackgroundColour.Click, AddressOf SetBgColour
        AddHandler resetBackgroundColour.Click, AddressOf ResetBgColour

        AddHandler btnToggleTransparency.Click, AddressOf ToggleObjectTransparency

        ' Two changeExaggeration overloads exist; AddHandler picks the KeyEventArgs one for key
        ' presses, which only acts on Enter, and the RibbonItemEventArgs one for preset clicks.
        AddHandler txtExaggeration.TextBoxKeyDown, AddressOf changeExaggeration
        AddHandler txtExaggeration.DropDownItemClicked, AddressOf changeExaggeration
        AddHandler btnRefreshObj.Click, AddressOf RefreshObjectVisibility

        AddHandler btnObjects.Click, AddressOf ToggleObjectSideBar

        AddHandler treeObjectGroup.NodeMouseClick, AddressOf groupTree.OnNodeMouseClick

        ' Viewport toolbar indices used across the form: 1 toggles the object sidebar, 2 is box
        ' select, 3 hides selected objects, 4 is pan. Other handlers set Pushed on 2 and 4 as an
        ' opposite pair.
        AddHandler MainDesign.ToolBar.Buttons(1).Click, AddressOf ToggleObjectSideBar
        AddHandler MainDesign.ToolBar.Buttons(2).Click, AddressOf btnToggleSelect
        AddHandler MainDesign.ToolBar.Buttons(3).Click, AddressOf btnHideSelectedObjects
        AddHandler MainDesign.ToolBar.Buttons(4).Click, AddressOf btnTogglePan

        AddHandler btnHideSelected.Click, AddressOf btnHideSelectedObjects

        AddHandler addDistanceMeasurement.Click, AddressOf StartMeasure

        AddHandler showHideDistance.Click, AddressOf ShowHideMeasurements
        ' Three KeyDown handlers are attached to the form: DeleteMeasurement and DeleteInk both
        ' react to Delete, so one key press deletes a selected measurement, label and ink stroke
        ' together; ExitAllMode reacts to Escape.
        AddHandler KeyDown, AddressOf DeleteMeasurement
        ' Pointer and hover state are switched while a measurement endpoint is being dragged.
        AddHandler mover.DragStarted, AddressOf OnPointDragStarted
        AddHandler mover.DragEnded, AddressOf OnPointDragEnded

        AddHandler toggleDistanceType.Click, AddressOf ToggleDistanceMeasureType
        AddHandler measurementMoveMode.DropDownItemClicked, AddressOf OnMeasurementMoveModeChanged


        ' The lambda ignores the click arguments and calls StartAddMode on every click, whether
        ' the button became checked or unchecked.
        AddHandler addLabelButton.Click, Sub(s, ev) labelMgr.StartAddMode()
        AddHandler toggleLabelVisibility.Click, AddressOf labelMgr.ToggleLabelsVisibility

        AddHandler addInkButton.Click, AddressOf OnAddInkToggled
        AddHandler KeyDown, AddressOf DeleteInk
        AddHandler toggleInkVisibility.Click, AddressOf inkMgr.ToggleInkVisibility

        AddHandler outputRendered.Click, AddressOf ExportImage
        AddHandler outputMVS.Click, AddressOf SaveAsMVS

        AddHandler SnapToVertex.Click, AddressOf ToggleSnapToVertex
        AddHandler snapToEdge.Click, AddressOf ToggleSnapToEdge

        AddHandler KeyDown, AddressOf ExitAllMode

        ' Clicks on the viewport's own toolbar are watched so they can cancel any add mode in
        ' progress.
        AddHandler MainDesign.MouseDown, AddressOf OnMainDesignMouseDown
    End Sub

    ''' <summary>
    ''' Unchecks the add buttons directly instead of calling StartMeasure/StartAddMode as the other
    ''' mode-switching handlers do, then resets pick mode and cursor itself.
    ''' </summary>
    Private Sub OnMainDesignMouseDown(sender As Object, e As MouseEventArgs)
        ' Clicking on the viewport toolbar cancels any add mode in progress
        If MainDesign.ActiveViewport.ToolBar.Contains(e.Location) Then

            If addDistanceMeasurement.Checked Then
                addDistanceMeasurement.Checked = False
                ' Drops the last measurement if it has fewer than two points, i.e. one started but
                ' not finished; for example, after picking only a first point the whole entry is
                ' removed.
                If measurer.measurements.Count > 0 Then
                    Dim lastMeasurement = measurer.measurements(measurer.measurements.Count - 1)
                    If lastMeasurement.Points.Count < 2 Then
                        measurer.measurements.RemoveAt(measurer.measurements.Count - 1)
                    End If
                End If

                MainDesign.ActionMode = actionType.SelectVisibleByPick
                MainDesign.Cursor = System.Windows.Forms.Cursors.Default
            End If

            If addLabelButton.Checked Then
                addLabelButton.Checked = False
                MainDesign.ActionMode = actionType.SelectVisibleByPick
                MainDesign.Cursor = System.Windows.Forms.Cursors.Default
            End If

            ' Ink mode needs inkMgr.Disable in addition to unchecking, since unchecking by code
            ' here does not run OnAddInkToggled.
            If addInkButton.Checked Then
                addInkButton.Checked = False
                inkMgr.Disable()
            End If

            MainDesign.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' The version shown is read at run time from the executing assembly's metadata.
    ''' </summary>
    Private Sub ShowInfoBox(sender As Object, e As EventArgs)
        MessageBox.Show("Model Viewer Review" & vbCrLf & "Version: " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString, "About Model Viewer Review", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ToggleSnapToVertex(sender As Object, e As EventArgs)
        measurer.SnapToVertex = Not measurer.SnapToVertex
        labelMgr.SnapToVertex = Not labelMgr.SnapToVertex
    End Sub


    Private Sub ToggleSnapToEdge(sender As Object, e As EventArgs)
        measurer.SnapToEdge = Not measurer.SnapToEdge
        labelMgr.SnapToEdge = Not labelMgr.SnapToEdge
    End Sub

    ''' <summary>
    ''' ActionMode None stops the viewport's pick selection from reacting while an endpoint is
    ''' dragged, and the hover coordinate readout is paused until DragEnded turns it back on.
    ''' </summary>
    Private Sub OnPointDragStarted(sender As Object, e As EventArgs)
        MainDesign.ActionMode = actionType.None
        Cursor.Current = Cursors.Cross
        hoverDisplayer.SetEnabled(False)
    End Sub

    Private Sub OnPointDragEnded(sender As Object, e As EventArgs)
        hoverDisplayer.SetEnabled(True)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only .mvr files are offered; cancelling the dialog leaves the current model untouched.
    ''' </summary>
    Private Sub OpenFile(sender As Object, e As EventArgs)
        Using fd As New OpenFileDialog
            fd.Filter = "Model Viewer Review (*.mvr)|*.mvr"

            If fd.ShowDialog() = DialogResult.OK Then
                LoadMVRFile(fd.FileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Original colours are restored first, because the shaded styles may have recoloured
    ''' near-black entities green; Rendered without edges hides internal wires and edges.
    ''' </summary>
    Private Sub setRendered(sender As Object, e As EventArgs)
        RestoreOriginalEntityColors()
        MainDesign.ActiveViewport.DisplayMode = displayType.Rendered
        MainDesign.Rendered.ShowInternalWires = False
        MainDesign.Rendered.ShowEdges = False
        MainDesign.Refresh()
    End Sub

    ''' <summary>
    ''' Same colour restore as setRendered, but with edges and internal wires shown.
    ''' </summary>
    Private Sub setRenderedEdges(sender As Object, e As EventArgs)
        RestoreOriginalEntityColors()
        MainDesign.ActiveViewport.DisplayMode = displayType.Rendered
        MainDesign.Rendered.ShowInternalWires = True
        MainDesign.Rendered.ShowEdges = True
        MainDesign.Refresh()
    End Sub

    ''' <summary>
    ''' Near-black entities are recoloured before switching to Shaded, so for example an entity
    ''' whose effective colour is (3, 2, 0) shows as (0, 200, 0) instead of blending into dark
    ''' shading.
    ''' </summary>
    Private Sub setShadedEdges(sender As Object, e As EventArgs)
        NormalizeBlackEntityColors()
        MainDesign.ActiveViewport.DisplayMode = displayType.Shaded
        MainDesign.Shaded.ShowInternalWires = True
        MainDesign.Shaded.ShowEdges = True
        MainDesign.Refresh()
    End Sub

    ''' <summary>
    ''' Shaded without edges, with the same near-black recolouring as setShadedEdges.
    ''' </summary>
    Private Sub setShaded(sender As Object, e As EventArgs)
        NormalizeBlackEntityColors()
        MainDesign.ActiveViewport.DisplayMode = displayType.Shaded
        MainDesign.Shaded.ShowInternalWires = False
        MainDesign.Shaded.ShowEdges = False
        MainDesign.Refresh()
    End Sub

    ''' <summary>
    ''' Wireframe uses the original colours, so any green substitution from the shaded styles is
    ''' undone.
    ''' </summary>
    Private Sub setWireframe(sender As Object, e As EventArgs)
        RestoreOriginalEntityColors()
        MainDesign.ActiveViewport.DisplayMode = displayType.Wireframe
        MainDesign.Refresh()
    End Sub

    ''' <summary>
    ''' The chosen colour goes to both gradient ends, giving a flat background; cancelling keeps the
    ''' current one.
    ''' </summary>
    Private Sub SetBgColour(sender As Object, e As EventArgs)
        Using cd As New ColorDialog()
            If cd.ShowDialog() = DialogResult.OK Then
                MainDesign.Background.TopColor = cd.Color
                MainDesign.Background.BottomColor = cd.Color
                MainDesign.Invalidate()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Restores the two gradient colours from Settings that Form1_Load also applies.
    ''' </summary>
    Private Sub ResetBgColour(sender As Object, e As EventArgs)
        MainDesign.Background.TopColor = Settings.DEFAULT_BACKGROUND_COLOUR_TOP
        MainDesign.Background.BottomColor = Settings.DEFAULT_BACKGROUND_COLOUR_BOT
        MainDesign.Invalidate()
    End Sub

    ''' <summary>
    ''' A preset click applies immediately, with no Enter press needed.
    ''' </summary>
    Private Sub changeExaggeration(sender As Object, e As RibbonItemEventArgs)
        setExaggeration(sender, e)

    End Sub


    ''' <summary>
    ''' Typing only edits the text; the value is applied when Enter is pressed.
    ''' </summary>
    Private Sub changeExaggeration(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            setExaggeration(sender, e)

        End If
    End Sub

    ' Shows the TreeView which groups objects from a specific type together along side
    ' with functionality to show/hide objects both in the TreeView and main viewport
    Private Sub ShowGroupForm(sender As Object, e As EventArgs)
        ' Opens the group form modelessly with a reference to this form; it is reached through
        ' btnShow_Click.
        Dim groupform = New frmGroup(Me)
        groupform.Show()
    End Sub

    ' Allows the user to add a distance measurement between two points in the model view.
    ' Makes sure the pan button is deselected and selected button is unselected once the user
    ' has toggled the add measurement button
    Private Sub StartMeasure(sender As Object, e As EventArgs)
        ' Before starting a measurement, any other active mode is ended: StartAddMode is called
        ' again while the label button is still checked, ink is unchecked and disabled, and box
        ' selection reverts to single pick with its selection cleared.
        If addLabelButton.Checked Then
            labelMgr.StartAddMode()
        End If

        If addInkButton.Checked Then
            addInkButton.Checked = False
            inkMgr.Disable()

        End If

        If MainDesign.ActionMode = actionType.SelectVisibleByBox Then
            MainDesign.ActionMode = actionType.SelectVisibleByPick
            btnSelectMode.BackColor = Color.White
            For Each item In MainDesign.Entities
                item.Selected = False
            Next

            ' The toolbar select and pan buttons are kept as an opposite pair: leaving box select
            ' pushes pan.
            MainDesign.ToolBar.Buttons(2).Pushed = False
            MainDesign.ToolBar.Buttons(4).Pushed = True
        End If

        measurer.StartMeasure()


    End Sub


    Private Sub ExportImage(sender As Object, e As EventArgs)
        ' Example: "2560x1440" splits into "2560" and "1440", giving a 2560 by 1440 bitmap.
        Dim selectedResolution = imageResDropDown.SelectedItem.Text.Split("x")
        Dim imgWidth As Integer = CInt(selectedResolution(0))
        Dim imgHeight As Integer = CInt(selectedResolution(1))

        ' Coordinate icon, toolbar and view cube are hidden so they do not appear in the rendered
        ' bitmap; the Finally block shows them again.
        MainDesign.ActiveViewport.CoordinateSystemIcon.Visible = False
        MainDesign.ActiveViewport.ToolBar.Visible = False
        MainDesign.ActiveViewport.ViewCubeIcon.Visible = False

        ' SkipMouseCoordinates is turned on while rendering and turned back off in Finally, so the
        ' viewport state is restored even if rendering or saving throws.
        MainDesign.SkipMouseCoordinates = True

        Try
            ' The bitmap is rendered before the save dialog opens, so cancelling the dialog simply
            ' disposes it.
            Using bmp As Bitmap = MainDesign.RenderToBitmap(New Size(imgWidth, imgHeight))
                Using sfd As New SaveFileDialog
                    sfd.Filter = "JPEG Image|*.jpg|PNG Image|*.png|BMP Image|*.bmp"
                    sfd.Title = "Export Viewport Screenshot"
                    sfd.FileName = "ExportedView"

                    If sfd.ShowDialog() = DialogResult.OK Then
                        ' The extension picks the encoder; ".jpeg" is accepted as JPEG, and any
                        ' other extension is written as PNG.
                        Select Case System.IO.Path.GetExtension(sfd.FileName).ToLowerInvariant()
                            Case ".jpg", ".jpeg"
                                bmp.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                            Case ".bmp"
                                bmp.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                            Case Else
                                bmp.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Png)
                        End Select
                        ' After a successful save, any active add mode is ended the same way the
                        ' mode-switching handlers do it; cancelling leaves modes as they were.
                        If addDistanceMeasurement.Checked = True Then
                            measurer.StartMeasure()
                        End If
                        If addInkButton.Checked Then
                            addInkButton.Checked = False
                            inkMgr.Disable()
                        End If

                        If addLabelButton.Checked Then
                            labelMgr.StartAddMode()
                        End If
                    End If
                End Using
            End Using
        Finally
            MainDesign.SkipMouseCoordinates = False
            MainDesign.ActiveViewport.CoordinateSystemIcon.Visible = True
            MainDesign.ActiveViewport.ToolBar.Visible = True
            MainDesign.ActiveViewport.ViewCubeIcon.Visible = True
        End Try
    End Sub

    ' stores the current exaggeration value
    Private Sub StoreExaggeration(ByRef markList As List(Of Entity))
        ' An invisible point at the origin carries the factor as MVSBase Description with type
        ' EXAGGERATION; LoadMVRFile finds it by type and reads it back with Double.Parse, so a
        ' factor of 2.5 is stored as "2.5".
        Dim dummyMarkerForExaggeration As Entity = New Point(0, 0)


        Dim vs = New modelViewerSuite.MVSBase("Exaggeration", zExaggeration.ToString(), MVSType.EXAGGERATION, "", Guid.NewGuid().ToString(), "Exaggeration")
        dummyMarkerForExaggeration.EntityData = vs
        dummyMarkerForExaggeration.Visible = False


        ' The marker must be in the design for the serializer to write it, and in markList so
        ' SaveAsMVS removes it after saving.
        MainDesign.Entities.Add(dummyMarkerForExaggeration)
        markList.Add(dummyMarkerForExaggeration)
    End Sub

    ' Saves all modifications done to the current file as a MVR file format.
    Private Sub SaveAsMVS(sender As Object, e As EventArgs)

        ' Make all the object visible again first
        If btnToggleTransparency.Text = "Transparency OFF" Then
            ' Material alpha is restored to the stored values before saving, so the file keeps
            ' each material's real transparency rather than the opaque override.
            ToggleObjectTransparency(sender, e)
        End If

        ' Collects temporary entities added only for saving; SaveAsMVS removes every entity listed
        ' here from the design afterwards.
        Dim markList As New List(Of Entity)


        Dim labelSaver As New SaveLabel(Me)
        Dim measureSaver As New SaveMeasurement(Me)
        Dim inkSaver As New SaveInk(Me)

        ' Each saver is handed markList and the savers run in this order; whatever they add to
        ' markList is removed from MainDesign.Entities once saving is done.
        labelSaver.ad(markList)
        measureSaver.ae(markList)
        inkSaver.ac(markList)

        ' The exaggeration marker is added last, so it is saved alongside the other annotation
        ' data.
        StoreExaggeration(markList)

        ' Mouse coordinate tracking is suspended during the dialog and write, and Finally turns it
        ' back on.
        MainDesign.SkipMouseCoordinates = True

        Try

            Using sfd As New SaveFileDialog
                sfd.Filter = "Model Viewer Review (*.mvr)|*.mvr"
                sfd.Title = "Save MVR File"
                sfd.FileName = "ExportedModel.mvr"

                If sfd.ShowDialog() = DialogResult.OK Then
                    ' Set up write file parameters
                    Dim writeParams = New WriteFileParams(MainDesign.Document, devDept.Serialization.contentType.GeometryAndTessellation, devDept.Serialization.serializationType.Binary, False, True, False)
                    ' A thumbnail is embedded in the file, and Purge is set on the write
                    ' parameters.
                    writeParams.SaveThumbnail = True
                    writeParams.Purge = True


                    ' Set up MVS file serializer to serialize and store the file when saved
                    Dim mvsSerializer = New modelViewerSuite.MVSFileSerializer()


                    ' Write the file using above parameters
                    Dim fileWriter = New WriteFile(writeParams, sfd.FileName, mvsSerializer)
                    ' The file is written here, before the success message is shown.
                    fileWriter.DoWork()

                    MessageBox.Show("MVS file saved successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After saving, active add modes are ended as in ExportImage.
                    If addDistanceMeasurement.Checked = True Then
                        measurer.StartMeasure()
                    End If

                    If addInkButton.Checked = True Then
                        addInkButton.Checked = False
                        inkMgr.Disable()
                    End If

                    If addLabelButton.Checked = True Then
                        labelMgr.StartAddMode()
                    End If
                End If
            End Using
        Finally
            MainDesign.SkipMouseCoordinates = False
        End Try

        ' Runs whether or not the user saved, so a cancelled dialog also leaves no marker entities
        ' in the design.
        For Each markEntity In markList
            MainDesign.Entities.Remove(markEntity)
        Next

    End Sub


    ' Toggle transparency of objects in the design
    Private Sub ToggleObjectTransparency(sender As Object, e As EventArgs)
        ' The button text holds the state. Turning OFF forces alpha 255 on every material listed
        ' in MaterialTransparency, and turning ON puts back the alpha stored there, for example
        ' 128 to 255 and back to 128. Materials without an entry are left unchanged.
        If btnToggleTransparency.Text = "Transparency ON" Then
            btnToggleTransparency.Text = "Transparency OFF"
            btnToggleTransparency.Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OffButtonMVS.png")
            btnToggleTransparency.ToolTip = "Transparency of each object is OFF."

            For Each matItem In MainDesign.Materials
                If MainDesign.MaterialTransparency.ContainsKey(matItem.Name) Then
                    matItem.Diffuse = Color.FromArgb(255, matItem.Diffuse.R, matItem.Diffuse.G, matItem.Diffuse.B)
                End If
            Next
        Else
            btnToggleTransparency.Text = "Transparency ON"
            btnToggleTransparency.Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OnButtonMVS.png")
            btnToggleTransparency.ToolTip = "Transparency of each object is ON."

            For Each matItem In MainDesign.Materials
                If MainDesign.MaterialTransparency.ContainsKey(matItem.Name) Then
                    matItem.Diffuse = Color.FromArgb(MainDesign.MaterialTransparency(matItem.Name), matItem.Diffuse.R, matItem.Diffuse.G, matItem.Diffuse.B)
                End If
            Next
        End If

        MainDesign.Invalidate()
    End Sub

    ' Toggle visibility between ON/OFF of any measurements added on the model viewer
    Private Sub ShowHideMeasurements(sender As Object, e As EventArgs)

        ' The text is flipped first, then the measurer flips its own visibility; the two stay in
        ' step because each click flips both once.
        If showHideDistance.Text = "Measurement OFF" Then
            showHideDistance.Text = "Measurement ON"
            showHideDistance.Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OnButtonMVS.png")
            showHideDistance.ToolTip = "Visibility of distance measurements is ON."

        Else
            showHideDistance.Text = "Measurement OFF"
            showHideDistance.Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "OffButtonMVS.png")
            showHideDistance.ToolTip = "Visibility of distance measurements is OFF."
        End If

        measurer.SwitchVisibleStatus()


        Invalidate()
    End Sub

    ''' <summary>
    ''' Delete removes a selected measurement and a selected label in the same key press; e.Handled
    ''' is set whenever a manager exists, whether or not anything was selected.
    ''' </summary>
    Private Sub DeleteMeasurement(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            ' Try deleting distance measurement
            If measurer IsNot Nothing Then
                measurer.DeleteSelectedMeasurement()
                e.Handled = True
            End If

            ' Try deleting label (if available)
            If labelMgr IsNot Nothing Then
                labelMgr.DeleteSelectedLabel()
                e.Handled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Forces a redraw of the viewport only; no entities or settings are changed.
    ''' </summary>
    Private Sub RefreshViewport(sender As Object, e As EventArgs)

        ' Refresh the main viewport
        MainDesign.Invalidate()
    End Sub

    ' --- Helper functions ---

    Private Function IsNearBlack(c As Color) As Boolean
        ' Each channel must be at most 5 and alpha is ignored: (5, 5, 5) counts as black, while
        ' (6, 0, 0) does not.
        Return c.R <= 5 AndAlso c.G <= 5 AndAlso c.B <= 5
    End Function

    ''' <summary>
    ''' Works out the colour an entity is drawn with. byLayer looks up the layer by name and uses
    ''' ent.Color when the lookup gives Nothing; byParent and every other method also use ent.Color.
    ''' </summary>
    Private Function ResolveEffectiveColor(ent As Entity) As Color

        Select Case ent.ColorMethod
            Case colorMethodType.byEntity
                Return ent.Color
            Case colorMethodType.byLayer
                Dim layer As Layer = MainDesign.Layers(ent.LayerName)
                If layer IsNot Nothing Then Return layer.Color
                Return ent.Color
            Case colorMethodType.byParent
                ' Fall back to the entity color
                Return ent.Color
            Case Else
                Return ent.Color
        End Select
    End Function

    ''' <summary>
    ''' Only entities whose effective colour is near black are changed. The original method and
    ''' colour are saved once, then the method is switched to byEntity so the new colour shows even
    ''' for an entity that took black from its layer.
    ''' </summary>
    Private Sub PatchEntityColor(ent As Entity, newColor As Color)
        Dim c As Color = ResolveEffectiveColor(ent)
        If IsNearBlack(c) Then
            If Not originalEntityColors.ContainsKey(ent) Then
                originalEntityColors(ent) = New Tuple(Of colorMethodType, Color)(ent.ColorMethod, ent.Color)
            End If
            ent.ColorMethod = colorMethodType.byEntity
            ent.Color = newColor
        End If
    End Sub

    Private Sub NormalizeBlackEntityColors()
        ' The substitute colour is (0, 200, 0) green, used for top-level and block entities alike.
        Dim newColor As Color = Color.FromArgb(0, 200, 0)

        ' Patch top-level entities
        For Each ent In MainDesign.Entities
            PatchEntityColor(ent, newColor)
        Next

        ' Patch block entities
        For Each blk In MainDesign.Blocks
            ' Block definitions are patched too, so near-black geometry inside block references
            ' also changes colour.
            For Each ent In blk.Entities
                PatchEntityColor(ent, newColor)
            Next
        Next

        ' Regen so the new colors / color method take effect
        MainDesign.Entities.Regen()
    End Sub

    ''' <summary>
    ''' Puts back every saved method and colour, then clears the map so the next shaded pass records
    ''' fresh originals. With an empty map it only regenerates.
    ''' </summary>
    Private Sub RestoreOriginalEntityColors()
        For Each kvp In originalEntityColors
            Dim ent As Entity = kvp.Key
            Dim colorMethod As colorMethodType = kvp.Value.Item1
            Dim entColor As Color = kvp.Value.Item2
            ent.ColorMethod = colorMethod
            ent.Color = entColor
        Next

        originalEntityColors.Clear()
        MainDesign.Entities.Regen()
    End Sub


    ' Loads a MVR file into the viewer and restores its labels, measurements, ink strokes
    ' and exaggeration value
    Private Sub LoadMVRFile(filePath As String)
        ' Design collections and manager lists are cleared first, so the loaded file replaces the
        ' current model instead of being merged into it.
        MainDesign.Entities.Clear()
        MainDesign.Blocks.Clear()
        MainDesign.Layers.Clear()

        MainDesign.Materials.Clear()

        measurer.measurements.Clear()
        labelMgr.labels.Clear()
        inkMgr.strokes.Clear()

        Dim mvsSerializer = New modelViewerSuite.MVSFileSerializer()


        Dim fileReader = New ReadFile(filePath, mvsSerializer, False)

        ' Reads file from path
        fileReader.DoWork()

        ' Adds the read content to the design. The marker entities arrive with it and are filtered
        ' out below.
        fileReader.AddTo(MainDesign, Nothing)


        Dim markerList As New List(Of Entity)

        Dim foundExag As Boolean = False

        ' Make list of markers inside for measurement
        For Each entity1 In MainDesign.Entities
            If TypeOf entity1.EntityData Is modelViewerSuite.MVSBase Then
                Dim data = CType(entity1.EntityData, modelViewerSuite.MVSBase)

                Select Case data.Type
                    Case MVSType.EXAGGERATION
                        prevExag = zExaggeration
                        ' Both factors take the saved value because the saved geometry is already
                        ' scaled by it. A file saved at 5 then set to 1 is scaled by 1/5.
                        zExaggeration = Double.Parse(data.Description)
                        txtExaggeration.TextBoxText = zExaggeration.ToString
                        prevExag = zExaggeration
                        foundExag = True
                        markerList.Add(entity1)

                    Case MVSType.LABEL
                        ' Labels and ink are rebuilt from Description and UserData, measurements
                        ' from Description alone.
                        Dim read1 As LabelItem = SaveLabel.ReadLabelData(data.Description, data.UserData)
                        labelMgr.labels.Add(read1)
                        markerList.Add(entity1)

                    Case MVSType.MEASUREMENT
                        Dim readM As Measurement = SaveMeasurement.ReadMeasurementData(data.Description)
                        measurer.measurements.Add(readM)
                        markerList.Add(entity1)

                    Case MVSType.INK
                        Dim readI As InkStroke = SaveInk.ReadInkData(data.Description, data.UserData)
                        inkMgr.strokes.Add(readI)
                        markerList.Add(entity1)

                End Select


            End If


        Next

        ' With no exaggeration marker the file is treated as unscaled, and the text box is reset
        ' to match.
        If Not foundExag Then
            prevExag = 1.0
            zExaggeration = 1.0
            txtExaggeration.TextBoxText = zExaggeration.ToString
        End If


        ' Markers are removed after the scan, because removing them inside the For Each over the
        ' same collection would change it while it is being enumerated.
        For Each _entity In markerList
            MainDesign.Entities.Remove(_entity)
        Next

        ' Each material's diffuse alpha is recorded by name as the reference that
        ' ToggleObjectTransparency restores. Saving forces transparency back on first, so these
        ' alphas are the originals.
        MainDesign.MaterialTransparency.Clear()

        For Each mat In MainDesign.Materials
            MainDesign.MaterialTransparency.Add(mat.Name, mat.Diffuse.A)
        Next

        MainDesign.Rendered.ShowEdges = False

        ' The tree is rebuilt from the new entities, and ZoomFit then frames the whole model.
        groupTree.ShowTreeView()

        MainDesign.ZoomFit()
        MainDesign.Invalidate()

        ' The window title ends with the path of the loaded file.
        Text = $"Model Viewer Review For Civil Site Design: {filePath}"
    End Sub

    ' Toggle visibility of object side bar containing the TreeView of objects
    Private Sub ToggleObjectSideBar(sender As Object, e As EventArgs)
        ' The sidebar's collapsed state is the single source of truth: the ribbon button's Checked
        ' and toolbar button 1's Pushed are both derived from it, so either control keeps all
        ' three in step.
        splitContainerLR.Panel1Collapsed = Not splitContainerLR.Panel1Collapsed

        btnObjects.Checked = Not splitContainerLR.Panel1Collapsed
        MainDesign.ToolBar.Buttons(1).Pushed = btnObjects.Checked
    End Sub

    ' Go through each group and refresh their visibility status in dependance with the visibility
    ' status of the items inside the group whenever the "Refresh" button is clicked
    Private Sub RefreshObjectVisibility(sender As Object, e As EventArgs)
        ' Recomputes group visibility in the object tree from the visibility of the items inside
        ' each group.
        groupTree.RefreshVisibility()
    End Sub

    ' Main process of changing the exaggeration value
    ' Should only change the view of the model without changing any beside the vertical
    ' axis values
    Private Sub setExaggeration(sender As Object, e As EventArgs)
        Try
            Dim newExaggeration As Double
            ' Input must parse as a number greater than zero; otherwise nothing changes and a
            ' message is shown.
            If Double.TryParse(txtExaggeration.TextBoxText, newExaggeration) AndAlso newExaggeration > 0 Then


                ' Go through every object in the viewport and modify their vertical value
                ' according to their relative difference from one another
                For i As Integer = 0 To MainDesign.Entities.Count - 1
                    ' The loop runs by index so each entity can be replaced in place with its
                    ' scaled clone.
                    Dim entity1 As Entity = MainDesign.Entities(i)


                    Dim scaledEntity = entity1.Clone()

                    If TypeOf entity1.EntityData Is modelViewerSuite.MVSBase Then
                        Dim dataMVSTemp = CType(entity1.EntityData, modelViewerSuite.MVSBase)
                        ' The clone gets its own new MVSBase with the same fields, so the original
                        ' and the clone do not share one data object.
                        Dim data = New modelViewerSuite.MVSBase(dataMVSTemp.Name, dataMVSTemp.Description, dataMVSTemp.Type, dataMVSTemp.Layer, dataMVSTemp.ID, dataMVSTemp.UserData)


                        scaledEntity.EntityData = data


                    End If

                    ' Create a transformation matrix for scaling
                    Dim scaleMatrix As New Transformation()
                    ' Only Z is scaled, by the ratio of new to previous factor. With prevExag 2
                    ' and new 5 the factor is 2.5, so a vertex at Z 10 (real 5) moves to 25 (real
                    ' 5 times 5).
                    scaleMatrix.Scaling(1, 1, newExaggeration / prevExag)

                    ' Apply the scaling to the entity
                    scaledEntity.TransformBy(scaleMatrix)

                    ' Update the entity in the collection
                    MainDesign.Entities(i) = scaledEntity
                Next
                ' The tree's items hold the entities' MVSBase objects, which the clones replaced.
                groupTree.ShowTreeView()

                ' Get current target of the camera
                Dim oldTarget As Point3D = MainDesign.Camera.Target

                ' Create a new target with the updated Z value
                Dim newTarget As New Point3D(oldTarget.X, oldTarget.Y, oldTarget.Z / prevExag)

                ' Scale the target's Z by the new exaggeration
                Dim newTarget1 As New Point3D(newTarget.X, newTarget.Y, newTarget.Z * newExaggeration)

                ' Remember the old camera position
                Dim oldPosition As Point3D = MainDesign.Camera.Location

                ' Calculate the camera direction vector relative to the old target
                Dim cameraDirection As New Vector3D(oldPosition.X - oldTarget.X,
                                            oldPosition.Y - oldTarget.Y,
                                            oldPosition.Z - oldTarget.Z)

                ' Scale the camera direction along the z-axis based on the exaggeration factor change
                Dim zScale As Double = newExaggeration / prevExag
                ' The camera target Z is first divided by prevExag and multiplied by the new
                ' factor, and the offset from target to camera gets its Z scaled by the same
                ' ratio. Target Z 20 with 2 to 5 becomes 50, and an offset Z of 100 becomes 250,
                ' so the view keeps its place relative to the scaled model.
                cameraDirection = New Vector3D(cameraDirection.X, cameraDirection.Y, cameraDirection.Z * zScale)

                ' Calculate the new camera position based on the newTarget and scaled direction
                Dim newPosition As New Point3D(newTarget1.X + cameraDirection.X,
                                               newTarget1.Y + cameraDirection.Y,
                                               newTarget1.Z + cameraDirection.Z)

                ' Set the camera to keep its direction and adapt its distance
                MainDesign.Camera.Target = newTarget1
                ' The new location is the new target plus the scaled offset, so X and Y are kept
                ' and only heights change.
                MainDesign.Camera.Location = newPosition

                ' Refresh the viewport
                MainDesign.Invalidate()

                ' Both factors are updated only after entities and camera are scaled, so the next
                ' change is applied relative to this one.
                zExaggeration = newExaggeration
                prevExag = newExaggeration
            Else
                MessageBox.Show("The exaggeration should be a number greater than 0!")
            End If

        Catch ex As Exception
            ' Any exception during scaling is reported in a message box instead of propagating out
            ' of the handler.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' Shows the TreeView of the list of labels to modify
    Private Sub ListAllLabels(sender As Object, e As EventArgs)
        ' Opens a modeless window listing labels, working directly on labelMgr.
        Dim labelform = New frmLabelsList(labelMgr)
        labelform.Show()
    End Sub

    Private Sub OnAddInkToggled(sender As Object, e As EventArgs)

        ' Entering ink mode ends measurement and label modes and box selection in the same way as
        ' StartMeasure, then sets ActionMode None so viewport picking does not react while strokes
        ' are drawn.
        If addInkButton.Checked Then

            If addDistanceMeasurement.Checked Then
                measurer.StartMeasure()
            End If

            If addLabelButton.Checked Then
                labelMgr.StartAddMode()
            End If

            If MainDesign.ActionMode = actionType.SelectVisibleByBox Then
                MainDesign.ActionMode = actionType.SelectVisibleByPick
                btnSelectMode.BackColor = Color.White
                For Each e1 In MainDesign.Entities
                    e1.Selected = False
                Next

                MainDesign.ToolBar.Buttons(2).Pushed = False
                MainDesign.ToolBar.Buttons(4).Pushed = True
            End If

            ' start ink mode and pick color
            MainDesign.ActionMode = actionType.None
            MainDesign.Cursor = Cursors.Cross

            Using cd As New ColorDialog()
                ' The dialog opens on the current ink colour. Cancelling undoes the mode change
                ' and exits before inkMgr.Enable runs, so ink mode never starts without a
                ' confirmed colour.
                cd.Color = inkMgr.InkColour
                If cd.ShowDialog() = DialogResult.OK Then
                    inkMgr.InkColour = cd.Color
                Else
                    inkMgr.Disable()
                    addInkButton.Checked = False
                    MainDesign.ActionMode = actionType.SelectVisibleByPick
                    Exit Sub
                End If
            End Using

            inkMgr.Enable()

        Else
            ' Leaving ink mode by clicking the checked button restores pick mode and the default
            ' cursor.
            MainDesign.ActionMode = actionType.SelectVisibleByPick
            MainDesign.Cursor = Cursors.Default
            inkMgr.Disable()
        End If

    End Sub

    Private Sub DeleteInk(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            ' Runs after DeleteMeasurement for the same Delete press, so a selected stroke is
            ' removed together with any selected measurement or label.
            inkMgr.DeleteSelectedStroke()
            e.Handled = True
        End If
    End Sub

    ' Change type of distance to now measure in
    Private Sub ToggleDistanceMeasureType(sender As Object, e As EventArgs)
        ' The button text is the state; the image and tooltip switch with it, and distanceType is
        ' set for new measurements.
        If toggleDistanceType.Text = "2D Distance" Then
            toggleDistanceType.Text = "3D Distance"
            toggleDistanceType.ToolTip = "Distance is now measured in 3D."
            toggleDistanceType.Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "MVMeasure3D32x32.png")
            distanceType = Constants.MeasurementType.ThreeD
        Else
            toggleDistanceType.Text = "2D Distance"
            toggleDistanceType.ToolTip = "Distance is now measured in 2D."
            toggleDistanceType.Image = Drawing.Image.FromFile(Settings.RESOURCE_PATH & "MVMeasure2D32x32.png")
            distanceType = Constants.MeasurementType.TwoD
        End If
        Refresh()
    End Sub

    Private Sub OnMeasurementMoveModeChanged(sender As Object, e As RibbonItemEventArgs)
        ' Texts other than the two known items leave the mode unchanged.
        If e.Item.Text = "Gizmo Move" Then
            mover.UseSurfaceSnapMode = False
        ElseIf e.Item.Text = "Free Move" Then
            mover.UseSurfaceSnapMode = True
        End If
    End Sub

    ' If user presses the "Esc" key, they will exit any current mode that the model
    ' viewer is currently using
    Private Sub ExitAllMode(sender As Object, e As KeyEventArgs)
        ' Escape leaves box selection, measurement, label and ink modes, then sets single pick
        ' whatever mode was active.
        If e.KeyCode = Keys.Escape Then

            If MainDesign.ActionMode = actionType.SelectVisibleByBox Then
                MainDesign.ActionMode = actionType.SelectVisibleByPick
                btnSelectMode.BackColor = Color.White
                For Each item In MainDesign.Entities
                    item.Selected = False
                Next
                MainDesign.ToolBar.Buttons(2).Pushed = False
                MainDesign.ToolBar.Buttons(4).Pushed = True
            End If

            ' As in the other handlers, StartMeasure and StartAddMode are called again while their
            ' buttons are checked in order to leave those modes.
            If addDistanceMeasurement.Checked = True Then
                measurer.StartMeasure()
            End If

            If addLabelButton.Checked Then
                labelMgr.StartAddMode()
            End If

            If addInkButton.Checked Then
                addInkButton.Checked = False
                inkMgr.Disable()
            End If

            MainDesign.ActionMode = actionType.SelectVisibleByPick
        End If
    End Sub

    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnGroup.Click
        ShowGroupForm(sender, e)
    End Sub

    Private Sub btnToggleSelect(sender As Object, e As EventArgs) Handles btnSelectMode.Click
        ' Reads toolbar button 2's Pushed state. When it is not pushed, box select is cancelled
        ' and pan is pushed; when pushed, add modes are ended and box selection starts, with the
        ' form button turned red.
        If Not MainDesign.ToolBar.Buttons(2).Pushed Then
            MainDesign.ActionMode = actionType.SelectVisibleByPick
            btnSelectMode.BackColor = Color.White
            MainDesign.ToolBar.Buttons(2).Pushed = False
            MainDesign.ToolBar.Buttons(4).Pushed = True
            For Each item In MainDesign.Entities
                item.Selected = False
            Next
        Else

            If addDistanceMeasurement.Checked = True Then
                measurer.StartMeasure()
            End If

            If addInkButton.Checked Then
                addInkButton.Checked = False
                inkMgr.Disable()
            End If
            If addLabelButton.Checked Then
                labelMgr.StartAddMode()
            End If

            MainDesign.ActionMode = actionType.SelectVisibleByBox
            btnSelectMode.BackColor = Color.Red
            MainDesign.ToolBar.Buttons(2).Pushed = True
            MainDesign.ToolBar.Buttons(4).Pushed = False
        End If
    End Sub

    Private Sub btnTogglePan(sender As Object, e As EventArgs)
        ' Pan ends every add mode, cancels box selection if it was active, then leaves pan pushed
        ' and select released whatever the previous state.
        If addDistanceMeasurement.Checked Then measurer.StartMeasure()

        If addInkButton.Checked Then
            addInkButton.Checked = False
            inkMgr.Disable()
        End If

        If addLabelButton.Checked Then
            labelMgr.StartAddMode()
        End If

        If MainDesign.ToolBar.Buttons(2).Pushed Then
            MainDesign.ActionMode = actionType.SelectVisibleByPick
            btnSelectMode.BackColor = Color.White
            MainDesign.ToolBar.Buttons(2).Pushed = False
            For Each item In MainDesign.Entities
                item.Selected = False
            Next
        End If
        MainDesign.ToolBar.Buttons(4).Pushed = True
        MainDesign.ToolBar.Buttons(2).Pushed = False
    End Sub

    Private Sub btnHideSelectedObjects(sender As Object, e As EventArgs)
        ' Hides every selected entity and collects its EntityData. Tree item nodes whose Tag is
        ' one of these objects are unchecked, so the tree matches the viewport. Entities without
        ' EntityData are hidden but leave the tree unchanged.
        Dim hiddenEntityDatas As New HashSet(Of Object)
        For Each entity1 In MainDesign.Entities
            If entity1.Selected Then
                entity1.Visible = False

                If entity1.EntityData IsNot Nothing Then
                    hiddenEntityDatas.Add(entity1.EntityData)
                End If
            End If
        Next


        ' The tree has two levels, group nodes containing item nodes; only item nodes are
        ' unchecked here, and UpdateAllNodesCheckState then recomputes the group states.
        For Each group As TreeNode In treeObjectGroup.Nodes
            For Each item As TreeNode In group.Nodes
                If hiddenEntityDatas.Contains(item.Tag) Then
                    item.Checked = False
                End If
            Next
        Next

        groupTree.UpdateAllNodesCheckState()
        MainDesign.Invalidate()
    End Sub

    Private Sub InitializeTreeViewStateImages()
        Dim treeObjectGroupImageList As New ImageList()
        treeObjectGroupImageList.ImageSize = New Size(16, 16)
        ' State images are addressed by position, so the adding order fixes the indexes used for
        ' unchecked, checked and partially checked nodes.
        treeObjectGroupImageList.Images.Add(Drawing.Image.FromFile(Settings.RESOURCE_PATH & "Uncheck.png")) ' 0: Unchecked
        treeObjectGroupImageList.Images.Add(Drawing.Image.FromFile(Settings.RESOURCE_PATH & "AllCheck.png")) ' 1: Checked

        treeObjectGroupImageList.Images.Add(Drawing.Image.FromFile(Settings.RESOURCE_PATH & "PartialCheck.png")) ' 2: Indeterminate

        treeObjectGroup.StateImageList = treeObjectGroupImageList
    End Sub


    Private Function CreateCheckBoxImage(state As CheckBoxState) As Bitmap
        ' Draws a 16 by 16 checkbox in the given visual state onto a new bitmap, which the caller
        ' owns and must dispose.
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' Draw the checkbox
            CheckBoxRenderer.DrawCheckBox(g, New System.Drawing.Point(0, 0), state)
        End Using
        Return bmp
    End Function


End Class
