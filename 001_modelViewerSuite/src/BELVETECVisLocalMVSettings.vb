''' <summary>
''' Keeps the viewer's settings in shared fields of BELVETECVisLocalMVSettings, alongside two small
''' holder types for line-marking points and layer-to-style assignments. write saves the settings as
''' a plain text file with one value per line in a fixed order, starting with modelViewerVersion,
''' while each surface and light writes its own block through the same StreamWriter. read checks
''' that first line through getFileVersion and passes the file to readv1 or readv2, which take the
''' lines in exactly the order write produced them. Any field added to write must therefore be read
''' at the same position. resetSettings and setupDefaultLighting restore defaults when no file is
''' used.
''' </summary>
Public Class LMGeometryLIst
    ''' <summary>
    ''' Created empty by the constructor, so callers can add points without a null check.
    ''' </summary>
    Public PointList As List(Of ardLibraries.BELVETECGeom.point)

    Public Sub New()
        PointList = New List(Of ardLibraries.BELVETECGeom.point)()
    End Sub
End Class

''' <summary>
''' Links a layer name to a line-marking style name and a surface name; the fields are public and
''' set here only by the constructor.
''' </summary>
Public Class AJEBLMLayer
    Public _Layer As String
    Public _Style As String
    Public _Surface As String

    Public Sub New(Layer As String, Style As String, SurfaceName As String) 'surface name = "", then use this layer even is surface
        _Layer = Layer
        _Style = Style
        _Surface = SurfaceName
    End Sub
End Class

Public Class BELVETECVisLocalMVSettings

    Public Shared errorsFound As Boolean = False 'used to determine if errors occured during initiate of modelviewer functions.

    ''' <summary>
    ''' Shared fields hold one set of settings for the whole process, so every form and routine
    ''' reading them sees the values the last read, reset or assignment left.
    ''' </summary>
    Public Shared primarySurface As New VisSurface

    Public Shared baseSurface As New VisSurface

    Public Shared status As String

    Public Shared additionalSurfaces As New List(Of VisSurface)

    ''' <summary>
    ''' Chooses between the local data folder and the common folder for the line-marking style
    ''' files, and is itself saved and loaded with the settings.
    ''' </summary>
    Public Shared RunLocally As Boolean = False

    ''' <summary>
    ''' XTransform starts at -9999 while YTransform starts at 0; resetSettings sets both to -9999.
    ''' </summary>
    Public Shared XTransform As Double = -9999
    Public Shared YTransform As Double

    Public Shared VisualStyle As Integer = 1

    Public Shared Exaggeration As Integer = 1

    Public Shared AutoUpdate As Boolean = True

    Public Shared ExaggerationBase As Double = -9999
    Public Shared UseTransparency As Boolean = True
    Public Shared ShowLabels As Boolean = True
    Public Shared ShowObjects As Boolean = True
    Public Shared ShowTrees As Boolean = True
    Public Shared ShowLineMarking As Boolean = True
    Public Shared ShowExtrusions As Boolean = True
    Public Shared simplifySurface As Boolean = False        'used as a check to see if surface simplification is enabled
    Public Shared useLevelDifference As Boolean = True      'if true, use levels to cull points... if false use grade.
    Public Shared levelDifference As Double = 2
    Public Shared gradeSimplify As Double = 20              'value of grade if surface simplification is active. defaults at 20
    Public Shared useKatoSurface As Boolean = True               'uses new method of surface simplification which jumps straight to surface generation. more accurate.
    Public Shared allBoundariesHide As Boolean = False
    Public Shared usePointMethod As Boolean = False
    Public Shared fastRefresh As Boolean = False                'used to enable visualisation fast refresh
    Public Shared useCacheMode As Boolean = True
    Public Shared transparencyValue As Double = 75

    Public Shared showRoadNames As Boolean = True
    Public Shared roadNamesLabelStyle As String

    Public Shared showDesignData As Boolean = False
    Public Shared designDataRoadName As String
    Public Shared designDataLabelStyle As String

    Public Shared showTemplatesDDF As Boolean
    Public Shared showBattersDDF As Boolean
    Public Shared showVariationsDDF As Boolean
    Public Shared codeFilterDDF As Boolean
    Public Shared codeFilterCodeDDF As String

    Public Shared usePrj As Boolean
    Public Shared prjFile As String
    Public Shared projCategory As String
    Public Shared projSystem As String


    'VTE CHANGES xx8600
    Public Shared clippingPlaneRate As Double = 0.001
    Public Shared useOpenGL As Boolean = True
    Public Shared largeModelMode As Boolean = False
    Public Shared displayShadows As Boolean = False 'default is OFF
    Public Shared shadowMode As BELVETECEnums.shadowQuality = BELVETECEnums.shadowQuality.low
    Public Shared antiAliasing As Boolean = True  'default is ON
    Public Shared antiAliasingRate As BELVETECEnums.antiAliasing = BELVETECEnums.antiAliasing.x8
    'VTE CHANGES xx8600

    'LIGHTING SETTINGS

    Public Shared light1 As New visLight
    Public Shared light2 As New visLight
    Public Shared light3 As New visLight
    Public Shared light4 As New visLight

    Public Shared surveyPointGroup As String = ""
    Public Shared showSurveyLines As Boolean = False
    Public Shared showSurveyPointLabels As Boolean = False
    Public Shared surveyPointLabelStyle As String = ""
    Public Shared showSurveyPointLabels_pn As Boolean = True 'show point number
    Public Shared showSurveyPointLabels_elevation As Boolean = True 'show elevation
    Public Shared showSurveyPointLabels_code As Boolean = True 'stores code information

    Public Shared showSurveyPointObjects As Boolean = False

    Public Shared surveyPointSize As BELVETECEnums.surveyPointSize = BELVETECEnums.surveyPointSize.standard


    ''' <summary>
    ''' refreshLog is not saved or loaded by write, readv1 or readv2, and resetSettings does not
    ''' clear it.
    ''' </summary>
    Public Shared refreshLog As New List(Of String)


    'MODELVIEWER TO MODELVIEWER SETTINGS TRANSFER

    Public Shared showModelStrings As Boolean = False
    Public Shared modelStringsName As String = "TOTALMODEL"
    Public Shared modelLineWeight As Double = 2

    Public Shared showPointGroupObjects As Boolean = False

    ''' <summary>
    ''' Written as the first line of every saved file; getFileVersion overwrites it with the version
    ''' of the last file it reads.
    ''' </summary>
    Public Shared modelViewerVersion As Double = 2

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Replaces the surfaces, surface list and lights with new objects, so references taken before
    ''' the call still point at the old ones. Fields not assigned here, such as the label style
    ''' names, the DDF and projection settings, clippingPlaneRate through antiAliasingRate, and
    ''' showPointGroupObjects, keep their current values.
    ''' </summary>
    Public Shared Sub resetSettings()
        primarySurface = New VisSurface
        baseSurface = New VisSurface
        status = ""

        additionalSurfaces = New List(Of VisSurface)
        RunLocally = False

        XTransform = -9999
        YTransform = -9999

        VisualStyle = 1

        Exaggeration = 1

        AutoUpdate = True

        ExaggerationBase = -9999
        UseTransparency = True
        ShowLabels = True
        ShowObjects = True
        ShowTrees = True
        ShowLineMarking = True
        ShowExtrusions = True
        simplifySurface = False        'used as a check to see if surface simplification is enabled
        useLevelDifference = True      'if true, use levels to cull points... if false use grade.
        levelDifference = 2
        gradeSimplify = 20          'value of grade if surface simplification is active. defaults at 20
        useKatoSurface = True            'uses new method of surface simplification which jumps straight to surface generation. more accurate.
        allBoundariesHide = False

        usePointMethod = False
        fastRefresh = False
        useCacheMode = True
        transparencyValue = 75

        showRoadNames = True
        showDesignData = False

        ' New lights must exist before setupDefaultLighting, which sets properties on the current
        ' light1 to light4 objects instead of creating them.
        light1 = New visLight
        light2 = New visLight
        light3 = New visLight
        light4 = New visLight

        Call setupDefaultLighting()

        surveyPointGroup = ""
        showSurveyLines = False
        showSurveyPointLabels = False
        surveyPointLabelStyle = ""
        showSurveyPointLabels_pn = True
        showSurveyPointLabels_elevation = True
        showSurveyPointLabels_code = True
        showSurveyPointObjects = False
        surveyPointSize = BELVETECEnums.surveyPointSize.standard

        showModelStrings = False
        modelStringsName = "TOTALMODEL"
        modelLineWeight = 2

    End Sub

    ''' <summary>
    ''' Configures the existing light objects: lights 1 to 3 active and light 4 inactive, all
    ''' directional and stationary with positions at zero, so only the direction vectors differ.
    ''' </summary>
    Public Shared Sub setupDefaultLighting()
        Dim l1DirX As Double = 1
        Dim l1DirY As Double = 0.8
        Dim l1DirZ As Double = -0.5

        light1.active = True
        light1.stationary = True
        light1.type = BELVETECEnums.lightType.directional
        light1.dirX = l1DirX
        light1.dirY = l1DirY
        light1.dirZ = l1DirZ
        light1.posX = 0
        light1.posY = 0
        light1.posZ = 0

        Dim l2DirX As Double = -1
        Dim l2DirY As Double = -0.5
        Dim l2DirZ As Double = 0

        light2.active = True
        light2.stationary = True
        light2.type = BELVETECEnums.lightType.directional
        light2.dirX = l2DirX
        light2.dirY = l2DirY
        light2.dirZ = l2DirZ
        light2.posX = 0
        light2.posY = 0
        light2.posZ = 0

        Dim l3DirX As Double = -1
        Dim l3DirY As Double = -0.8
        Dim l3DirZ As Double = 0.5

        light3.active = True
        light3.stationary = True
        light3.type = BELVETECEnums.lightType.directional
        light3.dirX = l3DirX
        light3.dirY = l3DirY
        light3.dirZ = l3DirZ
        light3.posX = 0
        light3.posY = 0
        light3.posZ = 0

        Dim l4DirX As Double = 0
        Dim l4DirY As Double = 1
        Dim l4DirZ As Double = 0

        ' Light 4 is fully configured but left off, so setting active to True later uses the (0,
        ' 1, 0) direction set here.
        light4.active = False
        light4.stationary = True
        light4.type = BELVETECEnums.lightType.directional
        light4.dirX = l4DirX
        light4.dirY = l4DirY
        light4.dirZ = l4DirZ
        light4.posX = 0
        light4.posY = 0
        light4.posZ = 0

    End Sub

    ''' <summary>
    ''' The format is positional with no keys, so the order of these WriteLine calls and of the
    ''' surface and light write calls is what readv2 depends on. An unset string field writes an
    ''' empty line and reads back as an empty string. The writer replaces any existing file at
    ''' savePath.
    ''' </summary>
    Public Shared Sub write(ByVal savePath As String)
        Dim myWriter As New IO.StreamWriter(savePath)

        myWriter.WriteLine(modelViewerVersion)
        primarySurface.write(myWriter)
        baseSurface.write(myWriter)

        myWriter.WriteLine(status)

        ' The count comes before the surfaces so the reader knows how many VisSurface blocks
        ' follow.
        myWriter.WriteLine(additionalSurfaces.Count)
        For Each mySurface As VisSurface In additionalSurfaces
            mySurface.write(myWriter)
        Next

        ' Booleans are written as True or False, the text Convert.ToBoolean parses on reading.
        myWriter.WriteLine(RunLocally)

        myWriter.WriteLine(XTransform)
        myWriter.WriteLine(YTransform)

        myWriter.WriteLine(VisualStyle)

        myWriter.WriteLine(Exaggeration)
        myWriter.WriteLine(AutoUpdate)

        myWriter.WriteLine(ExaggerationBase)
        myWriter.WriteLine(UseTransparency)
        myWriter.WriteLine(ShowLabels)
        myWriter.WriteLine(ShowObjects)
        myWriter.WriteLine(ShowTrees)
        myWriter.WriteLine(ShowLineMarking)
        myWriter.WriteLine(ShowExtrusions)
        myWriter.WriteLine(simplifySurface)
        myWriter.WriteLine(useLevelDifference)
        myWriter.WriteLine(levelDifference)
        myWriter.WriteLine(gradeSimplify)
        myWriter.WriteLine(useKatoSurface)
        myWriter.WriteLine(allBoundariesHide)
        myWriter.WriteLine(usePointMethod)
        myWriter.WriteLine(fastRefresh)
        myWriter.WriteLine(useCacheMode)
        myWriter.WriteLine(transparencyValue)

        myWriter.WriteLine(showRoadNames)
        myWriter.WriteLine(roadNamesLabelStyle)
        myWriter.WriteLine(showDesignData)
        myWriter.WriteLine(designDataRoadName)
        myWriter.WriteLine(designDataLabelStyle)

        myWriter.WriteLine(showTemplatesDDF)
        myWriter.WriteLine(showBattersDDF)
        myWriter.WriteLine(showVariationsDDF)
        myWriter.WriteLine(codeFilterDDF)
        myWriter.WriteLine(codeFilterCodeDDF)

        myWriter.WriteLine(usePrj)
        myWriter.WriteLine(prjFile)
        myWriter.WriteLine(projCategory)
        myWriter.WriteLine(projSystem)

        'VTE CHANGES xx8600
        myWriter.WriteLine(clippingPlaneRate)
        myWriter.WriteLine(useOpenGL)
        myWriter.WriteLine(largeModelMode)
        myWriter.WriteLine(displayShadows)
        myWriter.WriteLine(shadowMode)
        myWriter.WriteLine(antiAliasing)
        myWriter.WriteLine(antiAliasingRate)
        'VTE CHANGES xx8600

        'LIGHT SETTINGS
        light1.write(myWriter)
        ' Each light writes its own block, read back in the same light1 to light4 order.
        light2.write(myWriter)
        light3.write(myWriter)
        light4.write(myWriter)

        ' Everything from here on is read only for version 2 files; readv1 stops after the lights.
        myWriter.WriteLine(surveyPointGroup)
        myWriter.WriteLine(showSurveyLines)
        myWriter.WriteLine(showSurveyPointLabels)
        myWriter.WriteLine(surveyPointLabelStyle)
        myWriter.WriteLine(showSurveyPointLabels_pn)
        myWriter.WriteLine(showSurveyPointLabels_elevation)
        myWriter.WriteLine(showSurveyPointLabels_code)
        myWriter.WriteLine(showSurveyPointObjects)
        myWriter.WriteLine(surveyPointSize)

        ' These last four values are read inside Try blocks in readv2, so a file that ends before
        ' them still loads.
        myWriter.WriteLine(showModelStrings)
        myWriter.WriteLine(modelStringsName)
        myWriter.WriteLine(modelLineWeight)
        myWriter.WriteLine(showPointGroupObjects)

        ' Close flushes the buffered text to the file.
        myWriter.Close()
    End Sub

    ''' <summary>
    ''' Reads only the first line and converts it to Double, so a non-numeric first line throws. It
    ''' also stores the result in modelViewerVersion. For a missing file, Nothing converts to 0 for
    ''' the Double return.
    ''' </summary>
    Public Shared Function getFileVersion(ByVal savePath As String) As Double
        If IO.File.Exists(savePath) Then
            Dim myFile As New IO.StreamReader(savePath)
            Dim currentVersion As Double = myFile.ReadLine
            modelViewerVersion = currentVersion
            myFile.Close()
            Return currentVersion
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Dispatches on the file version: 1 goes to readv1, 2 to readv2, and any other value,
    ''' including the 0 returned for a missing file, matches no case and leaves every setting
    ''' unchanged.
    ''' </summary>
    Public Shared Sub read(ByVal savePath As String)
        Dim version As Double = getFileVersion(savePath)

        Select Case version
            Case 1
                Call readv1(savePath)
            Case 2
                Call readv2(savePath)
        End Select



    End Sub

    ''' <summary>
    ''' Reads values in the exact order write produced them; the version line is read only to move
    ''' past it. Outside the last two Try blocks a malformed line throws, after the fields before it
    ''' have already been updated.
    ''' </summary>
    Public Shared Sub readv2(ByVal savePath As String)
        If IO.File.Exists(savePath) Then
            Dim myReader As New IO.StreamReader(savePath)

            Dim version As Double = myReader.ReadLine

            primarySurface.read(myReader)
            baseSurface.read(myReader)

            status = myReader.ReadLine

            ' additionalSurfaces is cleared first so loading replaces rather than appends; a count
            ' of 0 skips the loop and leaves the list empty.
            Dim surfaceCount As Integer = myReader.ReadLine
            additionalSurfaces.Clear()
            For i As Integer = 0 To surfaceCount - 1
                Dim myAddsurface As New VisSurface
                myAddsurface.read(myReader)
                additionalSurfaces.Add(myAddsurface)
            Next

            RunLocally = Convert.ToBoolean(myReader.ReadLine)

            XTransform = myReader.ReadLine
            YTransform = myReader.ReadLine

            VisualStyle = myReader.ReadLine

            ' Parsed as Double then converted to Integer, so a saved "1.0" loads as 1 and "2.5"
            ' becomes 2 under banker's rounding.
            Exaggeration = CInt(CDbl(myReader.ReadLine))
            AutoUpdate = Convert.ToBoolean(myReader.ReadLine)

            ExaggerationBase = myReader.ReadLine
            UseTransparency = Convert.ToBoolean(myReader.ReadLine)
            ShowLabels = Convert.ToBoolean(myReader.ReadLine)
            ShowObjects = Convert.ToBoolean(myReader.ReadLine)
            ShowTrees = Convert.ToBoolean(myReader.ReadLine)
            ShowLineMarking = Convert.ToBoolean(myReader.ReadLine)
            ShowExtrusions = Convert.ToBoolean(myReader.ReadLine)
            simplifySurface = Convert.ToBoolean(myReader.ReadLine)
            useLevelDifference = Convert.ToBoolean(myReader.ReadLine)
            levelDifference = myReader.ReadLine
            gradeSimplify = myReader.ReadLine
            useKatoSurface = Convert.ToBoolean(myReader.ReadLine)
            allBoundariesHide = Convert.ToBoolean(myReader.ReadLine)
            usePointMethod = Convert.ToBoolean(myReader.ReadLine)
            fastRefresh = Convert.ToBoolean(myReader.ReadLine)
            useCacheMode = Convert.ToBoolean(myReader.ReadLine)
            transparencyValue = myReader.ReadLine

            showRoadNames = Convert.ToBoolean(myReader.ReadLine)
            roadNamesLabelStyle = myReader.ReadLine

            showDesignData = Convert.ToBoolean(myReader.ReadLine)
            designDataRoadName = myReader.ReadLine
            designDataLabelStyle = myReader.ReadLine

            showTemplatesDDF = Convert.ToBoolean(myReader.ReadLine)
            showBattersDDF = Convert.ToBoolean(myReader.ReadLine)
            showVariationsDDF = Convert.ToBoolean(myReader.ReadLine)
            codeFilterDDF = Convert.ToBoolean(myReader.ReadLine)
            codeFilterCodeDDF = myReader.ReadLine

            usePrj = Convert.ToBoolean(myReader.ReadLine)
            prjFile = myReader.ReadLine
            projCategory = myReader.ReadLine
            projSystem = myReader.ReadLine

            'VTE CHANGES xx8600
            clippingPlaneRate = myReader.ReadLine()
            useOpenGL = Convert.ToBoolean(myReader.ReadLine)
            largeModelMode = Convert.ToBoolean(myReader.ReadLine)
            displayShadows = Convert.ToBoolean(myReader.ReadLine)
            shadowMode = myReader.ReadLine
            antiAliasing = Convert.ToBoolean(myReader.ReadLine)
            antiAliasingRate = myReader.ReadLine
            'VTE CHANGES xx8600

            'LIGHTING


            light1.read(myReader)
            light2.read(myReader)
            light3.read(myReader)
            light4.read(myReader)

            surveyPointGroup = myReader.ReadLine

            showSurveyLines = Convert.ToBoolean(myReader.ReadLine)
            showSurveyPointLabels = Convert.ToBoolean(myReader.ReadLine)
            surveyPointLabelStyle = myReader.ReadLine
            showSurveyPointLabels_pn = Convert.ToBoolean(myReader.ReadLine)
            showSurveyPointLabels_elevation = Convert.ToBoolean(myReader.ReadLine)
            showSurveyPointLabels_code = Convert.ToBoolean(myReader.ReadLine)

            showSurveyPointObjects = Convert.ToBoolean(myReader.ReadLine)

            surveyPointSize = myReader.ReadLine

            ' The model string settings return to their defaults if any of these three lines fails
            ' to convert.
            Try
                showModelStrings = Convert.ToBoolean(myReader.ReadLine)
                modelStringsName = myReader.ReadLine
                modelLineWeight = myReader.ReadLine
            Catch ex As Exception
                showModelStrings = False
                modelStringsName = "TOTALMODEL"
                modelLineWeight = 2.0
            End Try

            Try
                ' showPointGroupObjects keeps its current value when this last line cannot be read
                ' as a Boolean.
                showPointGroupObjects = Convert.ToBoolean(myReader.ReadLine)
            Catch ex As Exception

            End Try

            myReader.Close()
        Else
            ' Reached only when readv2 is called directly with a missing path, since read
            ' dispatches only after getFileVersion found the file.
            resetSettings()
        End If
    End Sub

    ''' <summary>
    ''' Reads the version 1 layout, identical to version 2 up to the four lights; survey point,
    ''' model string and point group settings are not read and keep their current values.
    ''' </summary>
    Public Shared Sub readv1(ByVal savePath As String)
        If IO.File.Exists(savePath) Then
            Dim myReader As New IO.StreamReader(savePath)

            Dim version As Double = myReader.ReadLine

            primarySurface.read(myReader)
            baseSurface.read(myReader)

            status = myReader.ReadLine

            Dim surfaceCount As Integer = myReader.ReadLine
            additionalSurfaces.Clear()
            For i As Integer = 0 To surfaceCount - 1
                Dim myAddsurface As New VisSurface
                myAddsurface.read(myReader)
                additionalSurfaces.Add(myAddsurface)
            Next

            RunLocally = Convert.ToBoolean(myReader.ReadLine)

            XTransform = myReader.ReadLine
            YTransform = myReader.ReadLine

            VisualStyle = myReader.ReadLine

            Exaggeration = CInt(CDbl(myReader.ReadLine))
            AutoUpdate = Convert.ToBoolean(myReader.ReadLine)

            ExaggerationBase = myReader.ReadLine
            UseTransparency = Convert.ToBoolean(myReader.ReadLine)
            ShowLabels = Convert.ToBoolean(myReader.ReadLine)
            ShowObjects = Convert.ToBoolean(myReader.ReadLine)
            ShowTrees = Convert.ToBoolean(myReader.ReadLine)
            ShowLineMarking = Convert.ToBoolean(myReader.ReadLine)
            ShowExtrusions = Convert.ToBoolean(myReader.ReadLine)
            simplifySurface = Convert.ToBoolean(myReader.ReadLine)
            useLevelDifference = Convert.ToBoolean(myReader.ReadLine)
            levelDifference = myReader.ReadLine
            gradeSimplify = myReader.ReadLine
            useKatoSurface = Convert.ToBoolean(myReader.ReadLine)
            allBoundariesHide = Convert.ToBoolean(myReader.ReadLine)
            usePointMethod = Convert.ToBoolean(myReader.ReadLine)
            fastRefresh = Convert.ToBoolean(myReader.ReadLine)
            useCacheMode = Convert.ToBoolean(myReader.ReadLine)
            transparencyValue = myReader.ReadLine

            showRoadNames = Convert.ToBoolean(myReader.ReadLine)
            roadNamesLabelStyle = myReader.ReadLine

            showDesignData = Convert.ToBoolean(myReader.ReadLine)
            designDataRoadName = myReader.ReadLine
            designDataLabelStyle = myReader.ReadLine

            showTemplatesDDF = Convert.ToBoolean(myReader.ReadLine)
            showBattersDDF = Convert.ToBoolean(myReader.ReadLine)
            showVariationsDDF = Convert.ToBoolean(myReader.ReadLine)
            codeFilterDDF = Convert.ToBoolean(myReader.ReadLine)
            codeFilterCodeDDF = myReader.ReadLine

            usePrj = Convert.ToBoolean(myReader.ReadLine)
            prjFile = myReader.ReadLine
            projCategory = myReader.ReadLine
            projSystem = myReader.ReadLine

            'VTE CHANGES xx8600
            clippingPlaneRate = myReader.ReadLine()
            useOpenGL = Convert.ToBoolean(myReader.ReadLine)
            largeModelMode = Convert.ToBoolean(myReader.ReadLine)
            displayShadows = Convert.ToBoolean(myReader.ReadLine)
            shadowMode = myReader.ReadLine
            antiAliasing = Convert.ToBoolean(myReader.ReadLine)
            antiAliasingRate = myReader.ReadLine
            'VTE CHANGES xx8600

            'LIGHTING


            light1.read(myReader)
            light2.read(myReader)
            light3.read(myReader)
            light4.read(myReader)

            myReader.Close()
        Else
            resetSettings()
        End If

    End Sub



    Public Shared Sub convertVisRefresh(ByVal visRefreshPath As String)

    End Sub

End Class
