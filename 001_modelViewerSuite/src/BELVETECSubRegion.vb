' Models one layer region of a cross section: the area between a bottom and a top raw point string
' of a section layer, keyed by a code pair and a layer index. Side is decided throughout by
' whether Code2 starts with "L", and left-side bottom strings are walked in reverse. The raw
' offset/level points are turned into several forms: viewer-space points through the section's
' computeXY and the viewer manager's transform and exaggeration, 2D sectional points, or
' NetTopologySuite coordinates. From these the class builds Eyeshot breakline paths, filled
' regions, meshes and polygons. The Point3D GetPoints overload also records slope, depths and
' centroid, and can set the parent section's ALocation, so drawing a region changes state.
Imports LANTERIXApi
Imports Eyeshot = devDept.Eyeshot
Imports Geometry = devDept.Geometry
Imports System.Linq
Imports NetTopologySuite.Geometries

''' <summary>
''' Only the private backing fields are serialized. The public NonSerialized fields below come back
''' as Nothing after deserialization, so methods that read layer data or the parent section need
''' these fields attached again first.
''' </summary>
<Serializable>
Public Class BELVETECSubRegion

    ''' <summary>
    ''' GetRegionKey splits this on "|" and indexes three parts, so any ID it is called on needs at
    ''' least two separators.
    ''' </summary>
    Private _ID As String '"XXXX.XX|LXXHX|LXXHX"
    ''' <summary>
    ''' When True, GetSectionalBreaklines returns no entities and GetRegionDrawEntity returns
    ''' Nothing for this region.
    ''' </summary>
    Private _isOmitted As Boolean = False
    Private _isBottom As Boolean
    Private _code1 As String
    Private _code2 As String
    Private _layerIndex As Integer
    Private _material As String
    Private _area As Double
    ''' <summary>
    ''' Both breakline flags start True, so a new region's breaklines are styled as omitted. While
    ''' both stay True its fill is hidden unless the viewer manager shows omitted regions.
    ''' </summary>
    Private _isTopBreaklineOmitted As Boolean = True
    Private _isBottomBreaklineOmitted As Boolean = True
    Private _width As Double
    Private _topSlope As Double
    Private _bottomSlope As Double
    Private _depth1 As Double
    Private _depth2 As Double
    ''' <summary>
    ''' Read together with _nextRegionID by the long GetBottomSectionPoints overload to add closing
    ''' points toward the next region of the same parent section.
    ''' </summary>
    Private _isEndRegion As Boolean = False
    Private _nextRegionID As String
    Private _isSplitsBreaklines As Boolean = False
    ''' <summary>
    ''' These four locations are written by the Point3D GetPoints overload in viewer space
    ''' (transformed, exaggerated Z), so they are only as current as its last call with calcDetails
    ''' True.
    ''' </summary>
    Private _botSlopeLocation As ardLibraries.BELVETECGeom.point
    Private _topSlopeLocation As ardLibraries.BELVETECGeom.point
    Private _depth1Location As ardLibraries.BELVETECGeom.point
    Private _depth2Location As ardLibraries.BELVETECGeom.point
    Private _GUID As String

    ''' <summary>
    ''' Holds the raw rawBottom/rawTop strings, the section used by computeXY, and the codes read by
    ''' the constructor. Most methods check it for Nothing, but the constructor, CopyXCoords,
    ''' ResetXCoords and the GetFirst/GetLast helpers read it directly.
    ''' </summary>
    <NonSerialized>
    Public SectionSubGradeData As ardLibraries.BELVETECSectionLayer

    ''' <summary>
    ''' Rebuilt on every GetSectionalBreaklines call for this region; no other method here reads it.
    ''' </summary>
    <NonSerialized>
    Public BottomProfile As Eyeshot.Entities.LinearPath

    <NonSerialized>
    Public TopProfile As Eyeshot.Entities.LinearPath

    <NonSerialized>
    Public ParentSection As BELVETECSubSection

    ''' <summary>
    ''' Set by the Point3D GetPoints overload from all bottom and top points when calcDetails is
    ''' True.
    ''' </summary>
    <NonSerialized>
    Public Centroid As Geometry.Point3D


    ''' <summary>
    ''' Code1, Code2, LayerIndex and Material are copied once from the layer data and its parent, so
    ''' sectionSubGradeData must not be Nothing here. Later changes to the layer data show up only
    ''' through GetMaterial, not Material. A fresh GUID is made per instance and becomes the key in
    ''' every entity certificate this region emits.
    ''' </summary>
    Public Sub New(id As String, sectionSubGradeData As ardLibraries.BELVETECSectionLayer, parentSection As BELVETECSubSection)
        Me.ID = id
        Me.SectionSubGradeData = sectionSubGradeData
        Me.Code1 = sectionSubGradeData.layerData.parent.code1
        Me.Code2 = sectionSubGradeData.layerData.parent.code2
        Me.LayerIndex = sectionSubGradeData.layerData.layerNo
        Me.Material = sectionSubGradeData.layerData.material
        Me.ParentSection = parentSection
        Me.GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Property ID As String
        Get
            Return _ID
        End Get
        Set(value As String)
            _ID = value
        End Set
    End Property

    Public Property IsOmitted As Boolean
        Get
            Return _isOmitted
        End Get
        Set(value As Boolean)
            _isOmitted = value
        End Set
    End Property

    Public Property IsBottom As Boolean
        Get
            Return _isBottom
        End Get
        Set(value As Boolean)
            _isBottom = value
        End Set
    End Property

    Public Property Code1 As String
        Get
            Return _code1
        End Get
        Set(value As String)
            _code1 = value
        End Set
    End Property

    Public Property Code2 As String
        Get
            Return _code2
        End Get
        Set(value As String)
            _code2 = value
        End Set
    End Property

    Public Property LayerIndex As Integer
        Get
            Return _layerIndex
        End Get
        Set(value As Integer)
            _layerIndex = value
        End Set
    End Property

    Public Property Material As String
        Get
            Return _material
        End Get
        Set(value As String)
            _material = value
        End Set
    End Property


    ''' <summary>
    ''' Stamped into each BELVETECEntityCertificate created below, so picked entities can be traced
    ''' back to this region.
    ''' </summary>
    Public Property GUID As String

        Get

            Return _GUID

        End Get

        Set(value As String)

            _GUID = value

        End Set

    End Property


    Public Property IsTopBreaklineOmitted As Boolean
        Get
            Return _isTopBreaklineOmitted
        End Get
        Set(value As Boolean)
            _isTopBreaklineOmitted = value
        End Set
    End Property

    Public Property IsBottomBreaklineOmitted As Boolean
        Get
            Return _isBottomBreaklineOmitted
        End Get
        Set(value As Boolean)
            _isBottomBreaklineOmitted = value
        End Set
    End Property

    Public Property Area As Double
        Get
            Return _area
        End Get
        Set(value As Double)
            _area = value
        End Set
    End Property


    Public Property Width As Double
        Get
            Return _width
        End Get
        Set(value As Double)
            _width = value
        End Set
    End Property

    Public Property TopSlope As Double
        Get
            Return _topSlope
        End Get
        Set(value As Double)
            _topSlope = value
        End Set
    End Property

    Public Property BottomSlope As Double
        Get
            Return _bottomSlope
        End Get
        Set(value As Double)
            _bottomSlope = value
        End Set
    End Property

    Public Property Depth1 As Double
        Get
            Return _depth1
        End Get
        Set(value As Double)
            _depth1 = value
        End Set
    End Property

    Public Property Depth2 As Double
        Get
            Return _depth2
        End Get
        Set(value As Double)
            _depth2 = value
        End Set
    End Property

    Public Property BotSlopeLocation As ardLibraries.BELVETECGeom.point
        Get
            Return _botSlopeLocation
        End Get
        Set(value As ardLibraries.BELVETECGeom.point)
            _botSlopeLocation = value
        End Set
    End Property

    Public Property TopSlopeLocation As ardLibraries.BELVETECGeom.point
        Get
            Return _topSlopeLocation
        End Get
        Set(value As ardLibraries.BELVETECGeom.point)
            _topSlopeLocation = value
        End Set
    End Property

    Public Property Depth1Location As ardLibraries.BELVETECGeom.point
        Get
            Return _depth1Location
        End Get
        Set(value As ardLibraries.BELVETECGeom.point)
            _depth1Location = value
        End Set
    End Property

    Public Property Depth2Location As ardLibraries.BELVETECGeom.point
        Get
            Return _depth2Location
        End Get
        Set(value As ardLibraries.BELVETECGeom.point)
            _depth2Location = value
        End Set
    End Property

    Public Property IsSplitsBreaklines As Boolean
        Get
            Return _isSplitsBreaklines
        End Get
        Set(value As Boolean)
            _isSplitsBreaklines = value
        End Set
    End Property

    Public Property IsEndRegion As Boolean
        Get
            Return _isEndRegion
        End Get
        Set(value As Boolean)
            _isEndRegion = value
        End Set
    End Property

    Public Property NextRegionID As String
        Get
            Return _nextRegionID
        End Get
        Set(value As String)
            _nextRegionID = value
        End Set
    End Property

    ''' <summary>
    ''' Finds Code1's design point at the parent section's chainage, which is passed as text rounded
    ''' to three decimals (12.5 becomes "12.500"). returnCodeDetails fills n and e. e is then passed
    ''' to Alignments.returnPoint on the same string to get pResult, and pResult's Z is overwritten
    ''' with n.
    ''' </summary>
    Public Function GetCode1DesignPoint() As ardLibraries.BELVETECGeom.point

        Dim n As Double
        Dim e As Double
        ' n and e are filled by this call; if the code is not found they stay at their default of
        ' zero and are used as such below.
        LANTERIXApi.Strings.returnCodeDetails(Me.ParentSection.StringName, Me.Code1, FormatNumber(Me.ParentSection.Chainage, 3), n, e)

        Dim pResult As ardLibraries.BELVETECGeom.point
        LANTERIXApi.Alignments.returnPoint(Me.ParentSection.StringName, FormatNumber(Me.ParentSection.Chainage, 3), e, pResult)
        ' The level comes from the code details, not from the alignment point.
        pResult.Z = n
        pResult.code = Me.Code1
        Return pResult

    End Function

    ''' <summary>
    ''' Same two-step lookup as GetCode1DesignPoint, using Code2 and stamping Code2 on the result.
    ''' </summary>
    Public Function GetCode2DesignPoint() As ardLibraries.BELVETECGeom.point

        Dim n As Double
        Dim e As Double
        LANTERIXApi.Strings.returnCodeDetails(Me.ParentSection.StringName, Me.Code2, FormatNumber(Me.ParentSection.Chainage, 3), n, e)

        Dim pResult As ardLibraries.BELVETECGeom.point
        LANTERIXApi.Alignments.returnPoint(Me.ParentSection.StringName, FormatNumber(Me.ParentSection.Chainage, 3), e, pResult)
        pResult.Z = n
        pResult.code = Me.Code2
        Return pResult

    End Function


    ''' <summary>
    ''' Fills both lists with viewer-space points, nudging one end of each string by 0.005 in offset
    ''' before conversion. On the left side that is the last bottom point and the first top point
    ''' (moved -0.005); on the right it is the first bottom point and the last top point (moved
    ''' +0.005). pointsListTop is passed by value, but the list object is shared, so the caller
    ''' still sees the added points.
    ''' </summary>
    Public Sub GetPoints(ByRef pointsListBottom As List(Of ardLibraries.BELVETECGeom.point), pointsListTop As List(Of ardLibraries.BELVETECGeom.point))

        Dim shift As Double
        Dim isLeftSide As Boolean = True

        ' Code2 must be non-empty, since Substring(0, 1) throws on an empty string and
        ' Nothing.Substring throws as well.
        If Code2.Substring(0, 1).ToUpper = "L" Then
            shift = -0.005
            isLeftSide = True
        Else
            shift = 0.005
            isLeftSide = False
        End If

        Dim x As Double
        Dim y As Double

        If SectionSubGradeData IsNot Nothing Then


            ' Example on the left with three bottom points at offsets -3, -2, -1: only index 2 is
            ' sent to computeXY as -1.005; the other two are sent unchanged.
            For i As Integer = 0 To SectionSubGradeData.layerData.rawBottom.points.Count - 1

                If isLeftSide Then

                    If i = SectionSubGradeData.layerData.rawBottom.points.Count - 1 Then
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawBottom.points(i).x + shift, x, y)
                    Else
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawBottom.points(i).x, x, y)
                    End If


                Else

                    If i = 0 Then
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawBottom.points(i).x + shift, x, y)
                    Else
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawBottom.points(i).x, x, y)
                    End If

                End If

                ' SetTransform is called for each point before XTransform and YTransform are read,
                ' so the amounts subtracted come from whatever state that call leaves for this
                ' point.
                curViewerManager.SetTransform(x, y, SectionSubGradeData.layerData.rawBottom.points(i).y)
                pointsListBottom.Add(New ardLibraries.BELVETECGeom.point(x - curViewerManager.XTransform, y - curViewerManager.YTransform, curViewerManager.GetExaggeratedZ(SectionSubGradeData.layerData.rawBottom.points(i).y)))

            Next

            ' Top points are not de-duplicated here, unlike the Point3D overload.
            For j As Integer = 0 To SectionSubGradeData.layerData.rawTop.points.Count - 1

                If isLeftSide Then

                    If j = 0 Then
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawTop.points(j).x + shift, x, y)
                    Else
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawTop.points(j).x, x, y)
                    End If

                Else

                    If j = SectionSubGradeData.layerData.rawTop.points.Count - 1 Then
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawTop.points(j).x + shift, x, y)
                    Else
                        SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawTop.points(j).x, x, y)
                    End If
                End If

                curViewerManager.SetTransform(x, y, SectionSubGradeData.layerData.rawTop.points(j).y)
                pointsListTop.Add(New ardLibraries.BELVETECGeom.point(x - curViewerManager.XTransform, y - curViewerManager.YTransform, curViewerManager.GetExaggeratedZ(SectionSubGradeData.layerData.rawTop.points(j).y)))
            Next

        End If

    End Sub

    ''' <summary>
    ''' With no declared return type the Boolean comes back as Object. The GetFirst/GetLast helpers
    ''' use it directly in If tests.
    ''' </summary>
    Public Function IsLeftSide()
        Return Code2.Substring(0, 1).ToUpper = "L"
    End Function

    ''' <summary>
    ''' Returns bottom points in raw section coordinates (offset, level, Z 0), in walk order,
    ''' without touching the raw data. Each point is coded "Code1|Code2|LayerIndex|n", with n
    ''' counting from 1 in walk order. For example, with Code1 "A", Code2 "B" and layer 2, the codes
    ''' are "A|B|2|1", "A|B|2|2", and so on.
    ''' </summary>
    Public Function GetBottomSectionPoints() As List(Of ardLibraries.BELVETECGeom.point)


        Dim isLeftSide As Boolean = True
        If Code2.Substring(0, 1).ToUpper = "L" Then
            isLeftSide = True
        Else
            isLeftSide = False
        End If

        Dim retVal As New List(Of ardLibraries.BELVETECGeom.point)

        ' Always zero in this overload, so x values pass through unchanged.
        Dim xShift As Double = 0.00

        If SectionSubGradeData IsNot Nothing Then

            Dim pointList As IEnumerable(Of ardLibraries.clsXYPoint)

            If isLeftSide Then
                ' The LINQ Reverse on AsEnumerable yields a reversed sequence and leaves the
                ' stored list order alone; List.Reverse would reorder the layer data in place.
                pointList = SectionSubGradeData.layerData.rawBottom.points.AsEnumerable.Reverse
            Else
                pointList = SectionSubGradeData.layerData.rawBottom.points
            End If

            Dim ctr As Integer = 1

            For Each designPt In pointList

                Dim x = designPt.x + xShift
                Dim pt As New ardLibraries.BELVETECGeom.point(x, designPt.y, 0, Me.Code1 & "|" & Me.Code2 & "|" & Me.LayerIndex & "|" & ctr)
                retVal.Add(pt)
                ctr = ctr + 1

            Next

        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Saves each raw bottom x into ogX. The long GetBottomSectionPoints overload writes shifted x
    ''' values back into these same points, and ResetXCoords restores what is saved here.
    ''' </summary>
    Public Sub CopyXCoords()

        For Each pt In SectionSubGradeData.layerData.rawBottom.points

            pt.ogX = pt.x

        Next

    End Sub

    ''' <summary>
    ''' Undoes the in-place x shifts by copying ogX back. This only gives the earlier values if
    ''' CopyXCoords ran before the shifting.
    ''' </summary>
    Public Sub ResetXCoords()

        For Each pt In SectionSubGradeData.layerData.rawBottom.points

            pt.x = pt.ogX

        Next

    End Sub

    ''' <summary>
    ''' Collects this region's bottom points for one side, sharing xShift, lastLeftPoint and
    ''' lastRightPoint with the caller across successive regions. The caller must pass the same
    ''' variables to each region in turn. Every visited point moves xShift 0.001 further out
    ''' (negative on the left), whether kept or not. A point is kept only if its unshifted x is not
    ''' inside the side's last kept point, compared as lastPoint.X minus the current xShift. An
    ''' intersection with another region and closing points on designLine may then be appended.
    ''' </summary>
    Public Function GetBottomSectionPoints(regions As List(Of BELVETECSubRegion), designLine As LineString, isSubbaseRegionEnd As Boolean, ByRef lastLeftPoint As ardLibraries.BELVETECGeom.point, ByRef lastRightPoint As ardLibraries.BELVETECGeom.point, ByRef xShift As Double) As List(Of ardLibraries.BELVETECGeom.point)

        Dim isLeftSide As Boolean = True
        If Code2.Substring(0, 1).ToUpper = "L" Then
            isLeftSide = True
        Else
            isLeftSide = False
        End If

        Dim pointList As IEnumerable(Of ardLibraries.clsXYPoint)

        Dim retVal As New List(Of ardLibraries.BELVETECGeom.point)

        Dim originalPointAdded As Boolean = False
        Dim conditionalEndPointAdded As Boolean = False

        If SectionSubGradeData IsNot Nothing Then

            If isLeftSide Then
                pointList = SectionSubGradeData.layerData.rawBottom.points.AsEnumerable.Reverse
            Else
                pointList = SectionSubGradeData.layerData.rawBottom.points
            End If

            Dim ctr As Integer = 1

            ' Right-side example starting from xShift 0 with no last point, offsets 2, 3, 5: the
            ' points are kept at 2, 3.001 and 5.002, and xShift ends at 0.003. If the next region
            ' then starts at 4.9, the test is 4.9 >= 5.002 - 0.003 = 4.999, which fails, so that
            ' point is dropped but still bumps xShift.
            For Each designPt In pointList

                Dim originalX = designPt.x
                Dim x = designPt.x + xShift
                ' The shifted x is written into the raw layer point itself, so later reads of
                ' rawBottom, including the terminal points below and GetFirstX and GetLastX, see
                ' shifted values until ResetXCoords.
                designPt.x = x

                ' On the left side a point must lie at or left of the last kept left point; on the
                ' right, at or right of the last kept right point. With no last point yet, every
                ' point passes.
                If (isLeftSide AndAlso (lastLeftPoint Is Nothing OrElse originalX <= (lastLeftPoint.X - xShift))) OrElse (Not isLeftSide AndAlso (lastRightPoint Is Nothing OrElse originalX >= (lastRightPoint.X - xShift))) Then

                    Dim pt As New ardLibraries.BELVETECGeom.point(x, designPt.y, 0, Me.Code1 & "|" & Me.Code2 & "|" & Me.LayerIndex & "|" & ctr)
                    retVal.Add(pt)
                    originalPointAdded = True

                    If isLeftSide Then
                        lastLeftPoint = pt
                    Else
                        lastRightPoint = pt
                    End If

                End If

                ctr = ctr + 1

                If isLeftSide Then
                    xShift += -0.001
                Else
                    xShift += 0.001
                End If

            Next


        End If

        ' If no point has ever been kept on this side, refPoint is Nothing.
        ' GetIntersectionPointWithRegions reads its X and Y as soon as regions has any member.
        Dim refPoint As ardLibraries.BELVETECGeom.point

        If isLeftSide Then
            refPoint = lastLeftPoint
        Else
            refPoint = lastRightPoint
        End If

        ' Looks for a point on another region's bottom directly above the last kept point. If
        ' found, that point is shifted by the current xShift and becomes the new last point.
        Dim intersectionPoint As ardLibraries.BELVETECGeom.point = GetIntersectionPointWithRegions(isLeftSide, refPoint, regions)

        If intersectionPoint IsNot Nothing Then

            conditionalEndPointAdded = True

            intersectionPoint.X += xShift

            retVal.Add(intersectionPoint)

            If isLeftSide Then
                lastLeftPoint = intersectionPoint
            Else
                lastRightPoint = intersectionPoint
            End If

            If isLeftSide Then
                xShift += -0.001
            Else
                xShift += 0.001
            End If

        End If

        ' The end-region closing logic runs only when at least one of this region's own points was
        ' kept. The ElseIf further down covers end regions where none were kept.
        If originalPointAdded Then

            If IsEndRegion AndAlso Not String.IsNullOrEmpty(NextRegionID) Then

                ' If NextRegionID does not match any region of the parent section, no closing
                ' points are added.
                Dim nextRegion = ParentSection.GetSubRegion(NextRegionID)

                If nextRegion IsNot Nothing AndAlso SectionSubGradeData.layerData.rawBottom.points.Count > 1 Then


                    Dim terminalPoint As ardLibraries.BELVETECGeom.point
                    Dim xTerm As Double
                    Dim yTerm As Double

                    ' The terminal is this region's last point in walk order: raw First on the
                    ' left, because the left is walked reversed, and raw Last on the right. Its x
                    ' already includes the shift written above.
                    If isLeftSide Then
                        xTerm = SectionSubGradeData.layerData.rawBottom.points.First().x
                        yTerm = SectionSubGradeData.layerData.rawBottom.points.First().y
                    Else
                        xTerm = SectionSubGradeData.layerData.rawBottom.points.Last().x
                        yTerm = SectionSubGradeData.layerData.rawBottom.points.Last().y
                    End If

                    ' RES1 closes this region's end on designLine. It is skipped when an
                    ' intersection point has already closed the string, and it is nudged 0.0001
                    ' further out.
                    If Not conditionalEndPointAdded Then

                        terminalPoint = New ardLibraries.BELVETECGeom.point(xTerm, yTerm)

                        Dim intPoint As ardLibraries.BELVETECGeom.point = BELVETECSectionalVolumesCalculator.GetVerticalIntersection(terminalPoint, designLine)

                        If intPoint IsNot Nothing Then
                            intPoint.X += If(isLeftSide, -0.0001, 0.0001)
                            intPoint.code = Code1 & "|" & Code2 & "|" & "RES1"

                            If isLeftSide Then
                                retVal.Add(intPoint)
                            Else
                                If Not isLeftSide Then
                                    retVal.Add(intPoint)
                                End If
                            End If
                        End If

                    End If

                    Dim nextRegionStartInRange As Boolean = True

                    ' The next region's start in walk order is raw Last on the left and raw First
                    ' on the right. It counts only if it does not lie inside the last point kept
                    ' so far, which may be the intersection point.
                    If isLeftSide Then

                        xTerm = nextRegion.SectionSubGradeData.layerData.rawBottom.points.Last().x
                        yTerm = nextRegion.SectionSubGradeData.layerData.rawBottom.points.Last().y

                        If xTerm > lastLeftPoint.X Then
                            nextRegionStartInRange = False
                        End If
                    Else
                        xTerm = nextRegion.SectionSubGradeData.layerData.rawBottom.points.First().x
                        yTerm = nextRegion.SectionSubGradeData.layerData.rawBottom.points.First().y

                        If xTerm < lastRightPoint.X Then
                            nextRegionStartInRange = False
                        End If
                    End If

                    If nextRegionStartInRange Then
                        terminalPoint = New ardLibraries.BELVETECGeom.point(xTerm, yTerm)

                        Dim intPoint As ardLibraries.BELVETECGeom.point = BELVETECSectionalVolumesCalculator.GetVerticalIntersection(terminalPoint, designLine)

                        If intPoint IsNot Nothing Then
                            ' RES2 is nudged 0.0001 back inward, opposite to RES1, so the two
                            ' vertical drops onto designLine keep a small gap between them.
                            intPoint.X += If(isLeftSide, 0.0001, -0.0001)
                            intPoint.code = Code1 & "|" & Code2 & "|" & "RES2"

                            If isLeftSide Then
                                retVal.Add(intPoint)
                            Else
                                If Not isLeftSide Then
                                    retVal.Add(intPoint)
                                End If
                            End If

                        End If

                    End If

                End If


            ElseIf IsEndRegion AndAlso SectionSubGradeData.layerData.rawBottom.points.Count > 1 AndAlso Not isSubbaseRegionEnd Then

                ' This branch is reached only for an end region whose own points were all
                ' rejected, that has more than one bottom point, and that the caller does not mark
                ' as a subbase region end.
                Dim terminalPoint As ardLibraries.BELVETECGeom.point
                Dim xTerm As Double
                Dim yTerm As Double

                If isLeftSide Then
                    xTerm = SectionSubGradeData.layerData.rawBottom.points.First().x
                    yTerm = SectionSubGradeData.layerData.rawBottom.points.First().y
                Else
                    xTerm = SectionSubGradeData.layerData.rawBottom.points.Last().x
                    yTerm = SectionSubGradeData.layerData.rawBottom.points.Last().y
                End If

                terminalPoint = New ardLibraries.BELVETECGeom.point(xTerm, yTerm)

                Dim addToDayLight As Boolean = False
                Dim diffVal As Double

                ' The design line's first coordinate is taken as its left end and its last as its
                ' right end. The point is added only if the terminal lies more than 0.03 inside
                ' that end. For example, on the right with the design end at 12.0, a terminal at
                ' 11.95 gives 0.05 and a point is added, while 11.99 gives 0.01 and nothing is
                ' added.
                If isLeftSide Then

                    If designLine.Coordinates.Count > 0 Then
                        diffVal = xTerm - designLine.Coordinates.First.X
                        If diffVal > 0.03 Then
                            addToDayLight = True
                        End If
                    End If

                Else

                    If designLine.Coordinates.Count > 0 Then
                        diffVal = designLine.Coordinates.Last.X - xTerm
                        If diffVal > 0.03 Then
                            addToDayLight = True
                        End If
                    End If

                End If

                If addToDayLight Then
                    Dim intPoint As ardLibraries.BELVETECGeom.point = BELVETECSectionalVolumesCalculator.GetVerticalIntersection(terminalPoint, designLine)

                    If intPoint IsNot Nothing Then
                        intPoint.X += If(isLeftSide, -0.0001, 0.0001)
                        ' Unlike RES1 and RES2, this point's code carries no suffix.
                        intPoint.code = Code1 & "|" & Code2

                        If isLeftSide Then
                            retVal.Add(intPoint)
                        Else
                            If Not isLeftSide Then
                                retVal.Add(intPoint)
                            End If
                        End If

                    End If
                End If

            End If

        End If


        Return retVal

    End Function

    ''' <summary>
    ''' Among regions whose shifted bottom span contains startPoint.X and whose first and last
    ''' bottom levels are both above startPoint.Y, picks the one with the lowest first level. It
    ''' then intersects that region's end-to-end chord with a segment running straight up 100 units
    ''' from startPoint. Example on the right with startPoint (5, 1): a region with ends (3.01, 1.5)
    ''' and (6.01, 1.8) wins over one with first level 2. The chord's slope of 0.1 gives y = 1.5 +
    ''' 0.1 × 1.99 = 1.699 at x = 5.
    ''' </summary>
    Private Function GetIntersectionPointWithRegions(isLeftSide As Boolean, startPoint As ardLibraries.BELVETECGeom.point, regions As List(Of BELVETECSubRegion)) As ardLibraries.BELVETECGeom.point

        Dim retVal As BELVETECSubRegion = Nothing
        Dim smallesDepth As Double = Double.MaxValue

        For Each region In regions

            Dim firstX As Double = region.GetFirstX()
            Dim lastX As Double = region.GetLastX()
            Dim firstY As Double = region.GetFirstY()
            Dim lastY As Double = region.GetLastY()

            Dim isInterSetZone As Boolean = False

            ' GetFirstX and GetLastX already follow each region's own walk order, so on the right
            ' first is the lower x, and on the left first is the higher x.
            If Not isLeftSide Then

                If startPoint.X >= firstX And startPoint.X <= lastX And startPoint.Y < lastY And startPoint.Y < firstY Then

                    isInterSetZone = True

                End If

            Else

                If startPoint.X <= firstX And startPoint.X >= lastX And startPoint.Y < lastY And startPoint.Y < firstY Then

                    isInterSetZone = True

                End If

            End If

            ' A strict less-than keeps the earlier region when two candidates tie on first level.
            If isInterSetZone Then
                If firstY < smallesDepth Then
                    retVal = region
                    smallesDepth = firstY
                End If

            End If

        Next

        If retVal Is Nothing Then
            Return Nothing
        End If

        Dim startP As New ardLibraries.BELVETECGeom.point(retVal.GetFirstX, retVal.GetFirstY)
        Dim endP As New ardLibraries.BELVETECGeom.point(retVal.GetLastX, retVal.GetLastY)

        Dim regionProjection As New ardLibraries.BELVETECGeom.segment(startP, endP)
        Dim horizontalSegment As New ardLibraries.BELVETECGeom.segment(startPoint, New ardLibraries.BELVETECGeom.point(startPoint.X, startPoint.Y + 100))

        ' The result is whatever IntersectsWith returns for the chord and the upward segment.
        Dim intersectPoint As ardLibraries.BELVETECGeom.point = regionProjection.IntersectsWith(horizontalSegment)

        Return intersectPoint

    End Function

    ''' <summary>
    ''' Returns Double.MaxValue when there is no layer data or the bottom string is empty.
    ''' </summary>
    Public Function GetMinBottomX() As Double

        Dim minX As Double = Double.MaxValue

        If SectionSubGradeData IsNot Nothing Then

            For Each pt In SectionSubGradeData.layerData.rawBottom.points

                If pt.x < minX Then
                    minX = pt.x
                End If

            Next

        End If

        Return minX

    End Function

    ''' <summary>
    ''' "First" and "last" in these four helpers follow walk order: raw Last is first on the left,
    ''' raw First is first on the right. Each returns -9999 for an empty bottom string.
    ''' </summary>
    Public Function GetFirstY() As Double

        If Me.IsLeftSide Then
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.Last.y
            End If
        Else
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.First.y
            End If
        End If

        Return -9999

    End Function

    ''' <summary>
    ''' The X helpers shift both ends 0.01 outward, subtracting on the left and adding on the right.
    ''' For example, a right-side string from 4 to 8 reports 4.01 and 8.01.
    ''' </summary>
    Public Function GetFirstX() As Double

        If Me.IsLeftSide Then
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.Last.x - 0.01
            End If
        Else
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.First.x + 0.01
            End If
        End If

        Return -9999

    End Function

    Public Function GetLastX() As Double
        If Me.IsLeftSide Then
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.First.x - 0.01
            End If
        Else
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.Last.x + 0.01
            End If
        End If

        Return -9999
    End Function

    Public Function GetLastY() As Double

        If Me.IsLeftSide Then
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.First.y
            End If
        Else
            If Me.SectionSubGradeData.layerData.rawBottom.points.Count > 0 Then
                Return Me.SectionSubGradeData.layerData.rawBottom.points.Last.y
            End If
        End If

        Return -9999

    End Function

    ''' <summary>
    ''' Produces 2D section-view points: x is the raw offset, y is the raw level times exaggeration,
    ''' and Z is 0. Bottom points are all copied. A top point is skipped when the text of its x and
    ''' y matches the point just before it, so only consecutive repeats are dropped.
    ''' </summary>
    Public Sub GetSectionalPoints(ByRef pointsListBottom As List(Of Geometry.Point3D), pointsListTop As List(Of Geometry.Point3D), exaggeration As Double)

        Dim isLeftSide As Boolean = False

        If Code2.Substring(0, 1).ToUpper = "L" Then
            isLeftSide = True
        End If

        Dim x As Double
        Dim y As Double

        If SectionSubGradeData IsNot Nothing Then

            For i As Integer = 0 To SectionSubGradeData.layerData.rawBottom.points.Count - 1

                x = SectionSubGradeData.layerData.rawBottom.points(i).x
                y = SectionSubGradeData.layerData.rawBottom.points(i).y * exaggeration

                pointsListBottom.Add(New Geometry.Point3D(x, y, 0))

            Next

            ' It starts as Nothing, which VB compares equal to an empty string. The concatenated
            ' text is never empty, so the first top point is always added.
            Dim prevXY As String

            For j As Integer = 0 To SectionSubGradeData.layerData.rawTop.points.Count - 1

                x = SectionSubGradeData.layerData.rawTop.points(j).x
                y = SectionSubGradeData.layerData.rawTop.points(j).y * exaggeration

                If x.ToString + y.ToString <> prevXY Then

                    pointsListTop.Add(New Geometry.Point3D(x, y, 0))
                    prevXY = x.ToString + y.ToString

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds viewer-space points with no end nudging, then optionally records details. BottomSlope
    ''' is deltaZ over the 3D length from the first to the last bottom point, as a percent, negated
    ''' on the left and rounded to 2 places. Depth1 and Depth2 are the rounded absolute Z gaps
    ''' between the first and the last top and bottom points. Centroid comes from all points. Z
    ''' values are exaggerated, so slope and depths include the exaggeration.
    ''' </summary>
    Public Sub GetPoints(ByRef pointsListBottom As List(Of Geometry.Point3D), pointsListTop As List(Of Geometry.Point3D), Optional calcDetails As Boolean = True)

        Dim isLeftSide As Boolean = False

        If Code2.Substring(0, 1).ToUpper = "L" Then
            isLeftSide = True
        End If

        Dim x As Double
        Dim y As Double

        Dim prevXY As String

        If SectionSubGradeData IsNot Nothing Then

            ' Unlike the top string, bottom points are not de-duplicated.
            For i As Integer = 0 To SectionSubGradeData.layerData.rawBottom.points.Count - 1

                SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawBottom.points(i).x, x, y)
                curViewerManager.SetTransform(x, y, SectionSubGradeData.layerData.rawBottom.points(i).y)
                pointsListBottom.Add(New Geometry.Point3D(x - curViewerManager.XTransform, y - curViewerManager.YTransform, curViewerManager.GetExaggeratedZ(SectionSubGradeData.layerData.rawBottom.points(i).y)))

            Next

            If calcDetails Then


                If pointsListBottom.Count > 1 Then

                    ' Example: bottom ends at (0, 0, 0) and (10, 0, 0.2) give a length of about
                    ' 10.002 and 0.2/10.002 × 100 ≈ 1.9996, which rounds to 2.00, or -2.00 on the
                    ' left side.
                    Dim sb As Geometry.Segment3D = New Geometry.Segment3D(pointsListBottom.First, pointsListBottom.Last)

                    Dim l As Double = sb.Length
                    Dim deltaZ As Double = pointsListBottom.Last.Z - pointsListBottom.First.Z

                    Me.BottomSlope = (deltaZ / l) * 100

                    If isLeftSide Then
                        Me.BottomSlope = -Me.BottomSlope
                    End If

                    Me.BottomSlope = Math.Round(Me.BottomSlope, 2)

                    ' The label point sits at the chord midpoint, raised 0.01 in Z.
                    Me.BotSlopeLocation = New ardLibraries.BELVETECGeom.point(sb.MidPoint.X, sb.MidPoint.Y, sb.MidPoint.Z + 0.01)

                End If


            End If


            For j As Integer = 0 To SectionSubGradeData.layerData.rawTop.points.Count - 1

                SectionSubGradeData.layerData.section.computeXY(SectionSubGradeData.layerData.rawTop.points(j).x, x, y)


                ' Duplicates are judged on plan x and y after computeXY. Since prevXY is never
                ' reset, only consecutive repeats are dropped.
                If (x.ToString + y.ToString) <> prevXY Then

                    curViewerManager.SetTransform(x, y, SectionSubGradeData.layerData.rawTop.points(j).y)
                    pointsListTop.Add(New Geometry.Point3D(x - curViewerManager.XTransform, y - curViewerManager.YTransform, curViewerManager.GetExaggeratedZ(SectionSubGradeData.layerData.rawTop.points(j).y)))
                    prevXY = x.ToString + y.ToString

                End If

            Next

        End If

        If calcDetails Then

            ' Both depths need at least two points in each list; otherwise Depth1, Depth2 and
            ' their locations keep their earlier values.
            If pointsListTop.Count > 1 And pointsListBottom.Count > 1 Then

                Me.Depth1 = pointsListTop.First.Z - pointsListBottom.First.Z
                Me.Depth1 = Math.Abs(Math.Round(Me.Depth1, 3))
                Me.Depth1Location = New ardLibraries.BELVETECGeom.point(pointsListBottom.First.X, pointsListBottom.First.Y, pointsListBottom.First.Z)

                Me.Depth2 = pointsListTop.Last.Z - pointsListBottom.Last.Z
                Me.Depth2 = Math.Abs(Math.Round(Me.Depth2, 3))
                Me.Depth2Location = New ardLibraries.BELVETECGeom.point(pointsListBottom.Last.X, pointsListBottom.Last.Y, pointsListBottom.Last.Z)

            End If

            Dim allPts As New List(Of Geometry.Point3D)
            allPts.AddRange(pointsListBottom)
            allPts.AddRange(pointsListTop)

            Me.Centroid = BELVETECUtilities.return3DCentroid(allPts)
            ' Only the first region to run this with calcDetails while ALocationSet is False sets
            ' the parent's ALocation. After that the flag blocks every later region.
            If Me.ParentSection.ALocationSet = False Then
                If Me.ParentSection.SubRegionList.Count > 0 And allPts.Count > 0 Then
                    Me.ParentSection.ALocation = New Geometry.Point3D(Me.Centroid.X, Me.Centroid.Y, Me.Centroid.Z)
                    Me.ParentSection.ALocationSet = True

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlike the Material property, which is copied at construction, this reads the layer data
    ''' now. It returns an empty string when there is no layer data.
    ''' </summary>
    Public Function GetMaterial() As String

        Dim retVal As String = ""

        If SectionSubGradeData IsNot Nothing Then
            retVal = SectionSubGradeData.layerData.material
        End If

        Return retVal

    End Function


    ''' <summary>
    ''' Normalises the ID so that a second part starting with "L" comes first. For example, "A|Lb|C"
    ''' becomes "Lb|A|C", while "A|Rb|C" stays as it is. Parts after the third are dropped.
    ''' </summary>
    Public Function GetRegionKey() As String

        Dim retVal As String

        Dim keyParts() As String

        keyParts = ID.Split("|")

        If keyParts(1).Substring(0, 1).ToUpper = "L" Then

            retVal = keyParts(1) & "|" & keyParts(0) & "|" & keyParts(2)

        Else

            retVal = keyParts(0) & "|" & keyParts(1) & "|" & keyParts(2)

        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Returns the bottom and then the top breakline of a region that is not omitted. Each is
    ''' styled by the parent sub model's code-pair style and tagged with a certificate holding GUID,
    ''' breakline type and string name. An omitted breakline gets the omitted style and the
    ''' "omittedLinearBreakline" layer, unless onlyIncluded is True, in which case it is left out.
    ''' Other breaklines get the included style and the "sectionalBreakline" layer.
    ''' </summary>
    Public Function GetSectionalBreaklines(Optional onlyIncluded As Boolean = False) As List(Of Eyeshot.Entities.Entity)

        Dim retVal As New List(Of Eyeshot.Entities.Entity)

        If Me.ParentSection IsNot Nothing Then

            If Not Me.IsOmitted Then

                'Bottom
                Dim bottomPoints As New List(Of Geometry.Point3D)
                Dim topPoints As New List(Of Geometry.Point3D)

                ' calcDetails is False so building breaklines leaves slopes, depths, Centroid and
                ' the parent's ALocation untouched.
                Me.GetPoints(bottomPoints, topPoints, False)

                Me.BottomProfile = New Eyeshot.Entities.LinearPath(bottomPoints)

                If Me.BottomProfile IsNot Nothing Then

                    ' The style is looked up again for the top breakline below; the same code pair
                    ' and layer index are used both times.
                    Dim sectionStyle As BELVETECSubgradeSectionStyle = Me.ParentSection.ParentString.ParentSubModel.GetSectionStyle()
                    Dim codePairStyle As BELVETECSubCodePairStyle = sectionStyle.GetCodePairStyle(Me.Code1, Me.Code2, Me.LayerIndex, False)
                    Dim addBreakline As Boolean = True

                    If Me.IsBottomBreaklineOmitted And onlyIncluded Then
                        addBreakline = False
                    End If


                    If Me.IsBottomBreaklineOmitted And addBreakline Then
                        codePairStyle.OmittedProfileStyle.StyleLinearPath(Me.BottomProfile)
                        Me.BottomProfile.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.sectionalBreaklineBottom, Me.ParentSection.StringName)
                        Me.BottomProfile.LayerName = "omittedLinearBreakline"
                        retVal.Add(Me.BottomProfile)
                    Else


                        If addBreakline Then
                            codePairStyle.IncludedProfileStyle.StyleLinearPath(Me.BottomProfile)
                            Me.BottomProfile.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.sectionalBreaklineBottom, Me.ParentSection.StringName)
                            Me.BottomProfile.LayerName = "sectionalBreakline"
                            retVal.Add(Me.BottomProfile)
                        End If
                    End If

                End If

                'Top
                Me.TopProfile = New Eyeshot.Entities.LinearPath(topPoints)
                If Me.TopProfile IsNot Nothing Then

                    Dim sectionStyle As BELVETECSubgradeSectionStyle = Me.ParentSection.ParentString.ParentSubModel.GetSectionStyle()
                    Dim codePairStyle As BELVETECSubCodePairStyle = sectionStyle.GetCodePairStyle(Me.Code1, Me.Code2, Me.LayerIndex, False)
                    Dim addBreakline As Boolean = True


                    If Me.IsTopBreaklineOmitted And onlyIncluded Then
                        addBreakline = False
                    End If


                    If Me.IsTopBreaklineOmitted And addBreakline Then
                        codePairStyle.OmittedProfileStyle.StyleLinearPath(Me.TopProfile)
                        Me.TopProfile.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.sectionalBreaklineTop, Me.ParentSection.StringName)
                        Me.TopProfile.LayerName = "omittedLinearBreakline"
                        retVal.Add(Me.TopProfile)
                    Else
                        If addBreakline Then
                            codePairStyle.IncludedProfileStyle.StyleLinearPath(Me.TopProfile)
                            Me.TopProfile.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.sectionalBreaklineTop, Me.ParentSection.StringName)
                            Me.TopProfile.LayerName = "sectionalBreakline"
                            retVal.Add(Me.TopProfile)
                        End If
                    End If

                End If

            End If

        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Returns False only when the bottom breakline is omitted and the top one is included. All
    ''' other combinations, including both omitted, return True.
    ''' </summary>
    Public Function isBottomBreakline() As Boolean

        If Not Me.IsBottomBreaklineOmitted Then
            Return True
        Else
            If Not Me.IsTopBreaklineOmitted Then
                Return False
            Else
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Uses the nudged viewer-space GetPoints overload, so one of the two ends carries the 0.005
    ''' offset nudge. The ByRef arguments are set to the first and last bottom points, stamped with
    ''' the parent chainage, and are left untouched when there are no bottom points.
    ''' </summary>
    Public Sub GetBottomStartEndPoints(ByRef code1Point As ardLibraries.BELVETECGeom.point, ByRef code2Point As ardLibraries.BELVETECGeom.point)

        Dim pointsListBottom As List(Of ardLibraries.BELVETECGeom.point) = New List(Of ardLibraries.BELVETECGeom.point)
        Dim pointsListTop As List(Of ardLibraries.BELVETECGeom.point) = New List(Of ardLibraries.BELVETECGeom.point)

        Me.GetPoints(pointsListBottom, pointsListTop)

        If pointsListBottom.Count > 0 Then

            code1Point = pointsListBottom.First
            code2Point = pointsListBottom.Last
            code1Point.chainage = Me.ParentSection.Chainage
            code2Point.chainage = Me.ParentSection.Chainage

        End If

    End Sub

    ''' <summary>
    ''' Same as GetBottomStartEndPoints but for the top string, whose nudged end is the first point
    ''' on the left side and the last on the right.
    ''' </summary>
    Public Sub GetTopStartEndPoints(ByRef code1Point As ardLibraries.BELVETECGeom.point, ByRef code2Point As ardLibraries.BELVETECGeom.point)

        Dim pointsListBottom As List(Of ardLibraries.BELVETECGeom.point) = New List(Of ardLibraries.BELVETECGeom.point)
        Dim pointsListTop As List(Of ardLibraries.BELVETECGeom.point) = New List(Of ardLibraries.BELVETECGeom.point)

        Me.GetPoints(pointsListBottom, pointsListTop)

        If pointsListTop.Count > 0 Then
            code1Point = pointsListTop.First
            code2Point = pointsListTop.Last
            code1Point.chainage = Me.ParentSection.Chainage
            code2Point.chainage = Me.ParentSection.Chainage
        End If

    End Sub

    ''' <summary>
    ''' Builds one polygon in raw section coordinates (offset, level, no exaggeration). The ring
    ''' goes bottom in order, then top reversed, and is closed by repeating the first coordinate.
    ''' The polygon's UserData holds the ID. It returns Nothing only when both strings are empty.
    ''' </summary>
    Public Function GetNTSPolygons() As List(Of Polygon)

        Dim gFactory As New GeometryFactory()

        Dim pointsListBottom As List(Of NetTopologySuite.Geometries.Coordinate) = New List(Of NetTopologySuite.Geometries.Coordinate)
        Dim pointsListTop As List(Of NetTopologySuite.Geometries.Coordinate) = New List(Of NetTopologySuite.Geometries.Coordinate)
        Me.GetSectionalCoordinates(pointsListBottom, pointsListTop)

        If pointsListBottom.Count = 0 AndAlso pointsListTop.Count = 0 Then

            Return Nothing

        End If

        ' The extra slot is for the closing coordinate added below.
        Dim combinedPoints As New List(Of NetTopologySuite.Geometries.Coordinate)(pointsListBottom.Count + pointsListTop.Count + 1)

        combinedPoints.AddRange(pointsListBottom)
        pointsListTop.Reverse()
        combinedPoints.AddRange(pointsListTop)

        ' Equals2D compares x and y only, so the ring is closed unless the last top point already
        ' sits exactly on the first bottom point.
        If combinedPoints.Count > 0 AndAlso Not combinedPoints.First().Equals2D(combinedPoints.Last()) Then
            combinedPoints.Add(combinedPoints.First())
        End If

        Dim shape As LinearRing = New LinearRing(combinedPoints.ToArray())
        Dim polygon As New Polygon(shape)
        polygon.UserData = Me.ID

        Dim pgList As New List(Of Polygon)
        pgList.Add(polygon)

        Return pgList

    End Function

    ''' <summary>
    ''' Converts raw bottom and top points to 2D coordinates, skipping any point equal in x and y to
    ''' the one just added. The lists should arrive empty, because setting Capacity below a list's
    ''' current Count throws.
    ''' </summary>
    Public Sub GetSectionalCoordinates(ByRef pointsListBottom As List(Of NetTopologySuite.Geometries.Coordinate), ByRef pointsListTop As List(Of NetTopologySuite.Geometries.Coordinate))

        If Me.SectionSubGradeData Is Nothing Then Return


        pointsListBottom.Capacity = Me.SectionSubGradeData.layerData.rawBottom.points.Count
        pointsListTop.Capacity = Me.SectionSubGradeData.layerData.rawTop.points.Count

        For Each coord In Me.SectionSubGradeData.layerData.rawBottom.points

            Dim c As NetTopologySuite.Geometries.Coordinate = New NetTopologySuite.Geometries.Coordinate(coord.x, coord.y)

            If pointsListBottom.Count = 0 OrElse Not c.Equals2D(pointsListBottom.Last()) Then
                pointsListBottom.Add(c)
            End If

        Next

        For Each coord In Me.SectionSubGradeData.layerData.rawTop.points

            Dim c As NetTopologySuite.Geometries.Coordinate = New NetTopologySuite.Geometries.Coordinate(coord.x, coord.y)

            If pointsListTop.Count = 0 OrElse Not c.Equals2D(pointsListTop.Last()) Then
                pointsListTop.Add(c)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Builds a filled, unselectable section-view region from GetSectionalPoints: bottom, then top
    ''' reversed, then back to the first bottom point. It is coloured from the material group's RGB,
    ''' or SandyBrown when Material has no group. No certificate or layer name is set. It returns
    ''' Nothing only when both strings are empty.
    ''' </summary>
    Public Function GetRegion2DDrawEntity(exaggeration As Double) As Eyeshot.Entities.Entity

        Dim pointsListBottom As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
        Dim pointsListTop As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
        Dim pointList As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)

        Me.GetSectionalPoints(pointsListBottom, pointsListTop, exaggeration)

        pointsListTop.Reverse()

        pointList.AddRange(pointsListBottom)
        pointList.AddRange(pointsListTop)

        If pointsListBottom.Count > 0 Then
            pointList.Add(pointsListBottom.First())
        End If
        If pointList.Count = 0 Then
            Return Nothing
        End If
        Dim linearPath As New Eyeshot.Entities.LinearPath(pointList)
        Dim region As New Eyeshot.Entities.Region(linearPath)
        region.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity

        Dim matGrp As BELVETECMaterialGroup = curSubStyles.GetMaterialGroup(Me.Material)

        If matGrp IsNot Nothing Then
            region.Color = Color.FromArgb(matGrp.R, matGrp.G, matGrp.B)
        Else
            region.Color = Color.SandyBrown
        End If

        region.Selectable = False
        Return region
    End Function

    ''' <summary>
    ''' Like the one-argument overload, but moves points by baseX and baseY, rejects any outline
    ''' with a plan edge over 200, and clips the region to extentsPolygon. The extents polygon is
    ''' moved by baseX only. A failed or empty intersection, or a result that is neither a Polygon
    ''' nor a MultiPolygon, gives Nothing.
    ''' </summary>
    Public Function GetRegion2DDrawEntity(exaggeration As Double, extentsPolygon As NetTopologySuite.Geometries.Polygon, Optional baseX As Double = 0, Optional baseY As Double = 0) As Eyeshot.Entities.Entity

        Dim pointsListBottom As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
        Dim pointsListTop As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
        Dim pointList As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)

        Me.GetSectionalPoints(pointsListBottom, pointsListTop, exaggeration)

        ApplyBaseToPoints(pointsListBottom, baseX, baseY)
        ApplyBaseToPoints(pointsListTop, baseX, baseY)

        pointsListTop.Reverse()
        pointList.AddRange(pointsListBottom)
        pointList.AddRange(pointsListTop)


        If pointsListBottom.Count > 0 Then
            pointList.Add(pointsListBottom.First())
        End If

        If pointList.Count = 0 Then
            Return Nothing
        End If

        ' The closing edge back to the first bottom point is part of pointList, so it is checked
        ' too.
        If HasSegmentsLongerThan(pointList, 200) Then
            Return Nothing
        End If

        Dim linearPath As New Eyeshot.Entities.LinearPath(pointList)
        Dim region As New Eyeshot.Entities.Region(linearPath)

        Dim regionPolygon As Polygon = ConvertLinearPathToPolygon(linearPath)
        Dim translatedExtentsPoly As Polygon = TranslatePolygon(extentsPolygon, baseX)
        If translatedExtentsPoly Is Nothing Then
            Return Nothing
        End If

        Dim intersectedPoly As NetTopologySuite.Geometries.Geometry

        ' Any exception from the NetTopologySuite intersection is swallowed and no region is
        ' drawn.
        Try
            intersectedPoly = regionPolygon.Intersection(translatedExtentsPoly)
        Catch ex As Exception
            Return Nothing
        End Try


        If intersectedPoly.IsEmpty Then
            Return Nothing
        End If

        Dim regionFromIntersection As Eyeshot.Entities.Region

        If TypeOf intersectedPoly Is Polygon Then
            regionFromIntersection = ConvertPolygonToRegion(TryCast(intersectedPoly, Polygon))
        ElseIf TypeOf intersectedPoly Is MultiPolygon Then
            Dim multiPoly As MultiPolygon = TryCast(intersectedPoly, MultiPolygon)
            ' Only the first piece of a multi-part clip is kept; any further pieces are not drawn.
            regionFromIntersection = ConvertPolygonToRegion(TryCast(multiPoly.Geometries(0), Polygon))
        End If

        If regionFromIntersection Is Nothing Then
            Return Nothing
        End If

        regionFromIntersection.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity

        Dim matGrp As BELVETECMaterialGroup = curSubStyles.GetMaterialGroup(Me.Material)

        If matGrp IsNot Nothing Then
            regionFromIntersection.Color = Color.FromArgb(matGrp.R, matGrp.G, matGrp.B)
        Else
            regionFromIntersection.Color = Color.SandyBrown
        End If

        regionFromIntersection.Selectable = False
        Return regionFromIntersection

    End Function

    ''' <summary>
    ''' Replaces each element with a new point offset in X and Y, keeping Z. The list object is
    ''' changed in place.
    ''' </summary>
    Private Sub ApplyBaseToPoints(ByRef points As List(Of Geometry.Point3D), baseX As Double, baseY As Double)

        For i As Integer = 0 To points.Count - 1

            points(i) = New Geometry.Point3D(points(i).X + baseX, points(i).Y + baseY, points(i).Z)

        Next

    End Sub

    ''' <summary>
    ''' Measures each consecutive pair in plan, ignoring Z. For example, (0, 0) to (150, 120) is
    ''' about 192.1 and passes, while (0, 0) to (160, 130) is about 206.2 and returns True.
    ''' </summary>
    Private Function HasSegmentsLongerThan(points As List(Of Geometry.Point3D), maxDistance As Double) As Boolean

        For i As Integer = 0 To points.Count - 2
            Dim p1 As Geometry.Point3D = points(i)
            Dim p2 As Geometry.Point3D = points(i + 1)
            Dim distance As Double = Math.Sqrt(Math.Pow(p2.X - p1.X, 2) + Math.Pow(p2.Y - p1.Y, 2))

            If distance > maxDistance Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the polygon from its coordinates with X moved by baseX and Y unchanged. The result
    ''' has a single shell and no holes.
    ''' </summary>
    Private Function TranslatePolygon(polygon As NetTopologySuite.Geometries.Polygon, baseX As Double) As NetTopologySuite.Geometries.Polygon
        ' A section without extents (a surface comparison) gives no polygon, so no region is drawn.
        If polygon Is Nothing Then Return Nothing

        Dim newCoords As New List(Of NetTopologySuite.Geometries.Coordinate)
        For Each coord As NetTopologySuite.Geometries.Coordinate In polygon.Coordinates
            Dim newCoord As New NetTopologySuite.Geometries.Coordinate(coord.X + baseX, coord.Y)
            newCoords.Add(newCoord)
        Next

        Dim translatedLinearRing As New NetTopologySuite.Geometries.LinearRing(newCoords.ToArray())

        ' Create a new translated polygon
        Return New NetTopologySuite.Geometries.Polygon(translatedLinearRing)

    End Function

    ''' <summary>
    ''' Drops Z and closes the ring if needed. Callers pass a path whose list was checked to be
    ''' non-empty, so First and Last have something to read.
    ''' </summary>
    Private Function ConvertLinearPathToPolygon(linearPath As Eyeshot.Entities.LinearPath) As NetTopologySuite.Geometries.Polygon
        Dim pts As List(Of Geometry.Point3D) = linearPath.Vertices.ToList()

        Dim coords As New List(Of NetTopologySuite.Geometries.Coordinate)

        For Each pt As Geometry.Point3D In pts
            coords.Add(New NetTopologySuite.Geometries.Coordinate(pt.X, pt.Y))
        Next

        If Not coords.First().Equals(coords.Last()) Then
            coords.Add(coords.First())
        End If

        Dim linearRing As NetTopologySuite.Geometries.LinearRing = New NetTopologySuite.Geometries.LinearRing(coords.ToArray())
        Dim polygon As NetTopologySuite.Geometries.Polygon = New NetTopologySuite.Geometries.Polygon(linearRing)

        Return polygon
    End Function

    ''' <summary>
    ''' Only the exterior ring is converted at Z 0, so any holes in the clipped polygon are not
    ''' drawn.
    ''' </summary>
    Private Function ConvertPolygonToRegion(polygon As NetTopologySuite.Geometries.Polygon) As Eyeshot.Entities.Region

        Dim coordinates As NetTopologySuite.Geometries.Coordinate() = polygon.ExteriorRing.Coordinates
        Dim pts As New List(Of Geometry.Point3D)

        For Each coord As NetTopologySuite.Geometries.Coordinate In coordinates
            pts.Add(New Geometry.Point3D(coord.X, coord.Y, 0))
        Next

        Dim linearpath As New Eyeshot.Entities.LinearPath(pts)
        Dim region As New Eyeshot.Entities.Region(linearpath)
        region.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity

        Return region

    End Function

    ''' <summary>
    ''' Returns the 3D fill for this region, or Nothing when the region is omitted, or when both
    ''' breaklines are omitted and the viewer manager is not showing omitted regions. It calls
    ''' GetPoints with calcDetails left True, so drawing also refreshes BottomSlope, depths,
    ''' Centroid and possibly the parent's ALocation.
    ''' </summary>
    Public Function GetRegionDrawEntity() As Eyeshot.Entities.Entity

        Dim retVal As Eyeshot.Entities.Region

        Dim allowAdd As Boolean = True

        If Me.IsOmitted Then
            allowAdd = False
        End If

        If Me.IsTopBreaklineOmitted And Me.IsBottomBreaklineOmitted Then
            If Not curViewerManager.ShowOmittedRegions Then
                allowAdd = False
            End If
        End If

        If allowAdd Then

            Dim pointsListBottom As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
            Dim pointsListTop As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
            Dim pointList As List(Of Geometry.Point3D) = New List(Of Geometry.Point3D)
            Me.GetPoints(pointsListBottom, pointsListTop)

            pointsListTop.Reverse()

            pointList.AddRange(pointsListBottom)
            pointList.AddRange(pointsListTop)

            ' Closing the outline by repeating the first bottom point happens only when a bottom
            ' string exists.
            If pointsListBottom.Count > 0 Then
                pointList.Add(pointsListBottom.First())
            End If
            If pointList.Count = 0 Then
                Return Nothing
            End If
            Dim linearPath As New Eyeshot.Entities.LinearPath(pointList)
            Dim region As New Eyeshot.Entities.Region(linearPath)
            region.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity

            Dim matGrp As BELVETECMaterialGroup = curSubStyles.GetMaterialGroup(Me.Material)

            If matGrp IsNot Nothing Then
                region.Color = Color.FromArgb(matGrp.R, matGrp.G, matGrp.B)
            Else
                region.Color = Color.SandyBrown
            End If

            ' In rendered visual styles a region with a material group is converted to a smooth
            ' mesh and given that group's material. Without a group it stays a plain coloured
            ' region, as in the other styles.
            If curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.rendered Or curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.renderedWithEdges Then
                If matGrp IsNot Nothing Then
                    Dim mesh As Eyeshot.Entities.Mesh = region.ConvertToMesh(0, 0, Eyeshot.Entities.Mesh.natureType.Smooth, True)
                    Call BELVETECVisualisation.ApplyMaterial(mesh, matGrp.Name, False)
                    mesh.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.region, Me.ParentSection.StringName)
                    mesh.LayerName = "region"
                    mesh.Selectable = False
                    Return mesh
                Else
                    region.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.region, Me.ParentSection.StringName)
                    region.LayerName = "region"
                    region.Selectable = False
                    Return region
                End If
            Else
                region.EntityData = New BELVETECEntityCertificate(Me.GUID, BELVETECSubEnums.entityType.region, Me.ParentSection.StringName)
                region.LayerName = "region"
                region.Selectable = False
                Return region
            End If
        Else


        End If


    End Function

    ''' <summary>
    ''' Copies only the two breakline omission flags; IsOmitted, codes, slopes and the split flag
    ''' are left as they are.
    ''' </summary>
    Public Sub SetRegionPropertiesFromRegion(parentRegion As BELVETECSubRegion)

        Me.IsTopBreaklineOmitted = parentRegion.IsTopBreaklineOmitted
        Me.IsBottomBreaklineOmitted = parentRegion.IsBottomBreaklineOmitted

    End Sub

    ''' <summary>
    ''' Fills a new editor panel form's labels and check boxes from this region and its parent
    ''' section, then returns the form's inner pnlSB. The function has no declared type, so the
    ''' result is an Object.
    ''' </summary>
    Public Function GetPropertiesPanel()

        Dim pnlSB As New AJEBfrmSubgradeEditorPanels()

        pnlSB.lblSBStringName.Text = Me.ParentSection.StringName
        pnlSB.lblSBChainage.Text = FormatNumber(Me.ParentSection.Chainage, 3)
        pnlSB.lblSBCode1.Text = Me.Code1
        pnlSB.lblSBCode2.Text = Me.Code2
        pnlSB.lblSBLayerIndex.Text = Me.LayerIndex
        pnlSB.lblSBMaterial.Text = Me.Material
        pnlSB.lblSBRegionArea.Text = FormatNumber(Me.Area, 2)
        pnlSB.lblSBRegionBottom.Text = Me.IsBottom
        pnlSB.chkSBOmitBottomBreakLine.Checked = Me.IsBottomBreaklineOmitted
        pnlSB.chkSBOmitTopBreakline.Checked = Me.IsTopBreaklineOmitted
        pnlSB.chkCreateSplit.Checked = Me.IsSplitsBreaklines

        Return pnlSB.pnlSB

    End Function


End Class
