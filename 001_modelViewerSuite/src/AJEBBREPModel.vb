' Turns the subgrade cross-section layers reported by LANTERIXApi into lofted Eyeshot B-rep solids
' and puts them into a Design viewport. Compute must run first. It groups the section layers of
' each subgrade string by code pair, layer number, kerb flag and material, and turns each section
' into a closed outline with processCurve. It then lofts runs of consecutive outlines into
' BREPList and records each solid's layer name in brepLayers. For a model-builder model it also
' loads the design strings into a KdTree and excludes sections whose code points are not found
' there. Display reads BREPList and brepLayers, and WriteBRepLayers reads brepLayers.
Imports System.Drawing.Text
Imports System.IO
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports LANTERIXCommon.Classes
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry
Imports LANTERIXApi
Imports modelViewerSuite.BELVETECSolidsModelViewer
Imports NetTopologySuite.IO
Imports Accord.IO
Imports NetTopologySuite.Index.KdTree
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Algorithm.Locate
''' <summary>
''' Of the fields declared here, only the model name, the two flags and the GUID lack NonSerialized,
''' so a deserialized copy keeps just those and needs Compute again before it has any solids.
''' </summary>
<Serializable()>
Public Class AJEBBREPModel

    ''' <summary>
    ''' Filled by Compute with one solid per successful loft; Display adds these, or meshes made
    ''' from them, to the viewport.
    ''' </summary>
    <NonSerialized>
    Public BREPList As New List(Of Entities.Brep)


    Private _modelName As String
    Private _isModelBuilderModel As Boolean = False
    Private _isAutomaticModel As Boolean = True
    Private _GUID As String

    ''' <summary>
    ''' Names taken from DesignStrings; for a model-builder model a subgrade string missing from
    ''' this list produces no solids.
    ''' </summary>
    <NonSerialized>
    Dim IncludedLANTERIXStrings As List(Of String)
    ''' <summary>
    ''' Spatial index of design-string points built in Compute; IsRegionRemovedFromModel queries it
    ''' to decide whether a section's code points still exist in the model.
    ''' </summary>
    <NonSerialized>
    Public PointsModel As KdTree(Of NetTopologySuite.Geometries.Point)
    <NonSerialized>
    Dim DesignStrings As List(Of featureLine)
    ''' <summary>
    ''' Replaced for each subgrade in Compute, so afterwards it holds the pairs of the last subgrade
    ''' that reached the layer-grouping step.
    ''' </summary>
    <NonSerialized>
    Private _sectionLayerPairs As New List(Of BELVETECSectionLayerPair)
    <NonSerialized>
    Private _subgradesolids As List(Of clsSubgrade4)

    ''' <summary>
    ''' Any name other than TOTALMODEL, compared case-insensitively, is treated as a model-builder
    ''' model whose automatic flag comes from LANTERIXApi; TOTALMODEL is always automatic and keeps
    ''' the builder flag False. A new GUID is generated on every construction.
    ''' </summary>
    Public Sub New(modelName As String)
        _modelName = modelName
        If modelName.ToUpper <> "TOTALMODEL" Then
            IsModelBuilderModel = True
            IsAutomaticModel = LANTERIXApi.Model.isModelAuto(modelName)
        Else
            IsAutomaticModel = True
        End If

        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Property SubgradeSolids As List(Of clsSubgrade4)
        Get
            Return _subgradesolids
        End Get
        Set(value As List(Of clsSubgrade4))
            _subgradesolids = value
        End Set
    End Property

    Public Property SectionLayerPairs As List(Of BELVETECSectionLayerPair)
        Get
            Return _sectionLayerPairs
        End Get
        Set(value As List(Of BELVETECSectionLayerPair))
            _sectionLayerPairs = value
        End Set
    End Property

    Public Property ModelName As String
        Get
            Return _modelName
        End Get
        Set(value As String)
            _modelName = value
        End Set
    End Property

    Public Property IsModelBuilderModel As Boolean
        Get
            Return _isModelBuilderModel
        End Get
        Set(value As Boolean)
            _isModelBuilderModel = value
        End Set
    End Property

    Public Property IsAutomaticModel As Boolean
        Get
            Return _isAutomaticModel
        End Get
        Set(value As Boolean)
            _isAutomaticModel = value
        End Set
    End Property

    Public Property GUID As String
        Get
            Return _GUID
        End Get
        Set(value As String)
            _GUID = value
        End Set
    End Property
    ''' <summary>
    ''' Builds BREPList from the subgrade data. degrees and accuracy feed only the first loft
    ''' attempt, because the fallbacks use fixed values. When meshRefinement is True, mesh
    ''' refinement is switched on in LANTERIXApi for the run and switched off again at the end.
    ''' </summary>
    Public Sub Compute(Optional meshRefinement As Boolean = False, Optional degrees As Double = 2, Optional accuracy As Double = 0.001)

        ' The design strings, the point index and the included-string list serve only the
        ' model-builder checks below, so other models leave them unset.
        If IsModelBuilderModel Then
            DesignStrings = LANTERIXApi.Model.returnModelStringsAsFeatureLines(ModelName, meshRefinement)
            PointsModel = BELVETECSubUtils.GetPointsModel(DesignStrings)
            IncludedLANTERIXStrings = BELVETECSubUtils.GetIncludedLANTERIXStrings(DesignStrings, IsModelBuilderModel)
        End If

        If meshRefinement = True Then LANTERIXApi.Model.toggleMeshRefinement(True)
        ' IsAutomaticModel selects which subgrade data the API returns.
        SubgradeSolids = LANTERIXApi.Model.returnSubgradeData(IsAutomaticModel)
        For Each curSubgrade As clsSubgrade4 In SubgradeSolids

            Dim data As New List(Of IAJEBDesignData)

            ' Strings whose type code is 3 produce no solids.
            If LANTERIXApi.Strings.returnStringType(curSubgrade.stringName) <> 3 Then

                data = LANTERIXApi.Strings.returnTemplateData(curSubgrade.stringName)
                If data.Count > 0 Then

                    ' Only the first template decides. A name of None or an empty name is skipped
                    ' in the same way as a string with no template data at all.
                    Dim stringTemplate As BELVETECStringTemplate = data.Item(0)
                    Select Case stringTemplate.templateName

                        Case "None", "", String.Empty
                            Continue For

                    End Select
                Else
                    Continue For
                End If

                Dim builderAllowed As Boolean = True

                If IsModelBuilderModel Then
                    If IncludedLANTERIXStrings.Contains(curSubgrade.stringName) = False Then builderAllowed = False
                End If



                If builderAllowed Then
                    ' Starts from the string's own chainage list and gains each section chainage
                    ' rounded to 3 decimals; once sorted, getNextChainage walks it to detect gaps
                    ' between sections.
                    Dim chainageValues As List(Of Double) = LANTERIXApi.Strings.returnChainageList(curSubgrade.stringName)
                    ' Holds the unrounded chainages in the order the pairs arrive, so Last is the
                    ' last new chainage met; the loop after the sort uses it to find the closing
                    ' sections.
                    Dim nodeChainages As New List(Of Double)
                    SectionLayerPairs = curSubgrade.getSubgradeSectionData()

                    ' Keyed by getID, so each entry collects the same layer of the same code pair
                    ' at every chainage, forming one longitudinal strip to loft.
                    Dim layerData As New Dictionary(Of String, sectionLayerData)

                    ' Caches code1|code2|chainage keys already found removed, so later layers of
                    ' that region at that chainage skip the KdTree queries. Regions found present
                    ' are not cached and are checked again.
                    Dim excludedRegions As New List(Of String)



                    For Each element As BELVETECSectionLayerPair In SectionLayerPairs
                        Dim thisID As String = getID(element.thisLayerData)
                        'if not exists then create
                        Dim sld As sectionLayerData
                        Dim desAllowed As Boolean = True
                        If IsModelBuilderModel Then
                            If excludedRegions.Contains(element.thisLayerData.parent.code1 & "|" & element.thisLayerData.parent.code2 & "|" & element.thisChainageValue) Then
                                desAllowed = False
                            Else
                                ' Both code points are rebuilt from the string's alignment at this
                                ' chainage; if either comes back Nothing, the section is kept.
                                Dim point1 As ardLibraries.BELVETECGeom.point = GetDesignPoint(element.thisLayerData.parent.code1, curSubgrade.stringName, element.thisChainageValue)
                                Dim point2 As ardLibraries.BELVETECGeom.point = GetDesignPoint(element.thisLayerData.parent.code2, curSubgrade.stringName, element.thisChainageValue)

                                If point1 IsNot Nothing And point2 IsNot Nothing Then

                                    If IsRegionRemovedFromModel(point1, point2, PointsModel) Then
                                        desAllowed = False
                                        excludedRegions.Add(element.thisLayerData.parent.code1 & "|" & element.thisLayerData.parent.code2 & "|" & element.thisChainageValue)
                                    End If

                                End If
                            End If
                        End If

                        If chainageValues.Contains(FormatNumber(element.thisChainageValue, 3)) = False Then chainageValues.Add(FormatNumber(element.thisChainageValue, 3))
                        If nodeChainages.Contains(element.thisChainageValue) = False Then nodeChainages.Add(element.thisChainageValue)
                        ' The flag stays on the section itself, so the lofting loop below ends a
                        ' run at it.
                        If desAllowed = False Then element.thisLayerData.modelBuilderExcluded = True

                        ' Each section receives its own chainage before it is appended, so every
                        ' strip lists its sections in pair order with their chainages attached.
                        If layerData.TryGetValue(thisID, sld) Then
                            element.thisLayerData.chainage = element.thisChainageValue
                            sld.data.Add(element.thisLayerData)
                        Else
                            sld = New sectionLayerData
                            element.thisLayerData.chainage = element.thisChainageValue
                            sld.data.Add(element.thisLayerData)
                            layerData.Add(thisID, sld)
                        End If


                    Next

                    ' Sorting descending and then reversing leaves the list ascending, for example
                    ' 30, 10, 20 becomes 30, 20, 10 and then 10, 20, 30; getNextChainage relies on
                    ' this order.
                    chainageValues.Sort(Function(valueA, valueB) valueB.CompareTo(valueA))
                    chainageValues.Reverse()

                    'get first layer data ID + data
                    For Each x As KeyValuePair(Of String, sectionLayerData) In layerData
                        Dim chainageData As Boolean = False

                        ' The For bound is evaluated once, so sections appended inside this loop
                        ' are not revisited.
                        For i = 0 To x.Value.data.Count - 1
                            If x.Value.data(i).chainage = nodeChainages.Last Then
                                For Each sectionElement As BELVETECSectionLayerPair In SectionLayerPairs
                                    Dim cId As String = getID(sectionElement.thisLayerData)
                                    Dim nid As String = getID(sectionElement.nextLayerData)

                                    If cId = x.Key And sectionElement.thisChainageValue = x.Value.data(i).chainage Then
                                        sectionElement.nextLayerData.chainage = sectionElement.nextChainageValue
                                        x.Value.data.Add(sectionElement.nextLayerData)
                                    End If
                                Next
                            End If
                        Next
                    Next


                    ' Walks each strip in order, collecting outlines into curves and lofting them
                    ' whenever a run ends. For sections at 0, 10, 20, 30 and 40 with no gaps,
                    ' index 0 adds its outline and indexes 1 to 3 add theirs through the Else
                    ' branch below. Index 4, the last, adds its outline and triggers a loft of
                    ' five curves.
                    For Each t As KeyValuePair(Of String, sectionLayerData) In layerData
                        Dim curves As New List(Of ICurve)
                        Dim startIndex As New Integer
                        Dim previousChainage As Double = 0

                        ' Strips with one or two sections never produce a solid.
                        If t.Value.data.Count > 2 Then


                            For i = 0 To t.Value.data.Count - 1

                                Dim addToList As Boolean = False

                                If i = 0 Then
                                    'first line - do not use layer idx = 1 to prevent a sharp change in direction

                                    Dim previousCurve As ICurve = processCurve(t.Value.data(i))


                                    If previousCurve IsNot Nothing Then curves.Add(previousCurve)
                                    addToList = False

                                Else

                                    If i = t.Value.data.Count - 1 Then
                                        'last line - do not use layer idx = last -1 too prevent a sharp change in direction - will result in double up
                                        Dim previousCurve As ICurve = processCurve(t.Value.data(i))

                                        If previousCurve IsNot Nothing Then curves.Add(previousCurve)
                                        addToList = True

                                    Else
                                        ' The second-to-last section is never a break point; it
                                        ' falls through to the plain add below so the last section
                                        ' can close the run.
                                        If i = t.Value.data.Count - 2 Then
                                            addToList = False
                                        Else

                                            Dim nextLayer As clsSubgrade1 = t.Value.data(i + 1)
                                            ' A run ends here when the next section is not at the
                                            ' next chainage in the sorted list, or when either
                                            ' section is excluded. With chainages 0, 10, 20, 30,
                                            ' 40 and a strip at 0, 10, 30, 40, the section at 10
                                            ' expects 20 but sees 30. It ends the run holding only
                                            ' two curves, which is too few to loft.
                                            If FormatNumber(nextLayer.chainage, 3) <> getNextChainage(chainageValues, FormatNumber(t.Value.data(i).chainage, 3)) Or nextLayer.modelBuilderExcluded Or t.Value.data(i).modelBuilderExcluded Then
                                                'end of string or start of string - generate a loft or last line of lasture
                                                Dim previousCurve As ICurve = processCurve(t.Value.data(i))
                                                If previousCurve IsNot Nothing Then curves.Add(previousCurve)
                                                addToList = True


                                            End If


                                        End If
                                    End If

                                    If addToList Then
                                        startIndex = startIndex + 1

                                        ' Four or more curves are needed; shorter runs are dropped
                                        ' when curves is cleared below.
                                        If curves.Count > 3 Then
                                            Dim brep As Brep = Nothing
                                            Try

                                                ' Each fallback attempt changes the loft settings.
                                                ' If all three attempts fail, brep stays Nothing and
                                                ' this run yields no solid.
                                                brep = Brep.Loft(CType(curves.ToArray, IList(Of ICurve)), degrees, True, True, False, accuracy)

                                            Catch ex As Exception
                                                Try


                                                    brep = Brep.Loft(CType(curves.ToArray, IList(Of ICurve)), 2, True, True, False, 0.005)

                                                Catch ex1 As Exception
                                                    Try
                                                        brep = Brep.Loft(CType(curves.ToArray, IList(Of ICurve)), 2, False, True, False, 0.001)
                                                    Catch ex2 As Exception

                                                    End Try
                                                End Try
                                            End Try
                                            If brep IsNot Nothing Then
                                                Dim matName As String = t.Value.data(i).material
                                                ' Spaces are stripped before the material lookup,
                                                ' and Display does the same.
                                                matName = matName.Replace(" ", "")
                                                Dim matGroup As BELVETECMaterialGroup = AJEBclsModelStyle.returnMaterialGroup(matName)
                                                brep.ColorMethod = colorMethodType.byEntity


                                                ' Solids whose material group is not found are
                                                ' coloured brown and get no EntityData.
                                                If matGroup Is Nothing Then

                                                    brep.Color = Color.Brown
                                                Else
                                                    brep.EntityData = New MVSBase("", "", MVSType.ModelBrep, "", "", "")

                                                    brep.Color = Color.FromArgb(matGroup.R, matGroup.G, matGroup.B)
                                                End If
                                                ' The fields are string name, code1, code2, layer
                                                ' number and material, joined by |; Display reads
                                                ' the material back as field 4.
                                                Dim layerName As String = curSubgrade.stringName & "|" & t.Value.data(i).parent.code1 & "|" & t.Value.data(i).parent.code2 & "|" & t.Value.data(i).layerNo & "|" & t.Value.data(i).material
                                                brep.LayerName = layerName


                                                brep.Selectable = False
                                                If brepLayers.Contains(layerName) = False Then brepLayers.Add(layerName)
                                                BREPList.Add(brep)
                                            End If
                                        End If
                                        ' Cleared at every run end, whether or not a solid was
                                        ' made, so the next run starts from the following section.
                                        curves.Clear()
                                    Else
                                        Dim tcurve As ICurve = processCurve(t.Value.data(i))
                                        If tcurve IsNot Nothing Then
                                            Dim addCurve As Boolean = True
                                            ' A Double cannot be Nothing, so this compares with 0,
                                            ' and the duplicate test is skipped while
                                            ' previousChainage is still 0. After that, a section
                                            ' at the same chainage as the one before it adds no
                                            ' outline, which keeps two identical curves out of a
                                            ' loft.
                                            If previousChainage <> Nothing Then
                                                If t.Value.data(i).chainage - previousChainage = 0 Then addCurve = False
                                            End If
                                            If addCurve Then curves.Add(tcurve)


                                        End If

                                        previousChainage = t.Value.data(i).chainage
                                    End If

                                End If

                            Next


                        End If
                    Next
                End If


            End If
        Next

        ' Pairs with the switch-on made before the subgrade loop.
        If meshRefinement Then LANTERIXApi.Model.toggleMeshRefinement(False)
    End Sub

    ''' <summary>
    ''' Writes each brepLayers entry on its own line to VisBRepLayers.dat in the data folder;
    ''' StreamWriter(path) replaces any existing file.
    ''' </summary>
    Public Sub WriteBRepLayers()
        Dim t As String = modPublics.zdat.filePaths.datafolder & "VisBRepLayers.dat"
        Dim tw As New StreamWriter(t)

        For Each line As String In brepLayers
            tw.WriteLine(line)
        Next

        tw.Close()
    End Sub
    ''' <summary>
    ''' Registers each brep layer name in the viewport, then adds either BREPList or, with
    ''' createMesh, one mesh per solid, and returns what it added. Compute must have run first, or
    ''' there is nothing to show.
    ''' </summary>
    Public Function Display(ByRef myVP As devDept.Eyeshot.Control.Design, Optional ByVal createMesh As Boolean = False) As IEnumerable(Of Entity)
        Dim returnMeshList As New List(Of Mesh)


        For Each brepLayer As String In brepLayers
            Dim layer As Layer = Nothing
            If myVP.Layers.TryGetValue(brepLayer, layer) = False Then
                myVP.Layers.Add(brepLayer)

            End If
        Next


        If createMesh Then
            For Each brep In BREPList
                Try

                    ' Any failure in this block skips only this solid, so the returned list can be
                    ' shorter than BREPList.
                    brep.Regen(New RegenParams(0.1))
                    Dim txt() As String
                    txt = brep.LayerName.Split("|")
                    ' Index 4 is the material field of the layer name built in Compute; this holds
                    ' as long as the string name and codes contain no |.
                    Dim mat As String = txt(4)
                    mat = mat.Replace(" ", "")

                    Dim matGroup As BELVETECMaterialGroup = AJEBclsModelStyle.returnMaterialGroup(mat)
                    Dim mesh As Mesh = brep.ConvertToMesh(0, 0, Mesh.natureType.RichSmooth, True)
                    mesh.ColorMethod = colorMethodType.byEntity


                    If matGroup IsNot Nothing Then
                        ' Unlike the solids, meshes whose material group is found get the material
                        ' applied rather than a flat RGB colour.
                        BELVETECVisualisation.ApplyMaterial(mesh, mat)

                    Else

                        mesh.Color = Color.Brown
                    End If
                    mesh.LayerName = brep.LayerName
                    mesh.Selectable = False
                    mesh.EntityData = New MVSBase("", "", MVSType.ModelBrep, "", "", "")


                    returnMeshList.Add(mesh)
                Catch ex As Exception

                End Try
            Next

            ' Meshes go into the visualisation form's shared allMesh list as well as into the
            ' viewport.
            BELVETECVisualisation.visform.allMesh.AddRange(returnMeshList)
            myVP.Entities.AddRange(returnMeshList)
        Else
            myVP.Entities.AddRange(BREPList)
        End If


        myVP.Entities.Regen()
        myVP.Refresh()
        myVP.Update()

        AJEBBRepManager.SetupAndWriteBRepLayers()
        If createMesh Then
            Return returnMeshList
        Else
            Return BREPList
        End If
    End Function
    ''' <summary>
    ''' Returns the first value strictly greater than value, so chainages must be ascending; for 0,
    ''' 10, 20 and value 10 it returns 20. When no value is greater it returns -9999, which the
    ''' comparison in Compute then treats as a gap.
    ''' </summary>
    Private Function getNextChainage(chainages As List(Of Double), value As Double) As Double

        For i As Integer = 0 To chainages.Count - 1

            Dim chainage As Double = chainages(i)

            If chainage > value Then
                Return chainage
            End If

        Next

        Return -9999

    End Function

    ''' <summary>
    ''' Sections that share code pair, layer number, kerb flag and material get the same key at
    ''' every chainage, which is how Compute groups them into strips.
    ''' </summary>
    Private Function getID(ByVal curSection As clsSubgrade1) As String
        'create unique id
        Dim id As String = ""
        id = curSection.parent.code1 & "|" & curSection.parent.code2 & "|"
        id = id & curSection.layerNo & "|" & curSection.isKerb & "|" & curSection.material
        Return id
    End Function

    'process each curve like kerb curves and add to list for lofting

    Private Function processCurve(ByVal curSection As clsSubgrade1) As ICurve


        Dim bottomPoints As New List(Of Point3D)
        Dim topPoints As New List(Of Point3D)
        Dim allPoints As New List(Of Point3D)

        For i = 0 To curSection.rawBottom.points.Count - 1      'add depth line for start

            Dim x As Double
            Dim y As Double
            ' The point's x value goes through the section's computeXY, which fills the x and y
            ' used as plan coordinates.
            curSection.section.computeXY(curSection.rawBottom.points(i).x, x, y)

            ' The first point processed while XTransform is still -9999 becomes the shared origin,
            ' and every point is then stored relative to it.
            If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                BELVETECVisLocalMVSettings.XTransform = x
                BELVETECVisLocalMVSettings.YTransform = y
            End If

            ' The height is the point's y value passed through returnExaggeratedZ.
            bottomPoints.Add(New Point3D(x - BELVETECVisLocalMVSettings.XTransform, y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curSection.rawBottom.points(i).y)))
        Next

        For i = 0 To curSection.rawTop.points.Count - 1     ' add surface line for start

            Dim x As Double
            Dim y As Double



            curSection.section.computeXY(curSection.rawTop.points(i).x, x, y)

            topPoints.Add(New Point3D(x - BELVETECVisLocalMVSettings.XTransform, y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curSection.rawTop.points(i).y)))

        Next

        topPoints.Reverse()
        allPoints.AddRange(bottomPoints)
        allPoints.AddRange(topPoints)
        allPoints.Add(bottomPoints.First)
        If allPoints.Count = 0 Then Return Nothing
        Dim lpath As LinearPath = New LinearPath(allPoints)



        Return lpath

    End Function


    ''' <summary>
    ''' Builds the same outline as processCurve, but as separate Line segments in raw plan
    ''' coordinates, with no origin shift or exaggerated height. The order is bottom segments, a
    ''' line from the bottom end to the top end, the top segments reversed, and a line from the top
    ''' start back to the bottom start.
    ''' </summary>
    Private Function getLines(curSection As clsSubgrade1) As List(Of Line)


        Dim returnLines As New List(Of Line)
        Dim bottomLines As New List(Of Line)
        Dim topLines As New List(Of Line)
        Dim DEPTHSTARTLINE As Line
        Dim DEPTHENDLINE As Line
        Dim SURFACESTARTLINE As Line
        Dim SURFACEENDLINE As Line
        Dim lastAddedXAndY As String


        For i = 0 To curSection.rawBottom.points.Count - 2      'add depth line for start
            Dim x1 As Double
            Dim y1 As Double
            Dim x2 As Double
            Dim y2 As Double

            curSection.section.computeXY(curSection.rawBottom.points(i).x, x1, y1)
            curSection.section.computeXY(curSection.rawBottom.points(i + 1).x, x2, y2)

            Dim line As New Line(x1, y1, curSection.rawBottom.points(i).y, x2, y2, curSection.rawBottom.points(i + 1).y)
            returnLines.Add(line)
            If i = 0 Then
                DEPTHSTARTLINE = line
            End If

        Next


        DEPTHENDLINE = returnLines.Last

        For i = 0 To curSection.rawTop.points.Count - 2     ' add surface line for start

            Dim x1 As Double
            Dim y1 As Double
            Dim x2 As Double
            Dim y2 As Double


            curSection.section.computeXY(curSection.rawTop.points(i).x, x1, y1)
            curSection.section.computeXY(curSection.rawTop.points(i + 1).x, x2, y2)

            ' A top segment is skipped if its start XY text matches the last added segment or if
            ' it has zero length.
            If String.Concat(x1.ToString, y1.ToString) <> lastAddedXAndY Then

                Dim line As New Line(x1, y1, curSection.rawTop.points(i).y, x2, y2, curSection.rawTop.points(i + 1).y)

                If line.Length > 0 Then

                    topLines.Add(line)

                    lastAddedXAndY = String.Concat(x1.ToString, y1.ToString)
                    If i = 0 Then
                        SURFACESTARTLINE = line
                    End If
                End If
            End If
        Next

        SURFACEENDLINE = topLines.Last

        Dim maj1 As Line
        Dim maj2 As Line


        maj1 = New Line(SURFACESTARTLINE.StartPoint.X, SURFACESTARTLINE.StartPoint.Y, SURFACESTARTLINE.StartPoint.Z, DEPTHSTARTLINE.StartPoint.X, DEPTHSTARTLINE.StartPoint.Y, DEPTHSTARTLINE.StartPoint.Z)
        maj2 = New Line(DEPTHENDLINE.EndPoint.X, DEPTHENDLINE.EndPoint.Y, DEPTHENDLINE.EndPoint.Z, SURFACEENDLINE.EndPoint.X, SURFACEENDLINE.EndPoint.Y, SURFACEENDLINE.EndPoint.Z)


        ' Reverse changes only the order of the segments, not their direction.
        topLines.Reverse()
        returnLines.AddRange(bottomLines)
        returnLines.Add(maj2)
        returnLines.AddRange(topLines)
        returnLines.Add(maj1)

        Return returnLines
    End Function

    ''' <summary>
    ''' A region counts as present only when the two code-point searches together find exactly 2
    ''' matches; totals of 0, 1 or 3 and more, or any exception, report it as removed. A match is a
    ''' point within tolerance with the same code, or with C.L. when the searched code is LDUM or
    ''' RDUM. One match at each end gives 2, so the region is kept; a code missing from the design
    ''' strings gives 1, so it is removed.
    ''' </summary>
    Private Function IsRegionRemovedFromModel(code1 As ardLibraries.BELVETECGeom.point, code2 As ardLibraries.BELVETECGeom.point, PointsModel As KdTree(Of NetTopologySuite.Geometries.Point), Optional tolerance As Double = 0.001) As Boolean
        Try
            Dim amount As New Integer
            If code1 IsNot Nothing Then
                Dim searchpoint As ardLibraries.BELVETECGeom.point = code1
                Dim pointList As List(Of ardLibraries.BELVETECGeom.point) = getPointsFromKDTree(searchpoint, tolerance, PointsModel)
                For Each npoint As ardLibraries.BELVETECGeom.point In pointList
                    If npoint.code = searchpoint.code Then
                        amount += 1
                    Else
                        If searchpoint.code = "LDUM" Or searchpoint.code = "RDUM" Then
                            If npoint.code = "C.L." Then
                                amount += 1
                            End If

                        End If

                    End If
                Next

            End If


            If code2 IsNot Nothing Then


                Dim pointList As List(Of ardLibraries.BELVETECGeom.point) = getPointsFromKDTree(code2, tolerance, PointsModel)

                For Each npoint As ardLibraries.BELVETECGeom.point In pointList
                    If npoint.code = code2.code Then
                        amount += 1
                    Else
                        If code2.code = "LDUM" Or code2.code = "RDUM" Then
                            If npoint.code = "C.L." Then
                                amount += 1
                            End If

                        End If

                    End If
                Next

            End If


            If amount = 2 Then Return False

            Return True
        Catch ex As Exception
            Return True
        End Try

    End Function


    ''' <summary>
    ''' Queries a square box of half-width tolerance around the point, so a diagonal hit can lie up
    ''' to tolerance times the square root of 2 away. Each hit is rebuilt from the node's X and Y,
    ''' the stored Z, and UserData as the fourth argument.
    ''' </summary>
    Private Function getPointsFromKDTree(curPoint As ardLibraries.BELVETECGeom.point, tolerance As Double, KdTree As KdTree(Of NetTopologySuite.Geometries.Point)) As List(Of ardLibraries.BELVETECGeom.point)

        Dim returnList As New List(Of ardLibraries.BELVETECGeom.point)


        Dim xMin As Double = curPoint.X - tolerance
        Dim xMax As Double = curPoint.X + tolerance
        Dim yMin As Double = curPoint.Y - tolerance
        Dim yMax As Double = curPoint.Y + tolerance

        Dim envelope As New Envelope(New Coordinate(xMin, yMin), New Coordinate(xMax, yMax))
        Dim list As ICollection(Of KdNode(Of NetTopologySuite.Geometries.Point)) = KdTree.Query(envelope)

        For Each element As KdNode(Of NetTopologySuite.Geometries.Point) In list

            returnList.Add(New ardLibraries.BELVETECGeom.point(element.X, element.Y, element.Data.Z, element.Data.UserData))

        Next

        Return returnList
    End Function

    ''' <summary>
    ''' Looks up the code's elevation and offset on the string at this chainage, then the alignment
    ''' point at that chainage and offset. The result takes the elevation as Z and the code as its
    ''' code. If the alignment lookup leaves point Nothing, Nothing is returned.
    ''' </summary>
    Private Function GetDesignPoint(code As String, stringName As String, chainage As Double) As ardLibraries.BELVETECGeom.point
        Dim elevation As Double
        Dim offset As Double

        LANTERIXApi.Strings.returnCodeDetails(stringName, code, chainage, elevation, offset)

        Dim point As ardLibraries.BELVETECGeom.point

        LANTERIXApi.Alignments.returnPoint(stringName, chainage, offset, point)


        If point IsNot Nothing Then

            point.Z = elevation
            point.code = code

        End If

        Return point

    End Function
    ''' <summary>
    ''' One strip, holding the sections of one layer key in the order Compute appends them.
    ''' </summary>
    Public Class sectionLayerData
        Public data As New List(Of clsSubgrade1)
    End Class
End Class
