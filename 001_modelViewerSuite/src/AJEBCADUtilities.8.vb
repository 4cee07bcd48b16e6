' Reads saved CAD output settings and, when asked, a list of drawn CAD entities from a line-based
' text file into the class's shared lists and flags, and defines the small record types those
' lists hold. loadCAD picks the file: the newer layout first, then the older one, and otherwise a
' common default read as settings only. Both loaders read one value per line in a fixed order, so
' the file's writer and these readers must agree line for line. Entity handles are resolved
' against an open drawing database. Two further helpers scale a ring of points through an AutoCAD
' polyline and split a string's chainages into cut and fill ranges against a surface.
Imports System.IO
Imports ardLibraries.BELVETECGeom
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports ardLibraries.modPublics
Imports ardLibraries


Partial Public Class AJEBCADUtilities

    ''' <summary>
    ''' Reads the newer layout in this order: four flag lines, the sight distance layers and sight
    ''' table list, the line marking entries, the object entries and, unless SettingsOnly is set,
    ''' the drawn entity records. Each value sits on its own line, so adding or dropping one read
    ''' shifts every later value.
    ''' </summary>
    Private Shared Sub version2Load(ByVal SettingsOnly As Boolean, Optional ByVal fileName As String = "")
        'Load CAD output settings. Ability to load settings only (ie, no CAD entities)
        'Many items obsolete - changed to VisCAD2.txt from VisCAD.txt when code update to include variable sections on right of road
        LineMarkingOutput.Clear()
        ObjectOutput.Clear()

        ' Handles saved in the file are resolved against the database of whichever document is
        ' active at the time of the call.
        Dim adoc As Autodesk.AutoCAD.ApplicationServices.Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = adoc.Database

        Dim i As Integer

        ' With SettingsOnly False the passed name is replaced by the default data folder file, so
        ' a caller's path is honoured only for settings-only loads.
        If Not SettingsOnly Then
            'Load from default file
            fileName = zdat.filePaths.datafolder + "VisCAD2.txt"
            CADEntities.Clear()
        End If
        Dim line As String
        ' The reader is opened outside the Try, so a missing or locked file raises to the caller
        ' after the lists above have already been cleared.
        Dim sr As IO.StreamReader = New IO.StreamReader(fileName)

        Try
            line = sr.ReadLine
            ' CBool accepts text such as "True" or "False", as written by Boolean.ToString, and
            ' also numeric text where zero gives False.
            AutoUpdate = CBool(line)
            line = sr.ReadLine
            OutputLinemarking = CBool(line)
            line = sr.ReadLine
            OutputSightDistance = CBool(line)
            line = sr.ReadLine
            OutputObjects = CBool(line)

            'Load sight distance
            Dim layerName As String
            layerName = sr.ReadLine
            Dim except As String
            except = sr.ReadLine
            ' The first layer line becomes the visible layer and the second the obstructed layer
            ' of the sight distance output.
            Dim sdOutput As New AJEBSDOutput(layerName, except)
            Dim totalSdTables As Integer = sr.ReadLine
            Dim totalVisibleLayers As Integer
            totalVisibleLayers = totalSdTables
            ' The loop runs from 0 to the count inclusive, so a count line of 3 must be followed
            ' by four name/flag pairs; any other number of pairs shifts all later values.
            For i = 0 To totalVisibleLayers
                Dim tLayer As String
                tLayer = sr.ReadLine
                Dim include As Boolean
                include = Convert.ToBoolean(sr.ReadLine)
                Dim tAddLayer As New BELVETECSightTableCADEntry(tLayer, include)
                sdOutput.sightTableList.Add(tAddLayer)
            Next
            ' The shared sight distance output is replaced only once its whole table list has been
            ' read.
            SightDistanceOutput = sdOutput

            'Load line marking entities 
            line = sr.ReadLine
            ' Each line marking entry takes three lines: layer, output flag, style. A count of 0
            ' skips the loop, and the next line is then read as the object count.
            Dim totLMEntities = CInt(line)
            For i = 0 To totLMEntities - 1
                Dim lmLayer As String
                lmLayer = sr.ReadLine
                line = sr.ReadLine
                Dim include As Boolean
                include = CBool(line)
                Dim style As String
                style = sr.ReadLine
                Dim lmOutput As New AJEBLMOutput(style, lmLayer, include)
                LineMarkingOutput.Add(lmOutput)
            Next


            'Get object details
            line = sr.ReadLine
            Dim totObjects = CInt(line)
            ' Each object entry takes five lines here: name, layer, block, output flag and rotate
            ' flag.
            For i = 0 To totObjects - 1
                Dim objectName As String
                objectName = sr.ReadLine
                Dim objectLayer As String
                objectLayer = sr.ReadLine
                Dim blockName As String
                blockName = sr.ReadLine
                line = sr.ReadLine
                Dim include As Boolean
                include = CBool(line)
                Dim rotateBlocks As Boolean
                rotateBlocks = Convert.ToBoolean(sr.ReadLine)
                ' The constructor receives these values in block, layer, name order, followed by
                ' the two flags.
                Dim newObject As New BELVETECObjectOutput(blockName, objectLayer, objectName, include, rotateBlocks)
                ObjectOutput.Add(newObject)
            Next

            If Not SettingsOnly Then
                'Get CAD entities list
                line = sr.ReadLine
                ' Each entity record takes twelve lines: block name, created flag, ID, closed
                ' flag, hatched flag, layer, not-found flag, entity handle, hatch handle, type, X
                ' and Y.
                Dim totEntities = CInt(line)
                For i = 0 To totEntities - 1
                    Dim newEntity As New AJEBCADEntity
                    Dim BlockName As String
                    Dim ID As String
                    Dim Created As Boolean
                    Dim isClosed As Boolean
                    Dim isHatched As Boolean
                    Dim Layer As String
                    Dim NotFound As Boolean
                    Dim objectId As New ObjectId
                    Dim objectidHatch As New ObjectId
                    Dim Type As String
                    BlockName = sr.ReadLine
                    line = sr.ReadLine
                    Created = CBool(line)
                    ID = sr.ReadLine
                    line = sr.ReadLine
                    isClosed = CBool(line)
                    line = sr.ReadLine
                    isHatched = CBool(line)
                    Layer = sr.ReadLine
                    line = sr.ReadLine
                    NotFound = CBool(line)
                    Dim cadId As Long
                    Try
                        line = sr.ReadLine
                        ' The handle is stored as hexadecimal text; for example "1A3" parses to
                        ' 419 before it is wrapped in a Handle and looked up.
                        cadId = CLng(Convert.ToInt64(line, 16))
                        Dim handle As Handle = New Handle(cadId)
                        ' A handle the drawing cannot resolve raises an AutoCAD exception, which
                        ' marks the entity NotFound instead of stopping the load; objectId then
                        ' keeps its empty default.
                        objectId = db.GetObjectId(False, handle, 0)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        NotFound = True
                    End Try
                    Try
                        line = sr.ReadLine
                        ' The hatch handle line is present in every record, hatched or not, and a
                        ' failed lookup here also marks the entity NotFound.
                        cadId = CLng(Convert.ToInt64(line, 16))
                        Dim handle As Handle = New Handle(cadId)
                        objectidHatch = db.GetObjectId(False, handle, 0)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        NotFound = True
                    End Try
                    Type = sr.ReadLine
                    line = sr.ReadLine
                    ' CDbl parses with the current culture settings, so the decimal separator
                    ' written in the file must match them.
                    Dim x As Double = CDbl(line)
                    line = sr.ReadLine
                    Dim y As Double = CDbl(line)
                    Dim pointList As New List(Of point)
                    ' Only one X/Y point is restored per entity; this layout stores no Z value and
                    ' no further points.
                    pointList.Add(New point(x, y))


                    newEntity._BlockName = BlockName
                    newEntity._Created = Created
                    newEntity._ID = ID
                    newEntity._isClosed = isClosed
                    newEntity._isHatched = isHatched
                    newEntity._Layer = Layer
                    newEntity._NotFound = NotFound
                    newEntity._ObjectID = objectId
                    newEntity._ObjectIDHatch = objectidHatch
                    newEntity._PointList = pointList
                    newEntity._Type = Type
                    CADEntities.Add(newEntity)
                Next
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here; the failure sets the shared error
            ' flag and adds a timed log line, and entries read before the failure stay in the
            ' lists.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString + ": " + "Error loading CAD output data: " + ex.Message)
            sr.Close()
        End Try

        Try
            ' FileLoaded is set whenever this point is reached, including after a logged load
            ' error.
            FileLoaded = True
            sr.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads the older layout. It matches the newer one except that the sight distance block has no
    ''' table list, the object entries have no rotate line and errors are not logged.
    ''' </summary>
    Private Shared Sub version1Load(ByVal SettingsOnly As Boolean, Optional ByVal fileName As String = "")
        'Load CAD output settings. Ability to load settings only (ie, no CAD entities)
        'Many items obsolete - changed to VisCAD2.txt from VisCAD.txt when code update to include variable sections on right of road
        LineMarkingOutput.Clear()
        ObjectOutput.Clear()

        ' Unlike the newer loader, handles are resolved against the working database rather than
        ' against the active document's database.
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim i As Integer

        If Not SettingsOnly Then
            'Load from default file
            fileName = zdat.filePaths.datafolder + "VisCAD.txt"
            CADEntities.Clear()
        End If
        Dim line As String
        Dim sr As IO.StreamReader = New IO.StreamReader(fileName)

        Try
            line = sr.ReadLine
            AutoUpdate = CBool(line)
            line = sr.ReadLine
            OutputLinemarking = CBool(line)
            line = sr.ReadLine
            OutputSightDistance = CBool(line)
            line = sr.ReadLine
            OutputObjects = CBool(line)

            'Load sight distance
            Dim layerName As String
            layerName = sr.ReadLine
            Dim except As String
            except = sr.ReadLine
            Dim sdOutput As New AJEBSDOutput(layerName, except)
            ' No sight table entries follow in this layout, so the sight distance output starts
            ' with an empty table list.
            SightDistanceOutput = sdOutput

            'Load line marking entities 
            line = sr.ReadLine
            Dim totLMEntities = CInt(line)
            For i = 0 To totLMEntities - 1
                Dim lmLayer As String
                lmLayer = sr.ReadLine
                line = sr.ReadLine
                Dim include As Boolean
                include = CBool(line)
                Dim style As String
                style = sr.ReadLine
                Dim lmOutput As New AJEBLMOutput(style, lmLayer, include)
                LineMarkingOutput.Add(lmOutput)
            Next

            'Get object details
            line = sr.ReadLine
            Dim totObjects = CInt(line)
            For i = 0 To totObjects - 1
                Dim objectName As String
                objectName = sr.ReadLine
                Dim objectLayer As String
                objectLayer = sr.ReadLine
                Dim blockName As String
                blockName = sr.ReadLine
                line = sr.ReadLine
                Dim include As Boolean
                include = CBool(line)
                ' Rotation is not stored in this layout, so each object entry is created with
                ' rotation turned on.
                Dim newObject As New BELVETECObjectOutput(blockName, objectLayer, objectName, include, True)
                ObjectOutput.Add(newObject)
            Next

            If Not SettingsOnly Then
                'Get CAD entities list
                line = sr.ReadLine
                Dim totEntities = CInt(line)
                ' Entity records use the same twelve-line layout as in the newer loader, with the
                ' same NotFound handling for handles that cannot be resolved.
                For i = 0 To totEntities - 1
                    Dim newEntity As New AJEBCADEntity
                    Dim BlockName As String
                    Dim ID As String
                    Dim Created As Boolean
                    Dim isClosed As Boolean
                    Dim isHatched As Boolean
                    Dim Layer As String
                    Dim NotFound As Boolean
                    Dim objectId As New ObjectId
                    Dim objectidHatch As New ObjectId
                    Dim Type As String
                    BlockName = sr.ReadLine
                    line = sr.ReadLine
                    Created = CBool(line)
                    ID = sr.ReadLine
                    line = sr.ReadLine
                    isClosed = CBool(line)
                    line = sr.ReadLine
                    isHatched = CBool(line)
                    Layer = sr.ReadLine
                    line = sr.ReadLine
                    NotFound = CBool(line)
                    Dim cadId As Long
                    Try
                        line = sr.ReadLine
                        cadId = CLng(Convert.ToInt64(line, 16))
                        Dim handle As Handle = New Handle(cadId)
                        objectId = db.GetObjectId(False, handle, 0)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        NotFound = True
                    End Try
                    Try
                        line = sr.ReadLine
                        cadId = CLng(Convert.ToInt64(line, 16))
                        Dim handle As Handle = New Handle(cadId)
                        objectidHatch = db.GetObjectId(False, handle, 0)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        NotFound = True
                    End Try
                    Type = sr.ReadLine
                    line = sr.ReadLine
                    Dim x As Double = CDbl(line)
                    line = sr.ReadLine
                    Dim y As Double = CDbl(line)
                    Dim pointList As New List(Of point)
                    pointList.Add(New point(x, y))


                    newEntity._BlockName = BlockName
                    newEntity._Created = Created
                    newEntity._ID = ID
                    newEntity._isClosed = isClosed
                    newEntity._isHatched = isHatched
                    newEntity._Layer = Layer
                    newEntity._NotFound = NotFound
                    newEntity._ObjectID = objectId
                    newEntity._ObjectIDHatch = objectidHatch
                    newEntity._PointList = pointList
                    newEntity._Type = Type
                    CADEntities.Add(newEntity)
                Next
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' The stream is closed and the error is dropped; the lists keep whatever was read
            ' before it.
            sr.Close()
        End Try

        Try
            FileLoaded = True
            sr.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Scales the ring's coordinates about basePoint by building a 3D polyline in memory, applying
    ''' a scaling matrix and reading the vertices back. The polyline is never added to the database,
    ''' so nothing is written to the drawing.
    ''' </summary>
    Public Shared Function ScaleLinearString(ByVal curString As NetTopologySuite.Geometries.LinearRing, basePoint As point, scale As Double) As List(Of point)
        'Based on original Document Manager to input point in data
        Try
            Dim returnPL As New List(Of point)
            Dim adoc As Autodesk.AutoCAD.ApplicationServices.Document = Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = adoc.Database
            Dim tm As Autodesk.AutoCAD.DatabaseServices.TransactionManager
            tm = db.TransactionManager
            Using curTrans As Transaction = tm.StartTransaction 'Start the transaction

                Dim acPoints As New Point3dCollection
                For Each ordinate In curString.Coordinates
                    acPoints.Add(New Point3d(ordinate.X, ordinate.Y, ordinate.Z))
                Next
                ' The polyline is built open. A LinearRing repeats its first coordinate as its
                ' last, so the closing point appears twice in the result.
                Dim objPolyline As New Polyline3d(Autodesk.AutoCAD.DatabaseServices.Poly3dType.SimplePoly, acPoints, False)
                ' The scaling centre has Z 0, so Z values scale too: with scale 2 and base (5,5),
                ' the vertex (6,5,1) becomes (7,5,2).
                objPolyline.TransformBy(Matrix3d.Scaling(scale, New Point3d(basePoint.X, basePoint.Y, 0)))
                ' Each vertex of a simple 3D polyline sits at a whole parameter, so stepping from
                ' 0 to EndParam yields one point per input coordinate; five ring coordinates give
                ' parameters 0 to 4.
                For i = 0 To CInt(objPolyline.EndParam)
                    returnPL.Add(New point(objPolyline.GetPointAtParameter(i).X, objPolyline.GetPointAtParameter(i).Y, objPolyline.GetPointAtParameter(i).Z))
                Next
            End Using

            ' If an AutoCAD exception is caught, the function ends with no Return and gives
            ' Nothing, so callers must allow for that.
            Return returnPL

        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Function

    ''' <summary>
    ''' Picks which settings file in the data folder to load, preferring the newer layout; the
    ''' fileName argument is not read here.
    ''' </summary>
    Public Shared Sub loadCAD(ByVal SettingsOnly As Boolean, Optional ByVal fileName As String = "")
        Dim loaded As Boolean = False

        '20131015.1: check which file exists
        Dim version1File As String = zdat.filePaths.datafolder + "VisCAD.txt"
        Dim version2File As String = zdat.filePaths.datafolder + "VisCAD2.txt"

        ' When both files exist, only the newer one is read.
        If File.Exists(version2File) Then
            loaded = True
            version2Load(SettingsOnly, version2File)
        End If

        If loaded = False And File.Exists(version1File) Then
            loaded = True
            version1Load(SettingsOnly, version1File)
        End If

        ' When neither file exists, a full load falls back to the common default file but reads it
        ' as settings only, so no entities are loaded and the entity list stays as it was. A
        ' settings-only call with neither file present changes nothing.
        If Not SettingsOnly And loaded = False Then
            Dim defaultFileFromCommonFiles As String = zdat.filePaths.commonFolder + ("Visualisation\cadOutputDefault.out")
            If File.Exists(defaultFileFromCommonFiles) Then
                version2Load(True, defaultFileFromCommonFiles)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Holds one drawn item as restored from the settings file; the loaders set every field except
''' offset, offset-polyline flag and rotation, which keep their initial values.
''' </summary>
Public Class AJEBCADEntity 'Represents a CAD item drawn in the drawing
    Public _Type As String
    Public _ObjectID As ObjectId
    Public _isClosed As Boolean
    Public _isHatched As Boolean
    Public _ObjectIDHatch As ObjectId
    Public _Layer As String
    Public _PointList As New List(Of point)
    Public _Created As Boolean = False
    Public _NotFound As Boolean = False
    Public _BlockName As String
    Public _ID As String
    Public _Offset As Double
    Public _OffsetPoly As Boolean = False
    Public _Rotation As Double = 0
    Public Sub New()
    End Sub
End Class

''' <summary>
''' One line marking setting: the style, the layer it is drawn on and whether it is output.
''' </summary>
Public Class AJEBLMOutput 'Represents CAD settings for linemarking
    Public _Style As String
    Public _Layer As String
    Public _Output As Boolean
    Public Sub New(ByVal Style As String, ByVal Layer As String, ByVal Output As Boolean)
        _Style = Style
        _Layer = Layer
        _Output = Output
    End Sub
