' Builds and styles the 3D scene in an Eyeshot Design control from surface, alignment, string and
' image data. Surface triangles are loaded into instance arrays, shifted by XTransform/YTransform
' and vertically exaggerated. They are then turned into meshes grouped by material, or
' triangulated with TriangleNet into a base surface that is trimmed by boundary segments and hole
' points. Aerial images are draped as a texture or as point-cloud colours, and analysis lines are
' drawn along alignments. Viewport lighting and antialiasing are set from
' BELVETECVisLocalMVSettings, and grouped objects are animated along their alignments.
' SetupARDSurface must run before any routine that calls returnTriangle, because it fills the
' triangle arrays and TriangleIndex. The shared BoundarySegments, HolePoints and
' C3DSurfaceBoundaries lists grow across surface setup calls and are read later when the base
' surface is triangulated.
Imports System.IO
Imports GMap.NET
Imports ardLibraries
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Graphics

Public Class BELVETECVisualisation

    ''' <summary>
    ''' Shared handle to the visualisation form. apply3DDisplaySettings does nothing while it is
    ''' Nothing. resetObjectPositions, updateAnimationFrameObjects and addWally read
    ''' visform.eyeVisualisation or eyeshotAnimationMode directly, so the form must be assigned
    ''' before they run.
    ''' </summary>
    Public Shared visform As AJEBfrmVisualisation = Nothing
    ''' <summary>
    ''' Settings file path used by LoadRefreshSettings, SaveRefreshSettings and SetupRunLocally.
    ''' Those routines read and write this shared path rather than the path argument they are given.
    ''' </summary>
    Public Shared RefreshFilePath As String
    Public Shared stringerMode As Boolean = False
    Public Shared currentPointCloud As MyFastPointCloud
    Public Shared curAnimatedSightLine As animatedSightLine
    Public Shared profileAndSectionAnalysis As BELVETECProfileAndSectionAnalysis

    ''' <summary>
    ''' Set to True while LoadRefreshSettings pushes stored values into the ribbon controls. It
    ''' returns to False only after the ribbon loop finishes; an exception in that loop leaves it
    ''' True.
    ''' </summary>
    Public Shared Loading As Boolean = False
    ''' <summary>
    ''' Only the value "Urban" switches on the code-to-material-group guessing rules in
    ''' AddModelCombo.
    ''' </summary>
    Public Shared CodeType As String = "Urban"
    ''' <summary>
    ''' Standard urban point codes, loaded from and saved to StandardCodes.xml by
    ''' LoadStandardUrbanCodes and SaveStandardUrbanCodes. AddModelCombo compares stripped triangle
    ''' codes against them to choose a default material group for a new code combination.
    ''' </summary>
    Public Shared urbanEB As String
    Public Shared urbanINV As String
    Public Shared urbanTK As String
    Public Shared urbanBK As String
    Public Shared urbanFPI As String
    Public Shared urbanFPO As String
    Public Shared urbanBAT As String


    ''' <summary>
    ''' When True, CreateMesh_LANTERIXSurface adds each triangle's plan area and 3D area to the
    ''' totals of the material group that receives it.
    ''' </summary>
    Public Shared CalculateAreas As Boolean = False


    Public Shared TargetTriangleCount As Double
    Public Shared TargetCreated As Boolean = False
    ''' <summary>
    ''' Boundary segments in shifted model coordinates. They are filled by SetupARDSurface through
    ''' MyDT.returnBoundaries and read by TriSegmentsInterceptBDY while the base surface is built.
    ''' Nothing in this class clears the list, so entries from several surfaces accumulate.
    ''' </summary>
    Public Shared BoundarySegments As New List(Of AJEBGeom.segment)
    ''' <summary>
    ''' One interior point per trimmed surface, added by SetupARDSurface. Each point is the centroid
    ''' of that surface's triangle 1.
    ''' </summary>
    Public Shared HolePoints As New List(Of Point2D)
    ''' <summary>
    ''' Boundary data passed to BELVETECUtilities.isPointinSurface when triangle centroids are
    ''' tested. It is filled by AJEB_getC3DBoundary4Vis in CreateMesh_C3DSurface.
    ''' </summary>
    Public Shared C3DSurfaceBoundaries As New List(Of ardLibraries.MVC3DSurfaceBoundaries)


    ''' <summary>
    ''' Per-point X, Y, Z and code arrays, filled by MyDT.returnPoints. trianglesfTri holds point
    ''' indices with rows 1 to 3 for the three corners and one column per triangle. The loops here
    ''' start at column 1, so triangle numbers are 1-based.
    ''' </summary>
    Dim xfTri() As Double
    Dim yfTri() As Double
    Dim zfTri() As Double
    Dim codesfTri() As String
    Dim matchPosTri() As Integer
    Dim trianglesfTri(,) As Integer
    ''' <summary>
    ''' Working lists for the useKatoSurface branch of SetupARDSurface. Vertices are added three per
    ''' triangle and then compacted by CleanTriangles.
    ''' </summary>
    Public myVertices As New List(Of Point3D)
    Public mytriangles As New List(Of IndexTriangle)
    Public mytrianglesColor As New List(Of ColorSmoothTriangle)
    Public myCodes As New List(Of String)
    ''' <summary>
    ''' Triangle numbers, starting at 1, that SetupARDSurface rebuilds from the loaded surface.
    ''' SetupARDBaseSurface and CreateMesh_LANTERIXSurface iterate over this list, so it must match
    ''' the arrays currently loaded.
    ''' </summary>
    Public TriangleIndex As New List(Of Integer)
    ''' <summary>
    ''' Surface number from findSurface. returnTriangleCodes reloads the triangle arrays from this
    ''' surface, so one of the setup routines must have set it first.
    ''' </summary>
    Public surfno As Integer
    ''' <summary>
    ''' Checks the ranges in list order and returns the first one that contains value. Both ends of
    ''' a range are inclusive, with 0.000001 of slack above max. useAbsoluteValue is read from the
    ''' first range only. White means that no range matched, and ShowCrossSectionAnalysis drops
    ''' lines that come back White. Example: -2.5 with absolute values on becomes 2.5, and with
    ''' ranges [0,2] and [2,4] the second range's colour is returned. An empty list makes First
    ''' throw.
    ''' </summary>
    Public Shared Function returnColorFromRange(ByVal value As Single, analysisList As List(Of jalvotecAnalysisRange)) As System.Drawing.Color
        If analysisList.First.useAbsoluteValue = True Then value = Math.Abs(value)
        For Each myItem In analysisList
            If value >= myItem.min And value <= myItem.max + 0.000001 Then
                Return myItem.rangeColour
            End If
        Next

        Return System.Drawing.Color.White

    End Function
    ''' <summary>
    ''' Leaves every instance field at its declared default. The triangle arrays stay Nothing until
    ''' SetupARDSurface or returnTriangleCodes loads them.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Walks the stations of every alignment whose string type is 1, except the last station. At
    ''' each station it draws a line from the centreline out to the left kerb offset and another out
    ''' to the right kerb offset. Each line is coloured by the crossfall range its crossfall falls
    ''' into. Nothing is drawn when no cross-section ranges are defined.
    ''' </summary>
    Public Shared Sub ShowCrossSectionAnalysis(myVP As devDept.Eyeshot.Control.Design)
        If profileAndSectionAnalysis.CrossSectionAnalysis.Count > 0 Then

            Dim myLinearPaths As New List(Of devDept.Eyeshot.Entities.LinearPath)
            Dim AlignmentNames As New List(Of String)
            AJEBCSD.returnStringList(AlignmentNames)
            For Each LcurAlignment In AlignmentNames

                If LANTERIXApi.Strings.returnStringType(LcurAlignment) = 1 Then
                    Dim AlignmentChainages As List(Of Double) = LANTERIXApi.Strings.returnChainageListAll(LcurAlignment)
                    For chainageCount As Integer = 0 To AlignmentChainages.Count - 2
                        Try
                            ' The crossfall codes are the kerb matching code with L or R in front.
                            ' They are used both to find the kerb offsets and to read the
                            ' crossfall on each side.
                            Dim LeftCrossfallCode As String = "L" & ardLibraries.modPublics.zdat.myDefaults.mKerbMatchingCode
                            Dim RightCrossFallCode As String = "R" & ardLibraries.modPublics.zdat.myDefaults.mKerbMatchingCode
                            ' Elevation of the centreline at this station. It becomes the inner
                            ' end of both lines, and each outer end takes its kerb elevation.
                            Dim MyElevation As Double = AJEBCSD.returnStringElevation(LcurAlignment, AlignmentChainages(chainageCount))
                            Dim KerbElevationL As Double
                            Dim CrossfallOffsetL As Double
                            Dim KerbElevationR As Double
                            Dim CrossfallOffsetR As Double

                            AJEBCSD.returnCodeDetails(LcurAlignment, LeftCrossfallCode, AlignmentChainages(chainageCount), KerbElevationL, CrossfallOffsetL)
                            AJEBCSD.returnCodeDetails(LcurAlignment, RightCrossFallCode, AlignmentChainages(chainageCount), KerbElevationR, CrossfallOffsetR)
                            ' In VB each name in this Dim gets its own New point, so the three
                            ' returnPoint calls fill separate objects.
                            Dim pointL, pointR, pointC As New ardLibraries.AJEBGeom.point
                            ' The left offset is forced negative with -Abs, so the left point
                            ' lands on the negative-offset side whatever sign the stored offset
                            ' has. The right offset is passed as returned.
                            AJEBCSD.returnPoint(LcurAlignment, AlignmentChainages(chainageCount), -Math.Abs(CrossfallOffsetL), pointL)
                            AJEBCSD.returnPoint(LcurAlignment, AlignmentChainages(chainageCount), CrossfallOffsetR, pointR)
                            AJEBCSD.returnPoint(LcurAlignment, AlignmentChainages(chainageCount), 0.0, pointC)

                            Dim CrossfallL As Double = LANTERIXApi.Strings.returnCrossfall(LcurAlignment, LeftCrossfallCode, pointL.X, pointL.Y)
                            Dim CrossfallR As Double = LANTERIXApi.Strings.returnCrossfall(LcurAlignment, RightCrossFallCode, pointR.X, pointR.Y)

                            ' The centre point is shifted into model coordinates before the
                            ' validity tests. Each side point is shifted only inside its own
                            ' branch, so an invalid side is never moved.
                            pointC.X -= BELVETECVisLocalMVSettings.XTransform
                            pointC.Y -= BELVETECVisLocalMVSettings.YTransform
                            If pointC.isValid And pointL.isValid Then

                                pointL.X -= BELVETECVisLocalMVSettings.XTransform
                                pointL.Y -= BELVETECVisLocalMVSettings.YTransform
                                Dim plPath As New List(Of Point3D)
                                ' Z is exaggerated like the surfaces and lifted 0.025. This draws
                                ' the line slightly above a surface at the same elevation.
                                plPath.Add(New devDept.Geometry.Point3D(pointC.X, pointC.Y, returnExaggeratedZ(MyElevation) + 0.025))
                                plPath.Add(New devDept.Geometry.Point3D(pointL.X, pointL.Y, returnExaggeratedZ(KerbElevationL) + 0.025))
                                Dim myLinearPath As New devDept.Eyeshot.Entities.LinearPath(plPath)
                                myLinearPath.Selectable = False
                                myLinearPath.ColorMethod = colorMethodType.byEntity
                                myLinearPath.Color = returnColorFromRange(CrossfallL, profileAndSectionAnalysis.CrossSectionAnalysis)
                                myLinearPath.LineWeightMethod = colorMethodType.byEntity
                                myLinearPath.LineWeight = 3
                                myLinearPath.EntityData = New MVSBase("", "", MVSType.StringAnalysis, "", "", "")
                                ' A White colour means the crossfall fell outside every range, and
                                ' such a segment is not added.
                                If myLinearPath.Color <> Drawing.Color.White Then myLinearPaths.Add(myLinearPath)

                            End If

                            ' The right side is built independently of the left, so a station can
                            ' show only one side if the other point is invalid.
                            If pointC.isValid And pointR.isValid Then
                                pointR.X -= BELVETECVisLocalMVSettings.XTransform
                                pointR.Y -= BELVETECVisLocalMVSettings.YTransform
                                Dim plPath As New List(Of Point3D)
                                plPath.Add(New devDept.Geometry.Point3D(pointC.X, pointC.Y, returnExaggeratedZ(MyElevation) + 0.025))
                                plPath.Add(New devDept.Geometry.Point3D(pointR.X, pointR.Y, returnExaggeratedZ(KerbElevationR) + 0.025))
                                Dim myLinearPath As New devDept.Eyeshot.Entities.LinearPath(plPath)
                                myLinearPath.Selectable = False
                                myLinearPath.ColorMethod = colorMethodType.byEntity
                                myLinearPath.Color = returnColorFromRange(CrossfallR, profileAndSectionAnalysis.CrossSectionAnalysis)
                                myLinearPath.LineWeightMethod = colorMethodType.byEntity
                                myLinearPath.LineWeight = 3
                                myLinearPath.EntityData = New MVSBase("", "", MVSType.StringAnalysis, "", "", "")
                                If myLinearPath.Color <> Drawing.Color.White Then myLinearPaths.Add(myLinearPath)
                            End If
                        Catch ex As Exception

                        End Try

                    Next

                End If

            Next

            ' All lines are collected first and added in one AddRange call, so the entity list
            ' changes only once.
            myVP.Entities.AddRange(myLinearPaths)
        End If
    End Sub

    ''' <summary>
    ''' For every alignment whose string type is 1, joins each station to the next one along the
    ''' centreline. Each segment is coloured by the vertical grade at its start station, converted
    ''' to percent. Example: a grade of 0.035 becomes 3.5 and is matched against the ranges, so a 3
    ''' to 4 range supplies the colour.
    ''' </summary>
    Public Shared Sub ShowVerticalGradingAnalysis(myVP As devDept.Eyeshot.Control.Design)

        If profileAndSectionAnalysis.VerticalProfileAnalysis.Count > 0 Then

            Dim myLinearPaths As New List(Of devDept.Eyeshot.Entities.LinearPath)
            Dim AlignmentNames As New List(Of String)
            AJEBCSD.returnStringList(AlignmentNames)
            For Each LcurAlignment In AlignmentNames

                If LANTERIXApi.Strings.returnStringType(LcurAlignment) = 1 Then
                    Dim AlignmentChainages As List(Of Double) = LANTERIXApi.Strings.returnChainageListAll(LcurAlignment)
                    ' The loop stops at Count - 2 so that chainageCount + 1 is always a valid
                    ' index. An alignment with fewer than two stations adds nothing.
                    For chainageCount As Integer = 0 To AlignmentChainages.Count - 2

                        Dim myGrade As Double = LANTERIXApi.Strings.returnVCGrade(LcurAlignment, AlignmentChainages(chainageCount))
                        ' returnVCGrade gives a ratio, and the analysis ranges are compared in
                        ' percent.
                        myGrade *= 100

                        Dim pointS, pointE As New ardLibraries.AJEBGeom.point


                        AJEBCSD.returnPoint(LcurAlignment, AlignmentChainages(chainageCount), 0.0, pointS)
                        AJEBCSD.returnPoint(LcurAlignment, AlignmentChainages(chainageCount + 1), 0.0, pointE)
                        If pointS.isValid And pointE.isValid Then

                            pointS.X -= BELVETECVisLocalMVSettings.XTransform
                            pointS.Y -= BELVETECVisLocalMVSettings.YTransform
                            pointE.X -= BELVETECVisLocalMVSettings.XTransform
                            pointE.Y -= BELVETECVisLocalMVSettings.YTransform

                            ' The segment Z values come from the string elevation at each station,
                            ' not from the points returned by returnPoint.
                            pointS.Z = AJEBCSD.returnStringElevation(LcurAlignment, AlignmentChainages(chainageCount))
                            pointE.Z = AJEBCSD.returnStringElevation(LcurAlignment, AlignmentChainages(chainageCount + 1))

                            Dim plPath As New List(Of Point3D)
                            plPath.Add(New devDept.Geometry.Point3D(pointS.X, pointS.Y, returnExaggeratedZ(pointS.Z) + 0.025))
                            plPath.Add(New devDept.Geometry.Point3D(pointE.X, pointE.Y, returnExaggeratedZ(pointE.Z) + 0.025))
                            Dim myLinearPath As New devDept.Eyeshot.Entities.LinearPath(plPath)
                            myLinearPath.Selectable = False
                            myLinearPath.ColorMethod = colorMethodType.byEntity
                            ' Unlike the cross-section lines, segments whose grade matches no
                            ' range are kept and drawn in the White fallback colour.
                            myLinearPath.Color = returnColorFromRange(CSng(myGrade), profileAndSectionAnalysis.VerticalProfileAnalysis)
                            myLinearPath.LineWeightMethod = colorMethodType.byEntity
                            myLinearPath.LineWeight = 10
                            myLinearPath.EntityData = New MVSBase("", "", MVSType.StringAnalysis, "", "", "")
                            ' Segments measuring 1000 or more model units, including exaggerated
                            ' height, are left out.
                            If myLinearPath.Length < 1000 Then myLinearPaths.Add(myLinearPath)
                        End If
                    Next

                End If

            Next

            myVP.Entities.AddRange(myLinearPaths)
        End If
    End Sub
    ''' <summary>
    ''' Copies the stored display settings onto the viewport. These are the camera near-plane
    ''' factor, antialiasing and its sample count, four lights, and shadow quality and mode. It then
    ''' calls Update, Refresh and Invalidate so the change is redrawn. Exceptions are swallowed, so
    ''' a failing setting leaves the later ones unapplied.
    ''' </summary>
    Public Shared Sub apply3DDisplaySettings()

        Try


            If visform Is Nothing = False Then


                visform.eyeVisualisation.ActiveViewport.Camera.NearPlaneDistanceFactor = BELVETECVisLocalMVSettings.clippingPlaneRate

                If BELVETECVisLocalMVSettings.antiAliasing = True Then
                    visform.eyeVisualisation.AntiAliasing = True
                Else
                    visform.eyeVisualisation.AntiAliasing = False
                End If

                ' The rate tests are independent. A rate matching none of the three enum values
                ' leaves AntiAliasingSamples as it was.
                If BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x4 Then
                    visform.eyeVisualisation.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x4
                End If
                If BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x8 Then
                    visform.eyeVisualisation.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
                End If
                If BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x16 Then
                    visform.eyeVisualisation.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
                End If

                ' Each of the four lights follows the same pattern: active, stationary, type,
                ' position and direction. A stored type outside directional, point and spot keeps
                ' the light's current type.
                visform.eyeVisualisation.Light1.Active = BELVETECVisLocalMVSettings.light1.active
                visform.eyeVisualisation.Light1.Stationary = BELVETECVisLocalMVSettings.light1.stationary
                If BELVETECVisLocalMVSettings.light1.type = BELVETECEnums.lightType.directional Then
                    visform.eyeVisualisation.Light1.Type = devDept.Graphics.lightType.Directional
                End If
                If BELVETECVisLocalMVSettings.light1.type = BELVETECEnums.lightType.point Then
                    visform.eyeVisualisation.Light1.Type = devDept.Graphics.lightType.Point
                End If
                If BELVETECVisLocalMVSettings.light1.type = BELVETECEnums.lightType.spot Then
                    visform.eyeVisualisation.Light1.Type = devDept.Graphics.lightType.Spot
                End If
                visform.eyeVisualisation.Light1.Position = New Point3D(BELVETECVisLocalMVSettings.light1.posX, BELVETECVisLocalMVSettings.light1.posY, BELVETECVisLocalMVSettings.light1.posZ)
                visform.eyeVisualisation.Light1.Direction = New Vector3D(BELVETECVisLocalMVSettings.light1.dirX, BELVETECVisLocalMVSettings.light1.dirY, BELVETECVisLocalMVSettings.light1.dirZ)

                visform.eyeVisualisation.Light2.Active = BELVETECVisLocalMVSettings.light2.active
                visform.eyeVisualisation.Light2.Stationary = BELVETECVisLocalMVSettings.light2.stationary
                If BELVETECVisLocalMVSettings.light2.type = BELVETECEnums.lightType.directional Then
                    visform.eyeVisualisation.Light2.Type = devDept.Graphics.lightType.Directional
                End If
                If BELVETECVisLocalMVSettings.light2.type = BELVETECEnums.lightType.point Then
                    visform.eyeVisualisation.Light2.Type = devDept.Graphics.lightType.Point
                End If
                If BELVETECVisLocalMVSettings.light2.type = BELVETECEnums.lightType.spot Then
                    visform.eyeVisualisation.Light2.Type = devDept.Graphics.lightType.Spot
                End If
                visform.eyeVisualisation.Light2.Position = New Point3D(BELVETECVisLocalMVSettings.light2.posX, BELVETECVisLocalMVSettings.light2.posY, BELVETECVisLocalMVSettings.light2.posZ)
                visform.eyeVisualisation.Light2.Direction = New Vector3D(BELVETECVisLocalMVSettings.light2.dirX, BELVETECVisLocalMVSettings.light2.dirY, BELVETECVisLocalMVSettings.light2.dirZ)

                visform.eyeVisualisation.Light3.Active = BELVETECVisLocalMVSettings.light3.active
                visform.eyeVisualisation.Light3.Stationary = BELVETECVisLocalMVSettings.light3.stationary
                If BELVETECVisLocalMVSettings.light3.type = BELVETECEnums.lightType.directional Then
                    visform.eyeVisualisation.Light3.Type = devDept.Graphics.lightType.Directional
                End If
                If BELVETECVisLocalMVSettings.light3.type = BELVETECEnums.lightType.point Then
                    visform.eyeVisualisation.Light3.Type = devDept.Graphics.lightType.Point
                End If
                If BELVETECVisLocalMVSettings.light3.type = BELVETECEnums.lightType.spot Then
                    visform.eyeVisualisation.Light3.Type = devDept.Graphics.lightType.Spot
                End If
                visform.eyeVisualisation.Light3.Position = New Point3D(BELVETECVisLocalMVSettings.light3.posX, BELVETECVisLocalMVSettings.light3.posY, BELVETECVisLocalMVSettings.light3.posZ)
                visform.eyeVisualisation.Light3.Direction = New Vector3D(BELVETECVisLocalMVSettings.light3.dirX, BELVETECVisLocalMVSettings.light3.dirY, BELVETECVisLocalMVSettings.light3.dirZ)

                visform.eyeVisualisation.Light4.Active = BELVETECVisLocalMVSettings.light4.active
                visform.eyeVisualisation.Light4.Stationary = BELVETECVisLocalMVSettings.light4.stationary
                If BELVETECVisLocalMVSettings.light4.type = BELVETECEnums.lightType.directional Then
                    visform.eyeVisualisation.Light4.Type = devDept.Graphics.lightType.Directional
                End If
                If BELVETECVisLocalMVSettings.light4.type = BELVETECEnums.lightType.point Then
                    visform.eyeVisualisation.Light4.Type = devDept.Graphics.lightType.Point
                End If
                If BELVETECVisLocalMVSettings.light4.type = BELVETECEnums.lightType.spot Then
                    visform.eyeVisualisation.Light4.Type = devDept.Graphics.lightType.Spot
                End If
                visform.eyeVisualisation.Light4.Position = New Point3D(BELVETECVisLocalMVSettings.light4.posX, BELVETECVisLocalMVSettings.light4.posY, BELVETECVisLocalMVSettings.light4.posZ)
                visform.eyeVisualisation.Light4.Direction = New Vector3D(BELVETECVisLocalMVSettings.light4.dirX, BELVETECVisLocalMVSettings.light4.dirY, BELVETECVisLocalMVSettings.light4.dirZ)

                ' Shadow quality is set whether or not shadows are displayed, so it is already in
                ' place when displayShadows is switched on later.
                If BELVETECVisLocalMVSettings.shadowMode = BELVETECEnums.shadowQuality.low Then
                    visform.eyeVisualisation.Rendered.RealisticShadowQuality = devDept.Graphics.realisticShadowQualityType.Low
                End If
                If BELVETECVisLocalMVSettings.shadowMode = BELVETECEnums.shadowQuality.medium Then
                    visform.eyeVisualisation.Rendered.RealisticShadowQuality = devDept.Graphics.realisticShadowQualityType.Medium
                End If
                If BELVETECVisLocalMVSettings.shadowMode = BELVETECEnums.shadowQuality.high Then
                    visform.eyeVisualisation.Rendered.RealisticShadowQuality = devDept.Graphics.realisticShadowQualityType.High
                End If


                ' The Realistic shadow mode is used only when displayShadows is True; otherwise
                ' shadows are turned off.
                If BELVETECVisLocalMVSettings.displayShadows = True Then
                    visform.eyeVisualisation.Rendered.ShadowMode = devDept.Graphics.shadowType.Realistic
                Else
                    visform.eyeVisualisation.Rendered.ShadowMode = devDept.Graphics.shadowType.None
                End If

                ' All three calls follow the property changes, so the control redraws with the new
                ' settings.
                visform.eyeVisualisation.Update()
                visform.eyeVisualisation.Refresh()
                visform.eyeVisualisation.Invalidate()


            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Removes the material of each material group from the viewport's material collection. Each
    ''' removal has its own Try, so one failure does not stop the rest.
    ''' </summary>
    Shared Sub ClearMaterials(myVP As devDept.Eyeshot.Control.Design)
        For Each _material As BELVETECMaterialGroup In AJEBclsModelStyle.MaterialGroups
            Try
                myVP.Materials.Remove(_material.curMaterial)
            Catch ex As Exception

            End Try

        Next
    End Sub

    ' Rotates an Image by the specified amount of degrees.
    Public Shared Sub RotateImage(imgOriginal As System.Drawing.Bitmap, angle As Single, scaleX As Double, scaleY As Double, ByRef imgReturn As System.Drawing.Bitmap, Optional ByRef myImage As CADImage = Nothing)
        ' Rotates the corners of the source rectangle by -angle about (0,0) to find the size of
        ' the rotated bitmap. It then draws the source into a parallelogram made from three
        ' transformed corners, using a canvas that is Y-flipped and then translated. It also moves
        ' myImage X/Y by the corner offsets, scaled from pixels to drawing units, and sets myImage
        ' Width/Height to the new pixel size. The bitmap is returned through imgReturn; on an
        ' exception imgReturn is not changed.
        Try
            ' With no CADImage supplied a default one is made, so the Rotation test below and the
            ' position writes have an object to act on.
            If myImage Is Nothing = True Then myImage = New CADImage

            Dim myGraphicsPath As New System.Drawing.Drawing2D.GraphicsPath
            Dim pointF2() As System.Drawing.PointF
            Dim origPath As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
            Dim imageToRotate As System.Drawing.Image = imgOriginal
            Dim myMatrix As New System.Drawing.Drawing2D.Matrix
            ' The rotation is appended about the pixel origin, so all corner offsets below are
            ' measured from (0,0).
            myMatrix.RotateAt(-1 * angle, New System.Drawing.Point(Int32.Parse(0), Int32.Parse(0)), System.Drawing.Drawing2D.MatrixOrder.Append)

            ' The corner order is (0,H), (W,H), (W,0), (0,0), so indices 0 to 3 in the selector
            ' variables below refer to these corners after rotation.
            Dim orig() As System.Drawing.PointF = {New System.Drawing.Point(0, imageToRotate.Height), New System.Drawing.Point(imageToRotate.Width, imageToRotate.Height),
                New System.Drawing.Point(imageToRotate.Width, 0), New System.Drawing.Point(0, 0)}
            origPath.AddPolygon(orig)
            origPath.Transform(myMatrix)


            pointF2 = {New System.Drawing.Point(0, imageToRotate.Height), New System.Drawing.Point(imageToRotate.Width, imageToRotate.Height),
                New System.Drawing.Point(0, 0)}
            myGraphicsPath.AddPolygon(pointF2)

            myGraphicsPath.Transform(myMatrix)
            ' These indices choose which rotated corners give the height, the width and the
            ' offsets. The defaults suit most rotations, and the -270 to -360 branch swaps them
            ' because rotation changes which corners are extreme.
            Dim pts As Integer = 0
            Dim ptsHeight As Integer = 1
            Dim ptsWidth As Integer = 2
            Dim pts2 As Integer = 3

            Dim pts2Width As Integer = 0
            Dim pts2Height As Integer = 1
            Dim pts2Height2 As Integer = 3


            Dim pts2Width3 As Integer = 1
            Dim pts2Height3 As Integer = 1
            Dim pts2Height23 As Integer = 3
            Dim ptsOriginal As Integer = 0
            Dim ptsOriginal2 As Integer = 2

            Dim pts0 As Boolean = True
            Dim pts1 As Boolean = True

            Dim Width As Double
            Dim OriginalWidth As Double
            Dim OriginalHeight As Double
            Dim Height As Double
            Dim offsetWidth As Double


            ' For rotations from -270 to -360 degrees, different corner pairs bound the result and
            ' the horizontal offset is not used (pts0 = False).
            If myImage.Rotation <= -270 And myImage.Rotation >= -360 Then

                pts = 3
                ptsHeight = 0
                ptsWidth = 1
                pts2 = 2

                pts2Width = 3
                pts2Height = 1
                pts2Height2 = 2

                pts2Width3 = 1
                pts2Height3 = 1
                pts2Height23 = 2


                pts0 = False
                pts1 = True
            End If


            ' Trace with no rotation, W=100 and H=50: Height = |50-0| = 50, Width = |100-0| = 100,
            ' OriginalWidth = 100, offsetWidth = 0 and OriginalHeight = 50. The new bitmap is 100
            ' by 50 and the canvas is translated by (0, 50) after the flip.
            Height = Math.Abs(origPath.PathPoints(ptsHeight).Y - origPath.PathPoints(pts2).Y)
            Width = Math.Abs(origPath.PathPoints(ptsWidth).X - origPath.PathPoints(pts).X)
            OriginalWidth = Math.Abs(origPath.PathPoints(ptsOriginal).X - origPath.PathPoints(ptsOriginal2).X)
            ' Dividing by OriginalWidth and multiplying back gives |P(pts2).X - P(pts).X|, the
            ' horizontal shift of the rotated shape that keeps it inside the canvas.
            offsetWidth = Math.Abs(origPath.PathPoints(pts2).X - origPath.PathPoints(pts).X) / OriginalWidth
            offsetWidth = OriginalWidth * offsetWidth
            OriginalHeight = Math.Abs(origPath.PathPoints(pts2Height3).Y - origPath.PathPoints(pts2Height23).Y)
            Dim pt2() As System.Drawing.PointF = myGraphicsPath.PathPoints()
            Dim NewImage As System.Drawing.Image = New System.Drawing.Bitmap(CInt(Width), CInt(Height))
            Dim exportCanvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(NewImage)
            exportCanvas.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            exportCanvas.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            exportCanvas.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
            exportCanvas.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
            Dim myTranslation As New System.Drawing.Drawing2D.Matrix
            ' Matrix(1,0,0,-1,0,0) flips Y. The appended translation then moves the flipped
            ' drawing back into the positive pixel area of the canvas.
            myTranslation = New System.Drawing.Drawing2D.Matrix(1, 0, 0, -1, 0, 0)
            If pts0 = False Then offsetWidth = 0
            If pts1 = False Then OriginalHeight = 0
            myTranslation.Translate(CSng(offsetWidth), CSng(OriginalHeight), System.Drawing.Drawing2D.MatrixOrder.Append)
            exportCanvas.Transform = myTranslation
            ' Corner differences are in pixels. Multiplying by scaleX/scaleY turns them into
            ' drawing units, so the image's world position moves by the same amount the rotated
            ' bitmap grew.
            Dim imgOffsetY As Double = (origPath.PathPoints(pts2Height).Y - origPath.PathPoints(pts2Height2).Y) * scaleY
            Dim imgOffsetX As Double = (origPath.PathPoints(pts2Width3).X - origPath.PathPoints(pts2Width).X) * scaleX
            myImage.Y = myImage.Y - imgOffsetY
            myImage.X = myImage.X - imgOffsetX
            ' Width and Height are left in pixels. DrapeImage multiplies them by the scale
            ' afterwards to get drawing units.
            myImage.Width = Width
            myImage.Height = Height
            ' DrawImage with three points maps the source's upper-left, upper-right and lower-left
            ' corners onto pt2. Together with the flipped canvas this places the rotated picture.
            exportCanvas.DrawImage(imageToRotate, pt2)
            imgReturn = NewImage
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub exportModelViewerIFC(ByVal modelName As String, ByVal description As String, ByVal filePath As String, ByVal originZero As Boolean)
    End Sub

    ''' <summary>
    ''' Loads the image file, works out drawing units per pixel and, when Rotation is not 0, rotates
    ''' the bitmap. The rotation also updates MyImage's placement and size. Every point in
    ''' PointArray is then coloured from the bitmap. Failures set errorsFound and add a line to
    ''' refreshLog.
    ''' </summary>
    Shared Sub DrapeImagePointCloud(ByRef ColorArray() As Byte, ByRef PointArray() As Single, MyImage As CADImage, Optional addTransform As Boolean = False)
        Try

            Dim SourceBitmap As New Drawing.Bitmap(3000, 4000)
            SourceBitmap = Drawing.Image.FromFile(MyImage.Path)
            ' Drawing units per pixel. They are passed to RotateImage so it can shift the image's
            ' world position in the same units as X and Y.
            Dim scaleX As Double = MyImage.Width / SourceBitmap.Width
            Dim scaleY As Double = MyImage.Height / SourceBitmap.Height
            Try
                If IsNumeric(MyImage.Rotation) = True And MyImage.Rotation <> 0 Then
                    Dim exportCanvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(SourceBitmap)
                    RotateImage(SourceBitmap, MyImage.Rotation, scaleX, scaleY, SourceBitmap, MyImage)
                End If
            Catch Ex As Exception

            End Try


            ' Colours are taken from the rotated bitmap and the updated MyImage bounds, so the
            ' rotation must happen first.
            SetPointCloudColours_ImageDrape(ColorArray, PointArray, MyImage, SourceBitmap, addTransform)
            SourceBitmap.Dispose()
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error draping image: " & ex.Message)
            Call ardLibraries.modStandardRoutines.debugPrintException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' converts a bitmap to a byte()
    ''' </summary>
    Public Shared Function ConvertToBytes(image As System.Drawing.Bitmap) As Byte()
        ' The bitmap is encoded as PNG whatever its source format. DrapeImage stores the resulting
        ' bytes in Material.TextureImage.
        Dim bytes() As Byte
        ' Make memory stream.
        Using mem_stream = New IO.MemoryStream()
            ' Save the Bitmap into the MemoryStream.
            image.Save(mem_stream, System.Drawing.Imaging.ImageFormat.Png)
            ' Get the array.
            bytes = mem_stream.ToArray()
        End Using

        Return bytes
    End Function

    ''' <summary>
    ''' Builds or updates the "AerialPhoto" material from the baseSurface image settings and drapes
    ''' it on MyMesh with texture coordinates computed per vertex. A rotated image is rotated once
    ''' into a new file, and the settings are rewritten to rotation 0 with the new path and size, so
    ''' later refreshes take the unrotated branch. When the optional NSMesh is given it is coloured
    ''' with the base surface colour and transparency.
    ''' </summary>
    Shared Sub DrapeImage(ByRef MyMesh As devDept.Eyeshot.Entities.Mesh, myVP As devDept.Eyeshot.Control.Design, Optional ByRef NSMesh As devDept.Eyeshot.Entities.Mesh = Nothing)

        Try
            Dim scaleX As Double
            Dim scaleY As Double

            Dim SourceBitmap As New Drawing.Bitmap(20000, 20000)
            Dim myTransparency As Integer = BELVETECVisLocalMVSettings.baseSurface.transparency
            ' Turns a transparency percentage into an alpha value. Example: 25 gives 255 - 63.75 =
            ' 191.25, which is stored as the Integer 191.
            myTransparency = 255 - (255 * (myTransparency / 100))

            If NSMesh Is Nothing = False Then
                NSMesh.Color = System.Drawing.Color.FromArgb(myTransparency, BELVETECVisLocalMVSettings.baseSurface.colourR, BELVETECVisLocalMVSettings.baseSurface.colourG, BELVETECVisLocalMVSettings.baseSurface.colourB)
                NSMesh.ColorMethod = colorMethodType.byEntity
            End If

            Dim myImage As New CADImage
            myImage.Path = BELVETECVisLocalMVSettings.baseSurface.imagePath
            ' When the stored path is missing, the same file name is looked for in the current
            ' drawing directory. This lets a project folder move without breaking the drape.
            If System.IO.File.Exists(myImage.Path) = False Then
                Dim filename As String = System.IO.Path.GetFileName(myImage.Path)
                myImage.Path = BELVETECUtilities.returnCurrentDWGDirectory() & filename
            End If


            myImage.Width = BELVETECVisLocalMVSettings.baseSurface.width
            myImage.Height = BELVETECVisLocalMVSettings.baseSurface.height
            myImage.X = BELVETECVisLocalMVSettings.baseSurface.X
            myImage.Y = BELVETECVisLocalMVSettings.baseSurface.Y
            myImage.Rotation = BELVETECVisLocalMVSettings.baseSurface.rotation


            ' Any existing material is fetched first, so a refresh updates it in place instead of
            ' adding a second material with the same name.
            Dim AerialPhotoMat As devDept.Eyeshot.Material = Nothing

            Try
                myVP.Materials.TryGetValue("AerialPhoto", AerialPhotoMat)
            Catch ex As Exception

            End Try


            Try
                Dim myMaterial As New devDept.Eyeshot.Material("AerialPhoto")
                If IsNumeric(myImage.Rotation) = True Then
                    ' A full turn of 360 or -360 is treated as 0, so the rotation step is skipped.
                    If myImage.Rotation = 360 Or
                        myImage.Rotation = -360 Then
                        myImage.Rotation = 0
                    End If
                End If

                If IsNumeric(myImage.Rotation) = True And myImage.Rotation <> 0 Then
                    SourceBitmap = Drawing.Image.FromFile(myImage.Path)
                    Dim exportCanvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(SourceBitmap)

                    scaleX = myImage.Width / SourceBitmap.Width
                    scaleY = myImage.Height / SourceBitmap.Height
                    RotateImage(SourceBitmap, myImage.Rotation, scaleX, scaleY, SourceBitmap, myImage)

                    ' Each rotated result gets a unique file name, so earlier rotated files are
                    ' not overwritten.
                    Dim newImagePath As String = BELVETECUtilities.returnCurrentDWGDirectory() & "rotatedAerial_" & BELVETECUtilities.GenerateGUID() & " .jpg"
                    SourceBitmap.Save(newImagePath, System.Drawing.Imaging.ImageFormat.Bmp)
                    myMaterial.TextureImage = ConvertToBytes(Drawing.Image.FromFile(newImagePath))


                    ' The settings now describe the rotated file: rotation 0, the new path, the
                    ' shifted X/Y, and a size equal to pixel size times scale. myImage is synced
                    ' to them so the texture coordinates below use the rotated bounds.
                    BELVETECVisLocalMVSettings.baseSurface.rotation = 0
                    BELVETECVisLocalMVSettings.baseSurface.imagePath = newImagePath
                    BELVETECVisLocalMVSettings.baseSurface.X = myImage.X
                    BELVETECVisLocalMVSettings.baseSurface.Y = myImage.Y
                    BELVETECVisLocalMVSettings.baseSurface.width = myImage.Width * scaleX
                    BELVETECVisLocalMVSettings.baseSurface.height = myImage.Height * scaleY
                    myImage.Width = BELVETECVisLocalMVSettings.baseSurface.width
                    myImage.Height = BELVETECVisLocalMVSettings.baseSurface.height
                    myImage.Rotation = BELVETECVisLocalMVSettings.baseSurface.rotation
                    BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Creating new image file for rotated aerial imagery.")
                Else
                    myMaterial.TextureImage = ConvertToBytes(Drawing.Image.FromFile(myImage.Path))
                End If

                Dim currentTransparency As Integer = BELVETECVisLocalMVSettings.baseSurface.transparency
                ' During a fast refresh without cache mode, the temporary transparencyValue
                ' replaces the base surface's stored transparency.
                If BELVETECVisLocalMVSettings.fastRefresh = True And BELVETECVisLocalMVSettings.useCacheMode = False Then
                    currentTransparency = BELVETECVisLocalMVSettings.transparencyValue
                End If

                ' A transparency of 0 leaves Diffuse at its default. Any other percentage is
                ' turned into the alpha of a white diffuse colour.
                If currentTransparency <> 0 Then
                    currentTransparency = 255 - (255 * (currentTransparency / 100))
                    myMaterial.Diffuse = System.Drawing.Color.FromArgb(currentTransparency, 255, 255, 255)
                End If


                myMaterial.Name = "AerialPhoto"
                If AerialPhotoMat Is Nothing = False Then
                    AerialPhotoMat.Diffuse = myMaterial.Diffuse
                    AerialPhotoMat.TextureImage = myMaterial.TextureImage
                Else
                    myVP.Materials.Add(myMaterial)
                End If
            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error draping aerial image (preparing material): " & ex.Message)
            End Try


            ' The drape is applied only when the image file exists. Otherwise the missing path is
            ' logged and the mesh keeps its current material.
            If System.IO.File.Exists(myImage.Path) = True Then
                MyMesh.ApplyMaterial("AerialPhoto", textureMappingType.Planar, 1, 1)
                ' SetTextureCoords_ImageDrape writes three coordinates per triangle in triangle
                ' order. This matches meshes built with a separate vertex triplet for each
                ' triangle, as CreateMesh_BaseSurface builds them.
                SetTextureCoords_ImageDrape(MyMesh.Triangles, MyMesh.Vertices, MyMesh.TextureCoords, myImage)
                If SourceBitmap Is Nothing = False Then SourceBitmap.Dispose()
            Else
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error draping aerial image: " & myImage.Path & " not found.")
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error draping image: " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Colours and textures a solid. "NONE" takes its colour, transparency and scale from
    ''' NoneMateralGroup; any other style takes them from the matching material group. Alpha is 255
    ''' - 255 × transparency / 100, and UseTransparency False forces 255, for named styles only when
    ''' fastRefresh is also False. A fast refresh of the base surface uses transparencyValue. Any
    ''' exception, such as a style with no group, is swallowed and leaves the solid partly styled.
    ''' </summary>
    Shared Sub ApplyMaterial(ByRef mySolid As devDept.Eyeshot.Entities.Solid, Style As String, Optional isBaseSurface As Boolean = False)
        Try
            If Style = "NONE" Then
                Dim myTransparency As Integer = 255 - (255 * (AJEBclsModelStyle.NoneMateralGroup.Transparency / 100))
                If BELVETECVisLocalMVSettings.UseTransparency = False Then myTransparency = 255
                mySolid.Color = System.Drawing.Color.FromArgb(myTransparency, AJEBclsModelStyle.NoneMateralGroup.R, AJEBclsModelStyle.NoneMateralGroup.G, AJEBclsModelStyle.NoneMateralGroup.B)
                mySolid.ColorMethod = colorMethodType.byEntity
                Dim scaleX As Double = AJEBclsModelStyle.NoneMateralGroup.ScaleX
                Dim scaleY As Double = AJEBclsModelStyle.NoneMateralGroup.ScaleY
                mySolid.ApplyMaterial(Style, textureMappingType.Planar, scaleX, scaleY)

            Else
                Dim curStyle As BELVETECMaterialGroup = AJEBclsModelStyle.returnMaterialGroup(Style)
                Dim myTransparency As Integer = curStyle.Transparency
                If BELVETECVisLocalMVSettings.fastRefresh = True And isBaseSurface = True Then
                    myTransparency = BELVETECVisLocalMVSettings.transparencyValue
                End If


                Dim newTransparency As Integer = 255 - (255 * (myTransparency / 100))
                If BELVETECVisLocalMVSettings.UseTransparency = False And BELVETECVisLocalMVSettings.fastRefresh = False Then newTransparency = 255
                mySolid.Color = System.Drawing.Color.FromArgb(newTransparency, curStyle.R, curStyle.G, curStyle.B)
                mySolid.ColorMethod = colorMethodType.byEntity
                Dim scaleX As Double = curStyle.ScaleX
                Dim scaleY As Double = curStyle.ScaleY
                mySolid.ApplyMaterial(Style, textureMappingType.Planar, scaleX, scaleY)

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Mesh version of ApplyMaterial. "Surface Analysis" is treated as "NONE". After the material
    ''' is applied, a planar texture mapping is set whose repeat size comes from the group scale.
    ''' Example: ScaleX 0.5 gives 1 / 0.5 / 1000 = 0.002 for textureWidth.
    ''' </summary>
    Shared Sub ApplyMaterial(ByRef myMesh As devDept.Eyeshot.Entities.Mesh, Style As String, Optional isBaseSurface As Boolean = False)
        Try
            If Style = "Surface Analysis" Then Style = "NONE"
            If Style = "NONE" Then
                Dim myTransparency As Integer = 255 - (255 * (AJEBclsModelStyle.NoneMateralGroup.Transparency / 100))
                If BELVETECVisLocalMVSettings.UseTransparency = False Then myTransparency = 255
                myMesh.Color = System.Drawing.Color.FromArgb(myTransparency, AJEBclsModelStyle.NoneMateralGroup.R, AJEBclsModelStyle.NoneMateralGroup.G, AJEBclsModelStyle.NoneMateralGroup.B)
                myMesh.ColorMethod = colorMethodType.byEntity
                Dim scaleX As Double = AJEBclsModelStyle.NoneMateralGroup.ScaleX
                Dim scaleY As Double = AJEBclsModelStyle.NoneMateralGroup.ScaleY

                Dim textureWidth As Double = 1 / scaleX / 1000
                Dim textureHeigh As Double = 1 / scaleY / 1000

                myMesh.ApplyMaterial(Style, textureMappingType.Planar, scaleX, scaleY)

                ' The mapping is applied after ApplyMaterial, so these corner points decide the
                ' final texture placement on the mesh.
                myMesh.ApplyTextureMapping(textureMappingType.Planar, 1, 1, New Point3D(0, 0, 0), New Point3D(textureWidth, textureHeigh, 0))
            Else
                Dim curStyle As BELVETECMaterialGroup = AJEBclsModelStyle.returnMaterialGroup(Style)
                Dim myTransparency As Integer = curStyle.Transparency
                If BELVETECVisLocalMVSettings.fastRefresh = True And isBaseSurface = True Then
                    myTransparency = BELVETECVisLocalMVSettings.transparencyValue
                End If
                Dim newTransparency As Integer = 255 - (255 * (myTransparency / 100))
                If BELVETECVisLocalMVSettings.UseTransparency = False And BELVETECVisLocalMVSettings.fastRefresh = False Then newTransparency = 255
                myMesh.Color = System.Drawing.Color.FromArgb(newTransparency, curStyle.R, curStyle.G, curStyle.B)
                myMesh.ColorMethod = colorMethodType.byEntity
                Dim scaleX As Double = curStyle.ScaleX
                Dim scaleY As Double = curStyle.ScaleY
                myMesh.ApplyMaterial(Style, textureMappingType.Planar, scaleX, scaleY)

                Dim textureWidth As Double = 1 / scaleX / 1000
                Dim textureHeigh As Double = 1 / scaleY / 1000

                myMesh.ApplyTextureMapping(textureMappingType.Planar, 1, 1, New Point3D(0, 0, 0), New Point3D(textureWidth, textureHeigh, 0))

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds an octree for each entity whose runtime type name is exactly
    ''' devDept.Eyeshot.Entities.Mesh. Classes derived from Mesh have other type names and are
    ''' skipped. A failure on one mesh is swallowed.
    ''' </summary>
    Public Shared Sub buildOCTREEforAllMesh(ByVal myVP As devDept.Eyeshot.Control.Design)

        For Each curEntity In myVP.Entities
            If curEntity.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                Dim curMesh As Mesh
                Try
                    curMesh = curEntity
                    curMesh.BuildOctree()
                Catch ex As Exception

                End Try

            End If
        Next

    End Sub
    ''' <summary>
    ''' For each visible surface, except those for which mysurface.iscivil3d returns True, fetches
    ''' three contour point lists and moves them into model coordinates. Each list becomes a linear
    ''' path on its surface-style layer, coloured by that layer and using the surface's line weight.
    ''' All paths are added together, and the viewport is invalidated only when at least one was
    ''' made.
    ''' </summary>
    Shared Sub DisplaySurfaceContours(surfaceList As List(Of VisSurface), myVP As devDept.Eyeshot.Control.Design)

        Dim mylinearPaths As New List(Of Entity)

        For Each mySurface As VisSurface In surfaceList
            If mySurface.Visible = False Then Continue For
            If ardLibraries.modPublics.zdat.mysurface.iscivil3d(mySurface.SurfaceName) = True Then Continue For

            Dim ContourPoints1 As New List(Of ardLibraries.AJEBGeom.point)
            Dim ContourPoints2 As New List(Of ardLibraries.AJEBGeom.point)
            Dim ContourPoints3 As New List(Of ardLibraries.AJEBGeom.point)
            ardLibraries.modPublics.zdat.mysurface.AJEBreturnContoursOverRule(mySurface.SurfaceName, ContourPoints1, ContourPoints2, ContourPoints3)
            ContourPoints1 = BELVETECUtilities.transformToMVCoords(ContourPoints1)
            ContourPoints2 = BELVETECUtilities.transformToMVCoords(ContourPoints2)
            ContourPoints3 = BELVETECUtilities.transformToMVCoords(ContourPoints3)
            Dim pts1() As Point3D = ContourPoints1.Select(Function(p) New Point3D(p.X, p.Y, p.Z)).ToArray
            Dim pts2() As Point3D = ContourPoints2.Select(Function(p) New Point3D(p.X, p.Y, p.Z)).ToArray
            Dim pts3() As Point3D = ContourPoints3.Select(Function(p) New Point3D(p.X, p.Y, p.Z)).ToArray
            Dim lr1 As String = Nothing
            Dim lr2 As String = Nothing
            Dim lr3 As String = Nothing
            ardLibraries.modPublics.zdat.mysurface.AJEB_surfaceStyleLayers(mySurface.SurfaceName, lr1, lr2, lr3)
            Dim layer1Colour As Drawing.Color = AJEBCADUtilities.returnLayerColour(lr1)
            Dim layer2Colour As Drawing.Color = AJEBCADUtilities.returnLayerColour(lr2)
            Dim layer3Colour As Drawing.Color = AJEBCADUtilities.returnLayerColour(lr3)
            Dim myContourLinearPath1 As New clsMyLinearPatheyeshot11(New LinearPath(pts1))

            myContourLinearPath1.LineWeightMethod = colorMethodType.byEntity
            myContourLinearPath1.LineWeight = mySurface.lineWeight
            myContourLinearPath1.LayerName = lr1
            myContourLinearPath1.Color = layer1Colour

            Dim myContourLinearPath2 As New clsMyLinearPatheyeshot11(New LinearPath(pts2))
            myContourLinearPath2.LineWeightMethod = colorMethodType.byEntity
            myContourLinearPath2.LineWeight = mySurface.lineWeight
            myContourLinearPath2.LayerName = lr2
            myContourLinearPath2.Color = layer2Colour

            Dim myContourLinearPath3 As New clsMyLinearPatheyeshot11(New LinearPath(pts3))
            myContourLinearPath3.LineWeightMethod = colorMethodType.byEntity
            myContourLinearPath3.LineWeight = mySurface.lineWeight
            myContourLinearPath3.LayerName = lr3
            myContourLinearPath3.Color = layer3Colour

            ' Three paths are added per surface even when a contour list is empty.
            mylinearPaths.AddRange({myContourLinearPath1, myContourLinearPath2, myContourLinearPath3})
        Next

        If mylinearPaths.Count > 0 Then
            myVP.Entities.AddRange(mylinearPaths.ToArray)
            myVP.Invalidate()
        End If

    End Sub
    ''' <summary>
    ''' Returns the first entity whose EntityData is an MVSBase of type BaseSurface. Block
    ''' references, point clouds and pictures are skipped by exact type name. Entities whose
    ''' EntityData is not an MVSBase throw inside the Try and are passed over. Returns Nothing when
    ''' there is no match.
    ''' </summary>
    Shared Function getBaseSurface(myVP As devDept.Eyeshot.Control.Design) As Mesh
        getBaseSurface = Nothing
        Dim surfaceFound As Boolean = False
        For Each entity As devDept.Eyeshot.Entities.Entity In myVP.Entities
            If entity.GetType.ToString = "modelViewerSuite.BELVETECBlockReference" Or
        entity.GetType.ToString = "modelViewerSuite.MyFastPointCloud" Or
        entity.GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or
        entity.GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                Continue For
            End If
            Try
                Dim EntitySettings As MVSBase = entity.EntityData
                If EntitySettings.Type = MVSType.BaseSurface Then
                    Return entity
                End If
            Catch ex As Exception

            End Try
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses the same filter as getBaseSurface but scans every entity and reports whether any of
    ''' them is tagged BaseSurface.
    ''' </summary>
    Shared Function BaseSurfaceCreated(myVP As devDept.Eyeshot.Control.Design) As Boolean
        BaseSurfaceCreated = False
        For Each entity As devDept.Eyeshot.Entities.Entity In myVP.Entities
            If entity.GetType.ToString = "modelViewerSuite.BELVETECBlockReference" Or
        entity.GetType.ToString = "modelViewerSuite.MyFastPointCloud" Or
        entity.GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or
        entity.GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                Continue For
            End If
            Try
                Dim EntitySettings As MVSBase = entity.EntityData
                If EntitySettings.Type = MVSType.BaseSurface Then BaseSurfaceCreated = True

            Catch ex As Exception

            End Try

        Next
    End Function
    ''' <summary>
    ''' Adds XTransform/YTransform back to every entity, returning them from model coordinates to
    ''' world coordinates. It does not record that this was done, so a second call shifts everything
    ''' again. The entities are then regenerated and redrawn.
    ''' </summary>
    Shared Sub translateEntitiesToOriginal(ByRef myVP As devDept.Eyeshot.Control.Design)
        For Each curEntity As Entity In myVP.Entities

            curEntity.Translate(BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, 0)
        Next

        myVP.Entities.Regen()
        myVP.ActiveViewport.Invalidate()
        myVP.Update()
    End Sub

    ''' <summary>
    ''' Replaces one exact line of exported JavaScript so the directional light sits 500 units away
    ''' from the camera on each axis. If that text is absent, the file is written back unchanged. A
    ''' read failure propagates to the caller; a write failure is swallowed.
    ''' </summary>
    Public Shared Sub fixHTMLExport(ByVal filePath As String)
        Dim contents As String = System.IO.File.ReadAllText(filePath)
        contents = contents.Replace("dirLight.position.set(camera.position.x, camera.position.y, camera.position.z).normalize();", "dirLight.position.set(camera.position.x + 500, camera.position.y + 500, camera.position.z + 500).normalize();")
        Try
            System.IO.File.WriteAllText(filePath, contents)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Puts the camera at eye height above the ground. The ground elevation is looked up on the
    ''' primary surface at the camera's world X/Y, adding the transform back to model X/Y. A failed
    ''' lookup gives -9999, and any result of 0 or below falls back to the base surface. Eye height
    ''' is 2.0 for metric projects and 6.5 otherwise. Example: ground 12.3 in a metric project puts
    ''' the camera at 14.3, and the same value is returned in groundElevation.
    ''' </summary>
    Shared Sub updateCameraWalk(ByRef myVP As devDept.Eyeshot.Control.Design, ByRef groundElevation As Double)

        Dim curSurface As Double
        Try
            curSurface = LANTERIXApi.Surfaces.returnElevation(BELVETECVisLocalMVSettings.primarySurface.SurfaceName, myVP.ActiveViewport.Camera.Location.X + BELVETECVisLocalMVSettings.XTransform, myVP.ActiveViewport.Camera.Location.Y + BELVETECVisLocalMVSettings.YTransform)
        Catch ex As Exception
            curSurface = -9999
        End Try

        If curSurface <= 0 Then
            curSurface = LANTERIXApi.Surfaces.returnElevation(BELVETECVisLocalMVSettings.baseSurface.SurfaceName, myVP.ActiveViewport.Camera.Location.X + BELVETECVisLocalMVSettings.XTransform, myVP.ActiveViewport.Camera.Location.Y + BELVETECVisLocalMVSettings.YTransform)
        End If
        Dim addElevation As Double


        If ardLibraries.modPublics.zdat.myDefaults.isMetric = True Then
            addElevation = 2.0
        Else
            addElevation = 6.5
        End If

        groundElevation = curSurface + addElevation

        myVP.ActiveViewport.Camera.Location = New Point3D(myVP.ActiveViewport.Camera.Location.X, myVP.ActiveViewport.Camera.Location.Y, curSurface + addElevation)

    End Sub

    ''' <summary>
    ''' Replaces the model-string lines. Entities whose EntityData is the String "ModelString" are
    ''' removed first. Each feature line that has points then becomes a linear path in model
    ''' coordinates, coloured from the layer its first point's code maps to.
    ''' </summary>
    Public Shared Sub showModelStrings(ByVal myVP As Design, modelName As String, lineWeight As Double)

        Dim allLayerNames As New List(Of String)
        Dim allLayerColours As New List(Of Drawing.Color)
        Dim myLinearpaths As New List(Of LinearPath)
        Dim modelStringEntites As New List(Of Entity)
        For Each curEntity In myVP.Entities
            If TypeOf curEntity.EntityData Is String Then
                If curEntity.EntityData = "ModelString" Then
                    modelStringEntites.Add(curEntity)
                End If

            End If
        Next
        ' Removal happens in a second loop, so the entity collection is not changed while it is
        ' being enumerated.
        For Each curEntity In modelStringEntites
            myVP.Entities.Remove(curEntity)
        Next

        Dim modelStrings As List(Of ardLibraries.AJEBGeom.featureLine) = AJEBCSD.returnModelStringsAsFeatureLines(modelName)

        If modelStrings Is Nothing = False Then
            For Each mystring As ardLibraries.AJEBGeom.featureLine In modelStrings


                If mystring.pointList.Count > 0 Then

                    Dim myPoints As New List(Of devDept.Geometry.Point3D)
                    For Each myPoint As ardLibraries.AJEBGeom.point In mystring.pointList

                        ' 0.005 is added to the raw elevation before exaggeration. Example:
                        ' exaggeration 2, base 100 and Z 105 give (105.005 - 100) × 2 = 10.01.
                        myPoints.Add(New Point3D(myPoint.X - BELVETECVisLocalMVSettings.XTransform, myPoint.Y - BELVETECVisLocalMVSettings.YTransform, returnExaggeratedZ(myPoint.Z + 0.005)))
                    Next

                    Dim myLayerRef As New ardLibraries.clsRoadLayerDisplay0
                    Dim curCode As String = mystring.pointList.First.code
                    ardLibraries.modPublics.zdat.localRoadCodeLayerColour.returnLayerNameForAuto(curCode, mystring.name, myLayerRef)
                    Dim CurLayerName As String = myLayerRef.cboLayerForColour
                    Dim mylinearPath As New LinearPath(myPoints)
                    mylinearPath.ColorMethod = colorMethodType.byEntity
                    ' allLayerNames and allLayerColours are parallel lists used as a cache, so
                    ' returnLayerColour runs once per distinct layer. FromArgb with three values
                    ' makes the colour opaque.
                    Dim layerFound As Boolean = False
                    For i = 0 To allLayerNames.Count - 1
                        If allLayerNames(i) = CurLayerName Then
                            mylinearPath.Color = Drawing.Color.FromArgb(allLayerColours(i).R, allLayerColours(i).G, allLayerColours(i).B)
                            layerFound = True
                        End If
                    Next
                    If layerFound = False Then
                        allLayerNames.Add(CurLayerName)
                        allLayerColours.Add(AJEBCADUtilities.returnLayerColour(CurLayerName))
                        mylinearPath.Color = Drawing.Color.FromArgb(allLayerColours.Last.R, allLayerColours.Last.G, allLayerColours.Last.B)
                    End If

                    mylinearPath.LineWeightMethod = colorMethodType.byEntity

                    mylinearPath.LineWeight = lineWeight
                    mylinearPath.EntityData = New MVSBase("", "", MVSType.ModelStrings, "", "", "")
                    myLinearpaths.Add(mylinearPath)
                End If

            Next

            myVP.Entities.AddRange(myLinearpaths)
        End If

    End Sub

    ''' <summary>
    ''' Collects entities whose MVSBase type is CatchmentAnalysis, then removes them in a separate
    ''' pass so the list is not changed during enumeration. Entities with no EntityData, or with
    ''' EntityData that is not an MVSBase, are kept. The viewport is then regenerated and refreshed.
    ''' </summary>
    Shared Sub RemoveCatchmentAnalysisEntities(ByRef myVP As devDept.Eyeshot.Control.Design)

        Dim entitiestoRemove As New List(Of Entity)
        For Each entity As Entity In myVP.Entities
            If entity.EntityData Is Nothing = False Then
                Try
                    Dim EntitySettings As MVSBase = entity.EntityData
                    If EntitySettings.Type = MVSType.CatchmentAnalysis Then entitiestoRemove.Add(entity)
                Catch ex As Exception

                End Try
            End If
        Next
        For Each myentity In entitiestoRemove
            myVP.Entities.Remove(myentity)
        Next
        myVP.Entities.Regen()
        myVP.Refresh()


    End Sub

    ''' <summary>
    ''' Removes every entity apart from block references, point clouds and pictures, and apart from
    ''' entities tagged ModelBrep, Cad or Ifc. A fast refresh in cache mode also keeps BaseSurface,
    ''' LineMarking, Loft and Extrusions. An entity whose EntityData is Nothing or not an MVSBase
    ''' throws on the type test, so removeEntity stays True and it is removed.
    ''' </summary>
    Shared Sub RemoveEntities(myVP As devDept.Eyeshot.Control.Design)
        Dim entitiestoRemove As New List(Of Entity)
        For Each entity As devDept.Eyeshot.Entities.Entity In myVP.Entities
            If entity.GetType.ToString = "modelViewerSuite.BELVETECBlockReference" Or
            entity.GetType.ToString = "modelViewerSuite.MyFastPointCloud" Or
            entity.GetType.ToString = "devDept.Eyeshot.Entities.Picture" Or
            entity.GetType.ToString = "modelViewerSuite.BELVETECRotatingPicture" Then
                Continue For
            End If
            Dim removeEntity As Boolean = True
            Try
                Dim EntitySettings As MVSBase = entity.EntityData
                If EntitySettings.Type = MVSType.ModelBrep Then removeEntity = False
                If EntitySettings.Type = MVSType.Cad Then removeEntity = False
                If EntitySettings.Type = MVSType.Ifc Then removeEntity = False


                If BELVETECVisLocalMVSettings.fastRefresh = True And BELVETECVisLocalMVSettings.useCacheMode = True Then
                    If EntitySettings.Type = MVSType.BaseSurface Or
                        EntitySettings.Type = MVSType.LineMarking Or
                        EntitySettings.Type = MVSType.Loft Or
                        EntitySettings.Type = MVSType.Extrusions Then
                        removeEntity = False

                    End If
                End If

            Catch ex As Exception

            End Try
            If removeEntity = True Then
                entitiestoRemove.Add(entity)
            End If

        Next
        For Each myentity In entitiestoRemove
            myVP.Entities.Remove(myentity)
        Next

    End Sub

    ''' <summary>
    ''' Reads the settings from RefreshFilePath and reloads the extrusion manager's display state
    ''' into ShowExtrusions. It then fills the Home tab's first panel by position: item 2 is auto
    ''' update, item 4 is exaggeration and item 3 is visual style. Failures are logged to refreshLog
    ''' with errorsFound set.
    ''' </summary>
    Public Shared Sub LoadRefreshSettings(Filepath As String, Ribbon1 As Ribbon)

        Try
            Loading = True
            BELVETECVisLocalMVSettings.read(RefreshFilePath)
            ' An XTransform of 0 is replaced by the -9999 marker. SetupARDSurface and
            ' SetupC3DBaseSurface treat -9999 as "not yet set" and work the shift out again from
            ' surface data.
            If BELVETECVisLocalMVSettings.XTransform = 0 Then
                BELVETECVisLocalMVSettings.XTransform = -9999
            End If
            Try
                Call BELVETECVisPolylineExtrudeManager.read()
                If BELVETECVisPolylineExtrudeManager.displayed = True Then
                    BELVETECVisLocalMVSettings.ShowExtrusions = True
                Else
                    BELVETECVisLocalMVSettings.ShowExtrusions = False
                End If
            Catch ex As Exception

            End Try

            Try

                Dim Auto As New System.Windows.Forms.RibbonCheckBox
                Dim CBVisual As New System.Windows.Forms.RibbonComboBox
                Dim TBEx As New System.Windows.Forms.RibbonComboBox
                For i = 0 To Ribbon1.Tabs.Count - 1
                    If Ribbon1.Tabs(i).Text = "Home" Then
                        Auto = Ribbon1.Tabs(i).Panels(0).Items(2)
                        Auto.Checked = BELVETECVisLocalMVSettings.AutoUpdate
                        TBEx = Ribbon1.Tabs(i).Panels(0).Items(4)
                        TBEx.TextBoxText = BELVETECVisLocalMVSettings.Exaggeration
                        CBVisual = Ribbon1.Tabs(i).Panels(0).Items(3)
                        ' Stored style codes 1 to 5 map to the combo texts below. Any other code
                        ' leaves the combo text unchanged.
                        Select Case BELVETECVisLocalMVSettings.VisualStyle
                            Case 1
                                CBVisual.TextBoxText = "Rendered"
                            Case 2
                                CBVisual.TextBoxText = "Shaded with Edges"
                            Case 3
                                CBVisual.TextBoxText = "Shaded"
                            Case 4
                                CBVisual.TextBoxText = "Wireframe"
                            Case 5
                                CBVisual.TextBoxText = "Rendered with Edges"
                        End Select
                    End If
                Next
                Loading = False
            Catch ex As Exception

            End Try
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading refresh settings: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the auto-update check and the exaggeration text back from the Home tab's first panel
    ''' and writes them to RefreshFilePath. The text is converted to Integer, so non-numeric text
    ''' throws and nothing is saved. Values below 0 or above 101 become 1. Example: "150" is saved
    ''' as 1 and "-3" as 1. "0" is kept, and returnExaggeratedZ treats 0 like 1.
    ''' </summary>
    Public Shared Sub SaveRefreshSettings(FilePath As String, Ribbon1 As Ribbon)

        Dim Auto As New System.Windows.Forms.RibbonCheckBox
        Dim CBVisual As New System.Windows.Forms.RibbonComboBox
        Dim TBEx As New System.Windows.Forms.RibbonComboBox
        Dim CBAuto As Boolean
        Dim TBExText As Integer
        Try


            For i = 0 To Ribbon1.Tabs.Count - 1
                If Ribbon1.Tabs(i).Text = "Home" Then
                    Auto = Ribbon1.Tabs(i).Panels(0).Items(2)
                    CBAuto = Auto.Checked
                    TBEx = Ribbon1.Tabs(i).Panels(0).Items(4)
                    TBExText = TBEx.TextBoxText
                End If
            Next

            If TBExText < 0 Then
                TBExText = 1
            End If
            If TBExText > 101 Then
                TBExText = 1
            End If
            BELVETECVisLocalMVSettings.Exaggeration = TBExText
            BELVETECVisLocalMVSettings.AutoUpdate = CBAuto

            BELVETECVisLocalMVSettings.write(RefreshFilePath)

            Dim refreshArdMaterialsFilePath As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Wraps the input points in a square frame at ±1000001 and adds each boundary segment as two
    ''' new points joined by a segment. Hole points are added, and the polygon is triangulated with
    ''' the Dwyer algorithm, with no Steiner points and without conforming Delaunay. Triangles
    ''' touching the frame are dropped. The rest are kept when their centroid lies inside the
    ''' surface boundary, or always in point-method mode. Each kept triangle gets three vertices of
    ''' its own, and triangles are coloured by mean elevation when a surface analysis exists.
    ''' Returns Nothing on failure.
    ''' </summary>
    Public Function CreateMesh_BaseSurface(ByVal aData As TriangleNet.Geometry.Polygon, ByVal BoundarySegments As List(Of ardLibraries.AJEBGeom.segment), ByVal BoundaryHoles As List(Of devDept.Geometry.Point2D), surfaceName As String, Optional useSurfaceAnalysis As Boolean = False) As devDept.Eyeshot.Entities.Mesh
        'Get the existing surface analysis setup for this surface if there is one.
        Dim mySurfaceAnalysis As BELVETECSurfaceAnalysisItem
        If useSurfaceAnalysis = True Then
            ' Analysis colouring is switched off when the surface has no analysis set up, so the
            ' later branches do not use a Nothing item.
            mySurfaceAnalysis = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(surfaceName)
            If mySurfaceAnalysis Is Nothing Then useSurfaceAnalysis = False
        End If

        Dim i As Integer
        ' Counting the existing points gives the index the first frame corner will take, so the
        ' four corners become p1 to p1+3.
        Dim p1 As Integer = returnPointIndex(aData.Points)
        Dim p2 As Integer = p1 + 1
        Dim p3 As Integer = p1 + 2
        Dim p4 As Integer = p1 + 3
        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001, -1000001), 0))
        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001, 1000001), 0))
        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001, 1000001), 0))
        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001, -1000001), 0))
        ' Marker 4 labels the frame edges; boundary edges below use marker 3.
        aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p1), aData.Points(p2), 4))
        aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p2), aData.Points(p3), 4))
        aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p3), aData.Points(p4), 4))
        aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p4), aData.Points(p1), 4))

        For i = 0 To BoundarySegments.Count - 1
            Dim curSegment As ardLibraries.AJEBGeom.segment = BoundarySegments(i)
            ' Each boundary segment adds its two end points again, even when a neighbouring
            ' segment already added them. The segment joins the two points just appended.
            Dim p As Integer = returnPointIndex(aData.Points)
            Dim p0 As Integer = p + 1


            aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(curSegment.P0.X, curSegment.P0.Y), curSegment.P0.Z))
            aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(curSegment.P1.X, curSegment.P1.Y), curSegment.P1.Z))

            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p), aData.Points(p0), 3))
        Next
        For Each myHole As devDept.Geometry.Point2D In BoundaryHoles
            aData.Holes.Add(New TriangleNet.Geometry.Point(myHole.X, myHole.Y))
        Next

        Dim mesher = New TriangleNet.Meshing.GenericMesher(New TriangleNet.Meshing.Algorithm.Dwyer())

        Dim constraints As New TriangleNet.Meshing.ConstraintOptions()
        Dim quality As New TriangleNet.Meshing.QualityOptions()
        ' SteinerPoints = 0 and a non-conforming triangulation mean the mesher adds no points, so
        ' every vertex comes from the input.
        quality.SteinerPoints = 0
        constraints.ConformingDelaunay = False
        Dim resultMesh As TriangleNet.Mesh = mesher.Triangulate(aData, constraints, quality)


        Dim cornersVC As New List(Of Point3D)
        Dim cornerIndex As New List(Of IndexTriangle)
        Dim cornerColor As New List(Of ColorSmoothTriangle)
        Dim pointIndex As Integer = 0
        Try
            For Each myTriangle As TriangleNet.Topology.Triangle In resultMesh.Triangles
                Try
                    Dim V1 As TriangleNet.Geometry.Vertex = myTriangle.GetVertex(0)
                    Dim V2 As TriangleNet.Geometry.Vertex = myTriangle.GetVertex(1)
                    Dim V3 As TriangleNet.Geometry.Vertex = myTriangle.GetVertex(2)
                    ' A vertex with |X| above 99999 belongs to the ±1000001 frame, so triangles
                    ' touching the frame are dropped. A real vertex that far from the shift origin
                    ' would be dropped as well.
                    If Math.Abs(V1.X) > 99999 Then Continue For
                    If Math.Abs(V2.X) > 99999 Then Continue For
                    If Math.Abs(V3.X) > 99999 Then Continue For

                    Dim includeTRI As Boolean = False
                    Dim centpoint As Integer = 0
                    Dim centPoint1 As New Point2D(V1.X, V1.Y)
                    Dim centPoint2 As New Point2D(V2.X, V2.Y)
                    Dim centPoint3 As New Point2D(V3.X, V3.Y)
                    Dim centTRIangle As New List(Of Point2D)
                    centTRIangle.Add(centPoint1)
                    centTRIangle.Add(centPoint2)
                    centTRIangle.Add(centPoint3)

                    Dim centroid As Point2D = BELVETECUtilities.returnCentroid(centTRIangle)
                    ' The centroid is shifted back by the transform because isPointinSurface works
                    ' in world coordinates.
                    If BELVETECUtilities.isPointinSurface(surfaceName, centroid.X + BELVETECVisLocalMVSettings.XTransform, centroid.Y + BELVETECVisLocalMVSettings.YTransform, C3DSurfaceBoundaries) = True Then includeTRI = True

                    If BELVETECVisLocalMVSettings.usePointMethod = True Then includeTRI = True

                    If includeTRI Then

                        cornersVC.Add(New Point3D(V1.X, V1.Y, V1.Z))
                        cornersVC.Add(New Point3D(V2.X, V2.Y, V2.Z))
                        cornersVC.Add(New Point3D(V3.X, V3.Y, V3.Z))

                        If useSurfaceAnalysis = True Then
                            ' The mean of the exaggerated vertex Z values is converted back to a
                            ' real elevation before the analysis colour is looked up.
                            Dim z As Double = returnPreExaggeratedZ((V1.Z + V2.Z + V3.Z) / 3)
                            cornerColor.Add(New ColorSmoothTriangle(pointIndex, pointIndex + 1, pointIndex + 2, mySurfaceAnalysis.GetColor(z)))
                        Else
                            cornerIndex.Add(New IndexTriangle(pointIndex, pointIndex + 1, pointIndex + 2))
                        End If
                        ' Vertices are appended three per triangle, so the triangle indices are
                        ' pointIndex, +1 and +2, and the next triangle starts three higher.
                        pointIndex += 3


                    End If


                Catch ex As Exception

                End Try

            Next
            If useSurfaceAnalysis = True Then
                Dim DSMesh As New Mesh(cornersVC.ToArray, cornerColor.ToArray)
                DSMesh.EntityData = New MVSBase(surfaceName, "", MVSType.BaseSurface, "", "", "")

                Return DSMesh

            Else
                Dim DSMesh As New Mesh(cornersVC.ToArray, cornerIndex.ToArray)
                DSMesh.EntityData = New MVSBase(surfaceName, "", MVSType.BaseSurface, "", "", "")
                Return DSMesh
            End If


        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building base surface: " & ex.Message)
        End Try
        Return Nothing


    End Function
    ''' <summary>
    ''' Counts the points. The count is the index that the next added point will take.
    ''' </summary>
    Public Shared Function returnPointIndex(aPoints As IEnumerable(Of TriangleNet.Geometry.Point)) As Integer
        Dim count As Integer = 0
        For Each myPoint As TriangleNet.Geometry.Point In aPoints
            count += 1
        Next
        Return count
    End Function
    ''' <summary>
    ''' Returns the position of the first point with equal X and Y, ignoring Z, or -1 when no point
    ''' matches.
    ''' </summary>
    Public Shared Function returnPointIndex(aPoints As IEnumerable(Of TriangleNet.Geometry.Point), curPoint As TriangleNet.Geometry.Point) As Integer
        Dim count As Integer = 0
        For Each myPoint As TriangleNet.Geometry.Point In aPoints
            If curPoint.X = myPoint.X And curPoint.Y = myPoint.Y Then Return count
            count += 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Builds the TriangleNet input for the base surface from the triangles listed in
    ''' TriangleIndex, so SetupARDSurface must have loaded the arrays. Without the point method,
    ''' each triangle goes through AddTriangleto_TriangleNET, and the ByRef locals carry its
    ''' edge-distance state from one triangle to the next. With the point method, the triangle's
    ''' three points are added when simplification is off or when SimplifyInclude returns True. Any
    ''' exception leaves the function returning Nothing.
    ''' </summary>
    Public Function SetupARDBaseSurface(ByVal Name As String) As TriangleNet.Geometry.Polygon

        'Called only for setting up the base surface.
        'We need to consider the smoothing stuff and ingnore whether or not the triangle falls infront of a progress chainage trimline

        Dim vIndex As Integer
        Dim cGeometry As New TriangleNet.Geometry.Polygon
        Dim V1(2) As Double
        Dim V2(2) As Double
        Dim V3(2) As Double
        Dim c1, c2, c3 As String
        Dim PointCount As Integer
        Dim SectionName As String
        Dim LastDistancetoBDY As Double
        Dim EdgeResetLength As Double
        Dim LX1, LX2, LX3 As Double
        Dim SkipCount As Integer
        Dim TriX_Prev, TriY_Prev As Double
        Dim UpperIndex As Integer
        PointCount = 0
        UpperIndex = TriangleIndex.Count - 1
        LastDistancetoBDY = 0
        SkipCount = 0

        Dim mySurfaceList As New List(Of String)
        ' Only surfaces that are visible and marked TrimBase take part, and
        ' AddTriangleto_TriangleNET skips triangles whose centroid lies inside one of them.
        CreateSurfaceList(mySurfaceList)

        Try


            Dim MyDT As clsDelaunay
            If BELVETECVisLocalMVSettings.usePointMethod = False Then
                MyDT = New clsDelaunay
                surfno = ardLibraries.modPublics.zdat.mysurface.findSurface(Name)
                MyDT = ardLibraries.modPublics.zdat.mysurface.getSurfaceByNo(surfno)
            End If
            For vIndex = 0 To UpperIndex
                Try


                    If vIndex > UpperIndex Then Continue For

                    Call returnTriangle(TriangleIndex(vIndex), V1, V2, V3, c1, c2, c3, SectionName)

                    If BELVETECVisLocalMVSettings.usePointMethod = False Then

                        Dim showTriangle1 As Boolean = False
                        Dim V1D As New Point3D(V1(0), V1(1), V1(2))
                        Dim V2D As New Point3D(V2(0), V2(1), V2(2))
                        Dim V3D As New Point3D(V3(0), V3(1), V3(2))

                        Call AddTriangleto_TriangleNET(V1D, V2D, V3D, cGeometry, mySurfaceList, PointCount, LastDistancetoBDY, EdgeResetLength, LX1, LX2, LX3, SkipCount, TriX_Prev, TriY_Prev)
                    Else

                        'Simplify surface only
                        Dim showTriangle1 As Boolean = False

                        Dim V1D As New Point3D(V1(0), V1(1), V1(2))
                        Dim V2D As New Point3D(V2(0), V2(1), V2(2))
                        Dim V3D As New Point3D(V3(0), V3(1), V3(2))

                        If BELVETECVisLocalMVSettings.simplifySurface = True Then
                            Dim DoNotInclude As Boolean = BELVETECUtilities.SimplifyInclude(V1D, V2D, V3D, BELVETECVisLocalMVSettings.useLevelDifference, BELVETECVisLocalMVSettings.levelDifference, BELVETECVisLocalMVSettings.gradeSimplify)
                            If DoNotInclude = True Then
                                showTriangle1 = False
                            Else
                                showTriangle1 = True
                            End If
                        End If
                        If showTriangle1 = False Then
                            cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V1(0), V1(1)), V1(2)))
                            cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V2(0), V2(1)), V2(2)))
                            cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V3(0), V3(1)), V3(2)))
                        End If


                    End If

                Catch ex As Exception

                End Try


            Next vIndex

            ' The result is assigned only here, so an exception earlier in the method returns
            ' Nothing.
            SetupARDBaseSurface = cGeometry

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Adds one surface triangle to the TriangleNet input. A triangle whose centroid lies in none
    ''' of the trimming surfaces has its points appended, when simplification allows. An
    ''' edge-distance state then decides how the triangle's edges become constraint segments.
    ''' LastDistancetoBDY, EdgeResetLength and LX1 to LX3 carry over between calls, so triangles
    ''' must arrive in the order in which their neighbours follow each other. With usePointIndex
    ''' True, include4mSurface stays False, so only that carried state is updated.
    ''' </summary>
    Private Sub AddTriangleto_TriangleNET(ByVal V1 As Point3D, V2 As Point3D, V3 As Point3D, ByRef aData As TriangleNet.Geometry.Polygon, SurfaceList As List(Of String), ByRef PointCount As Integer, ByRef LastDistancetoBDY As Double, ByRef EdgeResetLength As Double, ByRef LX1 As Double, ByRef LX2 As Double, ByRef LX3 As Double, ByRef SkipCount As Integer, ByRef TriX_Prev As Double, ByRef TriY_Prev As Double, Optional usePointIndex As Boolean = False, Optional V1Index As Integer = 0, Optional V2Index As Integer = 0, Optional V3Index As Integer = 0)
        Try

            Dim include4mSurface As Boolean = False
            Dim Include4mECBoundary As Boolean = True
            Dim p1 As Integer
            Dim p2 As Integer
            Dim p3 As Integer
            Dim TriX As Double
            Dim TriY As Double
            Dim CurDistancetoBDY As Double

            ' The centroid is used both for the surface-inclusion test and for measuring distance
            ' to the boundary.
            TriX = (V1.X + V2.X + V3.X) / 3
            TriY = (V1.Y + V2.Y + V3.Y) / 3

            If TriangleExistsinSurfaces(New Point3D(TriX, TriY, 0), SurfaceList, C3DSurfaceBoundaries) = False Then

                'deal with surface simplify
                Dim IncludeSecondTime As Boolean = False

                If BELVETECVisLocalMVSettings.simplifySurface = True Then

                    Dim DoNotInclude As Boolean = BELVETECUtilities.SimplifyInclude(V1, V2, V3, BELVETECVisLocalMVSettings.useLevelDifference, BELVETECVisLocalMVSettings.levelDifference, BELVETECVisLocalMVSettings.gradeSimplify)

                    If DoNotInclude = True Then
                        IncludeSecondTime = False
                    Else
                        IncludeSecondTime = True
                    End If
                End If

                If usePointIndex = False Then
                    If IncludeSecondTime = False Then
                        ' Points are appended when simplification is off, or when SimplifyInclude
                        ' returns True for this triangle.
                        include4mSurface = True
                        'Effectively adds the triangle
                        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V1.X, V1.Y), V1.Z))
                        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V2.X, V2.Y), V2.Z))
                        aData.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V3.X, V3.Y), V3.Z))

                        ' p1 to p3 come from PointCount. This assumes that only this routine has
                        ' added points to aData since PointCount started at 0, which is the case
                        ' for the new polygon built in SetupARDBaseSurface.
                        p1 = PointCount
                        p2 = PointCount + 1
                        p3 = PointCount + 2
                        PointCount = PointCount + 3
                    Else
                        include4mSurface = False
                    End If

                End If


            End If

            Dim TriS1 As New Segment2D(New Point2D(V1.X, V1.Y), New Point2D(V2.X, V2.Y))
            Dim TriS2 As New Segment2D(New Point2D(V2.X, V2.Y), New Point2D(V3.X, V3.Y))
            Dim TriS3 As New Segment2D(New Point2D(V3.X, V3.Y), New Point2D(V1.X, V1.Y))

            Dim Dist1, Dist2 As Double
            Dist1 = 0
            Dist2 = 0

            ' Dist1 ends as the longest of the three plan edges. Example: edges 3, 4 and 5 give
            ' Dist1 = 5.
            If TriS1.Length > TriS2.Length Then Dist1 = TriS1.Length Else Dist1 = TriS2.Length
            If TriS3.Length > Dist1 Then Dist1 = TriS3.Length


            'Trimline prohibits triangles from being included by measure.
            ' |                  
            ' |        *  *  *  *
            ' |     *        *    *
            ' |   *      P   *   P   *
            ' |  *       R    *    R    *
            ' |   *       O    *    O    *
            ' |     *      G    *    G    *
            ' |        *  *  *  *
            ' |
            ' |_______________________
            Dim PWDefault As Boolean = False
            ' The chain continues only if the triangle shares an exact X coordinate with the
            ' previous triangle. In that case the longest edge is added to EdgeResetLength, and
            ' the current distance is |LastDistancetoBDY - EdgeResetLength|. Example: 10 and 3
            ' give 7.
            If LastDistancetoBDY <> 0 Then
                If LX1 = V1.X Or LX1 = V2.X Or LX1 = V3.X Then PWDefault = True
                If LX2 = V1.X Or LX2 = V2.X Or LX2 = V3.X Then PWDefault = True
                If LX3 = V1.X Or LX3 = V2.X Or LX3 = V3.X Then PWDefault = True
                If PWDefault = False Then
                    Include4mECBoundary = False
                Else
                    Dist2 = Dist1
                    EdgeResetLength = EdgeResetLength + Dist2
                    CurDistancetoBDY = Math.Abs(LastDistancetoBDY - EdgeResetLength)
                End If
            End If


            ' The X values and centroid are saved for the continuity test on the next call.
            LX1 = V1.X
            LX2 = V2.X
            LX3 = V3.X

            TriX_Prev = TriX
            TriY_Prev = TriY

            ' CurDistancetoBDY starts at 0 on every call. Unless the shared-X branch set it, the
            ' first test clears the flag whenever MinDistanceEdgeCheck is positive. Any failed
            ' test, including a longest edge over the limit, ends the chain.
            If CurDistancetoBDY < BELVETECVisSettings.MinDistanceEdgeCheck Then Include4mECBoundary = False
            If LastDistancetoBDY = 0 Then Include4mECBoundary = False
            If LastDistancetoBDY < BELVETECVisSettings.MinDistanceEdgeCheck Then Include4mECBoundary = False
            If Dist1 > BELVETECVisSettings.MinDistanceEdgeCheck Then Include4mECBoundary = False


            ' A broken chain resets all three distance values, so the next triangle starts a new
            ' measurement.
            If Include4mECBoundary = False Then
                LastDistancetoBDY = 0
                EdgeResetLength = 0
                CurDistancetoBDY = 0
            End If

            If include4mSurface = True Then
                If Include4mECBoundary = True Then
                    ' In fast mode a triangle still in the chain has its edges added as
                    ' constraints without the boundary intercept test. It is counted in SkipCount
                    ' and removed from the following step.
                    If BELVETECVisSettings.FastModeCalc = True Then
                        include4mSurface = False
                        If usePointIndex = False Then
                            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p1), aData.Points(p2), 4))
                            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p2), aData.Points(p3), 4))
                            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p3), aData.Points(p1), 4))
                        Else
                            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(V1Index), aData.Points(V2Index), 4))
                            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(V2Index), aData.Points(V3Index), 4))
                            aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(V3Index), aData.Points(V1Index), 4))
                        End If

                        SkipCount = SkipCount + 1
                    End If
                End If
            End If


            If include4mSurface = True Then
                'Reset the Distance from the Chainage Point
                EdgeResetLength = 0
                CurDistancetoBDY = 0

                ' TriSegmentsInterceptBDY sets LastDistancetoBDY to the centroid's least distance
                ' to the boundary, which is then reduced by half the longest edge. Example: 12 and
                ' an edge of 4 give 10, and with MinDistanceEdgeCheck of 10 this is clamped to 0.
                ' Triangles that cross the boundary add no segments and reset the distance.
                If TriSegmentsInterceptBDY(V1, V2, V3, TriX, TriY, LastDistancetoBDY) = False Then
                    LastDistancetoBDY = LastDistancetoBDY - Dist1 / 2
                    If LastDistancetoBDY <= BELVETECVisSettings.MinDistanceEdgeCheck Then LastDistancetoBDY = 0
                    aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p1), aData.Points(p2), 4))
                    aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p2), aData.Points(p3), 4))
                    aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(p3), aData.Points(p1), 4))
                Else
                    'Triangles that intercept the boundary are passed over.  
                    LastDistancetoBDY = 0 'This is the length of the Boundary Triangle, to measure distance from.  Distance 2 measured from the last known Boundary
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Gets the surface's points and triangles, already shifted and exaggerated, and builds a
    ''' TriangleNet polygon. If XTransform still holds the -9999 marker, the shift and the
    ''' exaggeration base are first set from this surface. Without the point method, every point is
    ''' added once and each triangle is passed by index to AddTriangleto_TriangleNET. With it, the
    ''' points are read as consecutive triples. Returns Nothing on an exception.
    ''' </summary>
    Public Function SetupC3DBaseSurface(ByVal Name As String) As TriangleNet.Geometry.Polygon
        Dim IsOK As Boolean
        Dim PointCount As Integer
        Dim SectionName As String
        Dim LastDistancetoBDY As Double
        Dim EdgeResetLength As Double
        Dim LX1, LX2, LX3 As Double
        Dim SkipCount As Integer
        Dim TriX_Prev, TriY_Prev As Double
        Dim UpperIndex As Integer
        Dim cGeometry As New TriangleNet.Geometry.Polygon
        Dim index As Integer
        Dim myPoints As New List(Of AJEBGeom.point)
        Dim myTriangles As New List(Of AJEBGeom.triangle)
        Try
            PointCount = 0
            Dim mySurfaceList As New List(Of String)
            LastDistancetoBDY = 0
            SkipCount = 0

            CreateSurfaceList(mySurfaceList)
            surfno = ardLibraries.modPublics.zdat.mysurface.findSurface(Name)

            If BELVETECVisLocalMVSettings.XTransform = "-9999" Then ardLibraries.modPublics.zdat.mysurface.AJEB_setupC3DTransformation(Name, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, BELVETECVisLocalMVSettings.ExaggerationBase)
            ardLibraries.modPublics.zdat.mysurface.AJEB_getC3DTriangles(Name, myPoints, myTriangles, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, CDbl(BELVETECVisLocalMVSettings.Exaggeration), BELVETECVisLocalMVSettings.ExaggerationBase)

            If BELVETECVisLocalMVSettings.usePointMethod = False Then


                For Each myPoint In myPoints

                    cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(myPoint.X, myPoint.Y), myPoint.Z))

                Next


                For Each myTriangle As AJEBGeom.triangle In myTriangles
                    Dim V1 As Point3D
                    Dim V2 As Point3D
                    Dim V3 As Point3D
                    IsOK = False
                    V1 = New Point3D(myPoints(myTriangle.V1).X, myPoints(myTriangle.V1).Y, myPoints(myTriangle.V1).Z)
                    V2 = New Point3D(myPoints(myTriangle.V2).X, myPoints(myTriangle.V2).Y, myPoints(myTriangle.V2).Z)
                    V3 = New Point3D(myPoints(myTriangle.V3).X, myPoints(myTriangle.V3).Y, myPoints(myTriangle.V3).Z)


                    ' usePointIndex True tells AddTriangleto_TriangleNET that the points already
                    ' exist at V1 to V3 in cGeometry, so it does not append them again.
                    Call Me.AddTriangleto_TriangleNET(V1, V2, V3, cGeometry, mySurfaceList, PointCount, LastDistancetoBDY, EdgeResetLength, LX1, LX2, LX3, SkipCount, TriX_Prev, TriY_Prev, True, myTriangle.V1, myTriangle.V2, myTriangle.V3)

                Next
                Return cGeometry


            Else

                ' With Step 3 and an upper bound of Count - 2, every full triple is visited.
                ' Example: 9 points give index 0, 3 and 6.
                For index = 0 To myPoints.Count - 2 Step 3

                    Dim showTriangle1 As Boolean = False
                    Dim V1D As New Point3D(myPoints(index).X, myPoints(index).Y, myPoints(index).Z)
                    Dim V2D As New Point3D(myPoints(index + 1).X, myPoints(index + 1).Y, myPoints(index + 1).Z)
                    Dim V3D As New Point3D(myPoints(index + 2).X, myPoints(index + 2).Y, myPoints(index + 2).Z)


                    If BELVETECVisLocalMVSettings.simplifySurface = True Then
                        Dim DoNotInclude As Boolean = BELVETECUtilities.SimplifyInclude(V1D, V2D, V3D, BELVETECVisLocalMVSettings.useLevelDifference, BELVETECVisLocalMVSettings.levelDifference, BELVETECVisLocalMVSettings.gradeSimplify)
                        If DoNotInclude = True Then
                            showTriangle1 = False
                        Else
                            showTriangle1 = True
                        End If
                    End If

                    If showTriangle1 = False Then
                        cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V1D.X, V1D.Y), V1D.Z))
                        cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V2D.X, V2D.Y), V2D.Z))
                        cGeometry.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(V3D.X, V3D.Y), V3D.Z))
                    End If


                Next


                Return cGeometry

            End If


        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' For every animated group, finds each ObjectList entry whose ID matches a group member. It
    ''' copies the group's animation flag, speed and direction to that entry and requests a reset.
    ''' Entries belonging to non-animated groups keep their current flags.
    ''' </summary>
    Public Shared Sub setAnimatedObjects()
        Dim curGroup As BELVETECVisObjectGroup
        For Each curGroup In BELVETECVisObjectGroupManager.objectGroups
            If curGroup.animateGroup = True Then
                Dim curObject As SolmeFenObject
                For Each curObject In curGroup.objectList
                    Dim innerObject As SolmeFenObject
                    For Each innerObject In AJEBclsVisObjects.ObjectList
                        If curObject.ID = innerObject.ID Then
                            innerObject.isAnimated = curGroup.animateGroup
                            innerObject.animationSpeed = curGroup.animateSpeed
                            innerObject.animateReverse = curGroup.animateReverse
                            innerObject.animateReset = True
                        End If
                    Next
                Next
            End If

        Next
    End Sub
    ''' <summary>
    ''' Stores each object's rotation, chainage and insertion point, so resetObjectPositions can
    ''' restore them after an animation run.
    ''' </summary>
    Public Shared Sub backupObjectPositions()
        Dim curObject As SolmeFenObject

        For Each curObject In AJEBclsVisObjects.ObjectList
            curObject.backupRotation = curObject.position.horizontal.rotation
            curObject.backupChainage = curObject.position.horizontal.chainage

            curObject.backupInsX = curObject.InsertionX
            curObject.backupInsY = curObject.InsertionY
            curObject.backupInsZ = curObject.InsertionZ


        Next

    End Sub

    ''' <summary>
    ''' Reloads the groups with read(False) and applies their flags before scanning. Calling it
    ''' therefore changes the objects' animation state as well as reporting it.
    ''' </summary>
    Public Shared Function animatedObjectExists() As Boolean
        BELVETECVisObjectGroupManager.read(False)
        setAnimatedObjects()
        Dim curObject As SolmeFenObject
        For Each curObject In AJEBclsVisObjects.ObjectList
            If curObject.isAnimated = True Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Chainage is restored for every object. Rotation and insertion point are restored only when
    ''' the form is in eyeshot animation mode, so visform must be set.
    ''' </summary>
    Public Shared Sub resetObjectPositions()
        Dim curObject As SolmeFenObject
        For Each curObject In AJEBclsVisObjects.ObjectList
            curObject.position.horizontal.chainage = curObject.backupChainage
            If visform.eyeshotAnimationMode = True Then
                curObject.currentRotation = curObject.backupRotation

                curObject.InsertionX = curObject.backupInsX
                curObject.InsertionY = curObject.backupInsY
                curObject.InsertionZ = curObject.backupInsZ
            End If

        Next
    End Sub

    ''' <summary>
    ''' Moves each member of every animated group along its reference alignment by one frame and
    ''' repositions it. The step is speed × unit factor × 0.04. Example: 50 km/h metric gives 50 ×
    ''' 0.277778 × 0.04 ≈ 0.556 per frame, and 30 in imperial gives 30 × 1.46667 × 0.04 ≈ 1.76.
    ''' Going forward past the end wraps to the start chainage, and going back before the start
    ''' wraps to end - step. The viewport regenerates only if some object moved.
    ''' </summary>
    Public Shared Sub updateAnimationFrameObjects()
        Dim objectUpdated As Boolean = False
        Dim entsMoved As New EntityList
        Dim curGroup As BELVETECVisObjectGroup
        For Each curGroup In BELVETECVisObjectGroupManager.objectGroups
            If curGroup.animateGroup = True Then
                Dim curObject As SolmeFenObject
                For Each curObject In curGroup.objectList
                    objectUpdated = True
                    Dim curChainage As Double = curObject.position.horizontal.chainage
                    Dim movementDist As Double
                    'MOveDist = speed * 1km/hr -> /3600 m/s * s between frames
                    If ardLibraries.modPublics.zdat.myDefaults.isMetric = True Then
                        movementDist = curGroup.animateSpeed * 0.277778 * 0.04
                    Else
                        movementDist = curGroup.animateSpeed * 1.46667 * 0.04
                    End If
                    Dim startChainage As Double = LANTERIXApi.Alignments.returnStartChainage(curObject.position.horizontal.referenceAlignment)
                    Dim endChainage As Double = LANTERIXApi.Alignments.returnEndChainage(curObject.position.horizontal.referenceAlignment)
                    If curGroup.animateReverse = False Then

                        If curChainage + movementDist > endChainage Then
                            curChainage = startChainage
                        Else
                            curChainage += movementDist
                        End If
                    Else
                        If curChainage - movementDist < startChainage Then
                            curChainage = endChainage - movementDist
                        Else
                            curChainage -= movementDist
                        End If
                    End If

                    ' The new chainage is written to the group's member object, which
                    ' updateObjectPosition then places in the viewport.
                    curObject.position.horizontal.chainage = curChainage

                    AJEBclsVisObjects.updateObjectPosition(visform.eyeVisualisation, curObject)
                Next
            End If
        Next

        If objectUpdated = True Then
            visform.eyeVisualisation.Entities.Regen()
            visform.eyeVisualisation.Invalidate()
        End If


    End Sub

    ''' <summary>
    ''' Places a cut-out picture from the common folder as a tree entry beside a randomly chosen
    ''' alignment. The chainage is ceil(Rnd × end chainage) + start chainage, and the offset runs
    ''' from 10 to 40. OnLeft is ceil(Rnd × 3) + 1, which equals 1, the negative-offset side, only
    ''' when Rnd returns exactly 0. An empty alignment list makes the index lookup throw, and the
    ''' exception is swallowed.
    ''' </summary>
    Public Shared Sub addWally()
        Try
            Dim myObjectpoint As New AJEBGeom.point
            Dim myStyleFull As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation/Cut-outs/Misc/wally.png"
            Dim myAlignments As New List(Of String)
            LANTERIXApi.Lists.returnAlignmentList(myAlignments)
            Dim rndGen As Random = New Random()
            Dim result As String = myAlignments(rndGen.Next(0, myAlignments.Count))

            Dim chainage As Double = CInt(Math.Ceiling(Rnd() * LANTERIXApi.Alignments.returnEndChainage(result))) + LANTERIXApi.Alignments.returnStartChainage(result)
            Dim offset As Double = Math.Ceiling(Rnd() * 30) + 10
            Dim OnLeft As Double = Math.Ceiling(Rnd() * 3) + 1


            If OnLeft = 1 Then
                LANTERIXApi.Alignments.returnPoint(result, chainage, 0 - offset, myObjectpoint)
            Else
                LANTERIXApi.Alignments.returnPoint(result, chainage, offset, myObjectpoint)
            End If


            ' The tree is created on the base surface named in the settings. The current plane is
            ' set before it is displayed, and the saved list is regenerated in the viewport.
            Dim curTree As New BELVETECVisTree(myStyleFull, 2, 3, myObjectpoint.X, myObjectpoint.Y, BELVETECVisLocalMVSettings.baseSurface.SurfaceName)

            AJEBclsVisTrees.setCurrentPlane(visform.eyeVisualisation)
            AJEBclsVisTrees.DisplayTree(curTree)

            AJEBclsVisTrees.SaveList()
            AJEBclsVisTrees.RegenTrees(visform.eyeVisualisation)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Tests the three triangle edges against each boundary segment and returns True at the first
    ''' crossing. Otherwise it tracks the least distance from the centroid to any segment in
    ''' MinDistancetoBoundary. A distance of 0 is taken as "not yet set", so a later segment
    ''' overwrites it. With no boundary segments the result is False and the distance is 0.
    ''' </summary>
    Private Function TriSegmentsInterceptBDY(ByVal V1 As Point3D, V2 As Point3D, V3 As Point3D, ByVal TriX As Double, TriY As Double, ByRef MinDistancetoBoundary As Double) As Boolean
        'I need to check if the line segment 
        'i) hits the boundary
        'ii) interecpts the boundary
        Dim TriDist As Double
        Dim DistLine As Double
        Dim PWDefault As Boolean

        TriDist = 0
        PWDefault = True
        MinDistancetoBoundary = 0

        For Each myBDFY As AJEBGeom.segment In BoundarySegments

            DistLine = Math.Abs(MinDistancetoBoundary - TriDist)

            PWDefault = True

            If PWDefault = True Then
                TriDist = 0

                '//Check if the polyline intercepts the boundary
                If SegmentsIntersect(CSng(V1.X), CSng(V1.Y), CSng(V2.X), CSng(V2.Y), CSng(myBDFY.P0.X), CSng(myBDFY.P0.Y), CSng(myBDFY.P1.X), CSng(myBDFY.P1.Y)) = True Then Return True
                If SegmentsIntersect(CSng(V2.X), CSng(V2.Y), CSng(V3.X), CSng(V3.Y), CSng(myBDFY.P0.X), CSng(myBDFY.P0.Y), CSng(myBDFY.P1.X), CSng(myBDFY.P1.Y)) = True Then Return True
                If SegmentsIntersect(CSng(V3.X), CSng(V3.Y), CSng(V1.X), CSng(V1.Y), CSng(myBDFY.P0.X), CSng(myBDFY.P0.Y), CSng(myBDFY.P1.X), CSng(myBDFY.P1.Y)) = True Then Return True

            End If

            Dim MyDist As Single
            Dim YPlan As Single
            Dim XPlan As Single

            ' DistToSegment also returns the nearest point on the segment in XPlan/YPlan, but only
            ' the distance is used here.
            MyDist = BELVETECUtilities.DistToSegment(CSng(TriX), CSng(TriY), CSng(myBDFY.P0.X), CSng(myBDFY.P0.Y), CSng(myBDFY.P1.X), CSng(myBDFY.P1.Y), XPlan, YPlan)
            If MinDistancetoBoundary = 0 Then
                MinDistancetoBoundary = MyDist
            Else
                If MyDist < MinDistancetoBoundary Then MinDistancetoBoundary = MyDist
            End If


        Next myBDFY

        Return False

    End Function

    ''' <summary>
    ''' Solves the two segments' parametric equations, with s along the second segment and t along
    ''' the first. Both must lie in [0, 1], so touching end points count as crossing. Parallel or
    ''' collinear pairs give a zero denominator and return False, even when they overlap. Example:
    ''' (0,0)-(2,2) against (0,2)-(2,0) gives s = 4/8 = 0.5 and t = -4/-8 = 0.5, so the result is
    ''' True.
    ''' </summary>
    Private Function SegmentsIntersect(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal A1 As Single, ByVal B1 As Single, ByVal A2 As Single, ByVal B2 As Single) As Boolean
        Dim dx As Single = X2 - X1
        Dim dy As Single = Y2 - Y1
        Dim da As Single = A2 - A1
        Dim db As Single = B2 - B1
        If da * dy - db * dx = 0 Then
            Return False
        Else
            Dim t As Single
            Dim s As Single = (dx * (B1 - Y1) + dy * (X1 - A1)) / (da * dy - db * dx)
            t = (da * (Y1 - B1) + db * (A1 - X1)) / (db * dx - da * dy)
            Return (s >= 0.0) And (s <= 1.0) And (t >= 0.0) And (t <= 1.0)
        End If
    End Function

    ''' <summary>
    ''' Lists, in order, the primary surface, the base surface and each additional surface, taking
    ''' only those that are visible with TrimBase set. Two entries with the same name are both
    ''' listed.
    ''' </summary>
    Private Sub CreateSurfaceList(ByRef SurfaceList As List(Of String))

        SurfaceList.Clear()
        If BELVETECVisLocalMVSettings.primarySurface.Visible = True And
            BELVETECVisLocalMVSettings.primarySurface.TrimBase = True Then
            SurfaceList.Add(BELVETECVisLocalMVSettings.primarySurface.SurfaceName)
        End If

        If BELVETECVisLocalMVSettings.baseSurface.Visible = True And
            BELVETECVisLocalMVSettings.baseSurface.TrimBase = True Then
            SurfaceList.Add(BELVETECVisLocalMVSettings.baseSurface.SurfaceName)
        End If

        For Each mySurface As VisSurface In BELVETECVisLocalMVSettings.additionalSurfaces
            If mySurface.Visible = True And mySurface.TrimBase = True Then
                SurfaceList.Add(mySurface.SurfaceName)
            End If
        Next

    End Sub
    ''' <summary>
    ''' The point is shifted back to world coordinates and tested against each surface in turn. It
    ''' returns at the first match, and an empty list gives False.
    ''' </summary>
    Private Function TriangleExistsinSurfaces(ByVal aPoint As Point3D, ByVal SurfaceList As List(Of String), ByVal C3DSurfaceBoundaries As List(Of ardLibraries.MVC3DSurfaceBoundaries)) As Boolean

        TriangleExistsinSurfaces = False
        For Each myName As String In SurfaceList
            If BELVETECUtilities.isPointinSurface(myName, aPoint.X + BELVETECVisLocalMVSettings.XTransform, aPoint.Y + BELVETECVisLocalMVSettings.YTransform, C3DSurfaceBoundaries) = True Then
                TriangleExistsinSurfaces = True
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' Builds a mesh that shares vertices by index from the surface's shifted and exaggerated
    ''' triangles, tagged DesignSurface. When Trimbase is True it also fills the BoundarySegments
    ''' argument and C3DSurfaceBoundaries, and it adds the centroid of the first triangle to Hole.
    ''' Colours come from the surface analysis by mean elevation when one exists. An exception, such
    ''' as a surface with no triangles while trimming, returns Nothing.
    ''' </summary>
    Public Function CreateMesh_C3DSurface(ByVal Name As String, ByRef Hole As List(Of Point2D), ByRef BoundarySegments As List(Of ardLibraries.AJEBGeom.segment), ByVal Trimbase As Boolean, surfaceName As String, Optional useSurfaceAnalysis As Boolean = False) As devDept.Eyeshot.Entities.Mesh
        'Get the existing surface analysis setup for this surface if there is one.
        Dim mySurfaceAnalysis As BELVETECSurfaceAnalysisItem
        If useSurfaceAnalysis = True Then
            mySurfaceAnalysis = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(surfaceName)
            If mySurfaceAnalysis Is Nothing Then useSurfaceAnalysis = False
        End If

        Try
            Dim myPoints As New List(Of AJEBGeom.point)
            Dim myTriangles As New List(Of AJEBGeom.triangle)

            surfno = ardLibraries.modPublics.zdat.mysurface.findSurface(Name)

            ardLibraries.modPublics.zdat.mysurface.AJEB_getC3DTriangles(Name, myPoints, myTriangles, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, CDbl(BELVETECVisLocalMVSettings.Exaggeration), BELVETECVisLocalMVSettings.ExaggerationBase)
            If Trimbase = True Then
                ardLibraries.modPublics.zdat.mysurface.AJEB_getC3DBoundary4Vis(Name, BoundarySegments, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, CDbl(BELVETECVisLocalMVSettings.Exaggeration), BELVETECVisLocalMVSettings.ExaggerationBase, C3DSurfaceBoundaries)

                'Set the center point of the first element (outer boundary points are created as holes)

                Dim V1X As New Point2D(myPoints(myTriangles(0).V1).X, myPoints(myTriangles(0).V1).Y)
                Dim V2X As New Point2D(myPoints(myTriangles(0).V2).X, myPoints(myTriangles(0).V2).Y)
                Dim V3X As New Point2D(myPoints(myTriangles(0).V3).X, myPoints(myTriangles(0).V3).Y)
                Dim pt As Point2D = returnHoleCoord_C3DSurface(V1X, V2X, V3X)


                ' The hole point lies inside the surface, so the base triangulation leaves this
                ' surface's area empty.
                Hole.Add(pt)
            End If

            Dim allPoints As New List(Of Point3D)
            Dim allTriangles As New List(Of IndexTriangle)
            Dim allColorTriangles As New List(Of ColorSmoothTriangle)

            For Each myPoint As ardLibraries.AJEBGeom.point In myPoints
                allPoints.Add(New Point3D(myPoint.X, myPoint.Y, myPoint.Z))
            Next

            If useSurfaceAnalysis = True Then
                For Each myTriangle As AJEBGeom.triangle In myTriangles

                    Dim z As Double = returnPreExaggeratedZ((myPoints(myTriangle.V1).Z + myPoints(myTriangle.V2).Z + myPoints(myTriangle.V3).Z) / 3)
                    allColorTriangles.Add(New ColorSmoothTriangle(myTriangle.V1, myTriangle.V2, myTriangle.V3, mySurfaceAnalysis.GetColor(z)))
                Next

                Dim myMesh As New Mesh(allPoints.ToArray, allColorTriangles.ToArray)
                myMesh.EntityData = New MVSBase(surfaceName, "", MVSType.DesignSurface, "", "", "")

                Return myMesh

            Else
                For Each myTriangle As AJEBGeom.triangle In myTriangles
                    allTriangles.Add(New IndexTriangle(myTriangle.V1, myTriangle.V2, myTriangle.V3))
                Next
                Dim myMesh As New Mesh(allPoints.ToArray, allTriangles.ToArray)
                myMesh.EntityData = New MVSBase(surfaceName, "", MVSType.DesignSurface, "", "", "")
                Return myMesh
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Loads a surface's points and triangles into the instance arrays and lists triangle numbers 1
    ''' to n in TriangleIndex. If the -9999 marker is still present, the XY shift and the
    ''' exaggeration base are set from the first vertex of triangle 1. It optionally builds a
    ''' katoSurface, adds boundary segments and a hole point when TrimBase is True, and loads the
    ''' code combinations for the style when asked. Triangle 1 must exist, because both the marker
    ''' handling and the hole point read it.
    ''' </summary>
    Public Sub SetupARDSurface(ByVal Name As String, ByVal ModelStyleName As String, ByVal TrimBase As Boolean, ByVal SetupCodeCombos As Boolean, isBaseSurface As Boolean)
        Dim i As Integer
        Dim V1(2) As Double
        Dim V2(2) As Double
        Dim V3(2) As Double
        Dim c1, c2, c3 As String


        Dim useSurfaceAnalysis As Boolean = False
        If ModelStyleName = "Surface Analysis" Then useSurfaceAnalysis = True
        Dim mySurfaceAnalysis As BELVETECSurfaceAnalysisItem
        If useSurfaceAnalysis = True Then
            mySurfaceAnalysis = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(Name)
            If mySurfaceAnalysis Is Nothing Then useSurfaceAnalysis = False
        End If

        Dim FinalSection As String

        Dim MyDT As New clsDelaunay
        surfno = ardLibraries.modPublics.zdat.mysurface.findSurface(Name)
        MyDT = ardLibraries.modPublics.zdat.mysurface.getSurfaceByNo(surfno)
        MyDT.returnPoints(xfTri, yfTri, zfTri, codesfTri)
        MyDT.returnTriangles(trianglesfTri, matchPosTri, False, False)
        TriangleIndex.Clear()
        TriangleIndex.Capacity = UBound(trianglesfTri, 2)
        For i = 1 To UBound(trianglesfTri, 2)
            Dim myInteger As Integer = i
            TriangleIndex.Add(myInteger)
        Next
        ' The shift must be set before any returnTriangle call, because every returned coordinate
        ' subtracts it.
        If BELVETECVisLocalMVSettings.XTransform = -9999 Then

            SetXYTransform()
        End If

        If BELVETECVisLocalMVSettings.ExaggerationBase = -9999 Then
            SetExaggerationBase()
        End If

        ' Each triangle gets three separate vertices and its three codes. CleanTriangles then
        ' writes compacted triangle and vertex arrays, which replace the working lists.
        If BELVETECVisLocalMVSettings.useKatoSurface = True Then
            Try
                myVertices.Clear()
                mytriangles.Clear()
                mytrianglesColor.Clear()
                Dim count As Integer = 0

                For i = 1 To UBound(trianglesfTri, 2)
                    Try


                        ReDim V1(2), V2(2), V3(2)

                        Call returnTriangle(i, V1, V2, V3, c1, c2, c3, FinalSection)
                        myVertices.Add(New Point3D(V1(0), V1(1), V1(2)))
                        myVertices.Add(New Point3D(V2(0), V2(1), V2(2)))
                        myVertices.Add(New Point3D(V3(0), V3(1), V3(2)))
                        If myCodes Is Nothing Then myCodes = New List(Of String)
                        myCodes.Add(c1)
                        myCodes.Add(c2)
                        myCodes.Add(c3)
                        mytriangles.Add(New IndexTriangle(count, count + 1, count + 2))
                        count += 3

                    Catch ex As Exception

                    End Try

                Next

                Dim myTrianglesTemp() As IndexTriangle
                Dim myVerticesTemp() As Point3D

                devDept.Geometry.Utility.CleanTriangles(mytriangles, myVertices, myTrianglesTemp, myVerticesTemp)
                mytriangles = myTrianglesTemp.ToList
                myVertices = myVerticesTemp.ToList
                ' Analysis colours are computed after cleaning, so the colour triangles use the
                ' compacted vertex indices.
                If useSurfaceAnalysis = True Then


                    For Each myTriangle As IndexTriangle In mytriangles
                        Dim z As Double = returnPreExaggeratedZ((myVertices(myTriangle.V1).Z + myVertices(myTriangle.V2).Z + myVertices(myTriangle.V3).Z) / 3)
                        mytrianglesColor.Add(New ColorSmoothTriangle(myTriangle.V1, myTriangle.V2, myTriangle.V3, mySurfaceAnalysis.GetColor(z)))

                    Next
                End If

                ' The katoSurface is created only for surfaces that are not the base surface. Its
                ' trim argument is True unless the point method is in use.
                If isBaseSurface = False Then

                    Dim tempTrim As Boolean = False
                    If BELVETECVisLocalMVSettings.usePointMethod = True Then
                        tempTrim = False
                    Else
                        tempTrim = True
                    End If
                    If useSurfaceAnalysis = True Then
                        Dim myKatoSurface As katoSurface = New katoSurface(Name, myVertices, mytrianglesColor, TrimBase, BELVETECVisLocalMVSettings.allBoundariesHide, tempTrim)
                    Else
                        Dim myKatoSurface As katoSurface = New katoSurface(Name, myVertices, mytriangles, TrimBase, BELVETECVisLocalMVSettings.allBoundariesHide, tempTrim)
                    End If


                End If
            Catch ex As Exception
                Call ardLibraries.modStandardRoutines.debugPrintException(ex)

            End Try
        End If


        ' Boundary segments come from MyDT only when kato surfaces are off and this is not the
        ' base surface. A hole point is added for every trimmed surface.
        If TrimBase = True Then
            If BELVETECVisLocalMVSettings.useKatoSurface = False And isBaseSurface = False Then
                MyDT.returnBoundaries(BoundarySegments, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, CDbl(BELVETECVisLocalMVSettings.Exaggeration), BELVETECVisLocalMVSettings.ExaggerationBase)
            End If


            HolePoints.Add(returnHoleCoord())
        End If



        ' The style becomes current and its code combinations are loaded, so returnTriangleStyle
        ' can resolve section names.
        If SetupCodeCombos = True Then
            AJEBclsModelStyle.CurrentStyle = ModelStyleName
            AJEBclsModelStyle.LoadAllCodes(AJEBclsModelStyle.CurrentStyle)
        End If




    End Sub

    ''' <summary>
    ''' Centroid of triangle 1 in shifted plan coordinates. Example: corners (0,0), (3,0) and (0,3)
    ''' give (1,1).
    ''' </summary>
    Private Function returnHoleCoord() As Point2D
        Dim i As Integer
        Dim V1(2) As Double
        Dim V2(2) As Double
        Dim V3(2) As Double
        Dim c1, c2, c3 As String
        Dim FinalSection As String


        Call returnTriangle(1, V1, V2, V3, c1, c2, c3, FinalSection)

        Dim centX As Double = (V1(0) + V2(0) + V3(0)) / 3
        Dim centY As Double = (V1(1) + V2(1) + V3(1)) / 3
        returnHoleCoord = New Point2D(centX, centY)


    End Function

    ''' <summary>
    ''' Plan centroid of the three given corners.
    ''' </summary>
    Private Function returnHoleCoord_C3DSurface(V1 As Point2D, V2 As Point2D, V3 As Point2D) As Point2D
        returnHoleCoord_C3DSurface = New Point2D((V1.X + V2.X + V3.X) / 3, (V1.Y + V2.Y + V3.Y) / 3)
    End Function

    ''' <summary>
    ''' Runs only when unique coding is off or forceApplyStrip is True. The loop looks only at the
    ''' last character and then exits. If that character is "-", the code becomes the empty text
    ''' after it. Otherwise one leading R or L is removed. Example: "RKB" becomes "KB", "LEB"
    ''' becomes "EB" and "EB" stays "EB". Empty text is left unchanged.
    ''' </summary>
    Private Sub stripcode(ByRef pCode As String, Optional forceApplyStrip As Boolean = False)

        Dim stripMode As Boolean
        If AJEBclsModelStyle.useUniqueCoding = False Then stripMode = True
        If forceApplyStrip = True Then stripMode = True
        If stripMode = True Then
            Dim currentLen As Integer = Len(pCode)
            For i = currentLen To 1 Step -1
                If Mid(pCode, i, 1) = "-" Then
                    pCode = Mid(pCode, i + 1)
                    If Mid(pCode, 1, 1) = "R" Then
                        pCode = Mid(pCode, 2)
                    ElseIf Mid(pCode, 1, 1) = "L" Then
                        pCode = Mid(pCode, 2)
                    End If
                    Exit For
                Else
                    If Mid(pCode, 1, 1) = "R" Then
                        pCode = Mid(pCode, 2)
                    ElseIf Mid(pCode, 1, 1) = "L" Then
                        pCode = Mid(pCode, 2)
                    End If
                    Exit For
                End If
            Next

        End If


    End Sub

    ''' <summary>
    ''' The world X/Y of the first vertex of triangle 1 becomes the shift origin. Every model
    ''' coordinate is world minus this value.
    ''' </summary>
    Private Sub SetXYTransform()
        BELVETECVisLocalMVSettings.XTransform = xfTri(trianglesfTri(1, 1))
        BELVETECVisLocalMVSettings.YTransform = yfTri(trianglesfTri(1, 1))
    End Sub

    ''' <summary>
    ''' The Z of the same vertex is the datum about which exaggeration scales elevations.
    ''' </summary>
    Private Sub SetExaggerationBase()
        Dim dec As Double = zfTri(trianglesfTri(1, 1))
        BELVETECVisLocalMVSettings.ExaggerationBase = dec
    End Sub


    ''' <summary>
    ''' Reverses returnExaggeratedZ. With exaggeration 0 or 1 the value passes through unchanged.
    ''' Example: exaggeration 2 and base 100 turn 10 back into 10 / 2 + 100 = 105.
    ''' </summary>
    Public Shared Function returnPreExaggeratedZ(ByVal ExaggeratedElevation As Double) As Double
        If BELVETECVisLocalMVSettings.Exaggeration = 1 Or BELVETECVisLocalMVSettings.Exaggeration = 0 Then
            returnPreExaggeratedZ = ExaggeratedElevation
        Else
            returnPreExaggeratedZ = ExaggeratedElevation / BELVETECVisLocalMVSettings.Exaggeration + BELVETECVisLocalMVSettings.ExaggerationBase
        End If

    End Function
    ''' <summary>
    ''' Scales the height above ExaggerationBase. Example: exaggeration 2 and base 100 turn 105 into
    ''' (105 - 100) × 2 = 10. With 0 or 1 the raw elevation is returned and no base is subtracted.
    ''' </summary>
    Public Shared Function returnExaggeratedZ(ByVal Elevation As Double) As Double
        If BELVETECVisLocalMVSettings.Exaggeration = 1 Or BELVETECVisLocalMVSettings.Exaggeration = 0 Then
            returnExaggeratedZ = Elevation
        Else
            returnExaggeratedZ = (Elevation - BELVETECVisLocalMVSettings.ExaggerationBase) * BELVETECVisLocalMVSettings.Exaggeration
        End If
    End Function
    ''' <summary>
    ''' Reads triangle TriangleNumber, a 1-based column of trianglesfTri. It returns the three
    ''' corners shifted and exaggerated, their codes cut at "*" by returnActualCode, and the section
    ''' name from the code combination. The arrays must already be loaded by SetupARDSurface or
    ''' returnTriangleCodes.
    ''' </summary>
    Public Sub returnTriangle(ByVal TriangleNumber As Integer, ByRef Point1() As Double, ByRef Point2() As Double, ByRef Point3() As Double, ByRef Code1 As String, ByRef Code2 As String, ByRef Code3 As String, ByRef SectionName As String)
        Point1(0) = xfTri(trianglesfTri(1, TriangleNumber)) - BELVETECVisLocalMVSettings.XTransform
        Point1(1) = yfTri(trianglesfTri(1, TriangleNumber)) - BELVETECVisLocalMVSettings.YTransform
        Point1(2) = returnExaggeratedZ(zfTri(trianglesfTri(1, TriangleNumber)))
        Code1 = codesfTri(trianglesfTri(1, TriangleNumber))
        Point2(0) = xfTri(trianglesfTri(2, TriangleNumber)) - BELVETECVisLocalMVSettings.XTransform
        Point2(1) = yfTri(trianglesfTri(2, TriangleNumber)) - BELVETECVisLocalMVSettings.YTransform
        Point2(2) = returnExaggeratedZ(zfTri(trianglesfTri(2, TriangleNumber)))
        Code2 = codesfTri(trianglesfTri(2, TriangleNumber))
        Point3(0) = xfTri(trianglesfTri(3, TriangleNumber)) - BELVETECVisLocalMVSettings.XTransform
        Point3(1) = yfTri(trianglesfTri(3, TriangleNumber)) - BELVETECVisLocalMVSettings.YTransform
        Point3(2) = returnExaggeratedZ(zfTri(trianglesfTri(3, TriangleNumber)))
        Code3 = codesfTri(trianglesfTri(3, TriangleNumber))

        returnActualCode(Code1)
        returnActualCode(Code2)
        returnActualCode(Code3)

        Call returnTriangleStyle(Code1, Code2, Code3, SectionName)

    End Sub

    ''' <summary>
    ''' Keeps only the text before the first "*" when unique coding is off or overrideSplit is True.
    ''' Example: "EB*2" becomes "EB". Nothing and empty codes are left unchanged.
    ''' </summary>
    Shared Sub returnActualCode(ByRef code As String, Optional overrideSplit As Boolean = False)
        Try
            If Not code Is Nothing Then
                If code <> "" Then
                    Dim usestyle As Boolean = False
                    If AJEBclsModelStyle.useUniqueCoding = False Then usestyle = True
                    If overrideSplit = True Then usestyle = True

                    If usestyle = True Then
                        Dim codes = code.Split("*"c)
                        code = codes(0)
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the raw point indices of a triangle's corners, without the shift or the codes.
    ''' </summary>
    Private Sub returnTriangleIndex(ByVal TriangleNumber As Integer, ByRef Point1 As Integer, ByRef Point2 As Integer, ByRef Point3 As Integer)

        Point1 = trianglesfTri(1, TriangleNumber)
        Point2 = trianglesfTri(2, TriangleNumber)
        Point3 = trianglesfTri(3, TriangleNumber)

    End Sub

    ''' <summary>
    ''' Reloads the arrays from surface surfno, finds the triangle containing world X/Y and maps it
    ''' to its display triangle number. Its three codes are returned stripped and, unless
    ''' dontSortCodes is set, in ascending order. An exception leaves the outputs as far as they had
    ''' been set.
    ''' </summary>
    Public Sub returnTriangleCodes(ByVal X As Double, ByVal Y As Double, ByRef Code1 As String, ByRef Code2 As String, ByRef Code3 As String)
        Dim j, i As Integer
        Dim UpperIndex As Integer
        Dim MyDT As clsDelaunay
        UpperIndex = TriangleIndex.Count - 1
        j = 0
        i = 0
        Dim SectionName, FinalSection As String
        Dim V1(2) As Double
        Dim V2(2) As Double
        Dim V3(2) As Double
        Dim myCodes As New List(Of String)
        Try
            MyDT = New clsDelaunay
            MyDT = ardLibraries.modPublics.zdat.mysurface.getSurfaceByNo(surfno)
            MyDT.returnPoints(xfTri, yfTri, zfTri, codesfTri)
            MyDT.returnTriangles(trianglesfTri, matchPosTri, , False)
            i = MyDT.findStartingTriangle(X, Y)
            i = MyDT.returnDisplayTriangleIndex(i)


            Call returnTriangle(i, V1, V2, V3, Code1, Code2, Code3, FinalSection)

            stripcode(Code1)
            stripcode(Code2)
            stripcode(Code3)

            myCodes.Add(Code1)
            myCodes.Add(Code2)
            myCodes.Add(Code3)
            If AJEBclsModelStyle.dontSortCodes = False Then myCodes.Sort()

            Code1 = myCodes(0)
            Code2 = myCodes(1)
            Code3 = myCodes(2)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Strips the three codes, sorts them unless dontSortCodes is set, and joins them with commas.
    ''' The result is looked up in CodeCombo to get an index into SectionNames. Example: "RKB", "EB"
    ''' and "LEB" become "KB", "EB" and "EB", giving the key "EB,EB,KB". A key that is not found
    ''' gives "Not Found".
    ''' </summary>
    Private Overloads Sub returnTriangleStyle(ByVal Code1 As String, ByVal Code2 As String, ByVal Code3 As String, ByRef SectionName As String)
        Dim a As Integer
        Dim j As Integer
        Dim KeyStr As String
        Dim FoundIndex As Boolean
        Dim Codes(3) As String
        Dim ComboCode As String
        Dim CodeFound As Boolean = False
        CodeFound = False

        stripcode(Code1)
        stripcode(Code2)
        stripcode(Code3)
        Dim myCodes As New List(Of String)

        myCodes.Clear()
        myCodes.Add(Code1)
        myCodes.Add(Code2)
        myCodes.Add(Code3)
        If AJEBclsModelStyle.dontSortCodes = False Then myCodes.Sort()
        ComboCode = myCodes(0) & "," & myCodes(1) & "," & myCodes(2)
        If AJEBclsModelStyle.CodeCombo.TryGetValue(ComboCode, a) Then
            CodeFound = True
        Else
            CodeFound = False
        End If
        If CodeFound = True Then
            SectionName = AJEBclsModelStyle.SectionNames(a)
        Else
            If CodeFound = False Then SectionName = "Not Found"
        End If

    End Sub

    ''' <summary>
    ''' Joins the first three cells of each grid row the same way AddModelCombo builds its keys and
    ''' compares them with CodeCombo. It scans every row even after a match.
    ''' </summary>
    Private Function CheckCodeComboExists(mydgv As DataGridView, CodeCombo As String) As Boolean
        Dim i As Integer
        Dim enC As String
        CheckCodeComboExists = False
        For Each dgvR As DataGridViewRow In mydgv.Rows
            enC = dgvR.Cells(0).Value & "," & dgvR.Cells(1).Value & "," & dgvR.Cells(2).Value
            If CodeCombo = enC Then CheckCodeComboExists = True
        Next dgvR
    End Function
    ''' <summary>
    ''' Loads the model surface without trimming and turns each distinct code combination into one
    ''' grid row. The row holds the three codes, a material combo defaulting to "NONE" and a texture
    ''' preview. Keys already in the grid are skipped when Append is True. Keys whose first code is
    ''' empty after sorting are skipped, which with sorting on means any code was empty. For the
    ''' Urban code type, rules on the standard urban codes choose the group, and a later matching
    ''' rule overwrites an earlier one.
    ''' </summary>
    Public Sub AddModelCombo(ByVal mydgv As DataGridView, ByVal ModelName As String, ByVal Append As Boolean)

        Dim i As Integer
        Dim V1(2) As Double
        Dim V2(2) As Double
        Dim V3(2) As Double
        Dim c1, c2, c3, sectionname As String
        Dim foundCode As Boolean = False
        Dim allCodesFound As New List(Of String)
        Dim allCodes As String
        Dim mySorter As New List(Of String)
        Dim AddCombo As Boolean = True

        Dim refreshArdMaterialsFilePath As String = AJEBclsModelStyle.DefaultsPath & "MaterialGroups.xml"

        Dim myDGVRows As New List(Of DataGridViewRow)


        ' This call fills trianglesfTri for the model, so the loop below reads that surface's
        ' triangles.
        Call SetupARDSurface(ModelName, "", False, False, False)

        For i = 1 To UBound(trianglesfTri, 2)


            mydgv.SuspendLayout()
            AddCombo = True
            Call returnTriangle(i, V1, V2, V3, c1, c2, c3, sectionname)
            stripcode(c1)
            stripcode(c2)
            stripcode(c3)

            mySorter.Clear()
            mySorter.Add(c1)
            mySorter.Add(c2)
            mySorter.Add(c3)
            If AJEBclsModelStyle.dontSortCodes = False Then
                mySorter.Sort()
            End If
            allCodes = mySorter(0) & "," & mySorter(1) & "," & mySorter(2)
            If Append = True Then
                If CheckCodeComboExists(mydgv, allCodes) = True Then AddCombo = False
            End If

            If mySorter(0) = "" Then AddCombo = False



            If AddCombo = True Then
                foundCode = False
                ' allCodesFound prevents repeated rows within this run, and CheckCodeComboExists
                ' does the same against rows already in the grid.
                If allCodesFound.Contains(allCodes) Then foundCode = True

                If foundCode = False Then
                    allCodesFound.Add(allCodes)
                    mydgv.Rows.Add("Blank")
                    Dim curRow As DataGridViewRow = mydgv.Rows(mydgv.Rows.Count - 1)
                    Dim cboCellurban As DataGridViewComboBoxCell = curRow.Cells(3)
                    AJEBclsModelStyle.PopulateMaterialGroupList_DGV(cboCellurban, False)
                    curRow.Cells(0).Value = mySorter(0)
                    curRow.Cells(1).Value = mySorter(1)
                    curRow.Cells(2).Value = mySorter(2)
                    curRow.Cells(3).Value = "NONE"



                    If AJEBclsModelStyle.dontSortCodes = True Then
                        mySorter.Sort()
                    End If
                    If CodeType = "Urban" Then


                        ' The urban rules work on codes stripped by force and cut at "*", whatever
                        ' the unique-coding setting. The rules that test positions below depend on
                        ' the sorted order of c1 to c3.
                        stripcode(c1, True)
                        stripcode(c2, True)
                        stripcode(c3, True)
                        mySorter.Clear()
                        mySorter.Add(c1)
                        mySorter.Add(c2)
                        mySorter.Add(c3)
                        If AJEBclsModelStyle.dontSortCodes = False Then
                            mySorter.Sort()
                        End If

                        c1 = mySorter(0)
                        c2 = mySorter(1)
                        c3 = mySorter(2)

                        returnActualCode(c1, True)
                        returnActualCode(c2, True)
                        returnActualCode(c3, True)


                        ' Each rule overwrites Cells(3), so the last matching rule decides the
                        ' group. Example: "DUM", "DUM" and the edge-of-bitumen code match the rule
                        ' further down and give "Pavement".
                        If c1 = "C.L." Or c2 = "C.L." Or c3 = "C.L." Then curRow.Cells(3).Value = "Pavement"
                        If c1 = urbanINV Or c2 = urbanINV Or c3 = urbanINV Then curRow.Cells(3).Value = "Kerb"
                        If c1 = urbanBAT Or c2 = urbanBAT Or c3 = urbanBAT Then curRow.Cells(3).Value = "Batter"
                        If c1 = "C.L." Or c2 = "C.L." Or c3 = "C.L." Then
                            If c1 = "DUM" Or c2 = "DUM" Or c3 = "DUM" Then
                                curRow.Cells(3).Value = "Pavement"
                            End If
                        End If

                        If c1 = urbanBK Or c2 = urbanBK Or c3 = urbanBK Then
                            If c1 = urbanTK Or c2 = urbanTK Or c3 = urbanTK Then
                                curRow.Cells(3).Value = "Kerb"
                            End If
                        End If
                        If c1 = urbanFPI Or c2 = urbanFPI Or c3 = urbanFPI Then
                            If c1 = urbanFPO Or c2 = urbanFPO Or c3 = urbanFPO Then
                                curRow.Cells(3).Value = "Footpath"
                            End If
                        End If

                        If c1 = "DUM" And c2 = "DUM" And c3 = urbanEB Then
                            curRow.Cells(3).Value = "Pavement"
                        End If
                        If c1 = "DUM" And c2 = "DUM" And c3 = "DUM" Then
                            curRow.Cells(3).Value = "Pavement"
                        End If
                        If c1 = "DUM" And c2 = urbanEB And c3 = urbanEB Then
                            curRow.Cells(3).Value = "Pavement"
                        End If
                        If c1 = urbanBK And c2 = urbanBK And c3 = urbanFPI Then
                            curRow.Cells(3).Value = "Verge"
                        End If
                        If c1 = urbanBK And c2 = urbanFPI And c3 = urbanFPI Then
                            curRow.Cells(3).Value = "Verge"
                        End If
                        If c1 = urbanEB And c2 = urbanEB And c3 = urbanEB Then
                            curRow.Cells(3).Value = "Pavement"
                        End If
                        If c1 = urbanFPI And c2 = urbanFPI And c3 = urbanFPI Then
                            curRow.Cells(3).Value = "Footpath"
                        End If

                        If c1 = urbanFPO And c2 = urbanFPO And c3 = urbanFPO Then
                            curRow.Cells(3).Value = "Footpath"
                        End If
                        If c1 = urbanBK And c2 = urbanBK And c3 = urbanBK Then
                            curRow.Cells(3).Value = "Kerb"
                        End If

                    End If


                    Try
                        ' The preview file name is the Material value under
                        ' /MaterialGroups/<group> in MaterialGroups.xml, added to TexturesPath. A
                        ' missing node or file leaves the cell empty.
                        curRow.Cells(4).Value = Drawing.Image.FromFile(AJEBclsModelStyle.TexturesPath & XMLHelper.Read_XML_Value(refreshArdMaterialsFilePath, "/MaterialGroups/" & curRow.Cells(3).Value, "Material"))

                    Catch ex As Exception

                    End Try


                End If
            End If

        Next i
        mydgv.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Sorts the triangles listed in TriangleIndex into material groups by section name, or into
    ''' singleMaterial when applySingleMaterial is set. Triangles with no group go to
    ''' NoneMateralGroup. Each triangle gets three new vertices. One non-selectable DesignSurface
    ''' mesh per non-empty group is appended to allMesh; it is materialled unless analysis colouring
    ''' is used. TriangleIndex and the arrays must come from the same SetupARDSurface call.
    ''' </summary>
    Public Sub CreateMesh_LANTERIXSurface(ByRef allMesh As devDept.Eyeshot.EntityList, applySingleMaterial As Boolean, singleMaterial As String, trimBase As Boolean, surfaceName As String, Optional useSurfaceAnalysis As Boolean = False)

        Dim mySurfaceAnalysis As BELVETECSurfaceAnalysisItem
        If useSurfaceAnalysis = True Then
            mySurfaceAnalysis = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(surfaceName)
            If mySurfaceAnalysis Is Nothing Then useSurfaceAnalysis = False
        End If

        Dim tempMesh As New devDept.Eyeshot.Entities.Mesh
        Dim i As Integer
        Dim V1(2) As Double
        Dim V2(2) As Double
        Dim V3(2) As Double
        Dim c1, c2, c3 As String
        Dim sectionname As String
        Dim UpperIndex As Integer
        UpperIndex = TriangleIndex.Count - 1

        ' The group vertex lists and counters are cleared first, so meshes from an earlier surface
        ' do not carry over.
        AJEBclsModelStyle.NoneMateralGroup.myTriangles.Clear()
        AJEBclsModelStyle.NoneMateralGroup.myTrianglesColor.Clear()
        AJEBclsModelStyle.NoneMateralGroup.myVertices.Clear()
        AJEBclsModelStyle.NoneMateralGroup.VertexIndex = 0

        AJEBclsModelStyle.NoneMateralGroup.myTriangles.Capacity = UpperIndex
        AJEBclsModelStyle.NoneMateralGroup.myVertices.Capacity = UpperIndex


        For Each myMateralGroup As BELVETECMaterialGroup In AJEBclsModelStyle.MaterialGroups


            myMateralGroup.myTriangles.Clear()
            myMateralGroup.myTrianglesColor.Clear()
            myMateralGroup.myVertices.Clear()
            myMateralGroup.VertexIndex = 0
            myMateralGroup.myTriangles.Capacity = UpperIndex
            myMateralGroup.myVertices.Capacity = UpperIndex
        Next

        For i = 0 To UpperIndex

            'Matches points to the point index list

            Try

                Call returnTriangle(TriangleIndex.Item(i), V1, V2, V3, c1, c2, c3, sectionname)

                Dim useStyle As Boolean = False
                If applySingleMaterial = True Then sectionname = singleMaterial
                Dim materialIndex As Integer
                ' MaterialGroupDic maps a section name to its position in MaterialGroups.
                ' VertexIndex is the running count of that group's vertices, so new triangle
                ' indices follow on from it.
                If AJEBclsModelStyle.MaterialGroupDic.TryGetValue(sectionname, materialIndex) = True Then
                    useStyle = True
                    Dim currentIndex As Integer = AJEBclsModelStyle.MaterialGroups(materialIndex).VertexIndex


                    AJEBclsModelStyle.MaterialGroups(materialIndex).myVertices.Add(New Point3D(V1(0), V1(1), V1(2)))
                    AJEBclsModelStyle.MaterialGroups(materialIndex).myVertices.Add(New Point3D(V2(0), V2(1), V2(2)))
                    AJEBclsModelStyle.MaterialGroups(materialIndex).myVertices.Add(New Point3D(V3(0), V3(1), V3(2)))
                    If useSurfaceAnalysis = True Then
                        Dim z As Double = returnPreExaggeratedZ((V1(2) + V2(2) + V3(2)) / 3)
                        AJEBclsModelStyle.MaterialGroups(materialIndex).myTrianglesColor.Add(New ColorSmoothTriangle(currentIndex, currentIndex + 1, currentIndex + 2, mySurfaceAnalysis.GetColor(z)))
                    Else
                        AJEBclsModelStyle.MaterialGroups(materialIndex).myTriangles.Add(New IndexTriangle(currentIndex, currentIndex + 1, currentIndex + 2))
                    End If
                    AJEBclsModelStyle.MaterialGroups(materialIndex).VertexIndex = currentIndex + 3

                    If CalculateAreas = True Then

                        Dim myTriangle As New List(Of ardLibraries.AJEBGeom.point)
                        myTriangle.Add(New ardLibraries.AJEBGeom.point(V1(0), V1(1)))
                        myTriangle.Add(New ardLibraries.AJEBGeom.point(V2(0), V2(1)))
                        myTriangle.Add(New ardLibraries.AJEBGeom.point(V3(0), V3(1)))

                        ' Plan and 3D areas are added to whatever totals the groups already hold.
                        ' The clearing loop above does not reset them.
                        AJEBclsModelStyle.MaterialGroups(materialIndex).Area += (BELVETECUtilities.returnPolygonArea(myTriangle))
                        AJEBclsModelStyle.MaterialGroups(materialIndex).Area3D += (BELVETECUtilities.returnTriangleArea(New Point3D(V1(0), V1(1), V1(2)), New Point3D(V2(0), V2(1), V2(2)), New Point3D(V3(0), V3(1), V3(2))))
                    End If

                End If



                ' Triangles whose section name has no material group go into NoneMateralGroup, so
                ' every triangle ends up in some mesh.
                If useStyle = False Then

                    Dim currentIndex As Integer = AJEBclsModelStyle.NoneMateralGroup.VertexIndex


                    AJEBclsModelStyle.NoneMateralGroup.myVertices.Add(New Point3D(V1(0), V1(1), V1(2)))
                    AJEBclsModelStyle.NoneMateralGroup.myVertices.Add(New Point3D(V2(0), V2(1), V2(2)))
                    AJEBclsModelStyle.NoneMateralGroup.myVertices.Add(New Point3D(V3(0), V3(1), V3(2)))

                    If useSurfaceAnalysis = True Then
                        Dim z As Double = returnPreExaggeratedZ((V1(2) + V2(2) + V3(2)) / 3)
                        AJEBclsModelStyle.NoneMateralGroup.myTrianglesColor.Add(New ColorSmoothTriangle(currentIndex, currentIndex + 1, currentIndex + 2, mySurfaceAnalysis.GetColor(z)))
                    Else
                        AJEBclsModelStyle.NoneMateralGroup.myTriangles.Add(New IndexTriangle(currentIndex, currentIndex + 1, currentIndex + 2))
                    End If

                    AJEBclsModelStyle.NoneMateralGroup.VertexIndex = currentIndex + 3

                    If CalculateAreas = True Then
                        Dim myTriangle As New List(Of ardLibraries.AJEBGeom.point)
                        myTriangle.Add(New ardLibraries.AJEBGeom.point(V1(0), V1(1)))
                        myTriangle.Add(New ardLibraries.AJEBGeom.point(V2(0), V2(1)))
                        myTriangle.Add(New ardLibraries.AJEBGeom.point(V3(0), V3(1)))

                        AJEBclsModelStyle.NoneMateralGroup.Area += (BELVETECUtilities.returnPolygonArea(myTriangle))
                        AJEBclsModelStyle.NoneMateralGroup.Area3D += (BELVETECUtilities.returnTriangleArea(New Point3D(V1(0), V1(1), V1(2)), New Point3D(V2(0), V2(1), V2(2)), New Point3D(V3(0), V3(1), V3(2))))
                    End If

                End If
            Catch ex As Exception

            End Try

        Next

        For Each myGroup As BELVETECMaterialGroup In AJEBclsModelStyle.MaterialGroups
            If myGroup.myVertices.Count > 0 Then
                If useSurfaceAnalysis = True Then
                    tempMesh = New Mesh(myGroup.myVertices.ToArray, myGroup.myTrianglesColor.ToArray)
                    tempMesh.EntityData = New MVSBase(surfaceName, "", MVSType.DesignSurface, "", "", "")


                    tempMesh.Selectable = False
                    allMesh.Add(tempMesh)
                Else
                    tempMesh = New Mesh(myGroup.myVertices.ToArray, myGroup.myTriangles.ToArray)
                    tempMesh.EntityData = New MVSBase(surfaceName, "", MVSType.DesignSurface, "", "", "")
                    ' Each group's mesh takes the material whose name is the group name.
                    ApplyMaterial(tempMesh, myGroup.Name, False)


                    tempMesh.Selectable = False
                    allMesh.Add(tempMesh)
                End If


            End If
        Next


        If AJEBclsModelStyle.NoneMateralGroup.myVertices.Count > 0 Then
            If useSurfaceAnalysis = True Then
                tempMesh = New Mesh(AJEBclsModelStyle.NoneMateralGroup.myVertices.ToArray, AJEBclsModelStyle.NoneMateralGroup.myTrianglesColor.ToArray)
                tempMesh.EntityData = New MVSBase(surfaceName, "", MVSType.DesignSurface, "", "", "")
                tempMesh.Selectable = False
                allMesh.Add(tempMesh)
            Else
                tempMesh = New Mesh(AJEBclsModelStyle.NoneMateralGroup.myVertices.ToArray, AJEBclsModelStyle.NoneMateralGroup.myTriangles.ToArray)
                tempMesh.EntityData = New MVSBase(surfaceName, "", MVSType.DesignSurface, "", "", "")
                ApplyMaterial(tempMesh, AJEBclsModelStyle.NoneMateralGroup.Name, False)
                tempMesh.Selectable = False
                allMesh.Add(tempMesh)
            End If


        End If


    End Sub

    ''' <summary>
    ''' Writes the seven urban codes under /Urban in StandardCodes.xml. Errors are swallowed, so a
    ''' failure part way leaves the later values unwritten.
    ''' </summary>
    Public Shared Sub SaveStandardUrbanCodes()
        Dim myFilePath As String = AJEBclsModelStyle.DefaultsPath & "StandardCodes.xml"

        Try
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Edgeofbitumen", urbanEB)
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Invertofkerb", urbanINV)
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Topofkerb", urbanTK)
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Backofkerb", urbanBK)
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Footpathinner", urbanFPI)
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Footpathouter", urbanFPO)
            Call XMLHelper.Write_XML_Value(myFilePath, "/Urban", "Batters", urbanBAT)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the seven urban codes from StandardCodes.xml. An exception leaves the codes not yet
    ''' read at their earlier values.
    ''' </summary>
    Public Shared Sub LoadStandardUrbanCodes()

        Dim myFilePath As String = AJEBclsModelStyle.DefaultsPath & "StandardCodes.xml"
        Try
            urbanEB = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Edgeofbitumen")
            urbanINV = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Invertofkerb")
            urbanTK = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Topofkerb")
            urbanBK = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Backofkerb")
            urbanFPI = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Footpathinner")
            urbanFPO = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Footpathouter")
            urbanBAT = XMLHelper.Read_XML_Value(myFilePath, "/Urban", "Batters")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Asks the user in the active AutoCAD document to pick a raster image. It copies the image's
    ''' file path, width, height, insertion position and rotation into aImage. Rotation is converted
    ''' from radians to degrees with the sign flipped, so π/2 becomes -90. A cancelled prompt
    ''' returns without changing aImage. The objects are read under a document lock inside a
    ''' transaction.
    ''' </summary>
    Public Shared Sub GetRasterImageProperties(ByRef aImage As CADImage)
        Try
            Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument()
            Dim db As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
            Dim myEditor As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim peOpt As New Autodesk.AutoCAD.EditorInput.PromptEntityOptions(vbLf & "Select an Image")
            peOpt.SetRejectMessage(vbLf & "Selected entity must be an image.")
            peOpt.AddAllowedClass(GetType(Autodesk.AutoCAD.DatabaseServices.RasterImage), False)
            Dim peRes As Autodesk.AutoCAD.EditorInput.PromptEntityResult = myEditor.GetEntity(peOpt)
            If peRes.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Return

            Dim raster As Autodesk.AutoCAD.DatabaseServices.ObjectId = peRes.ObjectId

            Try
                Using docLock As Autodesk.AutoCAD.ApplicationServices.DocumentLock = doc.LockDocument()
                    Using trans As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                        Dim rasterImg As Autodesk.AutoCAD.DatabaseServices.RasterImage = TryCast(trans.GetObject(raster, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.RasterImage)
                        Dim rasterDef As Autodesk.AutoCAD.DatabaseServices.RasterImageDef = TryCast(trans.GetObject(rasterImg.ImageDefId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.RasterImageDef)

                        aImage.Path = rasterDef.ActiveFileName
                        aImage.Width = rasterImg.Width
                        aImage.Height = rasterImg.Height
                        aImage.X = rasterImg.Position.X
                        aImage.Y = rasterImg.Position.Y
                        aImage.Rotation = rasterImg.Rotation * (180 / Math.PI) * -1

                        trans.Commit()
                    End Using
                End Using
            Catch ex As Exception

            End Try


        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' PointArray holds packed x, y, z triples, and ColorArray uses the same layout for R, G, B.
    ''' Each point's X/Y is mapped to a fraction of the image extent and then to a pixel, with rows
    ''' flipped because bitmap Y grows downward. Example: X = 1000 and Width = 200 give a span from
    ''' 800 to 1000, so x = 950 is 0.75 and falls on pixel column 300 of a 400-pixel bitmap. Points
    ''' outside the bitmap keep their existing colour.
    ''' </summary>
    Public Shared Sub SetPointCloudColours_ImageDrape(ByRef ColorArray() As Byte, PointArray() As Single, aImage As CADImage, SourceBitmap As Drawing.Bitmap, Optional addTransform As Boolean = False)
        Try
            Dim pointCount As Integer

            Dim ImgBoundsL As Double = aImage.X
            Dim ImgBoundsB As Double = aImage.X - aImage.Width

            Dim ImgBoundsT As Double = aImage.Y
            Dim ImgBoundsBo As Double = aImage.Y - aImage.Height
            Dim ColourCount As Integer = 0
            Dim pointArrayIndex As Integer = 0

            ' The bound is a Double that VB converts to Integer for the loop. Example: 4 points
            ' give UBound 11, and 11 / 3 - 1 ≈ 2.67 rounds to 3, so all four points are visited.
            For pointCount = 0 To (UBound(PointArray, 1) / 3) - 1

                Dim myX As Double = PointArray(pointArrayIndex)
                Dim myY As Double = PointArray(pointArrayIndex + 1)
                ' addTransform converts model coordinates back to world coordinates, so they can
                ' be compared with the image's world bounds.
                If addTransform = True Then
                    myX += BELVETECVisLocalMVSettings.XTransform
                    myY += BELVETECVisLocalMVSettings.YTransform
                End If
                Dim MyPercentX As Double = returnCoordPercent(ImgBoundsL, ImgBoundsB, myX)
                Dim MyPercentY As Double = returnCoordPercent(ImgBoundsT, ImgBoundsBo, myY)



                MyPercentX *= SourceBitmap.Width
                MyPercentY = (1 - MyPercentY) * SourceBitmap.Height

                ' CInt rounds the fractional pixel. These tests keep the rounded index within the
                ' bitmap before GetPixel is called.
                If MyPercentX <= SourceBitmap.Width - 1 And MyPercentY < SourceBitmap.Height - 1 = True Then
                    If MyPercentX >= 0 And MyPercentY >= 0 = True Then
                        Dim PointColour As Drawing.Color = SourceBitmap.GetPixel(CInt(MyPercentX), CInt(MyPercentY))
                        ColorArray(pointArrayIndex) = PointColour.R
                        ColorArray(pointArrayIndex + 1) = PointColour.G
                        ColorArray(pointArrayIndex + 2) = PointColour.B
                    End If

                End If

                pointArrayIndex += 3
            Next
        Catch ex As Exception
            ardLibraries.modStandardRoutines.debugPrintException(ex)
        End Try

    End Sub
    ''' <summary>
    ''' The image spans X to X + Width and Y to Y + Height in world coordinates, and these bounds
    ''' are shifted into model coordinates. Each corner of each triangle gets its fraction across
    ''' that span as (u, v), with v increasing upward. Example: X = 1000, Width = 200 and XTransform
    ''' = 900 give a span from 100 to 300, so x = 150 maps to u = 0.25. Coordinates are written
    ''' three per triangle at 3 × i, and a failing triangle is skipped.
    ''' </summary>
    Public Shared Sub SetTextureCoords_ImageDrape(Triangles() As IndexTriangle, Vertices() As Point3D, ByRef TextureCoords() As System.Drawing.PointF, aImage As CADImage)
        Try
            Dim i As Integer

            Dim x, y As Single
            Dim ImgBoundsL As Double = aImage.X + aImage.Width - BELVETECVisLocalMVSettings.XTransform
            Dim ImgBoundsB As Double = aImage.X - BELVETECVisLocalMVSettings.XTransform

            Dim ImgBoundsT As Double = aImage.Y + aImage.Height - BELVETECVisLocalMVSettings.YTransform
            Dim ImgBoundsBo As Double = aImage.Y - BELVETECVisLocalMVSettings.YTransform
            Dim ColourCount As Integer = 0
            For i = 0 To UBound(Triangles)
                Try


                    x = returnCoordPercent(ImgBoundsL, ImgBoundsB, Vertices(Triangles(i).V1).X)
                    y = returnCoordPercent(ImgBoundsT, ImgBoundsBo, Vertices(Triangles(i).V1).Y)

                    TextureCoords(ColourCount) = New System.Drawing.PointF(x, y)
                    x = returnCoordPercent(ImgBoundsL, ImgBoundsB, Vertices(Triangles(i).V2).X)
                    y = returnCoordPercent(ImgBoundsT, ImgBoundsBo, Vertices(Triangles(i).V2).Y)
                    TextureCoords(ColourCount + 1) = New System.Drawing.PointF(x, y)
                    x = returnCoordPercent(ImgBoundsL, ImgBoundsB, Vertices(Triangles(i).V3).X)
                    y = returnCoordPercent(ImgBoundsT, ImgBoundsBo, Vertices(Triangles(i).V3).Y)
                    TextureCoords(ColourCount + 2) = New System.Drawing.PointF(x, y)
                    ColourCount += 3
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' (Coord - Min) / (Max - Min) gives 0 at Min and 1 at Max, and values outside the span fall
    ''' below 0 or above 1. Equal bounds make a Double division by zero, which gives an infinite or
    ''' NaN value instead of an exception.
    ''' </summary>
    Private Shared Function returnCoordPercent(ByVal Max As Double, Min As Double, Coord As Double) As Double
        returnCoordPercent = ((Coord - Min) / (Max - Min))
    End Function
    ''' <summary>
    ''' Copies the common Visualisation folder into the project data folder. If a local copy exists,
    ''' the user is asked whether to overwrite it. The drape image is copied when imageDrape is set.
    ''' Material, style, texture, default and label-style paths are then pointed at the data folder,
    ''' RunLocally is set and the settings are saved. performyCopy is set True after the Try as
    ''' well, so the path switch runs even when copying threw.
    ''' </summary>
    Public Shared Sub SetupRunLocally()
        Dim ans As Integer
        Dim overWrite As Boolean = True
        Dim performyCopy As Boolean = False
        Try
            If System.IO.Directory.Exists(ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation") = True Then
                ans = MessageBox.Show("Do you want to overwrite local data?", "Overwrite Files", MessageBoxButtons.YesNoCancel)

                ' These are the DialogResult values Cancel = 2, Yes = 6 and No = 7. Cancel stops
                ' before anything is copied, and No copies without overwriting existing files.
                If ans = 2 Then
                    Exit Sub
                ElseIf ans = 7 Then
                    overWrite = False
                ElseIf ans = 6 Then
                    overWrite = True
                End If
            End If

            My.Computer.FileSystem.CopyDirectory(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation",
                                                 ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation", overWrite)
            Dim myImage As New CADImage
            If BELVETECVisLocalMVSettings.baseSurface.imageDrape = True Then
                Dim filename As String = System.IO.Path.GetFileName(BELVETECVisLocalMVSettings.baseSurface.imagePath)
                Dim newFilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\" & filename
                ' File.Copy without overwrite throws when the target already exists. That
                ' exception skips the rest of the Try, but the path switch below still runs.
                System.IO.File.Copy(BELVETECVisLocalMVSettings.baseSurface.imagePath, newFilePath)
            End If
            performyCopy = True
        Catch ex As Exception

        End Try
        performyCopy = True

        If performyCopy = True Then
            BELVETECVisLocalMVSettings.RunLocally = True

            AJEBclsModelStyle.MaterialGroupsPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\MaterialGroups.xml"
            AJEBclsModelStyle.StylesPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Styles\"
            AJEBclsModelStyle.TexturesPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation/Textures/"
            AJEBclsModelStyle.DefaultsPath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\"

            AJEBclsVisLabels.LabelStylePath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Label Styles\"

            BELVETECVisLocalMVSettings.write(RefreshFilePath)
            Dim v As String = MsgBox("All Model Viewer data for this project is stored in the -Data folder location.", MsgBoxStyle.Information, "Model Viewer")
        End If

    End Sub


End Class
