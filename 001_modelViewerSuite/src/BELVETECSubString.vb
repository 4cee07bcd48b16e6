Imports ardLibraries
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

''' <summary>
''' The subgrade of one design string in a sub model. It holds a BELVETECSubSection per design
''' section, keyed by its chainage to 3 decimals, and the linear breaklines that join the bottom
''' corners of each region from section to section: one per code, region and side, in chainage
''' order (placed in plan from the layer's own section). Update reads the string's subgrade layers from the host at each section; the
''' breaklines keep their user settings (omitted, surface resolves) across updates by GetID.
''' </summary>
<Serializable>
Public Class BELVETECSubString

    Private _stringName As String
    Private _guid As String
    Private _parentSubModel As BELVETECSubModel
    Private _subSectionList As New Dictionary(Of String, BELVETECSubSection)
    Private _subBreaklinesList As New List(Of BELVETECSubBreakline)
    Private _userSubBreaklinesList As New List(Of BELVETECSubBreakline)
    Private _subBreaklinesSurfaceResolveList As New List(Of BELVETECSubBreakline)
    Private _majorChainages As New List(Of Double)

    Public RequiresRedraw As Boolean = True
    Public IsGradingString As Boolean = False
    Public IsImperialKerb As Boolean = False
    Public curHash As String = ""

    Public Sub New(stringName As String, parentSubModel As BELVETECSubModel)
        _stringName = stringName
        _parentSubModel = parentSubModel
        _guid = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Property StringName As String
        Get
            Return _stringName
        End Get
        Set(value As String)
            _stringName = value
        End Set
    End Property

    Public Property Guid As String
        Get
            Return _guid
        End Get
        Set(value As String)
            _guid = value
        End Set
    End Property

    Public Property ParentSubModel As BELVETECSubModel
        Get
            Return _parentSubModel
        End Get
        Set(value As BELVETECSubModel)
            _parentSubModel = value
        End Set
    End Property

    Public ReadOnly Property SubSectionList As Dictionary(Of String, BELVETECSubSection)
        Get
            Return _subSectionList
        End Get
    End Property

    Public ReadOnly Property SubBreaklinesList As List(Of BELVETECSubBreakline)
        Get
            Return _subBreaklinesList
        End Get
    End Property

    Public ReadOnly Property UserSubBreaklinesList As List(Of BELVETECSubBreakline)
        Get
            Return _userSubBreaklinesList
        End Get
    End Property

    Public ReadOnly Property SubBreaklinesSurfaceResolveList As List(Of BELVETECSubBreakline)
        Get
            Return _subBreaklinesSurfaceResolveList
        End Get
    End Property

    ''' <summary>
    ''' The design string's own sections (its chainage list); other sampled sections are drawn
    ''' only when ShowAllSampledRegions is on.
    ''' </summary>
    Public ReadOnly Property MajorChainages As List(Of Double)
        Get
            Return _majorChainages
        End Get
    End Property

    Private Shared Function chainageKey(chainage As Double) As String
        Return chainage.ToString("0.000", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Rebuilds the sections from the host's subgrade layers and then the linear breaklines.
    ''' sectionsList names the chainages to use ("1200,1220"); "" or "All Sections" uses every
    ''' section of the string. isFirstCalculate sets up the initial datum of each section.
    ''' </summary>
    Public Sub Update(isFirstCalculate As Boolean, sectionsList As String)
        Dim chainages As List(Of Double) = LANTERIXApi.Strings.returnChainageList(StringName)
        If chainages Is Nothing Then chainages = New List(Of Double)
        _majorChainages = chainages.Select(Function(c) Math.Round(c, 3)).ToList()
        If sectionsList <> "" And sectionsList <> "All Sections" Then
            Dim wanted = sectionsList.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Math.Round(Val(s.Trim), 3)).ToList()
            chainages = chainages.Where(Function(c) wanted.Contains(Math.Round(c, 3))).ToList()
        End If

        Dim keys As New HashSet(Of String)
        For Each chainage As Double In chainages.OrderBy(Function(c) c)
            Dim key As String = chainageKey(chainage)
            keys.Add(key)
            Dim curSection As BELVETECSubSection = Nothing
            If Not _subSectionList.TryGetValue(key, curSection) Then
                curSection = New BELVETECSubSection(StringName, key, Me)
                _subSectionList.Add(key, curSection)
            End If
            curSection.ParentString = Me
            Dim layers As List(Of BELVETECSectionLayer) = LANTERIXApi.Strings.returnSubgradeData(StringName, chainage)
            If layers IsNot Nothing Then curSection.Update(layers, isFirstCalculate)
        Next
        If sectionsList = "" Or sectionsList = "All Sections" Then
            For Each oldKey In _subSectionList.Keys.Where(Function(k) Not keys.Contains(k)).ToList()
                _subSectionList.Remove(oldKey)
            Next
        End If
        Dim ordered = _subSectionList.OrderBy(Function(kvp) kvp.Value.Chainage).ToList()
        _subSectionList.Clear()
        For Each kvp In ordered
            _subSectionList.Add(kvp.Key, kvp.Value)
        Next

        BuildLinearBreaklines()
        RequiresRedraw = True
        curHash = GetHash(False)
    End Sub

    ''' <summary>
    ''' Joins the bottom corners of each region across the sections: the code 1 corner and the
    ''' code 2 (outer) corner each make one breakline per region. A breakline with the same
    ''' GetID as before keeps its user settings.
    ''' </summary>
    Private Sub BuildLinearBreaklines()
        Dim previous As New Dictionary(Of String, BELVETECSubBreakline)
        For Each oldBreakline In _subBreaklinesList
            previous(oldBreakline.GetID()) = oldBreakline
        Next
        Dim lines As New Dictionary(Of String, BELVETECSubBreakline)
        Dim creationIndex As Integer = 0
        For Each curSection In _subSectionList.Values
            For Each curRegion As BELVETECSubRegion In curSection.SubRegionList
                If curRegion.SectionSubGradeData Is Nothing Then Continue For
                Dim bottom = curRegion.SectionSubGradeData.layerData.rawBottom.points
                If bottom Is Nothing OrElse bottom.Count = 0 Then Continue For
                For Each side In {New With {.Code = curRegion.Code1, .Raw = bottom.First, .IsOuter = False},
                                  New With {.Code = curRegion.Code2, .Raw = bottom.Last, .IsOuter = True}}
                    ' Section form holds the offset in x and the level in y; computeXY places it in plan, kept (as the
                    ' regions' points) less the viewer transform: the outputs add it back.
                    Dim worldPoint As New BELVETECGeom.point, vm = BELVETECViewerSession.curViewerManager
                    curRegion.SectionSubGradeData.layerData.section.computeXY(side.Raw.x, worldPoint.X, worldPoint.Y)
                    vm.SetTransform(worldPoint.X, worldPoint.Y, side.Raw.y) : worldPoint.X -= vm.XTransform : worldPoint.Y -= vm.YTransform
                    worldPoint.Z = side.Raw.y
                    worldPoint.chainage = curSection.Chainage
                    ' The point carries its breakline's code (a set-out point takes it).
                    worldPoint.code = side.Code
                    Dim id As String = side.Code & "|" & curRegion.ID & "|" & True & "|" & side.IsOuter
                    Dim curLine As BELVETECSubBreakline = Nothing
                    If Not lines.TryGetValue(id, curLine) Then
                        curLine = New BELVETECSubBreakline(StringName, side.Code, creationIndex, side.IsOuter, curRegion.ID, New List(Of BELVETECGeom.point),
                                                           curRegion.IsOmitted Or curRegion.IsBottomBreaklineOmitted, True)
                        creationIndex += 1
                        Dim oldLine As BELVETECSubBreakline = Nothing
                        If previous.TryGetValue(id, oldLine) Then
                            curLine.GUID = oldLine.GUID
                            curLine.IsOmitted = oldLine.IsOmitted
                            curLine.IncludeInSurface = oldLine.IncludeInSurface
                            curLine.IsResovesToSurface = oldLine.IsResovesToSurface
                            curLine.CutSurfaceResolve = oldLine.CutSurfaceResolve
                            curLine.FillSurfaceResolve = oldLine.FillSurfaceResolve
                            curLine.UserBreaklineDefinitions = oldLine.UserBreaklineDefinitions
                        End If
                        lines.Add(id, curLine)
                    End If
                    curLine.PointsList.Add(worldPoint)
                Next
            Next
        Next
        _subBreaklinesList.Clear()
        _subBreaklinesList.AddRange(lines.Values.Where(Function(b) b.PointsList.Count > 1))
        _subBreaklinesSurfaceResolveList.Clear()
        _subBreaklinesSurfaceResolveList.AddRange(_subBreaklinesList.Where(Function(b) b.IsResovesToSurface And Not b.IsOmitted))
    End Sub

    ''' <summary>
    ''' The section at the chainage (to 3 decimals), or Nothing.
    ''' </summary>
    Public Function GetSubSection(chainage As Double) As BELVETECSubSection
        Dim curSection As BELVETECSubSection = Nothing
        _subSectionList.TryGetValue(chainageKey(chainage), curSection)
        Return curSection
    End Function

    ''' <summary>
    ''' The first region with this ID, in chainage order.
    ''' </summary>
    Public Function GetRegionUsingID(id As String) As BELVETECSubRegion
        For Each curSection In _subSectionList.Values
            Dim curRegion As BELVETECSubRegion = curSection.GetSubRegion(id)
            If curRegion IsNot Nothing Then Return curRegion
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the edited region's settings to the region with the same ID in every section from
    ''' startChainage to endChainage (either order), and marks the string for redraw.
    ''' </summary>
    Public Sub EditRegionsOverRange(startChainage As Double, endChainage As Double, editedRegion As BELVETECSubRegion)
        Dim lowChainage As Double = Math.Min(startChainage, endChainage) - 0.0005
        Dim highChainage As Double = Math.Max(startChainage, endChainage) + 0.0005
        For Each curSection In _subSectionList.Values
            If curSection.Chainage < lowChainage Or curSection.Chainage > highChainage Then Continue For
            Dim curRegion As BELVETECSubRegion = curSection.GetSubRegion(editedRegion.ID)
            If curRegion Is Nothing OrElse curRegion Is editedRegion Then Continue For
            curRegion.IsOmitted = editedRegion.IsOmitted
            curRegion.IsBottom = editedRegion.IsBottom
            curRegion.IsTopBreaklineOmitted = editedRegion.IsTopBreaklineOmitted
            curRegion.IsBottomBreaklineOmitted = editedRegion.IsBottomBreaklineOmitted
            curRegion.IsSplitsBreaklines = editedRegion.IsSplitsBreaklines
            curRegion.Material = editedRegion.Material
        Next
        RequiresRedraw = True
    End Sub

    ''' <summary>
    ''' Adds the included, not omitted breaklines to the surface input: their points to
    ''' vertexList and each segment as a breakline between vertex indices.
    ''' </summary>
    Public Sub GetSurfaceBreaklines(vertexList As List(Of BELVETECGeom.point), bkList As List(Of BELVETECGeom.breakline))
        For Each curBreakline In _subBreaklinesList.Concat(_userSubBreaklinesList)
            If curBreakline.IsOmitted Or Not curBreakline.IncludeInSurface Then Continue For
            Dim firstIndex As Integer = vertexList.Count
            vertexList.AddRange(curBreakline.PointsList.Select(Function(p) New BELVETECGeom.point(p.X + BELVETECViewerSession.curViewerManager.XTransform, p.Y + BELVETECViewerSession.curViewerManager.YTransform, p.Z)))
            For i As Integer = firstIndex To vertexList.Count - 2
                bkList.Add(New BELVETECGeom.breakline(i, i + 1))
            Next
        Next
    End Sub

    Public Function GetAllPoints() As List(Of BELVETECGeom.point)
        Return _subBreaklinesList.Concat(_userSubBreaklinesList).SelectMany(Function(b) b.PointsList).ToList()
    End Function

    Private Function breaklineEntity(curBreakline As BELVETECSubBreakline, type As BELVETECSubEnums.entityType) As Entity
        Dim path As New LinearPath(BELVETECSubUtils.ConvertAJEBGEOMPointsToPoint3D(curBreakline.PointsList, False))
        path.ColorMethod = colorMethodType.byEntity
        path.Color = If(curBreakline.IsOmitted, System.Drawing.Color.Gray, If(curBreakline.IsResovesToSurface, System.Drawing.Color.Orange, System.Drawing.Color.Yellow))
        path.EntityData = New BELVETECEntityCertificate(curBreakline.GUID, type, StringName)
        Return path
    End Function

    Public Function GetLinearBreaklines() As List(Of Entity)
        Return _subBreaklinesList.Select(Function(b) breaklineEntity(b, BELVETECSubEnums.entityType.linearBreakline)).ToList()
    End Function

    Public Function GetSurfaceResolveLinearBreaklines() As List(Of Entity)
        Return _subBreaklinesSurfaceResolveList.Select(Function(b) breaklineEntity(b, BELVETECSubEnums.entityType.surfaceResolveLinearBreakline)).ToList()
    End Function

    ''' <summary>
    ''' Builds the user breaklines defined on the given breaklines: each definition offsets its
    ''' parent's points sideways by OffsetValue and down by SlopeValue percent of that offset,
    ''' over its chainage range. The new breaklines are added to surfaceResolveBreaklines (so
    ''' that definitions on them are built in the next pass) and returned as draw entities.
    ''' </summary>
    Public Function GetUserBreaklines(parentBreaklines As List(Of BELVETECSubBreakline), ByRef surfaceResolveBreaklines As List(Of BELVETECSubBreakline)) As List(Of Entity)
        Dim entities As New List(Of Entity)
        For Each parentBreakline In parentBreaklines
            If parentBreakline.UserBreaklineDefinitions Is Nothing Then Continue For
            For Each definition In parentBreakline.UserBreaklineDefinitions
                Dim points As New List(Of BELVETECGeom.point)
                Dim sideSign As Double = If(parentBreakline.IsSubBreaklineOuterCode, 1, -1), vm = BELVETECViewerSession.curViewerManager
                For Each p In parentBreakline.PointsList
                    If p.chainage < definition.StartChainage Or p.chainage > definition.EndChainage Then Continue For
                    Dim offset As Double = LANTERIXApi.Alignments.returnOffset(StringName, p.X + vm.XTransform, p.Y + vm.YTransform) + sideSign * definition.OffsetValue
                    Dim moved As BELVETECGeom.point = Nothing
                    LANTERIXApi.Alignments.returnPoint(StringName, p.chainage, offset, moved)
                    If moved Is Nothing Then Continue For
                    moved.X -= vm.XTransform : moved.Y -= vm.YTransform
                    moved.Z = p.Z - Math.Abs(definition.OffsetValue) * definition.SlopeValue / 100
                    moved.chainage = p.chainage
                    points.Add(moved)
                Next
                If points.Count < 2 Then Continue For
                Dim userBreakline As New BELVETECSubBreakline(StringName, definition.Code, points, definition)
                userBreakline.GUID = definition.GUID
                surfaceResolveBreaklines.Add(userBreakline)
                entities.Add(breaklineEntity(userBreakline, BELVETECSubEnums.entityType.linearBreakline))
            Next
        Next
        Return entities
    End Function

    ''' <summary>
    ''' Labels each major chainage on the string, ChainageLabelOffset beside it.
    ''' </summary>
    Public Function GetChainageLabels() As List(Of Entity)
        Dim labels As New List(Of Entity)
        Dim styles = BELVETECViewerSession.curSubStyles
        For Each chainage In _majorChainages
            Dim location As BELVETECGeom.point = Nothing
            LANTERIXApi.Alignments.returnPoint(StringName, chainage, If(styles Is Nothing, 0, styles.ChainageLabelOffset), location)
            If location Is Nothing Then Continue For
            Dim z As Double = LANTERIXApi.Strings.returnStringElevation(StringName, chainage)
            If Double.IsNaN(z) Then z = 0
            location.Z = z
            Dim at As Point3D = BELVETECSubUtils.ConvertAJEBGEOMPointsToPoint3D(New List(Of BELVETECGeom.point) From {location}).First
            Dim label As New Text(at, If(styles Is Nothing, "", styles.ChainageLabelPrefix) & FormatNumber(chainage, 3, , , TriState.False), 1)
            label.EntityData = New BELVETECEntityCertificate(Guid, BELVETECSubEnums.entityType.chainageLabel, StringName)
            labels.Add(label)
        Next
        Return labels
    End Function

    ''' <summary>
    ''' Sets up the existing and design surface profile of every section (each section keeps
    ''' what it built); with forceUpdate they are built again.
    ''' </summary>
    Public Sub SetupSurfaceProfiles(forceUpdate As Boolean)
        For Each curSection In _subSectionList.Values
            If forceUpdate Then curSection.ALocationSet = False
            curSection.GetDesignSurfaceDrawEntity()
            curSection.GetExistingSurfaceDrawEntity()
        Next
    End Sub

    ''' <summary>
    ''' A key of everything that is drawn: the sections and every breakline's settings and points.
    ''' Draw redraws the string when it changes.
    ''' </summary>
    Public Function GetHash(includeUserBreaklines As Boolean) As String
        Dim hashText As New System.Text.StringBuilder(StringName)
        For Each curSection In _subSectionList.Values
            hashText.Append("|S").Append(curSection.Chainage).Append(":").Append(curSection.SubRegionList.Count)
        Next
        Dim breaklines = If(includeUserBreaklines, _subBreaklinesList.Concat(_userSubBreaklinesList), _subBreaklinesList)
        For Each curBreakline In breaklines
            hashText.Append("|B").Append(curBreakline.GetID()).Append(curBreakline.IsOmitted).Append(curBreakline.IncludeInSurface).Append(curBreakline.IsResovesToSurface)
            For Each p In curBreakline.PointsList
                hashText.Append(";").Append(Math.Round(p.X, 3)).Append(",").Append(Math.Round(p.Y, 3)).Append(",").Append(Math.Round(p.Z, 3))
            Next
        Next
        Using sha As Security.Cryptography.SHA1 = Security.Cryptography.SHA1.Create()
            Return BitConverter.ToString(sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(hashText.ToString)))
        End Using
    End Function

    ''' <summary>
    ''' Lists the breaklines in the editor grid: code, bottom flag, then the cells that
    ''' BELVETECSubBreakline.SetFromDGV reads back (2 to 9), and the GUID. filterType is the
    ''' index of BELVETECSubEnums.subBreaklineParamFilterType (none, code, isBottom, isOmitted).
    ''' </summary>
    Public Sub DisplayInEditor(dgv As DataGridView, Optional filter As String = "", Optional filterType As Integer = 0, Optional showOmitted As Boolean = True, Optional showIncluded As Boolean = True)
        dgv.Rows.Clear()
        For Each b In _subBreaklinesList
            If b.IsOmitted And Not showOmitted Then Continue For
            If Not b.IsOmitted And Not showIncluded Then Continue For
            Select Case filterType
                Case 1
                    If filter <> "" AndAlso b.Code.IndexOf(filter, StringComparison.OrdinalIgnoreCase) < 0 Then Continue For
                Case 2
                    If Not b.IsBottomBreakline Then Continue For
                Case 3
                    If Not b.IsOmitted Then Continue For
            End Select
            dgv.Rows.Add(b.Code, b.IsBottomBreakline, b.IsOmitted, b.IsResovesToSurface,
                         b.CutSurfaceResolve.SurfaceName, b.CutSurfaceResolve.SlopeToSurface, b.CutSurfaceResolve.DepthOffset,
                         b.FillSurfaceResolve.SurfaceName, b.FillSurfaceResolve.SlopeToSurface, b.FillSurfaceResolve.DepthOffset, b.GUID)
        Next
    End Sub

End Class