End Class

''' <summary>
''' Sight distance output settings: layers for visible and obstructed results plus an output flag
''' for each sight table.
''' </summary>
Public Class AJEBSDOutput 'Represents the object holding information about how Sight Distance is read out into the CAD model scene

    'Layers to which we'll output
    Public _VisibleLayer As String
    Public _ObstructedLayer As String
    Public sightTableList As New List(Of BELVETECSightTableCADEntry) 'List to hold the sight table list 

    Public Sub New(ByVal VisibleLayer As String, ByVal ObstructedLayer As String)
        _VisibleLayer = VisibleLayer
        _ObstructedLayer = ObstructedLayer
    End Sub

    ''' <summary>
    ''' Builds the table list from a grid, taking each row's name from the second column and its
    ''' output flag from the first, with cell values converted implicitly.
    ''' </summary>
    Public Sub New(ByVal VisibleLayer As String, ByVal ObstructedLayer As String, dgvSightTable As DataGridView)
        _VisibleLayer = VisibleLayer
        _ObstructedLayer = ObstructedLayer

        For Each row As DataGridViewRow In dgvSightTable.Rows 'loop through all the sight tables on the project 
            Dim newSightTableItem As New BELVETECSightTableCADEntry(row.Cells(1).Value, row.Cells(0).Value)
            sightTableList.Add(newSightTableItem)
        Next

    End Sub

