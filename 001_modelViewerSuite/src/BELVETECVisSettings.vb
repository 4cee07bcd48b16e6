' Holds the visualisation options as shared fields and moves them between the settings dialog,
' those fields and an XML file in the common folder. Save copies the dialog's controls into the
' fields and then writes each field as a child of the /Settings node. LoadSettings reads the file
' back into the fields. LoadForm calls LoadSettings first and then pushes the fields onto the
' controls, so the dialog shows what is in the file rather than any unsaved values held in memory.
' Other code reads the shared fields directly, and WebAddress uses WebServicesAddress to redirect
' web-service calls.
Imports ardLibraries.modPublics

Public Class BELVETECVisSettings

    ''' <summary>
    ''' Shared field initialisers run once, when the class is first used, so the path is fixed from
    ''' that moment for the rest of the process.
    ''' </summary>
    Public Shared SettingsPath As String = zdat.filePaths.commonFolder & "Visualisation\Settings.xml"

    ''' <summary>
    ''' These three flags mirror the dialog's three background radio buttons and are saved and
    ''' loaded independently of each other.
    ''' </summary>
    Public Shared BackgroundDefault As Boolean
    Public Shared BackgroundColour As Boolean
    Public Shared BackgroundImage As Boolean
    ''' <summary>
    ''' Each colour is kept as separate red, green and blue integers taken from the button's Color
    ''' bytes (0–255). LoadForm rebuilds the colour from them with Color.FromArgb.
    ''' </summary>
    Public Shared BackTopR As Integer
    Public Shared BackTopG As Integer
    Public Shared BackTopB As Integer
    Public Shared BackBottomR As Integer
    Public Shared BackBottomG As Integer
    Public Shared BackBottomB As Integer
    Public Shared BackgroundImageFilePath As String
    Public Shared ShowToolbar As Boolean
    Public Shared ShowViewCube As Boolean
    Public Shared ShowCoordIcon As Boolean
    ''' <summary>
    ''' True selects the OpenGL radio button and False selects Direct3D. It defaults to True when
    ''' the stored value cannot be read.
    ''' </summary>
    Public Shared OpenGL As Boolean = True

    Public Shared DefaultPrimaryStyle As String
    Public Shared DefaultBaseStyle As String
    Public Shared DefaultVisualStyle As String
    Public Shared DefaultExaggeration As Integer
    Public Shared AutoUpdate As Boolean
    Public Shared RoadNamesStyle As String
    Public Shared DesignDataStyle As String

    Public Shared DriveSpeed As Double
    Public Shared DriveEyeHeight As Double
    Public Shared DriveEyeOffset As Double
    Public Shared DriveTargetHeight As Double
    Public Shared DriveTargetOffset As Double
    Public Shared DriveTargetDistance As Double
    Public Shared DriveShowReverse As Boolean
    Public Shared DriveShowTarget As Boolean

    ''' <summary>
    ''' The initial values act as defaults until LoadSettings overwrites them. The two distances are
    ''' read from the file but are neither written by Save nor set from the dialog, so only the file
    ''' changes them. FastModeCalc is written back but is never taken from the dialog.
    ''' </summary>
    Public Shared MinDistanceEdgeCheck As Double = 30
    Public Shared MinDistanceAlongBDY As Double = 15
    Public Shared FastModeCalc As Boolean = True
    Public Shared ShowTooltips As Boolean = True
    Public Shared ShowPrimarySurfaceElevation As Boolean = True
    Public Shared ShowBaseSurfaceElevation As Boolean = True
    Public Shared ShowAdditionalSurfacesElevation As Boolean = True
    Public Shared ShowChainageOffset As Boolean = True
    Public Shared ShowDesignCrossfall As Boolean = True
    ''' <summary>
    ''' This default of 2000 matches the fallback LoadSettings uses when the stored HoverTime is
    ''' empty.
    ''' </summary>
    Public Shared HoverTime As Integer = 2000

    ''' <summary>
    ''' UseElevationsKey falls back to False in LoadSettings when its entry is empty. The key, user
    ''' name and password are written to the XML exactly as typed.
    ''' </summary>
    Public Shared UseElevationsKey As Boolean = False
    Public Shared ElevationsAPIKey As String
    Public Shared GoogleMapsAPI As String
    Public Shared NearMapPassword As String
    Public Shared NearMapUserName As String
    ''' <summary>Where the web services' fixed addresses go: empty for their own servers, else the scheme and host of
    ''' services on this machine (Settings.xml "WebServicesAddress", for example http://127.0.0.1:8765).</summary>
    Public Shared WebServicesAddress As String = ""

    ''' <summary>The address called for a web service's url: its scheme and host replaced by WebServicesAddress when set.</summary>
    Public Shared Function WebAddress(url As String) As String
        ' Nothing or an empty string means no redirect, so the caller's url is returned untouched.
        If String.IsNullOrEmpty(WebServicesAddress) Then Return url
        ' A trailing slash on the base is trimmed so that joining it to the path does not give a
        ' double slash. A url whose path and query are "/a/b?k=1" keeps exactly that part after
        ' the new scheme and host. New Uri throws on a relative or malformed url.
        Return WebServicesAddress.TrimEnd("/"c) & New Uri(url).PathAndQuery
    End Function

    ''' <summary>
    ''' Works in two stages: it copies the controls into the shared fields, and then writes the
    ''' fields to the file. The stages have separate Try blocks, so a failure in the first still
    ''' lets the second write every field. A field not yet copied when the failure happened is
    ''' written with its previous value.
    ''' </summary>
    Public Shared Sub Save(ByVal myData As AJEBfrmVisSettings)

        Try

            'store values in variables
            BackgroundDefault = myData.rdoDefaultBackground.Checked
            BackgroundColour = myData.rdoColourBackground.Checked
            BackgroundImage = myData.rdoImageBackground.Checked
            ' BackColor.R, G and B are Bytes, so each stored component is always within 0–255.
            BackTopR = myData.btnTopColour.BackColor.R
            BackTopG = myData.btnTopColour.BackColor.G
            BackTopB = myData.btnTopColour.BackColor.B
            BackBottomR = myData.btnBottomColour.BackColor.R
            BackBottomG = myData.btnBottomColour.BackColor.G
            BackBottomB = myData.btnBottomColour.BackColor.B
            BackgroundImageFilePath = myData.lblFilename.Text
            ShowToolbar = myData.chkShowToolbar.Checked
            ShowViewCube = myData.chkShowViewCube.Checked
            ShowCoordIcon = myData.chkCoordIcon.Checked
            OpenGL = myData.rdoOpenGL.Checked

            DefaultPrimaryStyle = myData.cboDefaultPrimary.Text
            DefaultBaseStyle = myData.cboDefaultBase.Text
            DefaultVisualStyle = myData.cboVisualStyle.Text
            DefaultExaggeration = myData.txtExageration.Value
            AutoUpdate = myData.chkAutoUpdate.Checked
            RoadNamesStyle = myData.cboRoadNamesStyle.Text
            DesignDataStyle = myData.cboDesignDataStyle.Text

            ' Implicit conversion of the text to Double uses the current culture. Text that does
            ' not parse throws, which skips every later copy in this block, including the tooltip
            ' and key settings.
            DriveSpeed = myData.txtSpeed.Text
            DriveEyeHeight = myData.txtEyeHeight.Text
            DriveEyeOffset = myData.txtEyeOffset.Text
            DriveTargetHeight = myData.txtTargetHeight.Text
            DriveTargetOffset = myData.txtTargetOffset.Text
            DriveTargetDistance = myData.txtTargetDistance.Text
            DriveShowReverse = myData.chkReverseDirection.Checked
            DriveShowTarget = myData.chkShowTarget.Checked

            ShowTooltips = myData.chkShowTooltips.Checked
            ShowPrimarySurfaceElevation = myData.chkTPprimarysurface.Checked
            ShowBaseSurfaceElevation = myData.chkTPbasesurface.Checked
            ShowAdditionalSurfacesElevation = myData.chkTPadditionalsurface.Checked
            ShowChainageOffset = myData.chkTPchainageoffset.Checked
            ShowDesignCrossfall = myData.chkTPcrossfall.Checked
            ' Text that does not convert to Integer throws here, leaving the key and NearMap
            ' fields unchanged.
            HoverTime = myData.txtHoverTime.Text

            UseElevationsKey = myData.chkUseGoogleElevationKey.Checked
            ElevationsAPIKey = myData.txtGoogleElevationsKey.Text
            GoogleMapsAPI = myData.txtGoogleMapsKey.Text
            NearMapPassword = myData.txtNearMapPassword.Text
            NearMapUserName = myData.txtNearMapUsername.Text

        Catch ex As Exception

        End Try

        ' The element names must match those used in LoadSettings, since that is the only link
        ' between writing and reading a setting.
        Try
            'store value in xml
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackgroundDefault", BackgroundDefault)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackgroundColour", BackgroundColour)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackgroundImage", BackgroundImage)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackTopR", BackTopR)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackTopG", BackTopG)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackTopB", BackTopB)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackBottomR", BackBottomR)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackBottomG", BackBottomG)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackBottomB", BackBottomB)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "BackgroundImageFilePath", BackgroundImageFilePath)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowToolbar", ShowToolbar)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowViewCube", ShowViewCube)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowCoordIcon", ShowCoordIcon)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "OpenGL", OpenGL)

            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DefaultPrimaryStyle", DefaultPrimaryStyle)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DefaultBaseStyle", DefaultBaseStyle)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DefaultVisualStyle", DefaultVisualStyle)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DefaultExaggeration", DefaultExaggeration)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "AutoUpdate", AutoUpdate)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "RoadNamesStyle", RoadNamesStyle)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DesignDataStyle", DesignDataStyle)

            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveSpeed", DriveSpeed)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveEyeHeight", DriveEyeHeight)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveEyeOffset", DriveEyeOffset)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveTargetHeight", DriveTargetHeight)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveTargetOffset", DriveTargetOffset)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveTargetDistance", DriveTargetDistance)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveShowReverse", DriveShowReverse)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "DriveShowTarget", DriveShowTarget)

            ' This writes the field's current value, which comes from the defaults or from the
            ' last LoadSettings, not from the dialog.
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "FastModeCalc", FastModeCalc)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowTooltips", ShowTooltips)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowPrimarySurfaceElevation", ShowPrimarySurfaceElevation)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowBaseSurfaceElevation", ShowBaseSurfaceElevation)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowAdditionalSurfacesElevation", ShowAdditionalSurfacesElevation)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowChainageOffset", ShowChainageOffset)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ShowDesignCrossfall", ShowDesignCrossfall)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "HoverTime", HoverTime)

            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "UseElevationsKey", UseElevationsKey)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "ElevationsAPIKey", ElevationsAPIKey)
            ' The element is named GoogleMapsKey, not after the field. LoadSettings reads the same
            ' name.
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "GoogleMapsKey", GoogleMapsAPI)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "NearMapPassWord", NearMapPassword)
            XMLHelper.Write_XML_Value(SettingsPath, "/Settings", "NearMapUserName", NearMapUserName)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Calls LoadSettings first, so any field values changed in memory since the last load are
    ''' replaced by the file's before the controls are filled.
    ''' </summary>
    Public Shared Sub LoadForm(ByRef myData As AJEBfrmVisSettings)

        LoadSettings()
        Try
            myData.rdoDefaultBackground.Checked = BackgroundDefault
            myData.rdoColourBackground.Checked = BackgroundColour
            myData.rdoImageBackground.Checked = BackgroundImage
            ' Color.FromArgb throws when a component is outside 0–255. A file edited by hand with
            ' such a value makes the catch below skip the rest of the form setup.
            myData.btnTopColour.BackColor = Drawing.Color.FromArgb(BackTopR, BackTopG, BackTopB)
            myData.btnBottomColour.BackColor = Drawing.Color.FromArgb(BackBottomR, BackBottomG, BackBottomB)
            myData.lblFilename.Text = BackgroundImageFilePath
            myData.chkShowToolbar.Checked = ShowToolbar
            myData.chkShowViewCube.Checked = ShowViewCube
            myData.chkCoordIcon.Checked = ShowCoordIcon
            ' Both radio buttons are set explicitly, so the Direct3D choice follows from OpenGL
            ' whatever the form's designer defaults are.
            If OpenGL = True Then
                myData.rdoOpenGL.Checked = True
                myData.rdoDirect3D.Checked = False
            Else
                myData.rdoOpenGL.Checked = False
                myData.rdoDirect3D.Checked = True
            End If

            myData.cboDefaultPrimary.Text = DefaultPrimaryStyle
            myData.cboDefaultBase.Text = DefaultBaseStyle
            myData.cboVisualStyle.Text = DefaultVisualStyle
            ' The control's Value is set from the Integer. A value outside the control's allowed
            ' range would throw and skip every assignment after it.
            myData.txtExageration.Value = DefaultExaggeration
            myData.chkAutoUpdate.Checked = AutoUpdate
            myData.cboRoadNamesStyle.Text = RoadNamesStyle
            myData.cboDesignDataStyle.Text = DesignDataStyle

            ' Doubles become text through implicit conversion in the current culture, the same
            ' culture Save uses to parse them back.
            myData.txtSpeed.Text = DriveSpeed
            myData.txtEyeHeight.Text = DriveEyeHeight
            myData.txtEyeOffset.Text = DriveEyeOffset
            myData.txtTargetHeight.Text = DriveTargetHeight
            myData.txtTargetOffset.Text = DriveTargetOffset
            myData.txtTargetDistance.Text = DriveTargetDistance
            myData.chkReverseDirection.Checked = DriveShowReverse

            myData.chkShowTarget.Checked = DriveShowTarget
            myData.chkShowTooltips.Checked = ShowTooltips
            myData.chkTPprimarysurface.Checked = ShowPrimarySurfaceElevation
            myData.chkTPbasesurface.Checked = ShowBaseSurfaceElevation
            myData.chkTPadditionalsurface.Checked = ShowAdditionalSurfacesElevation
            myData.chkTPchainageoffset.Checked = ShowChainageOffset
            myData.chkTPcrossfall.Checked = ShowDesignCrossfall
            myData.txtHoverTime.Text = HoverTime
            myData.chkUseGoogleElevationKey.Checked = UseElevationsKey
            myData.txtGoogleElevationsKey.Text = ElevationsAPIKey
            myData.txtGoogleMapsKey.Text = GoogleMapsAPI
            myData.txtNearMapPassword.Text = NearMapPassword
            myData.txtNearMapUsername.Text = NearMapUserName

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads each setting from the file into its field. Values come back as text and are converted
    ''' implicitly to the field's type. A conversion failure inside the first large Try skips every
    ''' remaining read in that block, so later fields keep their earlier values.
    ''' </summary>
    Public Shared Sub LoadSettings()


        Try

            ' An element that is missing or empty cannot convert to Boolean. The throw then ends
            ' this block, which is why newer settings further down test for an empty string before
            ' converting.
            BackgroundDefault = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackgroundDefault")
            BackgroundColour = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackgroundColour")
            BackgroundImage = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackgroundImage")
            BackTopR = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackTopR")
            BackTopG = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackTopG")
            BackTopB = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackTopB")
            BackBottomR = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackBottomR")
            BackBottomG = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackBottomG")
            BackBottomB = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackBottomB")
            BackgroundImageFilePath = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "BackgroundImageFilePath")
            ShowToolbar = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowToolbar")
            ShowViewCube = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowViewCube")
            ShowCoordIcon = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowCoordIcon")

            Dim strSetting As String

            ' OpenGL has its own Try so that a file written before this setting existed falls back
            ' to OpenGL without stopping the reads that follow.
            Try
                OpenGL = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "OpenGL")
            Catch ex As Exception
                OpenGL = True
            End Try

            DefaultPrimaryStyle = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DefaultPrimaryStyle")
            DefaultBaseStyle = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DefaultBaseStyle")
            DefaultVisualStyle = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DefaultVisualStyle")
            DefaultExaggeration = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DefaultExaggeration")
            AutoUpdate = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "AutoUpdate")
            RoadNamesStyle = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "RoadNamesStyle")
            DesignDataStyle = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DesignDataStyle")

            DriveSpeed = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveSpeed")
            DriveEyeHeight = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveEyeHeight")
            DriveEyeOffset = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveEyeOffset")
            DriveTargetHeight = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveTargetHeight")
            DriveTargetOffset = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveTargetOffset")
            DriveTargetDistance = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveTargetDistance")

            DriveShowReverse = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveShowReverse")
            DriveShowTarget = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "DriveShowTarget")

            ' These reads have no empty-string fallback. A missing entry throws on conversion and
            ' skips every read below it in this block, including the tooltip and key settings.
            MinDistanceEdgeCheck = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "MinDistanceEdgeCheck")
            MinDistanceAlongBDY = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "MinDistanceAlongBDY")
            FastModeCalc = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "FastModeCalc")
            ' An empty value becomes "True" before conversion, so a file without this entry
            ' matches the field's initial True instead of throwing.
            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowTooltips")
            If strSetting = "" Then strSetting = "True"
            ShowTooltips = strSetting

            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowPrimarySurfaceElevation")
            If strSetting = "" Then strSetting = "True"
            ShowPrimarySurfaceElevation = strSetting
            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowBaseSurfaceElevation")
            If strSetting = "" Then strSetting = "True"
            ShowBaseSurfaceElevation = strSetting
            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowAdditionalSurfacesElevation")
            If strSetting = "" Then strSetting = "True"
            ShowAdditionalSurfacesElevation = strSetting
            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", " ShowChainageOffset")
            If strSetting = "" Then strSetting = "True"
            ShowChainageOffset = strSetting
            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ShowDesignCrossfall")
            If strSetting = "" Then strSetting = "True"
            ShowDesignCrossfall = strSetting
            ' An empty value becomes "2000", matching the field's initial value, and the string is
            ' then converted to Integer.
            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "HoverTime")
            If strSetting = "" Then strSetting = "2000"
            HoverTime = strSetting

            strSetting = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "UseElevationsKey")
            ' False converts to the string "False" here and then back to False on assignment.
            If strSetting = "" Then strSetting = False
            UseElevationsKey = strSetting
            ElevationsAPIKey = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "ElevationsAPIKey")

        Catch ex As Exception

        End Try

        ' These credentials and the web-service address sit in their own Try, so they are still
        ' read when an earlier conversion ended the first block. Save writes no WebServicesAddress
        ' element, so that setting comes only from the file.
        Try
            GoogleMapsAPI = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "GoogleMapsKey")
            NearMapPassword = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "NearMapPassWord")
            NearMapUserName = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "NearMapUserName")
            WebServicesAddress = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "WebServicesAddress")
        Catch ex As Exception

        End Try


        Try
            Dim strSetting As String = XMLHelper.Read_XML_Value(SettingsPath, "/Settings", "FastRefresh")
            If strSetting = "" Then strSetting = "False"
        Catch ex As Exception

        End Try

    End Sub

End Class
