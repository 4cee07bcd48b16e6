' Holds the display settings for a subgrade model viewer and moves them between three places: this
' object, the viewer's ribbon controls and the layers of the viewer's 3D model. SetFromRibbon
' copies ribbon control states into the properties and then saves the session's viewer manager to
' a data file. SetToRibbon pushes the properties back into the ribbon and rebuilds the sub-model
' drop-down. SetLayerVisibility applies the show flags to named model layers. Every method reaches
' the viewer, the current sub-model and the saved manager through shared members of
' BELVETECViewerSession, so those must be set before any of these methods run.
Imports devDept.Eyeshot
Imports System.Drawing
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries

''' <summary>
''' Every field is a plain value or a string, so serializing an instance captures the whole settings
''' state, including the transform origin.
''' </summary>
<Global.System.Serializable()>
Public Class BELVETECSubgradeViewerManager

    'basic properties
    Private _loadedSubModelGUID As String
    ''' <summary>
    ''' -9999 means "no transform origin yet". SetTransform checks only the X value against this
    ''' marker, so X and Y are expected to be set together.
    ''' </summary>
    Private _xTransform As Double = -9999
    Private _yTransform As Double = -9999
    ''' <summary>
    ''' Nothing in this class reads this value or ExaggerationBase. GetExaggeratedZ returns
    ''' elevations unchanged whatever they hold.
    ''' </summary>
    Private _exaggeration As Double = 1.0
    ''' <summary>
    ''' Filled from the z argument of the first SetTransform call that finds XTransform still at
    ''' -9999.
    ''' </summary>
    Private _exaggerationBase As Double = 0.0
    ''' <summary>
    ''' The ribbon's dynamic-update checkbox is mapped to curSubModel.IsDynamic, not to this field,
    ''' so only direct property access changes it.
    ''' </summary>
    Private _dynamicUpdate As Boolean = True
    ''' <summary>
    ''' The default matches the "Rendered" entry, which SetToRibbon writes into the visual-style
    ''' combo.
    ''' </summary>
    Private _visualStyle As BELVETECSubEnums.visualStyle = BELVETECSubEnums.visualStyle.rendered
    ''' <summary>
    ''' The background colour is stored as three separate channels with no alpha. The getter always
    ''' rebuilds an opaque colour: a colour set with A=128, R=10, G=20, B=30 reads back with A=255
    ''' and the same RGB.
    ''' </summary>
    Private _backColorR As Integer = 255
    Private _backColorG As Integer = 255
    Private _backColorB As Integer = 255
    ''' <summary>
    ''' The camera values round-trip through ribbon text boxes as strings, converted implicitly in
    ''' both directions.
    ''' </summary>
    Private _cameraLength As Double = 5.0
    Private _cameraHeight As Double = 1.0
    Private _showRegions As Boolean = True
    ''' <summary>
    ''' This flag is synchronised with the ribbon, but SetLayerVisibility has no layer for it.
    ''' Region ends have neither a ribbon control nor a layer here.
    ''' </summary>
    Private _showOmittedRegions As Boolean = True
    Private _showRegionEnds As Boolean = True
    Private _showSectionalBreaklines As Boolean = True
    Private _showLinearBreaklines As Boolean = True
    Private _showOmittedBreaklines As Boolean = True
    Private _showDesignSurface As Boolean = False
    Private _showExistingSurface As Boolean = False
    Private _showSubgradeSurface As Boolean = True
    Private _showChainageLabels As Boolean = False
    Private _showSectionLabels As Boolean = True
    Private _showPipeNetworks As Boolean = False
    Private _showStringLabels As Boolean = True


    'simple properties
    Public Property XTransform() As Double
        Get
            Return Me._xTransform
        End Get
        Set(value As Double)
            Me._xTransform = value
        End Set
    End Property
    Public Property YTransform() As Double
        Get
            Return Me._yTransform
        End Get
        Set(value As Double)
            Me._yTransform = value
        End Set
    End Property
    Public Property Exaggeration() As Double
        Get
            Return Me._exaggeration
        End Get
        Set(value As Double)
            Me._exaggeration = value
        End Set
    End Property

    Public Property DynamicUpdate() As Boolean
        Get
            Return Me._dynamicUpdate
        End Get
        Set(value As Boolean)
            Me._dynamicUpdate = value
        End Set
    End Property
    Public Property VisualStyle() As BELVETECSubEnums.visualStyle
        Get
            Return Me._visualStyle
        End Get
        Set(value As BELVETECSubEnums.visualStyle)
            Me._visualStyle = value
        End Set
    End Property
    ''' <summary>
    ''' Only R, G and B are copied in, so any alpha on the assigned colour is discarded.
    ''' </summary>
    Public Property BackColor() As Color
        Get
            Return Color.FromArgb(Me._backColorR, Me._backColorG, Me._backColorB)
        End Get
        Set(value As Color)
            Me._backColorR = value.R
            Me._backColorG = value.G
            Me._backColorB = value.B
        End Set
    End Property
    Public Property ShowRegions() As Boolean
        Get
            Return Me._showRegions
        End Get
        Set(value As Boolean)
            Me._showRegions = value
        End Set
    End Property
    Public Property ShowRegionEnds() As Boolean
        Get
            Return Me._showRegionEnds
        End Get
        Set(value As Boolean)
            Me._showRegionEnds = value
        End Set
    End Property

    Public Property ShowSectionalBreaklines() As Boolean
        Get
            Return Me._showSectionalBreaklines
        End Get
        Set(value As Boolean)
            Me._showSectionalBreaklines = value
        End Set
    End Property

    Public Property ShowLinearBreaklines() As Boolean
        Get
            Return Me._showLinearBreaklines
        End Get
        Set(value As Boolean)
            Me._showLinearBreaklines = value
        End Set
    End Property
    Public Property ExaggerationBase() As Double
        Get
            Return Me._exaggerationBase
        End Get
        Set(value As Double)
            Me._exaggerationBase = value
        End Set
    End Property

    Public Property ShowOmittedBreaklines() As Boolean
        Get
            Return Me._showOmittedBreaklines
        End Get
        Set(value As Boolean)
            Me._showOmittedBreaklines = value
        End Set
    End Property
    Public Property ShowExistingSurface() As Boolean
        Get
            Return Me._showExistingSurface
        End Get
        Set(value As Boolean)
            Me._showExistingSurface = value
        End Set
    End Property
    Public Property ShowSubgradeSurface() As Boolean
        Get
            Return Me._showSubgradeSurface
        End Get
        Set(value As Boolean)
            Me._showSubgradeSurface = value
        End Set
    End Property
    Public Property ShowChainageLabels() As Boolean
        Get
            Return Me._showChainageLabels
        End Get
        Set(value As Boolean)
            Me._showChainageLabels = value
        End Set
    End Property
    Public Property ShowSectionLabels() As Boolean
        Get
            Return Me._showSectionLabels
        End Get
        Set(value As Boolean)
            Me._showSectionLabels = value
        End Set
    End Property
    ''' <summary>
    ''' No method in this class reads or writes this identifier.
    ''' </summary>
    Public Property LoadedSubModelGUID() As String
        Get
            Return Me._loadedSubModelGUID
        End Get
        Set(value As String)
            Me._loadedSubModelGUID = value
        End Set
    End Property


    Public Property ShowPipeNetworks() As Boolean
        Get
            Return Me._showPipeNetworks
        End Get
        Set(value As Boolean)
            Me._showPipeNetworks = value
        End Set
    End Property

    Public Property ShowStringLabels() As Boolean
        Get
            Return Me._showStringLabels
        End Get
        Set(value As Boolean)
            Me._showStringLabels = value
        End Set
    End Property

    Public Property CameraLength() As Double
        Get
            Return Me._cameraLength
        End Get
        Set(value As Double)
            Me._cameraLength = value
        End Set
    End Property

    Public Property CameraHeight() As Double
        Get
            Return Me._cameraHeight
        End Get
        Set(value As Double)
            Me._cameraHeight = value
        End Set
    End Property


    Public Property ShowDesignSurface() As Boolean
        Get
            Return Me._showDesignSurface
        End Get
        Set(value As Boolean)
            Me._showDesignSurface = value
        End Set
    End Property

    Public Property ShowOmittedRegions() As Boolean
        Get
            Return Me._showOmittedRegions
        End Get
        Set(value As Boolean)
            Me._showOmittedRegions = value
        End Set
    End Property

    ''' <summary>
    ''' Sets Visible on eleven named layers of curViewer.Model1, one per show flag. Each name must
    ''' match a layer already present in the model's layer collection. Omitted regions and region
    ''' ends are not applied here.
    ''' </summary>
    Public Sub SetLayerVisibility()
        BELVETECViewerSession.curViewer.Model1.Layers("region").Visible = ShowRegions
        BELVETECViewerSession.curViewer.Model1.Layers("sectionalBreakline").Visible = ShowSectionalBreaklines
        BELVETECViewerSession.curViewer.Model1.Layers("linearBreakline").Visible = ShowLinearBreaklines
        BELVETECViewerSession.curViewer.Model1.Layers("omittedLinearBreakline").Visible = ShowOmittedBreaklines
        BELVETECViewerSession.curViewer.Model1.Layers("designSurface").Visible = ShowDesignSurface
        BELVETECViewerSession.curViewer.Model1.Layers("existingSurface").Visible = ShowExistingSurface
        BELVETECViewerSession.curViewer.Model1.Layers("subgradeSurface").Visible = ShowSubgradeSurface
        BELVETECViewerSession.curViewer.Model1.Layers("chainageLabel").Visible = ShowChainageLabels
        BELVETECViewerSession.curViewer.Model1.Layers("sectionLabel").Visible = ShowSectionLabels
        BELVETECViewerSession.curViewer.Model1.Layers("pipeNetworks").Visible = ShowPipeNetworks
        BELVETECViewerSession.curViewer.Model1.Layers("stringLabels").Visible = ShowStringLabels

        If BELVETECViewerSession.curSubStyles.PerformanceMode = True Then
        End If

    End Sub

    Public Sub SetFromRibbon()
        ' The comparisons are exact and case-sensitive. Combo text that matches none of the five
        ' strings leaves VisualStyle as it was. Because the strings differ, at most one branch
        ' fires and the order of checks does not matter.
        If BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Rendered" Then VisualStyle = BELVETECSubEnums.visualStyle.rendered
        If BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Shaded" Then VisualStyle = BELVETECSubEnums.visualStyle.shaded
        If BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Shaded With Edges" Then VisualStyle = BELVETECSubEnums.visualStyle.shadedWithEdges
        If BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Wireframe" Then VisualStyle = BELVETECSubEnums.visualStyle.wireframe
        If BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Rendered With Edges" Then VisualStyle = BELVETECSubEnums.visualStyle.renderedWithEdges

        ' Each show flag takes the Checked state of its matching ribbon checkbox, one to one with
        ' the assignments in SetToRibbon.
        ShowRegions = BELVETECViewerSession.curViewer.ribChkShowRegions.Checked
        ShowOmittedRegions = BELVETECViewerSession.curViewer.ribChkShowOmittedRegions.Checked
        ShowSectionalBreaklines = BELVETECViewerSession.curViewer.ribChkShowSectionalBreaklines.Checked
        ShowLinearBreaklines = BELVETECViewerSession.curViewer.ribChkShowLinearBreaklines.Checked
        ShowOmittedBreaklines = BELVETECViewerSession.curViewer.ribChkShowOmittedBreaklines.Checked
        ShowDesignSurface = BELVETECViewerSession.curViewer.ribChkShowDesignSurface.Checked
        ShowExistingSurface = BELVETECViewerSession.curViewer.ribChkShowExistingSurface.Checked
        ShowSubgradeSurface = BELVETECViewerSession.curViewer.ribChkShowSubgradeSurface.Checked
        ShowChainageLabels = BELVETECViewerSession.curViewer.ribChkShowChainageLabels.Checked
        ShowSectionLabels = BELVETECViewerSession.curViewer.ribChkShowSectionLabels.Checked
        ShowPipeNetworks = BELVETECViewerSession.curViewer.ribChkShowPipeNetworks.Checked
        ShowStringLabels = BELVETECViewerSession.curViewer.ribChkShowStringLabels.Checked
        ' TextBoxText is a string converted implicitly to Double. Text such as "1.5" works, but
        ' empty or non-numeric text throws InvalidCastException before the file is written.
        CameraHeight = BELVETECViewerSession.curViewer.ribTxtCameraHeight.TextBoxText
        CameraLength = BELVETECViewerSession.curViewer.ribTextCameraLength.TextBoxText
        ' With no sub-model loaded, the dynamic-update and build-surface checkbox states are not
        ' stored anywhere.
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            BELVETECViewerSession.curSubModel.IsDynamic = BELVETECViewerSession.curViewer.ribChkDynamicUpdate.Checked
            BELVETECViewerSession.curSubModel.IsBuildsSurface = BELVETECViewerSession.curViewer.ribChkBuildSurface.Checked
        End If
        ' The saved object is BELVETECViewerSession.curViewerManager, not Me. The values read
        ' above reach the file only when this instance is the session's manager. The path is a
        ' plain concatenation, so datafolder must end with a path separator.
        BELVETECSubViewerManagerIO.Write(zdat.filePaths.datafolder & "subViewerManager.dat", BELVETECViewerSession.curViewerManager)
    End Sub

    ''' <summary>
    ''' This is the reverse of SetFromRibbon. A VisualStyle value outside the five handled cases
    ''' leaves the combo text unchanged.
    ''' </summary>
    Public Sub SetToRibbon()
        If VisualStyle = BELVETECSubEnums.visualStyle.rendered Then BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Rendered"
        If VisualStyle = BELVETECSubEnums.visualStyle.renderedWithEdges Then BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Rendered With Edges"
        If VisualStyle = BELVETECSubEnums.visualStyle.shaded Then BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Shaded"
        If VisualStyle = BELVETECSubEnums.visualStyle.shadedWithEdges Then BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Shaded With Edges"
        If VisualStyle = BELVETECSubEnums.visualStyle.wireframe Then BELVETECViewerSession.curViewer.ribCboVisualStyle.TextBoxText = "Wireframe"

        BELVETECViewerSession.curViewer.ribChkShowOmittedRegions.Checked = ShowOmittedRegions
        BELVETECViewerSession.curViewer.ribChkShowRegions.Checked = ShowRegions
        BELVETECViewerSession.curViewer.ribChkShowSectionalBreaklines.Checked = ShowSectionalBreaklines
        BELVETECViewerSession.curViewer.ribChkShowLinearBreaklines.Checked = ShowLinearBreaklines
        BELVETECViewerSession.curViewer.ribChkShowOmittedBreaklines.Checked = ShowOmittedBreaklines
        BELVETECViewerSession.curViewer.ribChkShowDesignSurface.Checked = ShowDesignSurface
        BELVETECViewerSession.curViewer.ribChkShowExistingSurface.Checked = ShowExistingSurface
        BELVETECViewerSession.curViewer.ribChkShowSubgradeSurface.Checked = ShowSubgradeSurface
        BELVETECViewerSession.curViewer.ribChkShowChainageLabels.Checked = ShowChainageLabels
        BELVETECViewerSession.curViewer.ribChkShowSectionLabels.Checked = ShowSectionLabels
        BELVETECViewerSession.curViewer.ribChkShowPipeNetworks.Checked = ShowPipeNetworks
        BELVETECViewerSession.curViewer.ribChkShowStringLabels.Checked = ShowStringLabels
        ' The Double is converted implicitly to text, so 1.5 becomes "1.5" under a culture using a
        ' dot decimal separator. SetFromRibbon can then parse it back.
        BELVETECViewerSession.curViewer.ribTxtCameraHeight.TextBoxText = CameraHeight
        BELVETECViewerSession.curViewer.ribTextCameraLength.TextBoxText = CameraLength

        ' The drop-down is rebuilt here, so it reflects the current sub-model list each time
        ' settings are pushed to the ribbon.
        LoadSubModelListIntoRibbon()

        ' Without a loaded sub-model, these two checkboxes keep whatever state they already had.
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            BELVETECViewerSession.curViewer.ribChkDynamicUpdate.Checked = BELVETECViewerSession.curSubModel.IsDynamic
            BELVETECViewerSession.curViewer.ribChkBuildSurface.Checked = BELVETECViewerSession.curSubModel.IsBuildsSurface
        End If

    End Sub

    ''' <summary>
    ''' This rebuilds the drop-down from BELVETECSubModelManager.subModelList and then selects the
    ''' current sub-model by name.
    ''' </summary>
    Public Sub LoadSubModelListIntoRibbon()
        ' The loading flag stays True for the whole rebuild, including the text assignment. It is
        ' set back to False only after the last step, so code elsewhere that checks it sees every
        ' change made here as a load.
        BELVETECViewerSession.curViewer.loading = True
        ' Clearing first prevents repeated calls from appending duplicate buttons.
        BELVETECViewerSession.curViewer.ribCboSubModelList.DropDownItems.Clear()
        ' One button is added per sub-model, in list order, labelled with ModelName. Two
        ' sub-models with the same name give two identical entries.
        For Each smdl As BELVETECSubModel In BELVETECSubModelManager.subModelList
            Dim but As New System.Windows.Forms.RibbonButton
            but.Text = smdl.ModelName
            but.DrawDropDownIconsBar = False
            BELVETECViewerSession.curViewer.ribCboSubModelList.DropDownItems.Add(but)
        Next
        ' The current model is shown by setting the combo's text, not by selecting one of the
        ' buttons just added.
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            BELVETECViewerSession.curViewer.ribCboSubModelList.TextBoxText = BELVETECViewerSession.curSubModel.ModelName
        Else
            ' With no sub-model loaded, the combo shows empty text rather than keeping the
            ' previous name.
            BELVETECViewerSession.curViewer.ribCboSubModelList.TextBoxText = ""
        End If

        BELVETECViewerSession.curViewer.loading = False

    End Sub
    ''' <summary>
    ''' Only the call that finds XTransform at -9999 takes effect. SetTransform(1000, 2000, 50)
    ''' followed by SetTransform(5, 6, 7) leaves 1000, 2000 and 50 in place. Writing -9999 back
    ''' through the XTransform property lets the next call set the origin again.
    ''' </summary>
    Public Sub SetTransform(x As Double, y As Double, z As Double)
        If XTransform = -9999 Then
            XTransform = x
            YTransform = y
            ExaggerationBase = z
        End If
    End Sub

    ''' <summary>
    ''' Returns Elevation unchanged: 12.3 in gives 12.3 out. Exaggeration and ExaggerationBase play
    ''' no part in the result.
    ''' </summary>
    Public Function GetExaggeratedZ(Elevation As Double) As Double
        Return Elevation
    End Function
End Class