End Class

''' <summary>
''' Pairs a sight table name with whether it is output to CAD.
''' </summary>
Public Class BELVETECSightTableCADEntry 'Groups together sight table names and whether they should be output to CAD

    Public name As String
    Public outputCAD As Boolean

    Public Sub New(ByVal name As String, ByVal outputCAD As Boolean)

        Me.name = name
        Me.outputCAD = outputCAD

    End Sub

End Class

''' <summary>
''' One object setting: object name, layer, block name and flags for output and block rotation.
''' </summary>
Public Class BELVETECObjectOutput
    Public _ObjectName As String
    Public _Layer As String
    Public _BlockName As String
    Public _Output As Boolean
    Public _Rotate As Boolean
    Public Sub New(ByVal ObjectName As String, ByVal Layer As String, ByVal BlockName As String, ByVal Output As Boolean, ByVal Rotate As Boolean)
        _ObjectName = ObjectName
        _Layer = Layer
        _BlockName = BlockName
        _Output = Output
        _Rotate = Rotate
    End Sub
End Class

''' <summary>
''' Plain layer description holding name, colour index, linetype, plot flag and transparency; the
''' values are stored without checks.
''' </summary>
Public Class AJEBCADLayer
    Private _layerName As String
    Private _colorIndex As Integer
    Private _lineType As String
    Private _plot As Boolean
    Private _transparency As Integer

    Public Sub New(layerName As String, colorIndex As Integer, lineType As String, plot As Boolean, transparency As Integer)
        Me.LayerName = layerName
        Me.ColorIndex = colorIndex
        Me.LineType = lineType
        Me.Plot = plot
        Me.Transparency = transparency
    End Sub

    Public Property LayerName() As String
        Get
            Return Me._layerName
        End Get
        Set(ByVal value As String)
            Me._layerName = value
        End Set
    End Property

    Public Property ColorIndex() As Integer
        Get
            Return Me._colorIndex
        End Get
        Set(ByVal value As Integer)
            Me._colorIndex = value
        End Set
    End Property

    Public Property LineType() As String
        Get
            Return Me._lineType
        End Get
        Set(ByVal value As String)
            Me._lineType = value
        End Set
    End Property

    Public Property Plot() As Boolean
        Get
            Return Me._plot
        End Get
        Set(ByVal value As Boolean)
            Me._plot = value
        End Set
    End Property

    Public Property Transparency() As Integer
        Get
            Return Me._transparency
        End Get
        Set(ByVal value As Integer)
            Me._transparency = value
        End Set
    End Property
