' Maintains one subgrade submodel: a serializable set of substrings built from the design strings
' of a base LANTERIX model or the total model, plus the settings that decide how their breaklines
' become a subgrade surface. Update, UpdateOnCloseForm and ExternalUpdate each reconcile
' SubStringList with the strings the model currently includes by adding new substrings, dropping
' ones that are gone and recalculating them, and then move on to drawing or surface building. Draw
' turns substrings flagged RequiresRedraw into Eyeshot entities in the session viewer, after
' clearing stale ones, and then appends the mesh that BuildSurface reads back from the "SUB-"
' surface through GetSurfaceSubgradeMesh. Update and Draw share the non-serialized stopwatch and
' PerformanceLog, so Draw stops and restarts the timer that Update started. Most of the work reads
' and changes the static BELVETECViewerSession state rather than using parameters.
Imports System.Windows.Forms
Imports ardLibraries
Imports LANTERIXApi
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports NetTopologySuite.Algorithm
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Triangulate

''' <summary>
''' Binary serialization stores the underscore fields, including the substring list. The
''' NonSerialized fields come back as Nothing or False after deserialization because field
''' initializers do not run then. A freshly deserialized submodel therefore has HasBeenLoaded False,
''' and its first Update does a full reload that refills DesignStrings and IncludedLANTERIXStrings.
''' </summary>
<Serializable>
Public Class BELVETECSubModel

    Private _modelName As String
    Private _sectionStyleGUID As String
    Private _description As String
    Private _baseLANTERIXModel As String
    Private _isModelBuilderModel As Boolean = False
    ''' <summary>
    ''' Defaults to True. The constructor asks LANTERIX for the real value only for model builder
    ''' models, and only ExternalUpdate passes it to setupSubgradeData; Update and UpdateOnCloseForm
    ''' always pass False there.
    ''' </summary>
    Private _isAutomaticModel As Boolean = True
    Private _sampledSurface As String
    Private _isDynamic As Boolean = False ' indicates if the model maintains the same real-time state as the string data from the model manager. 
    Private _subStringList As New List(Of BELVETECSubString)
    Private _GUID As String
    ''' <summary>
    ''' Stays True until the first Update finishes. While it is True, every substring is
    ''' recalculated with its force flag set; after that, only newly added substrings get the flag.
    ''' </summary>
    Private _isFirstCalculate As Boolean = True
    ''' <summary>
    ''' Gates BuildSurface, but ExternalUpdate passes forceBuildSurface and so builds the surface
    ''' even when this is False.
    ''' </summary>
    Private _isBuildsSurface As Boolean = True
    ''' <summary>
    ''' Consulted only when this is not a model builder model. When it is False there, strings
    ''' identified by a grading GUID get no substring.
    ''' </summary>
    Private _isIncludesGradingStrings As Boolean = True
    Private _outputCivil3DSurface As Boolean = False
    Private _includeSecttionalBreaklinesInSurface As Boolean = True
    ''' <summary>
    ''' Used only on the LANTERIX surface path of BuildSurface; the Civil3D FLT path never applies
    ''' boundary retraction.
    ''' </summary>
    Private _applyBdyRetraction As Boolean = True
    ''' <summary>
    ''' Default maximum triangle length passed to boundary retraction; the constructor raises it to
    ''' 40 when the country is "U.S.A.".
    ''' </summary>
    Private _maxTriLength As Double = 15
    Private _sectionFilterRate As Double = 0
    ''' <summary>
    ''' Running maximum of end chainage minus start chainage over the included strings. Nothing here
    ''' lowers it, so it keeps the largest value seen across reloads and picks the camera near-plane
    ''' factor in Update.
    ''' </summary>
    Private _longestLengthString As Double = 0

    <NonSerialized>
    Public stopwatch As Stopwatch

    <NonSerialized>
    Private DesignStrings As List(Of BELVETECGeom.featureLine)

    <NonSerialized>
    Private IncludedLANTERIXStrings As List(Of String)

    <NonSerialized>
    Private PerformanceLog As New List(Of String)

    <NonSerialized>
    Private HasBeenLoaded As Boolean = False

    ''' <summary>
    ''' Stores the names, picks the triangle length default for the country, classifies the base
    ''' model, resolves the section style by name and gives the submodel a new GUID.
    ''' </summary>
    Public Sub New(modelName As String, baseLANTERIXModel As String, sampledSurface As String, sectionStyle As String)

        _modelName = modelName
        _baseLANTERIXModel = baseLANTERIXModel
        _sampledSurface = sampledSurface
        ' change default max dist if US units.
        Select Case modPublics.country.returnCOuntry()
            ' Only this exact returned string switches to 40; any other country keeps the default
            ' of 15.
            Case Is = "U.S.A."
                MaxTriLength = 40
        End Select
        ' check if we have a modelBuilder model or a totalModel.
        If Not baseLANTERIXModel.ToUpper = "TOTALMODEL" Then
            ' The "TOTALMODEL" test is upper-cased, so any casing counts as the total model; any
            ' other name is treated as a model builder model, and LANTERIX is asked whether it is
            ' automatic.
            IsModelBuilderModel = True
            ' we need to check if it's an automatic or layered model.
            IsAutomaticModel = LANTERIXApi.Model.isModelAuto(baseLANTERIXModel)
        Else
            ' we automatically set to automatic model for TOTALMODEL.
            IsAutomaticModel = True
        End If
        ' we now need to get the user to choose the correct section style for this model.
        Dim tmpStyle As BELVETECSubgradeSectionStyle = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyle(sectionStyle)
        ' If the style name does not resolve, SectionStyleGUID stays Nothing, and GetSectionStyle
        ' later falls back to the default style and stores its GUID.
        If tmpStyle IsNot Nothing Then SectionStyleGUID = tmpStyle.GUID
        ' generate GUID for submodel.
        GUID = BELVETECUtilities.GenerateGUID
    End Sub

    Public Property GUID As String
        Get
            Return _GUID
        End Get
        Set(ByVal value As String)
            _GUID = value
        End Set
    End Property

    Public Property ModelName As String
        Get
            Return _modelName
        End Get
        Set(ByVal value As String)
            _modelName = value
        End Set
    End Property

    Public Property BaseLANTERIXModel As String
        Get
            Return _baseLANTERIXModel
        End Get
        Set(ByVal value As String)
            _baseLANTERIXModel = value
        End Set
    End Property

    Public Property SampledSurface As String
        Get
            Return _sampledSurface
        End Get
        Set(ByVal value As String)
            _sampledSurface = value
        End Set
    End Property

    Public Property IsDynamic As Boolean
        Get
            Return _isDynamic
        End Get
        Set(ByVal value As Boolean)
            _isDynamic = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: reconciles append new substrings at the end, and Update fills the ribbon
    ''' chainage list from the first entry.
    ''' </summary>
    Public Property SubStringList As List(Of BELVETECSubString)
        Get
            Return _subStringList
        End Get
        Set(ByVal value As List(Of BELVETECSubString))
            _subStringList = value
        End Set
    End Property

    Public Property IsFirstCalculate As Boolean
        Get
            Return _isFirstCalculate
        End Get
        Set(ByVal value As Boolean)
            _isFirstCalculate = value
        End Set
    End Property

    Public Property IsModelBuilderModel As Boolean
        Get
            Return _isModelBuilderModel
        End Get
        Set(ByVal value As Boolean)
            _isModelBuilderModel = value
        End Set
    End Property

    Public Property IsAutomaticModel As Boolean
        Get
            Return _isAutomaticModel
        End Get
        Set(ByVal value As Boolean)
            _isAutomaticModel = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property OutputCivil3DSurface As Boolean
        Get
            Return _outputCivil3DSurface
        End Get
        Set(ByVal value As Boolean)
            _outputCivil3DSurface = value
        End Set
    End Property

    Public Property IncludeSecttionalBreaklinesInSurface As Boolean
        Get
            Return _includeSecttionalBreaklinesInSurface
        End Get
        Set(ByVal value As Boolean)
            _includeSecttionalBreaklinesInSurface = value
        End Set
    End Property

    Public Property IsBuildsSurface As Boolean
        Get
            Return _isBuildsSurface
        End Get
        Set(ByVal value As Boolean)
            _isBuildsSurface = value
        End Set
    End Property

    Public Property IsIncludesGradingStrings As Boolean
        Get
            Return _isIncludesGradingStrings
        End Get
        Set(ByVal value As Boolean)
            _isIncludesGradingStrings = value
        End Set
    End Property

    Public Property SectionStyleGUID As String
        Get
            Return _sectionStyleGUID
        End Get
        Set(ByVal value As String)
            _sectionStyleGUID = value
        End Set
    End Property

    Public Property SectionFilterRate As Double
        Get
            Return _sectionFilterRate
        End Get
        Set(ByVal value As Double)
            _sectionFilterRate = value
        End Set
    End Property

    Public Property ApplyBdyRetraction As Boolean
        Get
            Return _applyBdyRetraction
        End Get
        Set(ByVal value As Boolean)
            _applyBdyRetraction = value
        End Set
    End Property

    Public Property MaxTriLength As Double
        Get
            Return _maxTriLength
        End Get
        Set(value As Double)
            _maxTriLength = value
        End Set
    End Property

    Public Property LongestLengthString As Double
        Get
            Return _longestLengthString
        End Get
        Set(value As Double)
            _longestLengthString = value
        End Set
    End Property

    Public Function GetConcaveHull(Optional concavity As Double = 0.5, Optional maxLength As Double = 100) As List(Of BELVETECGeom.point)

        Return Nothing

    End Function


    ''' <summary>
    ''' Gathers every point of every substring, builds their planar convex hull with
    ''' NetTopologySuite and returns the hull vertices as BELVETEC points.
    ''' </summary>
    Public Function GetConvexHull() As List(Of BELVETECGeom.point)

        Dim coords As New List(Of Coordinate)

        Dim convexHullPoints As New List(Of BELVETECGeom.point)
        For Each curString As BELVETECSubString In SubStringList
            convexHullPoints.AddRange(curString.GetAllPoints())
        Next

        ' The hull is built only from four or more gathered points; with zero to three, the method
        ' returns Nothing, so callers must handle Nothing.
        If convexHullPoints.Count > 3 Then


            For Each curPt In convexHullPoints
                coords.Add(New Coordinate(curPt.X, curPt.Y))
            Next

            Dim geoPointList As New List(Of NetTopologySuite.Geometries.Point())
            Dim g As New GeometryFactory()
            ' create convex hull
            Dim hull As New ConvexHull(coords.ToArray(), g)

            ' The result's Coordinates form a closed ring, so the returned list ends with a repeat
            ' of its first vertex.
            Dim convexHullPolygon = CType(hull.GetConvexHull, NetTopologySuite.Geometries.Polygon)

            ' The gathered input list is reused: it is emptied and refilled with the hull
            ' vertices.
            convexHullPoints.Clear()
            For Each coord In convexHullPolygon.Coordinates
                convexHullPoints.Add(New BELVETECGeom.point(coord.X, coord.Y, coord.Z))
            Next

            Return convexHullPoints
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Sends every non-omitted sectional and user sub breakline to AJEBC3DSurfaceUtils as feature
    ''' lines in the "Sub Breaklines" group, skipping strings whose LANTERIX string type is 3.
    ''' </summary>
    Public Sub CreateUpdateFeatureLines()

        Dim surfaceFeaturelines As New List(Of BELVETECGeom.featureLine)

        ' get all sub breaklines.
        For Each curSubString In SubStringList
            If LANTERIXApi.Strings.returnStringtype(curSubString.StringName) <> 3 Then
                Dim allSubBreaklines As New List(Of BELVETECSubBreakline)

                allSubBreaklines.AddRange(curSubString.SubBreaklinesList)
                allSubBreaklines.AddRange(curSubString.UserSubBreaklinesList)

                For Each curSubBreakline In allSubBreaklines
                    If Not curSubBreakline.IsOmitted Then
                        ' Each feature line is named string, code and first four GUID characters
                        ' joined by "|"; for example, string "MC01", code "SUB" and a GUID
                        ' starting "a1b2" give "MC01|SUB|a1b2". The GUID must have at least four
                        ' characters for Substring to succeed.
                        Dim curFeatureLine As New BELVETECGeom.featureLine(curSubString.StringName & "|" & curSubBreakline.Code & "|" & curSubBreakline.GUID.Substring(0, 4))
                        For Each curPt In curSubBreakline.PointsList
                            ' X and Y get the viewer manager's transform offsets added, while Z
                            ' passes through unchanged.
                            curFeatureLine.pointList.Add(New BELVETECGeom.point(curPt.X + BELVETECViewerSession.curViewerManager.XTransform, curPt.Y + BELVETECViewerSession.curViewerManager.YTransform, curPt.Z))
                        Next
                        surfaceFeaturelines.Add(curFeatureLine)
                    End If
                Next
            End If
        Next
        AJEBC3DSurfaceUtils.createFeatureLines(surfaceFeaturelines, "Sub Breaklines")
    End Sub

    ''' <summary>
    ''' Gathers vertices and breaklines from all substrings, then either writes them to a Civil3D
    ''' surface through an FLT file or builds a LANTERIX "SUB-" surface with optional boundary
    ''' retraction. In both cases it returns the viewer mesh read back from the LANTERIX surface
    ''' through the ByRef argument.
    ''' </summary>
    Public Sub BuildSurface(ByRef subgradeSurfaceMesh As Mesh, Optional updateMVIfOpened As Boolean = True, Optional forceBuildSurface As Boolean = False)


        ' forceBuildSurface overrides a False IsBuildsSurface; the flag itself is left unchanged.
        Dim surfaceBuild As Boolean = Me.IsBuildsSurface
        ' check if we are forcing the build if ifBuildSurface is Unchecked.
        If forceBuildSurface Then surfaceBuild = True

        If surfaceBuild Then
            Dim surfaceName As String = ModelName

            Dim vertexList As New List(Of BELVETECGeom.point)
            Dim bkList As New List(Of BELVETECGeom.breakline)
            ' Each substring appends to the same two lists, so vertices and breaklines from all
            ' strings end up in one surface.
            For Each curString As BELVETECSubString In SubStringList
                curString.GetSurfaceBreaklines(vertexList, bkList)
            Next

            ' A single placeholder breakline is added when no substring supplied any, so the list
            ' passed on is never empty.
            If bkList.Count = 0 Then bkList.Add(New BELVETECGeom.breakline(0, 0))


            ' if this is a DTM that has been imported into Civil3D.
            If OutputCivil3DSurface Then
                ' The FLT file goes into the data folder under the same "SUB-" name as the Civil3D
                ' surface; for example, model "Stage1" gives "SUB-Stage1.flt".
                Dim fileName As String = zdat.filePaths.datafolder + "SUB-" + surfaceName + ".flt"

                ' create or update surface
                AJEBC3DSurfaceUtils.createUpdateC3DSurface("SUB-" + surfaceName)

                ' create FLT file
                BELVETECSubUtils.CreateFLTFile(fileName, vertexList, bkList)

                ' add the FLT file to the C3D surface.
                AJEBC3DSurfaceUtils.addFLTFileToSurface("SUB-" + surfaceName, fileName)

            Else
                Dim renderUpdated As Boolean = False


                Dim surfaceStyleName As String = zdat.myDefaults.cboSurfaceStyleAUTOCADBM
                ' An empty default surface style falls back to "Standard".
                If surfaceStyleName = "" Then surfaceStyleName = "Standard"

                ' The "SUB-" prefix plus ModelName is the same surface name that
                ' GetSurfaceSubgradeMesh reads back below.
                LANTERIXApi.Utilities.CreateLANTERIXSurface("SUB-", surfaceName, vertexList, True, False, renderUpdated, surfaceStyleName, Nothing, bkList, Nothing)

                If ApplyBdyRetraction Then

                    ' Retraction uses MaxTriLength, which is 15 by default or 40 for U.S.A., as
                    ' its length limit.
                    Dim cleanup As New ardLibraries.BELVETECSurfaceBoundaryCleanup(surfaceName, MaxTriLength, True, "")
                    cleanup.ApplyBoundaryRetraction(Nothing)

                End If

            End If

        End If

        ' Runs even when no build happened, so the caller gets the existing "SUB-" surface's mesh,
        ' or Nothing if it is empty or unreadable.
        subgradeSurfaceMesh = GetSurfaceSubgradeMesh()

    End Sub
    ''' <summary>
    ''' Exports the same gathered surface to Civil3D under a name the user types, defaulting to
    ''' ModelName. Unlike BuildSurface, it adds no "SUB-" prefix and ignores IsBuildsSurface.
    ''' </summary>
    Public Sub ExportC3DSurface()

        Dim surfaceName As String = InputBox("Surface Name: ", "Export C3D Surface", ModelName)

        Dim vertexList As New List(Of BELVETECGeom.point)
        Dim bkList As New List(Of BELVETECGeom.breakline)
        For Each curString As BELVETECSubString In SubStringList
            curString.GetSurfaceBreaklines(vertexList, bkList)
        Next

        If bkList.Count = 0 Then bkList.Add(New BELVETECGeom.breakline(0, 0))

        Dim fileName As String = zdat.filePaths.datafolder + surfaceName + ".flt"

        ' create or update surface
        AJEBC3DSurfaceUtils.createUpdateC3DSurface(surfaceName)

        ' create FLT file
        BELVETECSubUtils.CreateFLTFile(fileName, vertexList, bkList)

        ' add the FLT file to the C3D surface.
        AJEBC3DSurfaceUtils.addFLTFileToSurface(surfaceName, fileName)

    End Sub

    ''' <summary>
    ''' Resolves the stored section style GUID. If that fails, it falls back to the manager's
    ''' default style and then to the first style in the list.
    ''' </summary>
    Public Function GetSectionStyle() As BELVETECSubgradeSectionStyle

        Dim sectionStyle As BELVETECSubgradeSectionStyle = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyleGUID(SectionStyleGUID)
        If sectionStyle Is Nothing Then
            Try
                Dim defaultStyle As BELVETECSubgradeSectionStyle = BELVETECSubgradeSectionStylesManager.GetDefaultSubgradeSectionStyle()
                ' First throws when SectionStyles is empty; the Catch below absorbs that, and the
                ' method returns Nothing.
                If defaultStyle Is Nothing Then defaultStyle = BELVETECSubgradeSectionStylesManager.SectionStyles.First
                ' Storing the fallback's GUID makes later calls resolve directly without falling
                ' back again.
                SectionStyleGUID = defaultStyle.GUID
                Return defaultStyle
            Catch ex As Exception
            End Try
        Else
            Return sectionStyle
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Case-insensitive name match that returns the first substring found; GetString below matches
    ''' case-sensitively.
    ''' </summary>
    Public Function GetSubString(name As String) As BELVETECSubString
        For Each curSubString In SubStringList
            If curSubString.StringName.ToUpper = name.ToUpper Then
                Return curSubString
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the triangles of the "SUB-" surface from LANTERIX, converts them into an Eyeshot mesh,
    ''' fixes normals, applies the subgrade surface style and tags the mesh with a certificate. It
    ''' returns Nothing when the surface has no vertices or any step throws.
    ''' </summary>
    Public Function GetSurfaceSubgradeMesh() As Mesh

        Try
            Dim surfaceName = "SUB-" + ModelName
            Dim triList As New List(Of BELVETECGeom.triangle)
            Dim vertexList As New List(Of BELVETECGeom.point)

            LANTERIXApi.Surfaces.returnSurfaceData(surfaceName, triList, vertexList)

            If vertexList.Count > 0 Then

                Dim faceList As New List(Of IndexTriangle)
                Dim vertList As New List(Of Point3D)

                Dim triSkip = 1
                If Not Me.IsModelBuilderModel Then triSkip = 1

                BELVETECSubUtils.ConvertBELVETECToEyeshot(triList, vertexList, faceList, vertList, True, triSkip)

                ' The katoSurface wrapper builds the Eyeshot mesh from the converted vertex and
                ' face lists.
                Dim newDTMSurfaceForModelManager As New katoSurface(surfaceName, vertList, faceList, False, False, True, Nothing, False)

                Dim eyeShotMesh As Mesh = newDTMSurfaceForModelManager.eyeShotMesh

                eyeShotMesh.FixNormals()

                BELVETECVisualisation.ApplyMaterial(eyeShotMesh, BELVETECViewerSession.curSubStyles.SubgradeSurfaceStyle, False)

                ' A fixed layer name keeps the subgrade mesh under the viewer manager's layer
                ' visibility control.
                eyeShotMesh.LayerName = "subgradeSurface"

                ' The certificate gets a new GUID and an empty parent string. GetSubString
                ' therefore finds no owner, and ClearRedrawEntities removes the mesh through its
                ' subgradeSurface type branch.
                eyeShotMesh.EntityData = New BELVETECEntityCertificate(BELVETECUtilities.GenerateGUID, BELVETECSubEnums.entityType.subgradeSurface, "")

                Return eyeShotMesh
            Else
                Return Nothing
            End If

        Catch ex As Exception
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' For the named string only, with an exact case-sensitive name match, it keeps just bottom
    ''' breaklines in bottom regions and omits the rest, then recalculates that substring.
    ''' </summary>
    Public Sub ResetStringToBottomDatum(ByVal stringName As String)
        ' reset all omitted breaklines.
        For Each curSubstring In SubStringList
            If stringName = curSubstring.StringName Then
                For Each curSubBreakline As BELVETECSubBreakline In curSubstring.SubBreaklinesList

                    Dim curRegion As BELVETECSubRegion = curSubstring.GetRegionUsingID(curSubBreakline.RegionID)
                    ' Breaklines whose region ID no longer resolves keep their current omitted
                    ' state here, unlike in ResetAllStringsToBottomDatum.
                    If curRegion IsNot Nothing Then
                        ' Both conditions must hold; for example, a bottom breakline in a region
                        ' that is not a bottom region is still omitted.
                        If curRegion.IsBottom And curSubBreakline.IsBottomBreakline Then
                            curSubBreakline.IsOmitted = False
                        Else
                            curSubBreakline.IsOmitted = True
                        End If
                    End If
                Next
                curSubstring.Update(True, "")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Restores each sectional breakline's omitted state from the section style's code pair
    ''' defaults and then recalculates every substring. Breaklines with no region or no matching
    ''' code pair keep their current state.
    ''' </summary>
    Public Sub ResetAllStringsToSectionStyle()
        ' reset all omitted breaklines.
        For Each curSubstring In SubStringList
            For Each curSubBreakline As BELVETECSubBreakline In curSubstring.SubBreaklinesList
                Dim curRegion As BELVETECSubRegion = curSubstring.GetRegionUsingID(curSubBreakline.RegionID)
                If curRegion IsNot Nothing Then
                    ' The code pair is looked up by the region's two codes and layer index;
                    ' GetSectionStyle is called again for each use, so each call re-resolves the
                    ' style.
                    Dim styleCodeKey As BELVETECSubCodePairStyle = GetSectionStyle.GetCodePairStyle(curRegion.Code1, curRegion.Code2, curRegion.LayerIndex, False)
                    If styleCodeKey IsNot Nothing Then
                        If curRegion IsNot Nothing Then
                            ' only include bottom datum breaklines if the Section style only includes bottom datum breaklines on initial load
                            If GetSectionStyle.IncludeBottomOnlyOnFirstLoad Then
                                ' With bottom-only first load, only bottom breaklines in bottom
                                ' regions are forced back in; every other breakline takes the top
                                ' default, including bottom breaklines in regions that are not
                                ' bottom regions.
                                If curRegion.IsBottom And curSubBreakline.IsBottomBreakline Then
                                    curSubBreakline.IsOmitted = False
                                Else
                                    ' When the style adds top breaklines for disconnected
                                    ' sections, these breaklines keep their current state instead
                                    ' of taking the top default.
                                    If Not GetSectionStyle.AddTopBreaklinesForDisconnectedSections Then
                                        curSubBreakline.IsOmitted = styleCodeKey.DefaultOmittedTop
                                    End If
                                End If
                            Else
                                ' Without bottom-only first load, bottom breaklines take the code
                                ' pair's bottom default, and top breaklines take the top default
                                ' under the same disconnected-sections rule.
                                If curSubBreakline.IsBottomBreakline Then
                                    curSubBreakline.IsOmitted = styleCodeKey.DefaultOmittedBottom
                                Else
                                    ' only apply default omitted top if default style setting isn't to include top breaklines for disconnected sections
                                    If Not GetSectionStyle.AddTopBreaklinesForDisconnectedSections Then
                                        curSubBreakline.IsOmitted = styleCodeKey.DefaultOmittedTop
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            Next
            ' Each substring is recalculated with its force flag set after its breaklines change.
            curSubstring.Update(True, "")
        Next

    End Sub

    ''' <summary>
    ''' Same as ResetStringToBottomDatum but for every substring; here breaklines whose region
    ''' cannot be found are also omitted.
    ''' </summary>
    Public Sub ResetAllStringsToBottomDatum()

        ' reset all omitted breaklines.
        For Each curSubstring In SubStringList
            For Each curSubBreakline As BELVETECSubBreakline In curSubstring.SubBreaklinesList

                Dim curRegion As BELVETECSubRegion = curSubstring.GetRegionUsingID(curSubBreakline.RegionID)
                If curRegion IsNot Nothing Then
                    If curRegion.IsBottom And curSubBreakline.IsBottomBreakline Then
                        curSubBreakline.IsOmitted = False
                    Else
                        curSubBreakline.IsOmitted = True
                    End If
                Else
                    curSubBreakline.IsOmitted = True
                End If

            Next
            curSubstring.Update(True, "")
        Next


    End Sub

    ''' <summary>
    ''' Omits sectional breaklines, which are the only ones affected, on every substring. When
    ''' leaveTopBreaklinesAlone is True, only bottom breaklines are omitted and top ones keep their
    ''' state.
    ''' </summary>
    Public Sub OmitAllSubBreaklines(leaveTopBreaklinesAlone As Boolean)

        ' reset all omitted breaklines.
        For Each curSubstring In SubStringList
            For Each curSubBreakline As BELVETECSubBreakline In curSubstring.SubBreaklinesList
                If leaveTopBreaklinesAlone Then
                    ' if this is a bottom breakline, then we have to omit it, otherwise it can't be removed.
                    If curSubBreakline.IsBottomBreakline Then
                        curSubBreakline.IsOmitted = True
                    End If
                Else
                    curSubBreakline.IsOmitted = True
                End If
            Next
            ' Each substring is recalculated after its omissions change.
            curSubstring.Update(True, "")
        Next


    End Sub

    ''' <summary>
    ''' Has the section style's code pair reapply its surface resolve setting to each sectional
    ''' breakline; keys missing from the style are skipped, no substring is recalculated, and
    ''' nothing happens without a section style.
    ''' </summary>
    Public Sub ResetAllSurfaceResolve()

        ' reset all omitted breaklines.
        Dim sectionStyle = GetSectionStyle()
        If sectionStyle IsNot Nothing Then
            For Each curSubstring In SubStringList
                For Each curSubBreakline As BELVETECSubBreakline In curSubstring.SubBreaklinesList
                    Dim codepair As BELVETECSubCodePairStyle = Nothing
                    ' The dictionary key comes from the breakline's own code pair, so a breakline
                    ' whose codes are not in the style keeps its current setting.
                    If sectionStyle.SectionStyles.TryGetValue(curSubBreakline.GetCodePairKey, codepair) Then
                        codepair.SetSubBreaklineSurfaceResolve(curSubBreakline)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the design surface's name as passed to the string name labels: "TotalModel" for the
    ''' total model in any casing, otherwise "BM-" plus the base model name, for example
    ''' "BM-Stage1".
    ''' </summary>
    Public Function GetDesignSurfaceName() As String
        If BaseLANTERIXModel.ToUpper = "TOTALMODEL" Then
            Return "TotalModel"
        Else
            Return "BM-" + BaseLANTERIXModel
        End If
    End Function

    ''' <summary>
    ''' Omits every sectional breakline of the named string, with an exact case-sensitive name
    ''' match, and recalculates it.
    ''' </summary>
    Public Sub OmitAllSubBreaklinesFromString(stringName As String)

        For Each curSubString In SubStringList
            If stringName = curSubString.StringName Then
                For Each curSubBreakline In curSubString.SubBreaklinesList
                    curSubBreakline.IsOmitted = True
                Next
                curSubString.Update(True, "")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reconciles substrings with the model's strings outside the viewer's update path. It
    ''' recalculates every substring, marks all of them for redraw, sets up their surface profiles,
    ''' collects their entities into a local list only and forces a surface build.
    ''' </summary>
    Public Sub ExternalUpdate()

        Dim addedFeatureList As New List(Of Entity)

        ' Passes True here, whereas Update passes False; the flag's meaning is defined inside
        ' LANTERIXApi.
        DesignStrings = LANTERIXApi.Model.returnModelStringsAsFeatureLines(BaseLANTERIXModel, True)

        IncludedLANTERIXStrings = BELVETECSubUtils.GetIncludedLANTERIXStrings(DesignStrings, IsModelBuilderModel)

        ' Mesh refinement stays on for the whole reconcile and surface build and is switched off
        ' at the end.
        LANTERIXApi.Model.toggleMeshRefinement(True)

        LANTERIXApi.Model.setupSubgradeData(IsAutomaticModel, False)
        Dim addedSubstrings As New List(Of BELVETECSubString)
        ' cycle through all strings and add any that need to be added.
        For Each lanterixStringName In IncludedLANTERIXStrings

            Dim bIncludeModelString As Boolean = True
            Dim isGradingString As Boolean = False
            ' Grading strings appear as GUIDs; they are renamed to their grading name before the
            ' substring lookup, and IsGradingString is set on any new substring.
            If modStandardRoutines.isGUID(lanterixStringName) Then
                lanterixStringName = modPublics.roadBridge.nameForGradingGUID(lanterixStringName)
                isGradingString = True

                ' if this is the total model we exclude all grading strings if we have
                If Not IsModelBuilderModel And Not IsIncludesGradingStrings Then bIncludeModelString = False
            End If


            If bIncludeModelString = True Then

                'check to see if model string already exists.
                Dim existingSubString = GetSubString(lanterixStringName)

                ' A new substring is held in addedSubstrings and joins SubStringList only after
                ' the removal pass, so the removal scan never sees it.
                If existingSubString Is Nothing Then
                    ' if substring does not already exist, then add it.
                    Dim newSubString = New BELVETECSubString(lanterixStringName, Me)
                    newSubString.IsGradingString = isGradingString
                    addedSubstrings.Add(newSubString)

                Else
                    ' if substring already exists, then indicate that the parent Submodel has changed.
                    ' this is important if it is a dynamic model that originally came from the BM. If includes potential code pair changes.
                    existingSubString.ParentSubModel = Me
                End If

            End If

        Next

        ' setup remove substrings.
        Dim removedSubStrings As New List(Of BELVETECSubString)
        ' Existing substrings whose name, with "GR-" names mapped back to their GUID, is not in
        ' IncludedLANTERIXStrings are marked for removal.
        For Each existingString In SubStringList
            Dim stringCheck As String = existingString.StringName
            If stringCheck.Length > 3 Then
                If Mid(stringCheck, 1, 3) = "GR-" Then
                    stringCheck = modPublics.roadBridge.GUIDForGradingName(stringCheck)
                End If
            End If


            If Not IncludedLANTERIXStrings.Contains(stringCheck) Then
                removedSubStrings.Add(existingString)
            End If
        Next


        ' Removal happens in a separate loop because changing a List during a For Each over it
        ' throws.
        For Each removedSubString As BELVETECSubString In removedSubStrings
            SubStringList.Remove(removedSubString)
        Next

        SubStringList.AddRange(addedSubstrings)

        ' Every substring is recalculated with IsFirstCalculate and flagged for redraw; Update, by
        ' contrast, forces recalculation only for new substrings.
        For Each curSubString As BELVETECSubString In SubStringList
            curSubString.Update(IsFirstCalculate, "")
            curSubString.RequiresRedraw = True
        Next

        For Each curSubString As BELVETECSubString In SubStringList
            curSubString.SetupSurfaceProfiles(False)
        Next


        ' collect sectional breaklines
        CollectSectionalBreaklineEntities(addedFeatureList)

        ' collect linear breaklines.
        CollectLinearBreaklineEntities(addedFeatureList)

        ' collect user breaklines.
        CollectUserBreaklineEntities(addedFeatureList)

        ' The entities go into a local list and never reach the viewer. The collect calls still
        ' have effects, since CollectUserBreaklineEntities rebuilds each substring's
        ' UserSubBreaklinesList.
        CollectLinearBreaklineSurfaceResolveEntities(addedFeatureList)

        ' collect surface triangles.
        Dim subgradeSurfaceMesh As Mesh
        ' Forced build: the surface is rebuilt even when IsBuildsSurface is False, and the
        ' returned mesh is not used.
        BuildSurface(subgradeSurfaceMesh, False, True)

        LANTERIXApi.Model.toggleMeshRefinement(False)
    End Sub
    ''' <summary>
    ''' Reconciles substrings when the form closes. It clears the viewer, trims strings to the
    ''' model, adds and removes substrings, recalculates them in parallel or in sequence and
    ''' rebuilds the surface when IsBuildsSurface allows.
    ''' </summary>
    Public Sub UpdateOnCloseForm()

        Dim addedSubstrings As New List(Of BELVETECSubString)

        ' execute update routine.
        Dim forceCalculate As Boolean = True

        ' The viewer is emptied first, so the later entity clearing for removed strings finds
        ' nothing to remove.
        BELVETECViewerSession.curViewer.Model1.Clear()

        DesignStrings = LANTERIXApi.Model.returnModelStringsAsFeatureLines(BaseLANTERIXModel, True)

        IncludedLANTERIXStrings = BELVETECSubUtils.GetIncludedLANTERIXStrings(DesignStrings, IsModelBuilderModel)

        LANTERIXApi.Model.toggleMeshRefinement(True)

        ' Model builder models are trimmed to their own model, while the total model trims its
        ' overlapping road strings.
        If IsModelBuilderModel Then
            LANTERIXApi.Model.TrimStringsToModelBuilderModel(BaseLANTERIXModel)
        Else
            ' trim all overlapping strings in totalModel
            LANTERIXApi.Strings.TrimRoadStringsTotalModel()
        End If

        LANTERIXApi.Model.setupSubgradeData(False, False)
        ' cycle through all strings and add any that need to be added.
        For Each lanterixStringName In IncludedLANTERIXStrings

            ' check if the length of the current string is the longest in the model.
            Dim stringLength As Double = LANTERIXApi.Alignments.returnEndChainage(lanterixStringName) - LANTERIXApi.Alignments.returnStartChainage(lanterixStringName)
            ' Chainage length; for example, start 100 and end 2350 give 2250, which becomes the
            ' new maximum if it is larger.
            If stringLength > LongestLengthString Then
                LongestLengthString = stringLength
            End If

            Dim bIncludeModelString As Boolean = True
            Dim isGradingString As Boolean = False
            If modStandardRoutines.isGUID(lanterixStringName) Then
                lanterixStringName = modPublics.roadBridge.nameForGradingGUID(lanterixStringName)
                isGradingString = True

                ' if this is the total model we exclude all grading strings if we have

                If Not IsModelBuilderModel And Not IsIncludesGradingStrings Then bIncludeModelString = False
            End If


            If bIncludeModelString = True Then

                'check to see if model string already exists.
                Dim existingSubString = GetSubString(lanterixStringName)

                If existingSubString Is Nothing Then
                    ' if substring does not already exist, then add it.
                    Dim newSubString = New BELVETECSubString(lanterixStringName, Me)
                    newSubString.IsGradingString = isGradingString
                    addedSubstrings.Add(newSubString)

                Else
                    ' if substring already exists, then indicate that the parent Submodel has changed.
                    ' this is important if it is a dynamic model that originally came from the BM. If includes potential code pair changes.
                    existingSubString.ParentSubModel = Me
                End If

            End If

        Next

        ' setup remove substrings.
        Dim removedSubStrings As New List(Of BELVETECSubString)
        For Each existingString In SubStringList
            Dim stringCheck As String = existingString.StringName
            If stringCheck.Length > 3 Then
                If Mid(stringCheck, 1, 3) = "GR-" Then
                    stringCheck = modPublics.roadBridge.GUIDForGradingName(stringCheck)
                End If
            End If


            If Not IncludedLANTERIXStrings.Contains(stringCheck) Then
                removedSubStrings.Add(existingString)
            End If
        Next

        ' cycle through all sub Breaklines and add anything in existing doestream that's not inconcludedBreaklinesList
        'EXTERNALLY DEFINED BREAKLINES.
        For Each removedSubString As BELVETECSubString In removedSubStrings
            ' Entities are cleared before the substring is removed because ClearStringEntity finds
            ' owners by name through the session's current submodel.
            ClearStringEntity(removedSubString.Guid)
            SubStringList.Remove(removedSubString)
        Next

        SubStringList.AddRange(addedSubstrings)

        ' With parallel processing on, substrings are updated concurrently; addedSubstrings is
        ' only read inside the loop body.
        If BELVETECViewerSession.curSubStyles.ParallelProcessing Then
            Parallel.ForEach(Me.SubStringList, Sub(curSubString)
                                                   Dim bCalcCurrentString As Boolean = IsFirstCalculate
                                                   If addedSubstrings.Contains(curSubString) Then
                                                       bCalcCurrentString = True
                                                   End If
                                                   curSubString.Update(bCalcCurrentString, "")
                                               End Sub)
        Else
            For Each curSubString As BELVETECSubString In SubStringList

                ' New substrings are always recalculated with the force flag; for example, once
                ' IsFirstCalculate is False, only a string added in this pass gets True.
                Dim bCalcCurrentString As Boolean = IsFirstCalculate
                If addedSubstrings.Contains(curSubString) Then
                    bCalcCurrentString = True
                End If

                curSubString.Update(bCalcCurrentString, "")
            Next
        End If

        LANTERIXApi.Model.toggleMeshRefinement(False)

        Dim subgradeSurfaceMesh As Mesh
        ' This build respects IsBuildsSurface, unlike the forced build in ExternalUpdate.
        BuildSurface(subgradeSurfaceMesh, True, False)
        BELVETECViewerSession.curViewer.loading = False

        ' For model builder models, total model road strings are trimmed again after the work on
        ' the model builder trim.
        If IsModelBuilderModel Then LANTERIXApi.Strings.TrimRoadStringsTotalModel()

    End Sub

    ''' <summary>
    ''' Main refresh: marshals onto the viewer's UI thread, fully reloads and recalculates
    ''' substrings on the first load or for a dynamic current submodel, optionally draws, then
    ''' refreshes the camera near plane, progress bar and ribbon lists and writes the timing log.
    ''' </summary>
    Public Sub Update(Optional updateDraw As Boolean = False, Optional updateSurface As Boolean = True)

        ' Called from another thread, it reruns itself on the viewer's UI thread through Invoke
        ' and returns once that run finishes.
        If BELVETECViewerSession.curViewer.InvokeRequired Then
            BELVETECViewerSession.curViewer.Invoke(Sub()

                                                   Me.Update(updateDraw, updateSurface)
                                               End Sub)

        Else
            Dim addedSubstrings As New List(Of BELVETECSubString)

            Dim forceCalculate As Boolean = True

            ' A new log each call, so SMM_performance.log holds only the latest Update and the
            ' Draw it triggers.
            PerformanceLog = New List(Of String)
            ' set timer to record how long the updating process takes.
            stopwatch = Stopwatch.StartNew()

            BELVETECViewerSession.curViewer.Model1.myProgr.Visible = True
            BELVETECViewerSession.curViewer.Model1.myProgr.Text = "Loading " + ModelName + "..."
            BELVETECViewerSession.curViewer.Model1.myProgr.Value = 35
            BELVETECViewerSession.curViewer.Model1.Refresh()

            ' A repeat Update skips the whole string reload and section recalculation once
            ' this submodel has loaded, unless the session's current submodel is dynamic. The
            ' check reads BELVETECViewerSession.curSubModel, not Me.
            If HasBeenLoaded And Not BELVETECViewerSession.curSubModel.IsDynamic Then
                ' we set the Bl value to false, so that the linear breaklines are not updated.
                forceCalculate = False
            End If

            ' The full reload below is also the only place where DesignStrings and
            ' IncludedLANTERIXStrings are refreshed in Update.
            If forceCalculate Then
                DesignStrings = LANTERIXApi.Model.returnModelStringsAsFeatureLines(BaseLANTERIXModel, False)
                IncludedLANTERIXStrings = BELVETECSubUtils.GetIncludedLANTERIXStrings(DesignStrings, IsModelBuilderModel)

                If IsModelBuilderModel Then
                    LANTERIXApi.Model.TrimStringsToModelBuilderModel(BaseLANTERIXModel)
                Else
                    ' trim all overlapping strings in totalModel
                    LANTERIXApi.Strings.TrimRoadStringsTotalModel()
                End If

                LANTERIXApi.Model.setupSubgradeData(False, False)
                ' cycle through all strings and add any that need to be added.
                For Each lanterixStringName In IncludedLANTERIXStrings

                    ' check if the length of the current string is the longest in the model.
                    Dim stringLength As Double = LANTERIXApi.Alignments.returnEndChainage(lanterixStringName) - LANTERIXApi.Alignments.returnStartChainage(lanterixStringName)
                    If stringLength > LongestLengthString Then
                        LongestLengthString = stringLength
                    End If

                    Dim bIncludeModelString As Boolean = True
                    Dim isGradingString As Boolean = False
                    If modStandardRoutines.isGUID(lanterixStringName) Then
                        lanterixStringName = modPublics.roadBridge.nameForGradingGUID(lanterixStringName)
                        isGradingString = True
                        ' if this is the total model we exclude all grading strings if we have
                        If Not IsModelBuilderModel And Not IsIncludesGradingStrings Then bIncludeModelString = False
                    End If


                    If bIncludeModelString = True Then
                        'check to see if model string already exists.
                        Dim existingSubString = GetSubString(lanterixStringName)
                        If existingSubString Is Nothing Then
                            ' if substring does not already exist, then add it.
                            Dim newSubString = New BELVETECSubString(lanterixStringName, Me)
                            newSubString.IsGradingString = isGradingString
                            addedSubstrings.Add(newSubString)
                        Else
                            ' if substring already exists, then indicate that the parent Submodel has changed.
                            ' this is important if it is a dynamic model that originally came from the BM. If includes potential code pair changes.
                            existingSubString.ParentSubModel = Me
                        End If

                    End If

                Next

                ' setup remove substrings.
                Dim removedSubStrings As New List(Of BELVETECSubString)
                ' The removal pass follows the same rules as in ExternalUpdate, but here entities
                ' of removed strings are also cleared from the viewer.
                For Each existingString In SubStringList
                    Dim stringCheck As String = existingString.StringName
                    If stringCheck.Length > 3 Then
                        ' IncludedLANTERIXStrings holds grading strings by GUID, but their
                        ' substrings are stored under a "GR-" name. The name is mapped back to
                        ' its GUID before the Contains check. Names of three characters or
                        ' fewer are compared as they are.
                        If Mid(stringCheck, 1, 3) = "GR-" Then
                            stringCheck = modPublics.roadBridge.GUIDForGradingName(stringCheck)
                        End If
                    End If

                    ' A grading string that was skipped through bIncludeModelString is still
                    ' in IncludedLANTERIXStrings, so an existing substring for it is kept here.
                    If Not IncludedLANTERIXStrings.Contains(stringCheck) Then
                        removedSubStrings.Add(existingString)
                    End If
                Next

                ' cycle through all sub Breaklines and add anything in existing doestream that's not inconcludedBreaklinesList
                'EXTERNALLY DEFINED BREAKLINES.
                For Each removedSubString As BELVETECSubString In removedSubStrings
                    ' Entities are cleared before removal so the owning substring can still be
                    ' found by name.
                    ClearStringEntity(removedSubString.Guid)
                    SubStringList.Remove(removedSubString)
                Next

                SubStringList.AddRange(addedSubstrings)

                ' Each timed phase ends by stopping the stopwatch, logging its elapsed time and
                ' starting a new one for the next phase.
                stopwatch.Stop()
                PerformanceLog.Add("Initialise subgrade data: " & stopwatch.Elapsed.Milliseconds.ToString)

                ' start new timer
                stopwatch = Stopwatch.StartNew()

                If BELVETECViewerSession.curSubStyles.ParallelProcessing Then
                    Parallel.ForEach(Me.SubStringList, Sub(curSubString)
                                                           Dim bCalcCurrentString As Boolean = IsFirstCalculate
                                                           If addedSubstrings.Contains(curSubString) Then
                                                               bCalcCurrentString = True
                                                           End If
                                                           curSubString.Update(bCalcCurrentString, "")
                                                       End Sub)
                Else
                    For Each curSubString As BELVETECSubString In SubStringList

                        ' Existing substrings get IsFirstCalculate, which is True only on the
                        ' first Update, while new substrings always get True.
                        Dim bCalcCurrentString As Boolean = IsFirstCalculate
                        If addedSubstrings.Contains(curSubString) Then
                            bCalcCurrentString = True
                        End If

                        curSubString.Update(bCalcCurrentString, "")

                    Next
                End If

                stopwatch.Stop()
                PerformanceLog.Add("Calculate sections: " & stopwatch.Elapsed.Milliseconds.ToString)

                ' start new timer
                stopwatch = Stopwatch.StartNew()

            End If



            ' Cleared even when the reload was skipped, so after any Update only new substrings
            ' are force-recalculated.
            IsFirstCalculate = False

            ' With updateDraw, Draw runs with forceUpdateAll True, so changed hashes mark strings
            ' for redraw, but without mesh refinement.
            If updateDraw Then

                BELVETECViewerSession.curViewer.Model1.myProgr.Visible = True
                BELVETECViewerSession.curViewer.Model1.myProgr.Text = "Drawing Entities... "
                BELVETECViewerSession.curViewer.Model1.myProgr.Value = 75

                BELVETECViewerSession.curViewer.Model1.Refresh()

                Draw(True, False)

            End If

            ' Long models get a smaller near-plane factor; for example, a longest string of 2250
            ' uses 0.0001, while 2000 or less uses 0.001.
            If LongestLengthString > 2000 Then
                BELVETECViewerSession.curViewer.Model1.ActiveViewport.Camera.NearPlaneDistanceFactor = 0.0001
            Else
                BELVETECViewerSession.curViewer.Model1.ActiveViewport.Camera.NearPlaneDistanceFactor = 0.001
            End If


            BELVETECViewerSession.curViewer.Model1.myProgr.Visible = True
            BELVETECViewerSession.curViewer.Model1.myProgr.Text = "Completed."
            BELVETECViewerSession.curViewer.Model1.myProgr.Value = 100

            BELVETECViewerSession.curViewer.Model1.myProgr.Visible = False

            BELVETECViewerSession.curViewer.Model1.Invalidate()

            ' turn on loading state so the events don;t trigger when the ribbon drops are being updated.
            BELVETECViewerSession.curViewer.ribCboStringList.DropDownItems.Clear()
            ' loading stays True until the ribbon lists are filled and is reset just before
            ' HasBeenLoaded is set.
            BELVETECViewerSession.curViewer.loading = True
            For Each curStringName In IncludedLANTERIXStrings
                Dim tmpRibButton As New RibbonButton
                tmpRibButton.Text = curStringName
                tmpRibButton.DrawDropDownIconsBar = False
                BELVETECViewerSession.curViewer.ribCboStringList.DropDownItems.Add(tmpRibButton)
            Next

            ' The chainage list is filled from the first substring's sections, and the string box
            ' shows the first substring's name.
            If IncludedLANTERIXStrings.Count > 0 Then
                BELVETECViewerSession.curViewer.ribCboStringList.TextBoxText = SubStringList.First.StringName

                BELVETECViewerSession.curViewer.ribCboChainage.DropDownItems.Clear()
                For Each curSection In SubStringList.First.SubSectionList
                    Dim tmpRibButton As New RibbonButton
                    tmpRibButton.Text = curSection.Value.Chainage
                    tmpRibButton.DrawDropDownIconsBar = False
                    BELVETECViewerSession.curViewer.ribCboChainage.DropDownItems.Add(tmpRibButton)
                Next

                If SubStringList.First.SubSectionList.Count > 0 Then
                    BELVETECViewerSession.curViewer.ribCboChainage.TextBoxText = SubStringList.First.SubSectionList.First.Value.Chainage
                End If

            End If

            If IsModelBuilderModel Then LANTERIXApi.Strings.TrimRoadStringsTotalModel()

            ' Overwrites the log file in the data folder on every Update.
            System.IO.File.WriteAllLines(zdat.filePaths.datafolder + "SMM_performance.log", PerformanceLog)

            ' turn on loading state so the events don;t trigger when the ribbon drops are being updated.
            BELVETECViewerSession.curViewer.loading = False

            HasBeenLoaded = True

        End If

    End Sub
    ''' <summary>
    ''' Removes from the viewer every entity whose certificate's parent string resolves, through the
    ''' session's current submodel, to a substring with the given GUID. Entities without a
    ''' certificate, or whose parent name no longer resolves, stay.
    ''' </summary>
    Public Sub ClearStringEntity(GUID As String)
        Dim entsToDelete As New List(Of Entity)
        Dim curEnt As Entity
        For Each curEnt In BELVETECViewerSession.curViewer.Model1.Entities
            Dim curCertificate As BELVETECEntityCertificate = CType(curEnt.EntityData, BELVETECEntityCertificate)
            If curCertificate IsNot Nothing Then
                Dim curSubstring = BELVETECViewerSession.curSubModel.GetSubString(curCertificate.ParentString)
                If curSubstring IsNot Nothing Then
                    If curSubstring.Guid = GUID Then
                        entsToDelete.Add(curEnt)
                    End If
                End If
            End If
        Next

        ' Removal happens after the scan so the entity collection is not changed while it is
        ' enumerated.
        For Each curEnt In entsToDelete
            BELVETECViewerSession.curViewer.Model1.Entities.Remove(curEnt)
        Next
    End Sub
    ''' <summary>
    ''' Removes stale entities before a redraw: those of substrings flagged RequiresRedraw, chainage
    ''' labels when labels are hidden, and ownerless subgrade surface and pipe network entities,
    ''' which Draw rebuilds each time.
    ''' </summary>
    Public Sub ClearRedrawEntities()
        Dim entsToDelete As New HashSet(Of Entity)

        If BELVETECViewerSession.curSubStyles.ParallelProcessing Then
            Parallel.ForEach(BELVETECViewerSession.curViewer.Model1.Entities, Sub(curEnt)
                                                                              Dim curCertificate As BELVETECEntityCertificate = TryCast(curEnt.EntityData, BELVETECEntityCertificate)
                                                                              If curCertificate IsNot Nothing Then
                                                                                  Dim curSubstring = BELVETECViewerSession.curSubModel.GetSubString(curCertificate.ParentString)
                                                                                  If curSubstring IsNot Nothing Then
                                                                                      ' Chainage labels go even for substrings that are
                                                                                      ' not being redrawn once ShowChainageLabels is off,
                                                                                      ' so hiding labels takes effect on the next Draw.
                                                                                      If curSubstring.RequiresRedraw OrElse (curCertificate.Type = BELVETECSubEnums.entityType.chainageLabel AndAlso Not BELVETECViewerSession.curViewerManager.ShowChainageLabels) Then
                                                                                          ' HashSet is not thread-safe, so additions from
                                                                                          ' parallel iterations are serialized under this
                                                                                          ' lock.
                                                                                          SyncLock entsToDelete
                                                                                              entsToDelete.Add(curEnt)
                                                                                          End SyncLock
                                                                                      End If
                                                                                  Else
                                                                                      ' Entities with no owning substring are removed only
                                                                                      ' for these two types; other ownerless entities stay
                                                                                      ' in the scene.
                                                                                      If curCertificate.Type = BELVETECSubEnums.entityType.subgradeSurface OrElse curCertificate.Type = BELVETECSubEnums.entityType.pipeNetwork Then
                                                                                          SyncLock entsToDelete
                                                                                              entsToDelete.Add(curEnt)
                                                                                          End SyncLock
                                                                                      End If
                                                                                  End If
                                                                              End If
                                                                          End Sub)

        Else

            For Each curEnt As Entity In BELVETECViewerSession.curViewer.Model1.Entities
                Dim curCertificate As BELVETECEntityCertificate = TryCast(curEnt.EntityData, BELVETECEntityCertificate)
                If curCertificate IsNot Nothing Then
                    Dim curSubstring = BELVETECViewerSession.curSubModel.GetSubString(curCertificate.ParentString)
                    If curSubstring IsNot Nothing Then
                        If curSubstring.RequiresRedraw OrElse (curCertificate.Type = BELVETECSubEnums.entityType.chainageLabel AndAlso Not BELVETECViewerSession.curViewerManager.ShowChainageLabels) Then
                            entsToDelete.Add(curEnt)
                        End If
                    Else
                        If curCertificate.Type = BELVETECSubEnums.entityType.subgradeSurface OrElse curCertificate.Type = BELVETECSubEnums.entityType.pipeNetwork Then
                            entsToDelete.Add(curEnt)
                        End If
                    End If
                End If
            Next

        End If

        For Each curEnt As Entity In entsToDelete
            BELVETECViewerSession.curViewer.Model1.Entities.Remove(curEnt)
        Next
    End Sub
    ''' <summary>
    ''' Flags every substring so the next Draw clears and rebuilds all their entities.
    ''' </summary>
    Public Sub SetStringsToRedraw()
        For Each curSubstring In SubStringList
            curSubstring.RequiresRedraw = True
        Next
    End Sub
    ''' <summary>
    ''' Redraws the scene: it marks changed substrings, clears stale entities, rebuilds their
    ''' surface profiles, collects the draw entities of flagged substrings, rebuilds the surface
    ''' mesh, adds everything to the viewer and then draws pipe networks and labels. Errors are
    ''' logged and stop the drawing part way through.
    ''' </summary>
    Public Sub Draw(Optional forceUpdateAll As Boolean = False, Optional applyMeshRefinement As Boolean = False)
        Try
            Dim entitiesToDraw As New List(Of Entity)

            Dim subgradeSurfaceMesh As Mesh

            If forceUpdateAll Then

                ' cycle through and update all hashkey values.
                For Each curSubstring In SubStringList
                    ' A substring is flagged only when its hash differs from the stored one; the
                    ' new hash is stored so an unchanged substring is not redrawn next time.
                    Dim curHash As String = curSubstring.GetHash(False)
                    If curHash <> curSubstring.curHash Then
                        curSubstring.RequiresRedraw = True
                        curSubstring.curHash = curHash
                    End If
                Next

            End If

            stopwatch.Stop()
            PerformanceLog.Add("Update hash keys: " & stopwatch.Elapsed.Milliseconds.ToString)

            stopwatch = Stopwatch.StartNew()

            ' On the session's first load the whole scene is cleared; afterwards only stale
            ' entities are removed.
            If Not BELVETECViewerSession.FirstLoad Then
                ClearRedrawEntities()
            Else
                BELVETECViewerSession.curViewer.Model1.Entities.Clear()
            End If

            stopwatch.Stop()
            PerformanceLog.Add("Clear existing entities: " & stopwatch.Elapsed.Milliseconds.ToString)

            stopwatch = Stopwatch.StartNew()

            If forceUpdateAll Then
                ' Mesh refinement is switched on only around the surface profile setup, and only
                ' when the caller asks for it.
                If applyMeshRefinement Then
                    LANTERIXApi.Model.toggleMeshRefinement(True)
                End If
                ' setup surface features
                For Each curSubstring In SubStringList
                    ' we check if the substring requires redraw before updating the surface profiles.
                    If curSubstring.RequiresRedraw Then
                        curSubstring.SetupSurfaceProfiles(False)
                    End If
                Next
                If applyMeshRefinement Then
                    LANTERIXApi.Model.toggleMeshRefinement(False)
                End If
            End If

            stopwatch.Stop()
            PerformanceLog.Add("Setup surface profiles: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' START DATABINDING TO ENTITIES.
            If BELVETECViewerSession.curViewerManager.ShowRegions Then
                ' collect model regions.
                CollectRegionEntities(entitiesToDraw)
                ' Each optional collect is timed only when it runs, so the log lines vary with the
                ' viewer toggles.
                stopwatch.Stop()
                PerformanceLog.Add("Collect region data: " & stopwatch.Elapsed.Milliseconds.ToString)
                stopwatch = Stopwatch.StartNew()
            End If

            ' collect sectional breaklines
            CollectSectionalBreaklineEntities(entitiesToDraw)
            stopwatch.Stop()
            PerformanceLog.Add("Collect sectional breaklines: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' collect existing surface profiles
            CollectExistingSurfaceProfiles(entitiesToDraw)
            stopwatch.Stop()
            PerformanceLog.Add("Collect existing surface profiles: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' collect design surface profiles
            CollectDesignSurfaceProfiles(entitiesToDraw)
            stopwatch.Stop()
            PerformanceLog.Add("Collect design surface profiles: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' collect linear breaklines.
            CollectLinearBreaklineEntities(entitiesToDraw)
            stopwatch.Stop()
            PerformanceLog.Add("Collect linear breaklines: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' collect user breaklines.
            CollectUserBreaklineEntities(entitiesToDraw)
            stopwatch.Stop()
            PerformanceLog.Add("Collect user breaklines: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' Surface resolve linear breaklines are collected last among the breakline kinds, and
            ' only for flagged substrings.
            CollectLinearBreaklineSurfaceResolveEntities(entitiesToDraw)
            stopwatch.Stop()
            PerformanceLog.Add("Collect surface resolve breaklines: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' collect chainage labels.
            If BELVETECViewerSession.curViewerManager.ShowChainageLabels Then
                CollectChainageLabels(entitiesToDraw)
                stopwatch.Stop()
                PerformanceLog.Add("Collect chainage labels: " & stopwatch.Elapsed.Milliseconds.ToString)
                stopwatch = Stopwatch.StartNew()
            End If


            ' Flags are cleared only after every collect step, because those steps filter on
            ' RequiresRedraw; clearing earlier would make them collect nothing.
            For Each curSubString In SubStringList
                curSubString.RequiresRedraw = False
            Next
            ' collect surface triangles.
            BuildSurface(subgradeSurfaceMesh, True, False)

            ' BuildSurface respects IsBuildsSurface here; it still returns the mesh read from the
            ' existing surface when no build runs.
            If subgradeSurfaceMesh IsNot Nothing Then
                entitiesToDraw.Add(subgradeSurfaceMesh)
            End If

            stopwatch.Stop()
            PerformanceLog.Add("Build DTM: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()


            ' Layer visibility is applied before the new entities are added to the scene.
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()

            BELVETECViewerSession.curViewer.Model1.Entities.AddRange(entitiesToDraw)

            stopwatch.Stop()
            PerformanceLog.Add("Add draw items to the current scene: " & stopwatch.Elapsed.Milliseconds.ToString)
            stopwatch = Stopwatch.StartNew()

            ' Pipe networks are rebuilt whenever shown; their earlier entities were removed by
            ' ClearRedrawEntities through the pipeNetwork type branch.
            If BELVETECViewerSession.curViewerManager.ShowPipeNetworks Then
                ' display all information in sub.
                BELVETECPipePitManager.buildAll(True, BELVETECViewerSession.curViewer.Model1, BELVETECEnums.eyeshotModelType.subgradeEditor)

                ' add flow directio nlabels.
                AJEBclsVisLabels.AddPipeNetworkLabels(BELVETECEnums.eyeshotModelType.subgradeEditor)
            End If

            If BELVETECViewerSession.curViewerManager.ShowStringLabels Then
                AJEBclsVisLabels.AddStringNameLabelsInSubgradeEditor(GetDesignSurfaceName())
            End If

            AJEBclsVisLabels.DrawLabels(BELVETECViewerSession.curViewer.Model1, BELVETECEnums.eyeshotModelType.subgradeEditor)
            BELVETECViewerSession.curViewer.Model1.Invalidate()

            ' After the first load, the view is set to trimetric and zoomed to fit once, and only
            ' if the scene has entities.
            If BELVETECViewerSession.FirstLoad Then

                BELVETECViewerSession.FirstLoad = False
                If BELVETECViewerSession.curViewer.Model1.Entities.Count > 0 Then
                    BELVETECViewerSession.curViewer.Model1.SetView(viewType.Trimetric)
                    BELVETECViewerSession.curViewer.Model1.ZoomFit()
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged rather than raised, so a failed draw leaves whatever was
            ' already added in the scene.
            modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selects every viewer entity whose certificate has the same Guid and Type as the session's
    ''' selected entity, so a rebuilt entity carrying the same identity is selected again; other
    ''' selections are not cleared.
    ''' </summary>
    Public Sub ReSelectSessionSelectedEntity()
        If BELVETECViewerSession.selectedEnt IsNot Nothing Then
            Dim certificate As BELVETECEntityCertificate = CType(BELVETECViewerSession.selectedEnt.EntityData, BELVETECEntityCertificate)
            For Each curEnt As Entity In BELVETECViewerSession.curViewer.Model1.Entities

                If TypeOf (curEnt.EntityData) Is BELVETECEntityCertificate Then
                    Dim tmpCertificate As BELVETECEntityCertificate = CType(curEnt.EntityData, BELVETECEntityCertificate)
                    If tmpCertificate IsNot Nothing Then
                        If tmpCertificate.Guid = certificate.Guid Then
                            If tmpCertificate.Type = certificate.Type Then
                                curEnt.Selected = True
                            End If
                        End If
                    End If
                End If

            Next
        End If
        BELVETECViewerSession.curViewer.Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds region draw entities for flagged substrings, either for every section or, unless
    ''' ShowAllSampledRegions is on, only for sections at the substring's major chainages.
    ''' </summary>
    Private Sub CollectRegionEntities(ByRef entitiesToDraw As List(Of Entity))
        For Each curSubstring In SubStringList

            ' can't redraw region is updatesections is false.
            If curSubstring.RequiresRedraw = True Then
                For Each curSection In curSubstring.SubSectionList
                    Dim Showsection As Boolean = False
                    ' For example, with ShowAllSampledRegions off and major chainages 0 and 100, a
                    ' section at 50 is skipped.
                    If Not BELVETECViewerSession.curSubStyles.ShowAllSampledRegions Then
                        If curSubstring.MajorChainages.Contains(curSection.Value.Chainage) Then
                            Showsection = True
                        Else
                            Showsection = False
                        End If
                    Else
                        Showsection = True
                    End If

                    If Showsection = True Then
                        ' reset section GUID to random GUID.
                        curSection.Value.ALocationSet = False
                        ' Draw regions in sub.
                        entitiesToDraw.AddRange(curSection.Value.GetRegionDrawEntities)
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds chainage labels only for flagged substrings whose LANTERIX string type is 1.
    ''' </summary>
    Private Sub CollectChainageLabels(ByRef entitiesToDraw As List(Of Entity))

        For Each curSubstring In SubStringList

            ' collect chainage labels.
            If LANTERIXApi.Strings.returnStringtype(curSubstring.StringName) = 1 Then
                If curSubstring.RequiresRedraw Then
                    entitiesToDraw.AddRange(curSubstring.GetChainageLabels())
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Adds the sectional breakline entities of every section of each flagged substring.
    ''' </summary>
    Private Sub CollectSectionalBreaklineEntities(ByRef entitiesToDraw As List(Of Entity))
        For Each curString As BELVETECSubString In SubStringList
            If curString.RequiresRedraw Then
                ' cycle through all sections and get their respective breaklines.
                For Each curSection As KeyValuePair(Of String, BELVETECSubSection) In curString.SubSectionList
                    entitiesToDraw.AddRange(curSection.Value.GetSectionalBreaklinesDrawEntities())
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Collects linear breakline entities of flagged substrings, either in parallel into a locked
    ''' shared list or in sequence. The parallel path can add entities in a different order from run
    ''' to run.
    ''' </summary>
    Private Sub CollectLinearBreaklineEntities(ByRef entitiesToDraw As List(Of Entity))

        If BELVETECViewerSession.curSubStyles.ParallelProcessing Then
            Dim combinedEnts As New List(Of Entity)
            Parallel.ForEach(SubStringList, Function(curSubString)
                                                If curSubString.RequiresRedraw Then
                                                    Dim linearBreaklines = curSubString.GetLinearBreaklines()
                                                    SyncLock combinedEnts
                                                        combinedEnts.AddRange(linearBreaklines)
                                                    End SyncLock
                                                End If
                                            End Function)

            entitiesToDraw.AddRange(combinedEnts)

        Else


            For Each curString As BELVETECSubString In SubStringList
                If curString.RequiresRedraw Then
                    ' cycle through all sections and get their respective breaklines.
                    entitiesToDraw.AddRange(curString.GetLinearBreaklines)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws user breaklines for every substring regardless of RequiresRedraw, following surface
    ''' resolve breaklines outward from the sectional breaklines until a pass finds no more. The
    ''' breaklines found replace UserSubBreaklinesList.
    ''' </summary>
    Private Sub CollectUserBreaklineEntities(ByRef entitiesToDraw As List(Of Entity))
        For Each curString As BELVETECSubString In SubStringList
            Dim userBreaklinesList As New List(Of BELVETECSubBreakline)

            Dim surfaceResolveBreaklines As New List(Of BELVETECSubBreakline)
            Dim entsToCheck As New List(Of BELVETECSubBreakline)

            ' add all explicitly defined sub Breaklines.
            entitiesToDraw.AddRange(curString.GetUserBreaklines(curString.SubBreaklinesList, surfaceResolveBreaklines))

            userBreaklinesList.AddRange(surfaceResolveBreaklines)
            ' we now find is there is any sub-surface resolve breaklines that get attached to other surface resolve breaklines.
            entsToCheck.AddRange(surfaceResolveBreaklines)
            surfaceResolveBreaklines.Clear()

            Dim finished As Boolean = False
            ' For example, pass one from the sectional breaklines finds A and B, pass two from A
            ' and B finds C, and pass three from C finds none, so the list becomes A, B, C.
            While Not finished
                ' we find any remaining sub-surface resolve breaklines.
                entitiesToDraw.AddRange(curString.GetUserBreaklines(entsToCheck, surfaceResolveBreaklines))
                If surfaceResolveBreaklines.Count > 0 Then
                    userBreaklinesList.AddRange(surfaceResolveBreaklines)
                    entsToCheck.Clear()
                    entsToCheck.AddRange(surfaceResolveBreaklines)
                    surfaceResolveBreaklines.Clear()
                Else
                    finished = True
                End If
            End While

            ' now that we have an updated list of all on datum and off datum breaklines, we clear the initial list and add back the datum set.
            curString.UserSubBreaklinesList.Clear()
            ' The list is rebuilt on each call, so user breaklines no longer reached from the
            ' sectional breaklines drop out.
            curString.UserSubBreaklinesList.AddRange(userBreaklinesList)

        Next


    End Sub

    ''' <summary>
    ''' Adds surface resolve linear breakline entities for flagged substrings.
    ''' </summary>
    Private Sub CollectLinearBreaklineSurfaceResolveEntities(ByRef entitiesToDraw As List(Of Entity))
        For Each curString As BELVETECSubString In SubStringList
            If curString.RequiresRedraw Then
                ' cycle through all sections and get their respective breaklines.
                entitiesToDraw.AddRange(curString.GetSurfaceResolveLinearBreaklines())
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds one design surface entity per section of each flagged substring, skipping sections that
    ''' return Nothing.
    ''' </summary>
    Private Sub CollectDesignSurfaceProfiles(ByRef entitiesToDraw As List(Of Entity))
        ' create list to stote surface snap points.
        For Each curString In SubStringList
            If curString.RequiresRedraw Then
                Dim sectionTickLine As Entity
                For Each curSection As KeyValuePair(Of String, BELVETECSubSection) In curString.SubSectionList
                    sectionTickLine = curSection.Value.GetDesignSurfaceDrawEntity
                    If sectionTickLine IsNot Nothing Then
                        entitiesToDraw.Add(sectionTickLine)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one existing surface entity per section of each flagged substring, skipping sections
    ''' that return Nothing.
    ''' </summary>
    Private Sub CollectExistingSurfaceProfiles(ByRef entitiesToDraw As List(Of Entity))
        ' create list to stote surface snap points.
        For Each curString In SubStringList
            If curString.RequiresRedraw Then
                Dim sectionTickLine As Entity
                For Each curSection As KeyValuePair(Of String, BELVETECSubSection) In curString.SubSectionList
                    sectionTickLine = curSection.Value.GetExistingSurfaceDrawEntity
                    If sectionTickLine IsNot Nothing Then
                        entitiesToDraw.Add(sectionTickLine)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first breakline with this GUID, checking each substring's sectional list before
    ''' its user list, or Nothing.
    ''' </summary>
    Public Function GetSubBreakline(GUID As String) As BELVETECSubBreakline

        ' Look at regular and user breaklines in the subStringList.
        For Each curString As BELVETECSubString In SubStringList
            For Each curSubBreakline As BELVETECSubBreakline In curString.SubBreaklinesList
                If curSubBreakline.GUID = GUID Then
                    Return curSubBreakline
                End If
            Next

            For Each curSubBreakline As BELVETECSubBreakline In curString.UserSubBreaklinesList
                If curSubBreakline.GUID = GUID Then
                    Return curSubBreakline
                End If
            Next
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Searches the same two lists in the same order as GetSubBreakline and returns the first match
    ''' or Nothing.
    ''' </summary>
    Public Function GetLinearSubBreakline(GUID As String) As BELVETECSubBreakline

        ' Look at regular and user breaklines in the subStringList.
        For Each curString As BELVETECSubString In SubStringList

            For Each curSubBreakline As BELVETECSubBreakline In curString.SubBreaklinesList
                If curSubBreakline.GUID = GUID Then
                    Return curSubBreakline
                End If
            Next

            For Each curSubBreakline As BELVETECSubBreakline In curString.UserSubBreaklinesList
                If curSubBreakline.GUID = GUID Then
                    Return curSubBreakline
                End If
            Next

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the substring whose Guid matches exactly, or Nothing.
    ''' </summary>
    Public Function GetStringGUID(GUID As String) As BELVETECSubString
        For Each curSubString In SubStringList
            If curSubString.Guid = GUID Then
                Return curSubString
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Scans every section of every substring for a matching Guid and returns the first match or
    ''' Nothing.
    ''' </summary>
    Public Function GetSectionGUID(GUID As String) As BELVETECSubSection
        For Each curSubString In SubStringList
            For Each curSection As KeyValuePair(Of String, BELVETECSubSection) In curSubString.SubSectionList
                If curSection.Value.Guid = GUID Then
                    Return curSection.Value
                End If
            Next
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Scans every region of every section of every substring for a matching GUID and returns the
    ''' first match or Nothing.
    ''' </summary>
    Public Function GetRegion(GUID As String) As BELVETECSubRegion

        For Each curSubString In SubStringList
            For Each curSection As KeyValuePair(Of String, BELVETECSubSection) In curSubString.SubSectionList
                For Each curRegion In curSection.Value.SubRegionList
                    If curRegion.GUID = GUID Then
                        Return curRegion
                    End If
                Next
            Next

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Exact, case-sensitive name match, unlike GetSubString; returns Nothing when no substring
    ''' matches.
    ''' </summary>
    Public Function GetString(name As String) As BELVETECSubString
        For Each curSubString In SubStringList
            If curSubString.StringName = name Then
                Return curSubString
            End If
        Next
        Return Nothing
    End Function

End Class
