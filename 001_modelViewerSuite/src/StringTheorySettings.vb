' Serializable viewer preferences that SettingsIO stores in StringerSettings.dat and that Launcher
' installs as SurveyStringManager.Settings. Each setting lives in private fields that carry their
' defaults and is reached through a property. BinaryFormatter stores those fields, not the
' properties. Colours are kept as separate R, G and B integers and rebuilt on each get. SetToForm
' copies the values into a frmSettings dialog, and SetFromForm copies the edited controls back so
' SettingsIO.Write can persist them.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports LANTERIX_CAD
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries.modPublics.zdat
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
<Serializable()>
Public Class StringTheorySettings
    ''' <summary>
    ''' Rendering back end, stored in _renderer with a default of direct3d. Neither SetToForm nor
    ''' SetFromForm touches it.
    ''' </summary>
    Public Enum RendererType
        direct3d
        opengl
    End Enum
    ''' <summary>
    ''' Not touched by SetToForm or SetFromForm, so a dialog round trip leaves it unchanged.
    ''' </summary>
    Dim _useParallelProcessing As Boolean = False
    Property UseParallelProcessing() As Boolean
        Get
            Return _useParallelProcessing
        End Get
        Set(ByVal value As Boolean)
            _useParallelProcessing = value
        End Set
    End Property
    Dim _showPointNumber As Boolean = True
    Public Property ShowPointNumber As Boolean
        Get
            Return _showPointNumber
        End Get
        Set(value As Boolean)
            _showPointNumber = value
        End Set
    End Property

    Dim _showPointCode As Boolean = True
    Public Property ShowPointCode As Boolean
        Get
            Return _showPointCode
        End Get
        Set(value As Boolean)
            _showPointCode = value
        End Set
    End Property
    Dim _showPointElevation As Boolean = True
    Public Property ShowPointElevation As Boolean
        Get
            Return _showPointElevation
        End Get
        Set(value As Boolean)
            _showPointElevation = value
        End Set
    End Property

    ''' <summary>
    ''' Single precision. SetFromForm fills it with CSng, which parses the text using the current
    ''' culture's decimal separator.
    ''' </summary>
    Dim _pointFontSize As Single = 9
    Public Property PointFontSize As Single
        Get
            Return _pointFontSize
        End Get
        Set(value As Single)
            _pointFontSize = value
        End Set
    End Property

    Dim _useLayerColourForLabel As Boolean = True
    Public Property UseLayerColourForLabel As Boolean
        Get
            Return _useLayerColourForLabel
        End Get
        Set(value As Boolean)
            _useLayerColourForLabel = value
        End Set
    End Property


    ''' <summary>
    ''' The colour is stored as three integer channels. The getter calls Color.FromArgb(r, g, b),
    ''' which gives alpha 255, and the setter keeps only R, G and B. Example: assigning
    ''' Color.FromArgb(128, 10, 20, 30) reads back with alpha 255 and channels 10, 20, 30.
    ''' </summary>
    Dim _labelTextColorR As Integer = Color.White.R
    Dim _labelTextColorG As Integer = Color.White.G
    Dim _labelTextColorB As Integer = Color.White.B
    Public Property LabelTextColor As Color
        Get
            Return Color.FromArgb(_labelTextColorR, _labelTextColorG, _labelTextColorB)
        End Get
        Set(value As Color)
            _labelTextColorR = value.R
            _labelTextColorG = value.G
            _labelTextColorB = value.B

        End Set
    End Property

    ''' <summary>
    ''' Uses the same three-channel storage, so any alpha in the assigned colour is lost.
    ''' Transparency is held separately in _labelBackColorTransparency.
    ''' </summary>
    Dim _labelBackColorR As Integer = Color.Black.R
    Dim _labelBackColorG As Integer = Color.Black.G
    Dim _labelBackColorB As Integer = Color.Black.B
    Public Property LabelBackColor As Color
        Get
            Return Color.FromArgb(_labelBackColorR, _labelBackColorG, _labelBackColorB)
        End Get
        Set(value As Color)
            _labelBackColorR = value.R
            _labelBackColorG = value.G
            _labelBackColorB = value.B

        End Set
    End Property
    ''' <summary>
    ''' Plain integer with a default of 100. No range check is made, so SetFromForm stores whatever
    ''' CInt yields from the text box.
    ''' </summary>
    Dim _labelBackColorTransparency As Integer = 100
    Public Property LabelBackColorTransparency As Integer
        Get
            Return _labelBackColorTransparency
        End Get
        Set(value As Integer)
            _labelBackColorTransparency = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to the channels of Color.Yellow and reads back as an opaque colour, like the other
    ''' label colours.
    ''' </summary>
    Dim _labelSelectionColorR As Integer = Color.Yellow.R
    Dim _labelSelectionColorG As Integer = Color.Yellow.G
    Dim _labelSelectionColorB As Integer = Color.Yellow.B
    Public Property LabelSelectionColor As Color
        Get
            Return Color.FromArgb(_labelSelectionColorR, _labelSelectionColorG, _labelSelectionColorB)
        End Get
        Set(value As Color)
            _labelSelectionColorR = value.R
            _labelSelectionColorG = value.G
            _labelSelectionColorB = value.B

        End Set
    End Property

    Dim _arcToChordRate As Double = 0.01
    Property ArcToChordRate() As Double
        Get
            Return _arcToChordRate
        End Get
        Set(ByVal value As Double)
            _arcToChordRate = value
        End Set
    End Property


    Dim _performanceModePointCount As Integer = 1500
    Property PerformanceModePointCount() As Integer
        Get
            Return _performanceModePointCount
        End Get
        Set(ByVal value As Integer)
            _performanceModePointCount = value
        End Set
    End Property

    Dim _renderer As RendererType = RendererType.direct3d
    Property Renderer() As RendererType
        Get
            Return _renderer
        End Get
        Set(ByVal value As RendererType)
            _renderer = value
        End Set
    End Property


    Dim _labelZoomRate As Double = 5
    Property LabelZoomRate() As Double
        Get
            Return _labelZoomRate
        End Get
        Set(ByVal value As Double)
            _labelZoomRate = value
        End Set
    End Property

    Dim _showMarker As Boolean = True
    Property ShowMarker() As Boolean
        Get
            Return _showMarker
        End Get
        Set(ByVal value As Boolean)
            _showMarker = value
        End Set
    End Property

    Dim _markerSize As Double = 0.1

    Property MarkerSize() As Double
        Get
            Return _markerSize
        End Get
        Set(ByVal value As Double)
            _markerSize = value
        End Set
    End Property

    Dim _markerColourR As Integer = Color.LightBlue.R
    Dim _markerColourG As Integer = Color.LightBlue.G
    Dim _markerColourB As Integer = Color.LightBlue.B
    Property MarkerColour() As Color
        Get
            Return Color.FromArgb(_markerColourR, _markerColourG, _markerColourB)
        End Get
        Set(ByVal value As Color)
            _markerColourR = value.R
            _markerColourG = value.G
            _markerColourB = value.B
        End Set
    End Property

    ''' <summary>
    ''' Pushes each dialog-backed setting into its control: numbers as text via CStr, flags into
    ''' check boxes, and colours as a button's BackColor.
    ''' </summary>
    Public Sub SetToForm(ByRef curForm As frmSettings)

        curForm.txtPerformanceModeCount.Text = CStr(PerformanceModePointCount)

        curForm.btnSelectionColour.BackColor = LabelSelectionColor

        curForm.txtArcToChordRate.Text = CStr(ArcToChordRate)
        curForm.txtLabelZoomRate.Text = CStr(LabelZoomRate)
        curForm.txtLabelFontSize.Text = CStr(PointFontSize)

        curForm.chkShowPointNumber.Checked = ShowPointNumber
        curForm.chkShowPointCode.Checked = ShowPointCode
        curForm.chkShowPointElevation.Checked = ShowPointElevation
        curForm.btnFontColour.BackColor = LabelTextColor
        curForm.chkUseLayerColour.Checked = UseLayerColourForLabel


        curForm.btnBackColour.BackColor = LabelBackColor
        curForm.txtBackTransparency.Text = CStr(LabelBackColorTransparency)

        curForm.chkShowMarker.Checked = ShowMarker
        curForm.txtMarkerSize.Text = CStr(MarkerSize)
        curForm.btnMarkerColour.BackColor = MarkerColour

    End Sub


    ''' <summary>
    ''' Reads the controls back in the same order, converting text with CInt, CDbl and CSng. If a
    ''' text box can't be converted, an InvalidCastException is thrown partway through, and the
    ''' properties assigned before it stay changed.
    ''' </summary>
    Public Sub SetFromForm(curForm As frmSettings)

        ' CInt rounds a fractional entry to the nearest integer and sends halves to the even
        ' value. Example: "1500.5" becomes 1500 and "1501.5" becomes 1502.
        PerformanceModePointCount = CInt(curForm.txtPerformanceModeCount.Text)

        ' Colours come from the buttons' BackColor, so a picked colour must be written to its
        ' button before this runs.
        LabelSelectionColor = curForm.btnSelectionColour.BackColor

        ArcToChordRate = CDbl(curForm.txtArcToChordRate.Text)
        LabelZoomRate = CDbl(curForm.txtLabelZoomRate.Text)
        PointFontSize = CSng(curForm.txtLabelFontSize.Text)

        ShowPointNumber = curForm.chkShowPointNumber.Checked
        ShowPointCode = curForm.chkShowPointCode.Checked
        ShowPointElevation = curForm.chkShowPointElevation.Checked
        LabelTextColor = curForm.btnFontColour.BackColor
        UseLayerColourForLabel = curForm.chkUseLayerColour.Checked


        LabelBackColor = curForm.btnBackColour.BackColor
        LabelBackColorTransparency = CInt(curForm.txtBackTransparency.Text)

        ShowMarker = curForm.chkShowMarker.Checked
        MarkerSize = CDbl(curForm.txtMarkerSize.Text)

        MarkerColour = curForm.btnMarkerColour.BackColor

    End Sub

End Class