End Class

''' <summary>
''' Holds a string, a code, a surface and a chainage window, and splits the window into cut and fill
''' ranges stored as text in Ranges.
''' </summary>
Public Class BELVETECCodeCutFillRanges
    Private _stringName As String
    Private _code As String
    Private _surface As String
    Private _startChainage As Double
    Private _endChainage As Double
    Private _tolerance As Double
    Private _output3DPolylines As Boolean = False
    Private _output2DPolylines As Boolean = False
    Private _cutLayer As String
    Private _fillLayer As String
    Private _ranges As New List(Of String)

    ''' <summary>
    ''' This constructor computes the ranges at once. The longer constructor below only stores
    ''' values, leaving Ranges empty until CalculateRanges is called.
    ''' </summary>
    Public Sub New(stringName As String, code As String, surface As String, startChainage As Double, endChainage As Double, Optional tolerance As Double = 0)
        _stringName = stringName
        _code = code
        _surface = surface
        _startChainage = startChainage
        _endChainage = endChainage
        _tolerance = tolerance
        CalculateRanges()
    End Sub

    Public Sub New(stringName As String, code As String, surface As String, startChainage As Double, endChainage As Double, tolerance As Double, output3DPolylines As Boolean,
                   output2DPolylines As Boolean, cutLayer As String, fillLayer As String)
        _stringName = stringName
        _code = code
        _surface = surface
        _startChainage = startChainage
        _endChainage = endChainage
        _tolerance = tolerance
        _output3DPolylines = output3DPolylines
        _output2DPolylines = output2DPolylines
        _cutLayer = cutLayer
        _fillLayer = fillLayer
    End Sub

    Public Property StringName() As String
        Get
            Return Me._stringName
        End Get
        Set(ByVal value As String)
            Me._stringName = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return Me._code
        End Get
        Set(ByVal value As String)
            Me._code = value
        End Set
    End Property

    Public Property Surface() As String
        Get
            Return Me._surface
        End Get
        Set(ByVal value As String)
            Me._surface = value
        End Set
    End Property

    Public Property Tolerance() As Double
        Get
            Return Me._tolerance
        End Get
        Set(ByVal value As Double)
            Me._tolerance = value
        End Set
    End Property

    Public Property Output3DPolylines() As Boolean
        Get
            Return Me._output3DPolylines
        End Get
        Set(ByVal value As Boolean)
            Me._output3DPolylines = value
        End Set
    End Property

    Public Property Output2DPolylines() As Boolean
        Get
            Return Me._output2DPolylines
        End Get
        Set(ByVal value As Boolean)
            Me._output2DPolylines = value
        End Set
    End Property

    Public Property CutLayer() As String
        Get
            Return Me._cutLayer
        End Get
        Set(ByVal value As String)
            Me._cutLayer = value
        End Set
    End Property

    Public Property FillLayer() As String
        Get
            Return Me._fillLayer
        End Get
        Set(ByVal value As String)
            Me._fillLayer = value
        End Set
    End Property

    Public Property Ranges() As List(Of String)
        Get
            Return Me._ranges
        End Get
        Set(ByVal value As List(Of String))
            Me._ranges = value
        End Set
    End Property

    Public Property StartChainage() As Double
        Get
            Return Me._startChainage
        End Get
        Set(ByVal value As Double)
            Me._startChainage = value
        End Set
    End Property

    Public Property EndChainage() As Double
        Get
            Return Me._endChainage
        End Get
        Set(ByVal value As Double)
            Me._endChainage = value
        End Set
    End Property

    ''' <summary>
    ''' Walks every chainage of the string, compares the code value at each chainage inside the
    ''' window with the surface elevation plus Tolerance, and records a range each time the side
    ''' changes. Entries read "start|end|C" where the code was below and "start|end|F" where it was
    ''' at or above. For chainages 0, 10, 20, 30 with the code below, below, above, above, the
    ''' result is "0|20|C" then "20|30|F".
    ''' </summary>
    Public Sub CalculateRanges()
        ' Clearing first lets this be called again after any property changes without keeping
        ' stale entries.
        Ranges.Clear()
        Dim chainageList As List(Of Double) = LANTERIXApi.Strings.returnChainageListAll(StringName)
        Dim firstPoint As Boolean = True
        Dim newRange As Boolean = True
        Dim rangeStart As Double
        Dim rangeEnd As Double
        For Each chainage As Double In chainageList
            If chainage >= StartChainage And chainage <= EndChainage Then
                Dim codeValue As Double
                Dim originalChainage As Double
                ' The code value and the original chainage come back through ByRef arguments; the
                ' original chainage is then used to locate the grid point on the alignment.
                LANTERIXApi.Strings.returnCodeDetails(StringName, Code, chainage, codeValue, originalChainage)
                Dim gridPoint As point
                LANTERIXApi.Alignments.returnPoint(StringName, chainage, originalChainage, gridPoint)
                ' Tolerance raises the comparison level, so with surface 100 and tolerance 0.1 a
                ' code value of 100.05 still counts as below and falls in a C range.
                Dim surfaceValue As Double = LANTERIXApi.Surfaces.returnElevation(Surface, gridPoint.X, gridPoint.Y) + Tolerance
                ' The first chainage inside the window only sets the starting side and start
                ' chainage; no range is recorded until the side changes or the loop ends.
                If firstPoint Then
                    If codeValue < surfaceValue Then
                        newRange = True
                        rangeStart = chainage
                    Else
                        newRange = False
                        rangeStart = chainage
                    End If
                    firstPoint = False
                Else
                    If codeValue < surfaceValue Then
                        If newRange = False Then
                            Ranges.Add(rangeStart & "|" & chainage & "|F")
                            newRange = True
                            rangeStart = chainage
                        End If
                    Else
                        If newRange Then
                            Ranges.Add(rangeStart & "|" & chainage & "|C")
                            newRange = False
                            rangeStart = chainage
                        End If
                    End If
                End If
            End If
            ' rangeEnd follows every chainage in the list, including those outside the window, so
            ' the final range ends at the list's last chainage.
            rangeEnd = chainage
        Next
        ' The open range is closed here on every run, so Ranges ends with at least one entry; with
        ' no chainage inside the window it is "0|<last chainage>|C", because the start and side
        ' keep their initial values.
        If newRange Then
            Ranges.Add(rangeStart & "|" & rangeEnd & "|C")
        Else
            Ranges.Add(rangeStart & "|" & rangeEnd & "|F")
        End If
    End Sub

End Class
