' Represents one coded survey string: an ordered list of COGO points, the display points used for
' drawing, and links to its style and style set held as GUIDs. Style and set-table reads go
' through BELVETECSurveyStringSetTableManager every time, so the manager's list must already hold
' the matching set. Offset strings are shallow copies of a parent that record the parent GUID and
' the offset distance. Level queries project onto the draw points with Eyeshot geometry, while
' length is measured in plan from the COGO points through NetTopologySuite. SplitByDistance runs a
' dialog and then a fixed chain of point, group, string and file updates.
Imports AutoCAD = Autodesk.AutoCAD
Imports ACApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports AcDb = Autodesk.AutoCAD.DatabaseServices
Imports Geom = Autodesk.AutoCAD.Geometry

Imports System.Drawing.Color
Imports NetTopologySuite.Geometries
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics.zdat
Imports LANTERIXApi
Imports LANTERIXCommon

Public Class BELVETECSurveyString
    Private _code As String
    ''' <summary>
    ''' Ordered COGO points that make up the string; getLength reads these rather than DrawPoints.
    ''' </summary>
    Private _pointList As New List(Of BELVETECCogoPoint)
    Public _surveyStringStyleGUID As String
    Public _surveyStringSetTableGUID As String
    Private _surveyStringSetTable As BELVETECSurveyStringSetTable
    Private _surveyStringStyle As BELVETECSurveyStringStyle
    Private _selfIntersection As Boolean = False
    Private _intersectionsOtherString As Boolean = False
    Private _startPointGUID As String
    Private _requiresRedraw As Boolean = False
    Private _processBreaklines As Boolean = True
    Private _isNewSurveyString As Boolean = True
    Private _isClosed As Boolean = False
    Private _poly2dHandle As String = ""
    Private _poly3dHandle As String = ""
    ''' <summary>
    ''' Display vertices used by getLevel, kept apart from PointList; a MemberwiseClone copy shares
    ''' this same list object.
    ''' </summary>
    Private _drawPoints As New List(Of BELVETECGeom.point)
    ''' <summary>
    ''' Initial value only; the constructor overwrites it with the ArcToChordRate setting.
    ''' </summary>
    Private _arcSampleRate As Double = 0.01
    Private _tangentSampleRate As Double = 0.1
    Private _useTangentSampleRate As Boolean = False
    Private _isOffsetString As Boolean = False
    Private _offsetDistance As Double = 0
    Private _parentGUID As String

    Public GUID As String

    ''' <summary>
    ''' Shallow copy: the clone shares PointList, DrawPoints and the cached style and set-table
    ''' objects with this string, and keeps the same GUID.
    ''' </summary>
    Public Function Clone() As BELVETECSurveyString
        Clone = MemberwiseClone()
    End Function

    ''' <summary>
    ''' Builds an offset child as a shallow copy, so it shares this string's point and draw-point
    ''' lists. It gets its own GUID, records this string as its parent, and has both polyline
    ''' handles cleared so it does not refer to the parent's CAD entities. The parent's
    ''' RequiresRedraw and IsNewSurveyString values carry over unchanged.
    ''' </summary>
    Public Function createOffsetString(offsetDistance As Double, code As String) As BELVETECSurveyString
        createOffsetString = Me.MemberwiseClone()
        createOffsetString.GUID = BELVETECUtilities.GenerateGUID()
        createOffsetString.IsOffsetString = True
        createOffsetString.ParentGUID = GUID
        createOffsetString.OffsetDistance = offsetDistance
        createOffsetString.Code = code
        createOffsetString.Poly2dHandle = ""
        createOffsetString.Poly3dHandle = ""
    End Function

    Public Sub New(_code As String, _surveyStringSetTable As BELVETECSurveyStringSetTable, _surveyStringStyle As BELVETECSurveyStringStyle)

        ' The parameters have the same names as the fields, so Me. is needed to reach the fields.
        Me._code = _code
        Me._surveyStringSetTable = _surveyStringSetTable
        Me._surveyStringStyle = _surveyStringStyle
        _requiresRedraw = True
        _isNewSurveyString = True
        ' A Nothing style or set table throws here; the empty catch leaves the matching GUID field
        ' Nothing instead of failing construction.
        Try
            _surveyStringStyleGUID = _surveyStringStyle.GUID
        Catch ex As Exception
        End Try
        Try
            _surveyStringSetTableGUID = _surveyStringSetTable.GUID
        Catch ex As Exception
        End Try
        ' ArcSampleRate is read from the shared settings, so they are initialised through a
        ' Launcher first if nothing else has done so yet.
        If SurveyStringManager.Settings Is Nothing Then
            Dim launcher As New Launcher
            launcher.initSettings()
        End If
        ArcSampleRate = SurveyStringManager.Settings.ArcToChordRate
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub

    Public Property Code As String
        Get
            Code = _code
        End Get
        Set(value As String)
            _code = value
        End Set
    End Property

    Public Property PointList As List(Of BELVETECCogoPoint)
        Get
            PointList = _pointList
        End Get
        Set(value As List(Of BELVETECCogoPoint))
            _pointList = value
        End Set
    End Property

    Private Property SurveyStringStyleGUID As String
        Get
            SurveyStringStyleGUID = _surveyStringStyleGUID
        End Get
        Set(value As String)
            _surveyStringStyleGUID = value
        End Set
    End Property

    ''' <summary>
    ''' The getter ignores the cached _surveyStringStyle and resolves the style by GUID inside the
    ''' set table, which is itself found by GUID in the manager. The set table must therefore be
    ''' registered there. The result is Nothing when no style in that set carries the GUID.
    ''' </summary>
    Public Property SurveyStringStyle As BELVETECSurveyStringStyle
        Get
            SurveyStringStyle = SurveyStringSetTable.returnStyle(SurveyStringStyleGUID)

        End Get
        Set(value As BELVETECSurveyStringStyle)
            If Not value Is Nothing Then
                _surveyStringStyleGUID = value.GUID
                _surveyStringStyle = value
            Else
                _surveyStringStyleGUID = ""
            End If

        End Set
    End Property

    ''' <summary>
    ''' The getter looks the set up by GUID in the manager's list on each read. The setter reads
    ''' value.GUID, so it needs a non-Nothing value.
    ''' </summary>
    Public Property SurveyStringSetTable As BELVETECSurveyStringSetTable
        Get
            SurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(_surveyStringSetTableGUID)
        End Get
        Set(value As BELVETECSurveyStringSetTable)
            _surveyStringSetTableGUID = value.GUID
            _surveyStringSetTable = value
        End Set
    End Property

    Private Property SurveyStringSetTableGUID As String
        Get
            SurveyStringSetTableGUID = _surveyStringSetTableGUID
        End Get
        Set(value As String)
            _surveyStringSetTableGUID = value
        End Set
    End Property

    Public Property SelfIntersection As Boolean
        Get
            SelfIntersection = _selfIntersection
        End Get
        Set(value As Boolean)
            _selfIntersection = value
        End Set
    End Property

    Public Property IntersectionsOtherString As Boolean
        Get
            IntersectionsOtherString = _intersectionsOtherString
        End Get
        Set(value As Boolean)
            _intersectionsOtherString = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to StartPointGUID1, so both properties read and write the same _startPointGUID.
    ''' </summary>
    Public Property StartPointGUID As String
        Get
            StartPointGUID = StartPointGUID1
        End Get
        Set(value As String)
            StartPointGUID1 = value
        End Set
    End Property

    Public Property StartPointGUID1 As String
        Get
            StartPointGUID1 = _startPointGUID
        End Get
        Set(value As String)
            _startPointGUID = value
        End Set
    End Property

    Public Property RequiresRedraw As Boolean
        Get
            RequiresRedraw = _requiresRedraw
        End Get
        Set(value As Boolean)
            _requiresRedraw = value
        End Set
    End Property

    Public Property IsNewSurveyString As Boolean
        Get
            IsNewSurveyString = _isNewSurveyString
        End Get
        Set(value As Boolean)
            _isNewSurveyString = value
        End Set
    End Property

    Public Property Poly2dHandle As String
        Get
            Poly2dHandle = _poly2dHandle
        End Get
        Set(value As String)
            _poly2dHandle = value
        End Set
    End Property

    Public Property Poly3dHandle As String
        Get
            Poly3dHandle = _poly3dHandle
        End Get
        Set(value As String)
            _poly3dHandle = value
        End Set
    End Property

    Public Property DrawPoints As List(Of BELVETECGeom.point)
        Get
            DrawPoints = _drawPoints
        End Get
        Set(value As List(Of BELVETECGeom.point))
            _drawPoints = value
        End Set
    End Property

    Public Property ArcSampleRate As Double
        Get
            ArcSampleRate = _arcSampleRate
        End Get
        Set(value As Double)
            _arcSampleRate = value
        End Set
    End Property

    Public Property TangentSampleRate As Double
        Get
            TangentSampleRate = _tangentSampleRate
        End Get
        Set(value As Double)
            _tangentSampleRate = value
        End Set
    End Property

    Public Property UseTangentSampleRate As Boolean
        Get
            UseTangentSampleRate = _useTangentSampleRate
        End Get
        Set(value As Boolean)
            _useTangentSampleRate = value
        End Set
    End Property

    Public Property IsOffsetString As Boolean
        Get
            IsOffsetString = _isOffsetString
        End Get
        Set(value As Boolean)
            _isOffsetString = value
        End Set
    End Property

    Public Property OffsetDistance As Double
        Get
            OffsetDistance = _offsetDistance
        End Get
        Set(value As Double)
            _offsetDistance = value
        End Set
    End Property

    Public Property ParentGUID As String
        Get
            ParentGUID = _parentGUID
        End Get
        Set(value As String)
            _parentGUID = value
        End Set
    End Property

    Public Property IsClosed As Boolean
        Get
            IsClosed = _isClosed
        End Get
        Set(value As Boolean)
            _isClosed = value
        End Set
    End Property

    Public Property ProcessBreaklines As Boolean
        Get
            ProcessBreaklines = _processBreaklines
        End Get
        Set(value As Boolean)
            _processBreaklines = value
        End Set
    End Property

    ''' <summary>
    ''' Selects the rendering target passed to draw: the Eyeshot viewport or the CAD drawing.
    ''' </summary>
    Public Enum drawLocation
        eyeshot
        cad
    End Enum

    Public Sub draw(location As drawLocation, Optional myVP As devDept.Eyeshot.Control.Design = Nothing)
        If location = drawLocation.eyeshot Then
            If Not myVP Is Nothing Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a polyline from DrawPoints and projects the query point onto it in 3D, then returns
    ''' the Z of the nearest point on the path. For draw points (0,0,10) and (10,0,20) and a query
    ''' at (5,0,15), the projection lands halfway and the result is 15.
    ''' </summary>
    Public Function getLevel(location As BELVETECGeom.point) As Double
        Dim locPt As New Point3D(location.X, location.Y, location.Z)
        Dim lPts As New List(Of Point3D)
        For Each ptPos In DrawPoints
            lPts.Add(New Point3D(ptPos.X, ptPos.Y, ptPos.Z))
        Next
        Dim lp As New LinearPath(lPts.ToArray)
        Dim t As Double

        ' When the projection does not succeed, no value is assigned and the function returns 0.
        If lp.Project(locPt, t) Then
            Dim pt = lp.PointAt(t)
            getLevel = pt.Z
        Else
        End If
    End Function

    ''' <summary>
    ''' Plan length of the COGO points: Z is dropped, so points at (0,0), (3,4) and (3,10) give 5 +
    ''' 6 = 11. The result is 0 if there are fewer than two points or if building the line throws.
    ''' </summary>
    Public Function getLength() As Double
        Try
            Dim coordList As New List(Of Coordinate)
            For Each pt As BELVETECCogoPoint In PointList
                coordList.Add(New Coordinate(pt.pointDetails.X, pt.pointDetails.Y))
            Next
            If coordList.Count > 1 Then
                Dim s As New LineString(coordList.ToArray)
                getLength = s.Length
                Exit Function
            End If
        Catch ex As Exception
            getLength = 0
        End Try
    End Function

    ''' <summary>
    ''' Opens the global editor on the point group that holds the strings and then loads this
    ''' string's points into it. The dialog is modeless, so refreshData runs as soon as it appears
    ''' and this method returns without waiting.
    ''' </summary>
    Public Sub showCodeEditor()

        Dim pointGroup As BELVETECCogoPointGroup = BELVETECStringTheoryCommands.GetPointGroupContainingStrings()
        Dim frm As New frmGlobalEditor(pointGroup)
        ACApp.ShowModelessDialog(frm)
        frm.refreshData(Me.PointList)

    End Sub

    ''' <summary>
    ''' The group is stored in SurveyStringManager.curPointGroup for the split and update calls
    ''' below. Nothing happens if no group is found, the dialog is cancelled, or the distance text
    ''' is not numeric.
    ''' </summary>
    Public Sub SplitByDistance()

        SurveyStringManager.curPointGroup = BELVETECStringTheoryCommands.GetPointGroupContainingStrings()
        If Not SurveyStringManager.curPointGroup Is Nothing Then
            Dim myfrm As New frmSplitByDistance(Me)
            ACApp.ShowModalDialog(myfrm)
            If Not myfrm.cancelled Then
                If IsNumeric(myfrm.txtSplitDistance.Text) Then

                    ' The steps after the split run in this order: point attributes are updated,
                    ' the current group's points go through updatePointsToCivil3D, every group is
                    ' refreshed, survey strings are rebuilt, points are saved to cogoPoints.dat in
                    ' the data folder, and toolspaces are updated.
                    StringCalc.splitByDistance(Me, CType(myfrm.txtSplitDistance.Text, Double))
                    BELVETECCogoPointManager.updatePointAttributes()
                    SurveyStringManager.curPointGroup.updatePointsToCivil3D(SurveyStringManager.curPointGroup.pointList)

                    For Each pointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                        pointGroup.update(Nothing, True)
                    Next

                    BELVETECCogoPointManager.updateSurveyStrings(Nothing, False)
                    BELVETECCogoPointManager.writePoints(filePaths.datafolder & "cogoPoints.dat", Nothing, False)
                    Utilities.updateToolspaces()
                End If
            End If
        End If

    End Sub
End Class
