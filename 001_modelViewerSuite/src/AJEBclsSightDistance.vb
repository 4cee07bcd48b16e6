' Checks road sight lines against the 3D scene and saves the settings those checks use. Per-road
' text files hold one record per check, made of a chainage, a criteria code and a description,
' followed by a lane-centre flag; the table load and save methods and LoadRequiredCriteriaStyles
' read and write this format. ComputeSightDistance walks a sight table's lines. For ordinary
' lines, returnEyeandTarget places the eye and the target on the alignment, adding a grade
' correction to the distance; intersection lines arrive with their points already built by
' SetupIntersectionCheck. CheckSightLine then tests each segment against surface meshes through
' InterceptMesh, and the results are drawn as coloured paths in the viewport. The shared
' UseLaneCentre flag is updated by the save and load methods.
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Tools
Imports devDept.Serialization
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports System.Drawing

Imports devDept.Eyeshot.Labels
Imports System.Windows.Forms
Imports System.IO
Imports System.Math
Imports ardLibraries


''' <summary>
''' Instance members drive a sight-distance walk along a road through the AJEBclsDrive base. The
''' Shared members handle file persistence and intersection setup, so they can be called without an
''' instance.
''' </summary>
Public Class AJEBclsSightDistance
    Inherits AJEBclsDrive
    '=====================================================================================
    'The bulk of this module takes a design speed to determine the required
    ' sight distance. This is then comnpared to the drawn road layout and any "hill tops"
    ' or obstructions are then flagged. 
    'A list of collision points or "hilltops" is then displayed to the user.
    '=====================================================================================

    Public Shared UseLaneCentre As Boolean = False

    ''' <summary>
    ''' When a Design is passed, vehicle positions are computed at once through the base class;
    ''' without one, CalculateVehiclePositions must be run later, before the drive is used.
    ''' </summary>
    Public Sub New(_Road As String, _StartChainage As Double,
                   _Increment As Double,
                   _EyeHeight As Double,
                   _Offset As Double,
                   _TargetHeight As Double,
                   _TargetOffset As Double,
                   _SightDistance As Double,
                   _ReverseDirection As Boolean,
                   _ShowTarget As Boolean, Optional ByRef myVP As Design = Nothing)
        MyBase.New(_Road, _StartChainage, _Increment, _EyeHeight, _Offset, _TargetHeight, _TargetOffset, _SightDistance, _ReverseDirection, _ShowTarget, myVP)
        Road = _Road
        Chainage = _StartChainage
        Increment = _Increment
        EyeHeight = _EyeHeight
        Offset = _Offset
        TargetHeight = _TargetHeight
        TargetOffset = _TargetOffset
        SightDistance = _SightDistance
        ReverseDirection = _ReverseDirection
        ShowTarget = _ShowTarget
        ' A new drive always starts from the first position, whatever chainage was supplied.
        Index = 0

        ' The standard urban codes are loaded on every construction, before any positions are
        ' calculated.
        BELVETECVisualisation.LoadStandardUrbanCodes()

        If myVP IsNot Nothing Then
            CalculateVehiclePositions(myVP)
        End If
    End Sub

    Public ShowTarget As Boolean
    Public mytarget As Mesh

    ''' <summary>
    ''' Advances the drive through the base UpdateDrive; the direction argument is not read here,
    ''' and the instance's ReverseDirection field is what returnEyeandTarget consults.
    ''' </summary>
    Public Sub SightDistanceDrive(ByRef myVP As Design, ReverseDirection As Boolean)

        UpdateDrive(myVP)

        If ShowTarget Then
        End If

    End Sub

    ''' <summary>
    ''' Returns one SightStyle for each distinct criteria code in the road's file, in first-seen
    ''' order. For example, codes A, B, A give two styles, A then B.
    ''' </summary>
    Public Shared Function LoadRequiredCriteriaStyles(RoadName As String) As List(Of SightStyle)
        Dim strRoadName As String = RoadName
        Dim StyleList As List(Of String) = New List(Of String)
        Dim MyStyles As New List(Of SightStyle)

        StyleList.Clear()
        MyStyles.Clear()

        Dim n, k As Integer

        ' Spaces are stripped only for the file name; the original name is kept in strRoadName for
        ' the SightLine records.
        RoadName = RoadName.Replace(" ", "")
        Dim sPath As String

        sPath = zdat.filePaths.datafolder & RoadName & "_SightDistance.txt"

        Try
            'Determine the coded styles needed for this layout.
            Dim reader As StreamReader = New StreamReader(sPath)
            ' The first line holds the last record index, not the record count, so the loop below
            ' reads count+1 records of three lines each; this matches what SaveRoadTable writes.
            Dim count As Integer = reader.ReadLine()

            For k = 0 To count
                Dim x As New SightLine
                x.RoadName = strRoadName
                x.Chainage = reader.ReadLine
                ' The second line of each record is the criteria code, which is the same column
                ' that SaveRoadTable writes from grid cell 1.
                Dim CheckSD As String = reader.ReadLine
                Dim NewSD As Boolean = True
                ' This is a linear duplicate check, so each code is collected only once however
                ' many chainages use it.
                For Each item In StyleList
                    If item = CheckSD Then NewSD = False
                Next
                If NewSD Then StyleList.Add(CheckSD)
                x.Description = reader.ReadLine()
            Next
            ' If the file is missing or short, the exception jumps straight past this point, and
            ' styles are built only from the codes read before the failure.
            reader.Close()
        Catch ex As Exception

        End Try

        For Each Item In StyleList
            Dim NewStyle As New SightStyle
            ' Each distinct code is resolved through the sight table manager; the freshly
            ' constructed SightStyle on the line above is replaced by the returned one.
            NewStyle = AJEBsightTableManager.returnSightStyle(Item)
            MyStyles.Add(NewStyle)
        Next

        'Fills a list of All the styles needed for this road for the road label color coding.
        Return MyStyles

    End Function

    ''' <summary>
    ''' Reset to False at the start of each ComputeSightDistance run.
    ''' </summary>
    Public Shared IntersectionResult As Boolean = False


    ''' <summary>
    ''' Checks every line in sightTable.sightCheck and adds one LinearPath per valid line to the
    ''' viewport, in a single AddRange at the end. Pass IntersectionCheck True for lines made by
    ''' SetupIntersectionCheck, so their prebuilt start and end points are kept rather than
    ''' recomputed.
    ''' </summary>
    Public Sub ComputeSightDistance(sightTable As AJEBsightTable, IntersectionCheck As Boolean, ShowVisible As Boolean, ShowObstructed As Boolean,
                                    ByRef myVP As Design, Optional myProgress As ToolStripProgressBar = Nothing)
        '==========================================================================================================================
        'This is the new seperate sight DISTANCE graph consturction code
        'We no longer need to do this in the HORIZONTALS table as it has a completely seperate control and user form.
        'We loaded the Sight Distance Table where it calculated the "Station, and height or height limit" details.
        'Now we do a Station Plus "X" Where X is the dialog entry.
        '==========================================================================================================================
        Dim SightDistanceList As New List(Of LinearPath)
        Dim RenderLineList As New List(Of Point3D)
        SightDistanceList.Clear()

        Dim LineWeight As Integer

        Dim PointCount As Integer
        Dim cntPoints As Integer = 0
        Dim PointsDone As Integer
        Dim ClashPoint As Point3D
        Dim SightDistanceTable As List(Of SightLine) = New List(Of SightLine)

        ' The table's own list is used, not a copy, so the Obstructed, NotValid, ClashPoint and
        ' myLinearPath results are written back onto the table's SightLine objects.
        SightDistanceTable = sightTable.sightCheck
        PointCount = sightTable.sightCheck.Count
        IntersectionResult = False

        Try
            ' The octree is built once for all meshes before the loop, not once per sight line.
            BELVETECVisualisation.buildOCTREEforAllMesh(BELVETECVisualisation.visform.eyeVisualisation)


            For Each Item In SightDistanceTable
                Try

                    ' Results from any earlier run are cleared, so a line that is no longer
                    ' blocked doesn't keep an old clash.
                    Item.Obstructed = False
                    Item.NotValid = False
                    Item.ClashPoint = New Point3D(0, 0, 0)

                    cntPoints += 1
                    ' The progress value is the percentage of lines started, rounded by CInt. For
                    ' example, 3 of 8 gives 37.5, which rounds to 38.
                    PointsDone = CInt(cntPoints / PointCount * 100)
                    If myProgress IsNot Nothing Then myProgress.Value = PointsDone

                    CheckSightLine(sightTable, Item, myVP, IntersectionCheck)

                    ' Visible and obstructed lines are drawn with separate colour and lineweight
                    ' sets from the line's style. The two conditions exclude each other, so each
                    ' line gets at most one path.
                    If ShowVisible And Item.Obstructed = False Then
                        RenderLineList.Clear()
                        RenderLineList.Add(Item.StartPoint)
                        RenderLineList.Add(Item.EndPoint)
                        Item.myLinearPath = New LinearPath(RenderLineList)
                        Item.myLinearPath.ColorMethod = colorMethodType.byLayer
                        Item.myLinearPath.Color = Color.FromArgb(Item.Style.VisColR, Item.Style.VisColG, Item.Style.VisColB)
                        Item.myLinearPath.LineWeightMethod = colorMethodType.byLayer
                        Item.myLinearPath.LineWeight = Item.Style.VisLineweight
                        Item.myLinearPath.EntityData = New MVSBase("", "", MVSType.SightDistance, "", "", "")
                        ' A path is still built for an invalid line and stored on the item, but it
                        ' is not added to the viewport.
                        If Item.NotValid = False Then SightDistanceList.Add(Item.myLinearPath)
                    End If

                    If ShowObstructed And Item.Obstructed Then
                        RenderLineList.Clear()
                        RenderLineList.Add(Item.StartPoint)
                        RenderLineList.Add(Item.EndPoint)
                        Item.myLinearPath = New LinearPath(RenderLineList)
                        Item.myLinearPath.ColorMethod = colorMethodType.byLayer
                        Item.myLinearPath.Color = Color.FromArgb(Item.Style.ObsColR, Item.Style.ObsColG, Item.Style.ObsColB)
                        Item.myLinearPath.LineWeightMethod = colorMethodType.byLayer
                        Item.myLinearPath.LineWeight = Item.Style.ObsLineweight
                        Item.myLinearPath.EntityData = New MVSBase("", "", MVSType.SightDistance, "", "", "")
                        If Item.NotValid = False Then SightDistanceList.Add(Item.myLinearPath)
                    End If
                Catch ex As Exception
                    ' A failure on one line is logged and the loop moves on to the next line.
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add("Sight distance error: " & ex.Message)
                End Try
            Next

            ' All paths are added in a single batch, followed by one Refresh.
            myVP.Entities.AddRange(SightDistanceList)
            myVP.Refresh()
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Compares against the shared ChainageList, whose string entries are converted to numbers for
    ''' the comparisons. Only entries below the given chainage count. For example, with entries 0,
    ''' 20 and 40, chainage 33 returns 1, and chainage 42 returns 2 straight away because 40 is
    ''' within 5. The result is -1 when no entry lies below the chainage within 10000.
    ''' </summary>
    Public Shared Function returnClosestChainageIndex(Chainage As Double) As Integer
        'Returns the index of the closest chainage entry preceding the provided chainage value
        Dim closeDistance As Double = 10000
        Dim closeIndex As Integer
        Dim index As Integer = 0

        ' Any chainage below 5 maps to the first entry without searching.
        If Chainage < 5 Then Return 0

        For Each item In ChainageList
            If Chainage > item Then
                Dim delta As Double = Abs(item - Chainage)
                If delta < closeDistance Then
                    closeDistance = delta
                    closeIndex = index
                    ' The first preceding entry within 5 is returned at once, even if a later
                    ' entry in the list is closer.
                    If delta < 5 Then Return closeIndex
                End If
            End If
            index += 1
        Next
        If closeDistance = 10000 Then closeIndex = -1
        Return closeIndex
    End Function

    ''' <summary>
    ''' Marks the line NotValid or Obstructed and records the nearest clash point. ClashDistance
    ''' starts large and is shared across every mesh tested, so ClashPoint ends as the hit nearest
    ''' the eye over the whole scene.
    ''' </summary>
    Private Sub CheckSightLine(sightTable As AJEBsightTable, ByRef sightLine As SightLine, ByRef myVP As Design, IntersectionCheck As Boolean)
        'This simple sub just checks intercepts with the dsign surface or bridges on the "surface" list to do this.
        Dim ClashDistance As Double = 1000000



        ' Intersection lines keep the points set by SetupIntersectionCheck; all other lines get
        ' their eye and target from the alignment here.
        If Not IntersectionCheck Then returnEyeandTarget(sightLine, sightTable)
        Dim MySegment As New Segment3D(sightLine.StartPoint, sightLine.EndPoint)
        ' Segments longer than 2000 are not tested or drawn.
        If MySegment.Length > 2000 Then sightLine.NotValid = True

        ' A start or end point at X=0, Y=0 is treated as a point that was never placed, which
        ' marks the line invalid.
        If sightLine.StartPoint.X = 0 And sightLine.StartPoint.Y = 0 Then sightLine.NotValid = True
        If sightLine.EndPoint.X = 0 And sightLine.EndPoint.Y = 0 Then sightLine.NotValid = True

        ' Elevations below -4900 mark the line invalid.
        If sightLine.StartPoint.Z < -4900 Or sightLine.EndPoint.Z < -4900 Then sightLine.NotValid = True
        If sightLine.EndPoint.Z < -4900 And sightLine.EndPoint.X = 0 Then sightLine.NotValid = True

        Try
            If sightLine.NotValid = False Then
                sightLine.mySegment = New Segment3D(sightLine.StartPoint, sightLine.EndPoint)

                For Each item In myVP.Entities
                    ' The test is an exact match on the full type name, so only plain Mesh
                    ' entities are tested.
                    If item.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                        Dim MyData As MVSBase = item.EntityData
                        ' Only design surfaces, base surfaces, lofts and extrusions can block a
                        ' line; other meshes in the scene are ignored.
                        If MyData.Type = MVSType.DesignSurface Or MyData.Type = MVSType.BaseSurface Or MyData.Type = MVSType.Loft Or MyData.Type = MVSType.Extrusions Then
                            ' The results go back through ByRef arguments straight into the
                            ' SightLine fields, and ClashDistance accumulates across the meshes.
                            InterceptMesh(item, sightLine.mySegment, sightLine.Obstructed, sightLine.ClashPoint, ClashDistance)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Sight distance error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the caller's clash state only when the mesh returns hits. ClashFound is never reset
    ''' to False here, so one blocking mesh keeps the line obstructed for all later meshes.
    ''' </summary>
    Private Sub InterceptMesh(ByVal myMesh As Entities.Mesh, ByVal MySegment As Segment3D,
                            ByRef ClashFound As Boolean, ByRef ClashPoint As Point3D, ByRef ClashDistance As Double)
        'Get localised clashes
        Dim IntersectList As IList(Of Entities.HitTriangle)
        Dim working As Double

        Try
            IntersectList = myMesh.FindClosestTriangle(Nothing, MySegment)

            For Each Pt In IntersectList
                ClashFound = True
                ' Hits are ranked by their distance from the segment's start point (the eye), and
                ' only a hit nearer than every earlier one replaces ClashPoint.
                working = MySegment.P0.DistanceTo(Pt.IntersectionPoint)
                If working < ClashDistance Then
                    ClashDistance = working
                    ClashPoint = Pt.IntersectionPoint
                End If
            Next

            If IntersectList.Count > 0 Then ClashFound = True
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Sight distance calculation error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Converts a fractional grade to percent and looks it up in the style's bands. Positive grades
    ''' use the U bands; zero and negative grades use the D bands on their absolute value. Each band
    ''' covers the range from its lower limit up to, but not including, the next limit. For example,
    ''' 0.045 becomes 4.5; if UGrade1 is 3 and UGrade2 is 6, the result is UCorrection1.
    ''' </summary>
    Private Function returnGradeCorrection(Grade As Double, mySightLine As SightLine) As Double
        'Errr at a given grade (minimum or maximum) on a given road what is the stopping distance correction?

        Dim myCorrection As Double

        ' The grade arrives as a fraction (0.05 is a 5% grade) and is compared in percent below.
        Grade *= 100

        If Grade > 0 Then
            'Assume a maximum grade to the "eyeheight location"
            Grade = Abs(Grade)
            If Grade > 0 And Grade < mySightLine.Style.GradeCorrectList.UGrade1 Then
                ' Grades below the first band limit get no correction.
                myCorrection = 0
            Else
                If Grade >= mySightLine.Style.GradeCorrectList.UGrade1 And Grade < mySightLine.Style.GradeCorrectList.UGrade2 Then
                    myCorrection = mySightLine.Style.GradeCorrectList.UCorrection1
                Else
                    If Grade >= mySightLine.Style.GradeCorrectList.UGrade2 And Grade < mySightLine.Style.GradeCorrectList.UGrade3 Then
                        myCorrection = mySightLine.Style.GradeCorrectList.UCorrection2
                    Else
                        If Grade >= mySightLine.Style.GradeCorrectList.UGrade3 And Grade < mySightLine.Style.GradeCorrectList.UGrade4 Then
                            myCorrection = mySightLine.Style.GradeCorrectList.UCorrection3
                        Else
                            ' Any grade at or above the fourth limit gets the fourth correction;
                            ' there is no upper cap.
                            If Grade >= mySightLine.Style.GradeCorrectList.UGrade4 Then
                                myCorrection = mySightLine.Style.GradeCorrectList.UCorrection4
                            Else
                                'Do nothing.
                            End If
                        End If
                    End If
                End If
            End If
        Else
            'Based off a minimum grade
            Grade = Abs(Grade)
            If Grade > 0 And Grade < mySightLine.Style.GradeCorrectList.DGrade1 Then
                myCorrection = 0
            Else
                If Grade >= mySightLine.Style.GradeCorrectList.DGrade1 And Grade < mySightLine.Style.GradeCorrectList.DGrade2 Then
                    myCorrection = mySightLine.Style.GradeCorrectList.DCorrection1
                Else
                    If Grade >= mySightLine.Style.GradeCorrectList.DGrade2 And Grade < mySightLine.Style.GradeCorrectList.DGrade3 Then
                        myCorrection = mySightLine.Style.GradeCorrectList.DCorrection2
                    Else
                        If Grade >= mySightLine.Style.GradeCorrectList.DGrade3 And Grade < mySightLine.Style.GradeCorrectList.DGrade4 Then
                            myCorrection = mySightLine.Style.GradeCorrectList.DCorrection3
                        Else
                            If Grade >= mySightLine.Style.GradeCorrectList.DGrade4 Then
                                myCorrection = mySightLine.Style.GradeCorrectList.DCorrection4
                            Else
                                'Do nothing.
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' A grade that falls into none of the bands returns 0, the default value of myCorrection.
        Return myCorrection
    End Function

    ''' <summary>
    ''' Sets the line's StartPoint, EndPoint, offsets and ActualCheckDistance from its chainage and
    ''' style. When the eye chainage lies outside the alignment, the line is marked NotValid and the
    ''' target is not placed.
    ''' </summary>
    Private Sub returnEyeandTarget(ByRef sightLine As SightLine, sightTable As AJEBsightTable)

        'sighttable contains two standard positions, the eye and target positions.
        'These contain values that increment along the alignment
        'We will need two seperate sets to avoid ongoing updating issues.

        Dim SightDistance As Double = 0
        Dim SurveySightDistance As Double
        Dim checkDistance As Double

        Dim EyeChainage As Double
        Dim TargetChainage As Double

        Dim validEye As Boolean = True
        ' The eye is placed on a fresh position object, filled from the table's eye template and
        ' then given this line's chainage.
        Dim MyEyePosition = New BELVETECPosition
        sightTable.eyePosition.clone(MyEyePosition)
        MyEyePosition.horizontal.chainage = sightLine.Chainage

        'Lets update this chainage through to elevation.
        MyEyePosition.horizontal.update()
        ' The horizontal position must be updated first, because its plan point feeds the vertical
        ' lookup that gives the elevation.
        MyEyePosition.vertical.pointLocation = MyEyePosition.horizontal.pointLocation
        MyEyePosition.vertical.addedElevation = sightLine.Style.EyeHeight
        ' A zero eye height is nudged to 0.001, so the added elevation passed to the vertical
        ' update is never exactly zero.
        If MyEyePosition.vertical.addedElevation = 0 Then MyEyePosition.vertical.addedElevation = 0.001
        MyEyePosition.vertical.update()
        ' Plan coordinates are shifted by the viewport transform so they match the scene's local
        ' origin; the Z value uses the elevation as returned.
        sightLine.StartPoint = New Point3D(MyEyePosition.horizontal.pointLocation.X - BELVETECVisLocalMVSettings.XTransform, MyEyePosition.horizontal.pointLocation.Y - BELVETECVisLocalMVSettings.YTransform, MyEyePosition.vertical.elevation)
        sightLine.calculatedEyeOffset = BELVETECUtilities.returnOffset(MyEyePosition.horizontal.referenceAlignment, MyEyePosition.horizontal.pointLocation.X, MyEyePosition.horizontal.pointLocation.Y)
        Dim alignStart As Double = BELVETECUtilities.returnStartChainage(MyEyePosition.horizontal.referenceAlignment)
        Dim alignEnd As Double = BELVETECUtilities.returnEndChainage(MyEyePosition.horizontal.referenceAlignment)
        ' The eye chainage must lie within the reference alignment's start and end chainages.
        If sightLine.Chainage < alignStart Or sightLine.Chainage > alignEnd Then
            validEye = False
            sightLine.NotValid = True
        End If


        'Eye position done. Target position is more complicated firstly we need the grade
        If sightLine.Style.GradeCorrectList.ApplyGradeCorrection And sightTable.associatedString <> "" And validEye Then
            Try
                Dim MyGrade As Double = BELVETECUtilities.returnVCGrade(sightTable.associatedString, sightLine.Chainage)
                ' Reverse travel flips the grade's sign, so a climb becomes a descent and uses the
                ' D bands.
                If ReverseDirection Then MyGrade *= -1
                ' Worked example: minimum 120 and grade -0.05 give -5%, so the D-band correction
                ' is added; with a correction of 10, the check distance is 130.
                SightDistance = sightLine.Style.MinimumSightDistance + returnGradeCorrection(MyGrade, sightLine)
                sightLine.ActualCheckDistance = SightDistance
            Catch ex As Exception

            End Try
        Else
            ' Without grade correction, or without an associated vertical string, the style's
            ' minimum distance is used as it stands.
            SightDistance = sightLine.Style.MinimumSightDistance
            sightLine.ActualCheckDistance = SightDistance
        End If

        ' The target lies ahead in chainage when the table runs forward and behind otherwise. For
        ' example, eye 1000 and distance 130 give a target at 1130 forward or 870 backward.
        If sightTable.forwardDirection Then
            TargetChainage = sightLine.Chainage + SightDistance
        Else
            TargetChainage = sightLine.Chainage - SightDistance
        End If
        Dim MyTargetPosition = New BELVETECPosition

        'Lets get the new target position with its grade corrected sight distance.
        Try
            If validEye Then
                sightTable.targetPosition.clone(MyTargetPosition)
                MyTargetPosition.horizontal.chainage = TargetChainage
                ' The target is forced onto the eye's reference alignment, so both ends of the
                ' line measure chainage on the same alignment.
                MyTargetPosition.horizontal.referenceAlignment = MyEyePosition.horizontal.referenceAlignment
                MyTargetPosition.horizontal.update()
                MyTargetPosition.vertical.pointLocation = MyTargetPosition.horizontal.pointLocation
                MyTargetPosition.vertical.addedElevation = sightLine.Style.TargetHeight
                ' The same nudge as for the eye: a zero target height becomes 0.001.
                If MyTargetPosition.vertical.addedElevation = 0 Then MyTargetPosition.vertical.addedElevation = 0.001
                MyTargetPosition.vertical.update()

                sightLine.EndPoint = New Point3D(MyTargetPosition.horizontal.pointLocation.X - BELVETECVisLocalMVSettings.XTransform, MyTargetPosition.horizontal.pointLocation.Y - BELVETECVisLocalMVSettings.YTransform, MyTargetPosition.vertical.elevation)
                sightLine.calculatedTargetOffset = BELVETECUtilities.returnOffset(MyTargetPosition.horizontal.referenceAlignment, MyTargetPosition.horizontal.pointLocation.X, MyTargetPosition.horizontal.pointLocation.Y)
            End If
        Catch ex As Exception

        End Try

        'Target is also accounting for a given "ending position" or "referenced offset" off the arc.
        alignStart = BELVETECUtilities.returnStartChainage(MyTargetPosition.horizontal.referenceAlignment)
        alignEnd = BELVETECUtilities.returnEndChainage(MyTargetPosition.horizontal.referenceAlignment)
        ' A target past either end of the alignment invalidates the line. For example, eye 1950
        ' plus 120 forward on an alignment ending at 2000 gives 2070, so lines near the end are
        ' not drawn.
        If TargetChainage < alignStart Or TargetChainage > alignEnd Then
            validEye = False
            sightLine.NotValid = True
        End If

    End Sub


    ''' <summary>
    ''' Appends intersection sight lines to curSightTable.sightCheck. All of them share one eye at
    ''' point A, and their targets step along the main road between the intersection chainage and
    ''' point B (when pointB is True) or point C. Nothing happens unless the table is flagged as an
    ''' intersection check.
    ''' </summary>
    Public Shared Sub SetupIntersectionCheck(ByRef curSightTable As AJEBsightTable, pointB As Boolean)
        Dim intersectionPoint As New Point3D

        Dim thisTargetChainage As Double
        Dim thisCriteriaStyle As SightStyle

        Try
            If curSightTable.isIntersectionCheck Then
                If pointB Then
                    thisCriteriaStyle = curSightTable.pointBCriteriaStyle
                Else
                    thisCriteriaStyle = curSightTable.pointCCriteriaStyle
                End If
                ' Point A's horizontal position is updated first, because its plan point feeds the
                ' vertical elevation.
                curSightTable.pointAPosition.horizontal.update()
                curSightTable.pointAPosition.vertical.pointLocation = curSightTable.pointAPosition.horizontal.pointLocation
                curSightTable.pointAPosition.vertical.update()
                ' Unlike returnEyeandTarget, the eye's elevation here includes the style's eye
                ' height and is passed through the exaggeration function.
                intersectionPoint = New Point3D(curSightTable.pointAPosition.horizontal.pointLocation.X - BELVETECVisLocalMVSettings.XTransform, curSightTable.pointAPosition.horizontal.pointLocation.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curSightTable.pointAPosition.vertical.elevation + thisCriteriaStyle.EyeHeight))

                If curSightTable.useCriteriaSightValue Then
                    If pointB Then
                        ' With criteria distances, point B lies the style's minimum sight distance
                        ' before the intersection and point C the same distance after it.
                        thisTargetChainage = curSightTable.intersectionChainage - thisCriteriaStyle.MinimumSightDistance
                    Else
                        thisTargetChainage = curSightTable.intersectionChainage + thisCriteriaStyle.MinimumSightDistance
                    End If
                Else
                    If pointB Then
                        thisTargetChainage = curSightTable.pointBChainage
                    Else
                        thisTargetChainage = curSightTable.pointCChainage
                    End If
                End If

                Dim steps As Double

                Dim chainStart As Double
                Dim chainEnd As Double
                ' The start and end are ordered so the sweep always runs in increasing chainage,
                ' whichever side the target lies on.
                If thisTargetChainage < curSightTable.intersectionChainage Then
                    chainStart = thisTargetChainage
                    chainEnd = curSightTable.intersectionChainage
                Else
                    chainStart = curSightTable.intersectionChainage
                    chainEnd = thisTargetChainage
                End If


                ' The number of check intervals between the two chainages. For example, a length
                ' of 100 with an interval of 10 gives 10 intervals.
                steps = (chainEnd - chainStart) / curSightTable.intCheckInterval

                Dim inc As Integer
                Dim stationCheck As Double

                ' Stations run from chainStart in steps of one interval, for steps intervals. For
                ' a length of 100 and an interval of 10, the stations are chainStart, +10, up to
                ' +90, so chainEnd itself is not checked.
                For inc = 0 To (steps - 1)
                    Try
                        If inc = 0 Then
                            stationCheck = chainStart
                        Else
                            stationCheck = chainStart + (inc * curSightTable.intCheckInterval)
                        End If
                        Dim thisTargetPosition As BELVETECPosition
                        If pointB Then
                            ' The table's point B or point C position object is reused and changed
                            ' in place, so after the loop it holds the last station checked.
                            thisTargetPosition = curSightTable.pointBPosition
                        Else
                            thisTargetPosition = curSightTable.pointCPosition
                        End If
                        'Lets get the new target position at this check station.
                        thisTargetPosition.horizontal.chainage = stationCheck
                        thisTargetPosition.horizontal.update()
                        thisTargetPosition.vertical.pointLocation = thisTargetPosition.horizontal.pointLocation
                        thisTargetPosition.vertical.update()

                        Dim MySightLine As New SightLine

                        ' For these lines, Chainage records the target station, not the eye's
                        ' chainage.
                        MySightLine.Chainage = stationCheck
                        MySightLine.RoadName = curSightTable.intMainAlignment
                        MySightLine.Style = thisCriteriaStyle
                        MySightLine.StartPoint = intersectionPoint
                        ' The target's Z value includes the target height and the same
                        ' exaggeration as the eye, so both ends are in the same vertical frame.
                        MySightLine.EndPoint = New Point3D(thisTargetPosition.horizontal.pointLocation.X - BELVETECVisLocalMVSettings.XTransform, thisTargetPosition.horizontal.pointLocation.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(thisTargetPosition.vertical.elevation + thisCriteriaStyle.TargetHeight))
                        MySightLine.ActualCheckDistance = MySightLine.Style.MinimumSightDistance
                        MySightLine.Description = "Intersection Check"
                        ' New lines are appended after any lines already in sightCheck, whose
                        ' earlier entries are left untouched.
                        curSightTable.sightCheck.Add(MySightLine)

                    Catch ex As Exception

                    End Try
                Next inc
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Shared LastSDUpdate As Integer = 0

    ''' <summary>
    ''' Chainages are stored as strings; returnClosestChainageIndex compares them as numbers.
    ''' </summary>
    Public Shared ChainageList As New List(Of String)


    ''' <summary>
    ''' A serializable pair of a numeric id and a description.
    ''' </summary>
    <Serializable>
    Public Structure CustomData
        Public id As UInt32
        Public Description As String
        Public Sub New(id As UInt32, ByVal Description As String)
            Me.id = id
            Me.Description = Description
        End Sub
    End Structure

    ''' <summary>
    ''' A single shared report form, created when the class is first used.
    ''' </summary>
    Public Shared frmSightReport As New AJEBfrmVisSightDistanceReport

    ''' <summary>
    ''' Writes each form field as text under /IntersectionCheck in the data folder's XML file. It
    ''' also updates the shared UseLaneCentre flag, provided the writes before it succeed.
    ''' </summary>
    Public Shared Sub SaveIntersectionCheck(myForm As AJEBfrmVisIntersectionCheck)
        Dim fname As String = modPublics.zdat.filePaths.datafolder & "IntersectionSightDistance.xml"
        Try
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "SideRoad", myForm.cboSideRoadAlignmentList.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "SideRoadChainage", myForm.txtEyeChainage.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "MainRoad", myForm.cboMainRoadAlignmentList.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "IntersectionChainage", myForm.txtIntersectionChainage.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "Interval", myForm.txtCheckInterval.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "PointBChainage", myForm.txtPointBChainage.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "PointBCriteria", myForm.cboPointBSightCriteria.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "PointCChainage", myForm.txtPointCChainage.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "PointCCriteria", myForm.cboPointCSightCriteria.Text)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "UseCriteriaDistance", myForm.chkUseCriteriaDistance.Checked)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "UseLaneCentre", myForm.chkUseLaneCentre.Checked)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "StartPointX", myForm.StartPointX)
            XMLHelper.Write_XML_Value(fname, "/IntersectionCheck", "StartPointY", myForm.StartPointY)
            ' The shared flag is set only after every write has succeeded, because any exception
            ' skips this line.
            UseLaneCentre = myForm.chkUseLaneCentre.Checked
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills the form from the XML file only when the file exists; otherwise the form keeps its
    ''' current values.
    ''' </summary>
    Public Shared Sub LoadIntersectionCheckForm(ByRef myForm As AJEBfrmVisIntersectionCheck)
        Dim fname As String = modPublics.zdat.filePaths.datafolder & "IntersectionSightDistance.xml"
        Try
            If System.IO.File.Exists(fname) Then
                myForm.cboSideRoadAlignmentList.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "SideRoad")
                myForm.txtEyeChainage.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "SideRoadChainage")
                myForm.cboMainRoadAlignmentList.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "MainRoad")
                myForm.txtIntersectionChainage.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "IntersectionChainage")
                myForm.txtCheckInterval.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "Interval")
                myForm.txtPointBChainage.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "PointBChainage")
                myForm.cboPointBSightCriteria.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "PointBCriteria")
                myForm.txtPointCChainage.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "PointCChainage")
                myForm.cboPointCSightCriteria.Text = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "PointCCriteria")
                myForm.chkUseCriteriaDistance.Checked = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "UseCriteriaDistance")
                ' The lane-centre and start-point reads each have their own Try, so a failure in
                ' either leaves the fields already loaded in place.
                Try
                    myForm.chkUseLaneCentre.Checked = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "UseLaneCentre")
                    UseLaneCentre = myForm.chkUseLaneCentre.Checked
                Catch ex As Exception

                End Try
                Try
                    myForm.StartPointX = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "StartPointX")
                    myForm.StartPointY = XMLHelper.Read_XML_Value(fname, "/IntersectionCheck", "StartPointY")
                    ' A nonzero X value is taken to mean a start point was picked, and the label
                    ' says so.
                    If myForm.StartPointX <> 0 Then myForm.lblStartPointSelected.Text = "Point specified."
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads a road's records into the grid, then reads the trailing lane-centre flag. The ByRef
    ''' UseLaneCentre parameter hides the shared field, so the class name is needed to update the
    ''' shared copy.
    ''' </summary>
    Public Shared Sub LoadRoadTable(Roadname As String, ByRef MyData As AJEBfrmVisSightTable, ByRef UseLaneCentre As Boolean)
        Dim strRoad = Roadname
        ' The grid is cleared before the file is opened, so a missing file leaves the grid empty.
        MyData.dgvSightTable.Rows.Clear()
        Roadname = Roadname.Replace(" ", "")
        Dim sPath As String
        sPath = modPublics.zdat.filePaths.datafolder & Roadname & "_SightDistance.txt"

        Try
            'Load up the positions and descriptions?
            Dim reader As StreamReader = New StreamReader(sPath)
            ' As in LoadRequiredCriteriaStyles, this line is the last record index, so count+1
            ' records are read.
            Dim count As Integer = reader.ReadLine

            For n = 0 To count
                Dim x As New SightLine
                x.RoadName = strRoad
                x.Chainage = reader.ReadLine()
                Dim GradeVal As String = reader.ReadLine()
                x.Description = reader.ReadLine()
                MyData.AddtoDGV(x.Chainage, GradeVal, MyData.dgvSightTable, x.Description)
            Next
            ' The flag after the records has its own Try, so the loaded rows survive if the flag
            ' can't be read.
            Try
                UseLaneCentre = reader.ReadLine
                AJEBclsSightDistance.UseLaneCentre = UseLaneCentre
            Catch ex As Exception

            End Try
            reader.Close()

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Writes the grid in the format the loaders expect: the last row index, then chainage,
    ''' criteria and description (cells 0, 1 and 3) for each row, then the lane-centre flag.
    ''' </summary>
    Public Shared Sub SaveRoadTable(RoadName As String, MyDGV As DataGridView, UseLaneCentre As Boolean)

        Dim x, n, i, j As Integer
        RoadName = RoadName.Replace(" ", "")
        Dim strRoadName As String
        Dim sPath As String
        strRoadName = RoadName
        sPath = modPublics.zdat.filePaths.datafolder & RoadName & "_SightDistance.txt"

        Try
            Dim writer As StreamWriter = New StreamWriter(sPath)
            ' RowCount-1 is written here so that the loaders' loop from 0 To count reads exactly
            ' RowCount records.
            writer.WriteLine(MyDGV.RowCount - 1)
            For i = 0 To MyDGV.RowCount - 1
                writer.WriteLine(MyDGV.Rows(i).Cells(0).Value.ToString)
                writer.WriteLine(MyDGV.Rows(i).Cells(1).Value.ToString)
                writer.WriteLine(MyDGV.Rows(i).Cells(3).Value.ToString)
            Next
            writer.WriteLine(UseLaneCentre)
            ' The class name is needed here because the parameter has the same name as the shared
            ' field.
            AJEBclsSightDistance.UseLaneCentre = UseLaneCentre
            writer.Close()

        Catch ex As Exception

        End Try


    End Sub


End Class
