' Stand-in of the CAD host's Autodesk.AutoCAD.EditorInput: prompts answered through Editor.PromptAnswer, selections, filters and jigs.
Imports System.Globalization
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.EditorInput

    Public Enum PromptStatus
        None = 5000
        Modeless = 5027
        Other = 5028
        OK = 5100
        Keyword = -5005
        Cancel = -5002
        [Error] = -5001
    End Enum

    Public Class Keyword
        Public Property GlobalName As String
        Public Property LocalName As String
        Public Property DisplayName As String
    End Class

    Public Class KeywordCollection
        Inherits ObjectModel.Collection(Of Keyword)
        Public Property [Default] As String
        Public Overloads Sub Add(globalName As String)
            Add(globalName, globalName, globalName)
        End Sub
        Public Overloads Sub Add(globalName As String, localName As String)
            Add(globalName, localName, localName)
        End Sub
        Public Overloads Sub Add(globalName As String, localName As String, displayName As String)
            MyBase.Add(New Keyword With {.GlobalName = globalName, .LocalName = localName, .DisplayName = displayName})
        End Sub
        ''' <summary>The keyword the text stands for (case-insensitive, a unique beginning is enough).</summary>
        Friend Function Match(text As String) As String
            Dim t = text.Trim()
            Dim exact = Me.FirstOrDefault(Function(k) String.Equals(k.LocalName, t, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(k.GlobalName, t, StringComparison.OrdinalIgnoreCase))
            If exact IsNot Nothing Then Return exact.GlobalName
            Dim starts = Me.Where(Function(k) t <> "" AndAlso k.LocalName.StartsWith(t, StringComparison.OrdinalIgnoreCase)).ToList()
            Return If(starts.Count = 1, starts(0).GlobalName, Nothing)
        End Function
    End Class

    Public Class PromptOptions
        Public Property Message As String = ""
        Public Property AllowNone As Boolean
        Public ReadOnly Property Keywords As New KeywordCollection()
        Public Sub New()
        End Sub
        Public Sub New(message As String)
            Me.Message = message
        End Sub
        Friend Function FullMessage() As String
            If Keywords.Count = 0 Then Return Message
            Return Message & " [" & String.Join("/", Keywords.Select(Function(k) k.DisplayName)) & "]"
        End Function
    End Class

    Public Class PromptPointOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PromptEntityOptions
        Inherits PromptOptions
        Friend ReadOnly allowed As New List(Of KeyValuePair(Of Type, Boolean))
        Friend rejectMessage As String = ""
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub SetRejectMessage(message As String)
            rejectMessage = message
        End Sub
        ''' <summary>
        ''' The host throws if AddAllowedClass is called before SetRejectMessage; this stub records
        ''' the class in either order.
        ''' </summary>
        Public Sub AddAllowedClass(type As Type, exactMatch As Boolean)
            allowed.Add(New KeyValuePair(Of Type, Boolean)(type, exactMatch))
        End Sub
        Friend Function Accepts(o As DBObject) As Boolean
            If allowed.Count = 0 Then Return True
            Return allowed.Any(Function(kv) If(kv.Value, o.GetType() Is kv.Key, kv.Key.IsInstanceOfType(o)))
        End Function
    End Class

    Public Class PromptSelectionOptions
        Inherits PromptOptions
        Public Property MessageForAdding As String = "Select objects:"
    End Class

    Public Class PromptStringOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PromptKeywordOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PromptDoubleOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PromptResult
        Public Property Status As PromptStatus
        Public Property StringResult As String = ""
        Friend Sub New(status As PromptStatus, text As String)
            Me.Status = status : StringResult = text
        End Sub
    End Class

    Public Class PromptPointResult
        Inherits PromptResult
        Public ReadOnly Property Value As Point3d
        Friend Sub New(status As PromptStatus, text As String, value As Point3d)
            MyBase.New(status, text)
            _Value = value
        End Sub
    End Class

    Public Class PromptEntityResult
        Inherits PromptResult
        Public ReadOnly Property ObjectId As ObjectId
        Friend Sub New(status As PromptStatus, text As String, id As ObjectId)
            MyBase.New(status, text)
            _ObjectId = id
        End Sub
    End Class

    Public Class PromptDoubleResult
        Inherits PromptResult
        Public ReadOnly Property Value As Double
        Friend Sub New(status As PromptStatus, text As String, value As Double)
            MyBase.New(status, text)
            _Value = value
        End Sub
    End Class

    Public Class PromptSelectionResult
        Inherits PromptResult
        Public ReadOnly Property Value As SelectionSet
        Friend Sub New(status As PromptStatus, value As SelectionSet)
            MyBase.New(status, "")
            _Value = value
        End Sub
    End Class

    Public Class SelectedObject
        Public ReadOnly Property ObjectId As ObjectId
        Public Sub New(id As ObjectId)
            _ObjectId = id
        End Sub
    End Class

    Public Class SelectionSet
        Implements IEnumerable
        Private ReadOnly ids As List(Of ObjectId)
        Friend Sub New(ids As IEnumerable(Of ObjectId))
            Me.ids = ids.ToList()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return ids.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As SelectedObject
            Get
                Return New SelectedObject(ids(index))
            End Get
        End Property
        Public Function GetObjectIds() As ObjectId()
            Return ids.ToArray()
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ids.Select(Function(i) New SelectedObject(i)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>Conditions on the entity type (0), layer (8), block name (2) and XData application (1001), with wildcards.</summary>
    Public Class SelectionFilter
        Private ReadOnly values As TypedValue()
        Public Sub New(values As TypedValue())
            Me.values = values
        End Sub
        ''' <summary>The host's wildcards: * ? # @ (a letter) . (not a letter or digit) [..] [~..] ~ (not) ` (escape), comma-separated alternatives.</summary>
        Friend Shared Function Wild(pattern As String, text As String) As Boolean
            Dim t = text.ToUpperInvariant()
            For Each raw In pattern.Split(","c)
                Dim p = raw.Trim().ToUpperInvariant()
                Dim neg = p.StartsWith("~")
                If neg Then p = p.Substring(1)
                Dim sb As New System.Text.StringBuilder()
                Dim i = 0
                While i < p.Length
                    Select Case p(i)
                        Case "`"c
                            If i + 1 < p.Length Then i += 1 : sb.Append("[" & p(i) & "]")
                        Case "@"c : sb.Append("[A-Z]")
                        Case "."c : sb.Append("[!A-Z0-9]")
                        Case "["c
                            sb.Append("[")
                            If i + 1 < p.Length AndAlso p(i + 1) = "~"c Then sb.Append("!") : i += 1
                        Case Else : sb.Append(p(i))
                    End Select
                    i += 1
                End While
                If (t Like sb.ToString()) <> neg Then Return True
            Next
            Return False
        End Function
        ''' <summary>The DXF name of an entity class.</summary>
        Friend Shared Function DxfName(e As Entity) As String
            Select Case True
                Case TypeOf e Is Polyline : Return "LWPOLYLINE"
                Case TypeOf e Is Polyline2d, TypeOf e Is Polyline3d : Return "POLYLINE"
                Case TypeOf e Is BlockReference : Return "INSERT"
                Case TypeOf e Is AttributeDefinition : Return "ATTDEF"
                Case TypeOf e Is AttributeReference : Return "ATTRIB"
                Case TypeOf e Is DBText : Return "TEXT"
                Case TypeOf e Is DBPoint : Return "POINT"
                Case TypeOf e Is RasterImage : Return "IMAGE"
                Case TypeOf e Is Table : Return "ACAD_TABLE"
                Case TypeOf e Is Autodesk.Civil.DatabaseServices.CogoPoint : Return "AECC_COGO_POINT"
                Case TypeOf e Is Autodesk.Civil.DatabaseServices.TinSurface : Return "AECC_TIN_SURFACE"
                Case Else : Return e.GetType().Name.ToUpperInvariant()
            End Select
        End Function
        Friend Function Accepts(e As Entity) As Boolean
            For Each tv In values
                Dim v = Convert.ToString(tv.Value, CultureInfo.InvariantCulture)
                ' Only these four group codes are checked here. Any other code, including the -4
                ' logical grouping operators the host supports, is ignored and lets the entity
                ' pass.
                Select Case tv.TypeCode
                    Case DxfCode.Start : If Not Wild(v, DxfName(e)) Then Return False
                    Case DxfCode.LayerName : If Not Wild(v, e.Layer) Then Return False
                    Case DxfCode.BlockName
                        Dim br = TryCast(e, BlockReference)
                        If br Is Nothing OrElse Not Wild(v, br.Name) Then Return False
                    Case DxfCode.ExtendedDataRegAppName : If e.GetXDataForApplication(v) Is Nothing Then Return False
                End Select
            Next
            Return True
        End Function
    End Class

    <Flags> Public Enum UserInputControls
        GovernedByUCSDetect = 0
        NullResponseAccepted = 1
        DoNotEchoCancelForCtrlC = 2
        DoNotUpdateLastPoint = 4
        NoDwgLimitsChecking = 8
        NoZeroResponseAccepted = 16
        NoNegativeResponseAccepted = 32
        Accept3dCoordinates = 128
        AcceptMouseUpAsPoint = 256
        AnyBlankTerminatesInput = 512
    End Enum

    Public Enum SamplerStatus
        OK = 0
        NoChange = 1
        Cancel = 2
    End Enum

    Public Class JigPromptOptions
        Public Property Message As String = ""
        Public Property UserInputControls As UserInputControls
    End Class

    Public Class JigPromptPointOptions
        Inherits JigPromptOptions
    End Class

    ''' <summary>What a jig asks for while dragging; the answers come from Editor.PromptAnswer.</summary>
    Public Class JigPrompts
        Private ReadOnly ed As Editor
        Friend Sub New(ed As Editor)
            Me.ed = ed
        End Sub
        Public Function AcquirePoint(options As JigPromptPointOptions) As PromptPointResult
            ' The options' UserInputControls are ignored in this stub, whereas the host applies
            ' them, for example taking an empty answer only when NullResponseAccepted is set.
            Return ed.GetPoint(New PromptPointOptions(options.Message))
        End Function
    End Class

    Public MustInherit Class Jig
        Protected MustOverride Function Sampler(prompts As JigPrompts) As SamplerStatus
        Friend Function RunSampler(p As JigPrompts) As SamplerStatus
            Return Sampler(p)
        End Function
    End Class

    ''' <summary>Drags one entity: Sampler reads the input, Update reshapes the entity.</summary>
    Public MustInherit Class EntityJig
        Inherits Jig
        Private ReadOnly _entity As Entity
        Protected Sub New(entity As Entity)
            _entity = entity
        End Sub
        Protected ReadOnly Property Entity As Entity
            Get
                Return _entity
            End Get
        End Property
        Protected MustOverride Function Update() As Boolean
        Friend Function RunUpdate() As Boolean
            Return Update()
        End Function
    End Class

    ''' <summary>The command line of a document. Every prompt is answered by PromptAnswer.</summary>
    Public Class Editor
        ''' <summary>The hook that answers prompts: it gets the prompt message and returns the typed text
        ''' ("x,y[,z]" for a point, a handle in hex for an entity, handles separated by spaces for a selection,
        ''' a keyword, a number); Nothing or "" cancels.</summary>
        Public Shared Property PromptAnswer As Func(Of String, String)
        Private ReadOnly doc As ApplicationServices.Document
        Private implied As New List(Of ObjectId)
        Public Property CurrentUserCoordinateSystem As Matrix3d = Matrix3d.Identity
        ''' <summary>The grips shown for the implied selection, from the grip overrules.</summary>
        Public ReadOnly Property Grips As New Dictionary(Of ObjectId, GripDataCollection)
        Friend Sub New(d As ApplicationServices.Document)
            doc = d
        End Sub
        ''' <summary>Null in the model tab; the paper space viewport otherwise.</summary>
        Public ReadOnly Property CurrentViewportObjectId As ObjectId
            Get
                Return doc.Database.PaperSpaceVportId
            End Get
        End Property
        Public Sub WriteMessage(message As String, ParamArray parameter As Object())
            ' Writes to the console instead of the host's command line.
            Console.Write(If(parameter Is Nothing OrElse parameter.Length = 0, message, String.Format(CultureInfo.InvariantCulture, message, parameter)))
        End Sub
        Private Function Ask(message As String) As String
            ' With no PromptAnswer hook set, every prompt comes back as a cancel, where the host
            ' would wait for the user to answer.
            If PromptAnswer Is Nothing Then Return Nothing
            Dim a = PromptAnswer(message)
            Return If(a Is Nothing, Nothing, a.Trim())
        End Function
        Private Shared Function Num(s As String, ByRef v As Double) As Boolean
            Return Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v)
        End Function
        ''' <summary>"x,y" or "x,y,z" in the current UCS.</summary>
        Private Function ParsePoint(text As String, ByRef p As Point3d) As Boolean
            Dim parts = text.Split(","c)
            If parts.Length < 2 OrElse parts.Length > 3 Then Return False
            Dim x, y, z As Double
            If Not Num(parts(0), x) OrElse Not Num(parts(1), y) Then Return False
            If parts.Length = 3 AndAlso Not Num(parts(2), z) Then Return False
            p = New Point3d(x, y, z).TransformBy(CurrentUserCoordinateSystem)
            Return True
        End Function

        Public Function GetPoint(message As String) As PromptPointResult
            Return GetPoint(New PromptPointOptions(message))
        End Function
        Public Function GetPoint(options As PromptPointOptions) As PromptPointResult
            Dim a = Ask(options.FullMessage())
            If String.IsNullOrEmpty(a) Then Return New PromptPointResult(If(options.AllowNone AndAlso a IsNot Nothing, PromptStatus.None, PromptStatus.Cancel), "", Point3d.Origin)
            Dim kw = options.Keywords.Match(a)
            If kw IsNot Nothing Then Return New PromptPointResult(PromptStatus.Keyword, kw, Point3d.Origin)
            Dim p As Point3d
            If ParsePoint(a, p) Then Return New PromptPointResult(PromptStatus.OK, a, p)
            ' Text that is neither a point nor a keyword gives Error at once in this stub, where
            ' the host reports an invalid point and asks again.
            Return New PromptPointResult(PromptStatus.Error, a, Point3d.Origin)
        End Function

        Private Function ByHandle(text As String) As ObjectId
            Dim v As Long
            If Not Long.TryParse(text.Trim(), NumberStyles.HexNumber, CultureInfo.InvariantCulture, v) Then Return ObjectId.Null
            Dim id As ObjectId
            If doc.Database.TryGetObjectId(New Handle(v), id) AndAlso Not id.IsErased Then Return id
            Return ObjectId.Null
        End Function

        Public Function GetEntity(message As String) As PromptEntityResult
            Return GetEntity(New PromptEntityOptions(message))
        End Function
        ''' <summary>Asks for a handle; an object of a class not allowed is refused with the reject message and asked again (3 tries).</summary>
        Public Function GetEntity(options As PromptEntityOptions) As PromptEntityResult
            For attempt = 1 To 3
                Dim a = Ask(options.FullMessage())
                If String.IsNullOrEmpty(a) Then Return New PromptEntityResult(If(options.AllowNone AndAlso a IsNot Nothing, PromptStatus.None, PromptStatus.Cancel), "", ObjectId.Null)
                Dim kw = options.Keywords.Match(a)
                If kw IsNot Nothing Then Return New PromptEntityResult(PromptStatus.Keyword, kw, ObjectId.Null)
                Dim id = ByHandle(a)
                Dim ent = TryCast(id.Obj, Entity)
                If ent Is Nothing Then
                    WriteMessage(vbLf & "Nothing selected." & vbLf)
                ElseIf Not options.Accepts(ent) Then
                    WriteMessage(If(options.rejectMessage, "") & vbLf)
                Else
                    Return New PromptEntityResult(PromptStatus.OK, a, id)
                End If
            Next
            Return New PromptEntityResult(PromptStatus.Error, "", ObjectId.Null)
        End Function

        Private Function SpaceEntities() As IEnumerable(Of Entity)
            Dim btr = doc.Database.Find(Of BlockTableRecord)(doc.Database.CurrentSpaceId)
            Return If(btr Is Nothing, Enumerable.Empty(Of Entity)(), btr.Entities())
        End Function

        Public Function GetSelection() As PromptSelectionResult
            Return GetSelection(New PromptSelectionOptions(), Nothing)
        End Function
        Public Function GetSelection(filter As SelectionFilter) As PromptSelectionResult
            Return GetSelection(New PromptSelectionOptions(), filter)
        End Function
        Public Function GetSelection(options As PromptSelectionOptions) As PromptSelectionResult
            Return GetSelection(options, Nothing)
        End Function
        ''' <summary>Asks for handles separated by spaces or commas ("ALL" for the whole space); those failing the filter are left out.</summary>
        Public Function GetSelection(options As PromptSelectionOptions, filter As SelectionFilter) As PromptSelectionResult
            Dim a = Ask(If(String.IsNullOrEmpty(options.Message), options.MessageForAdding, options.Message))
            If String.IsNullOrEmpty(a) Then Return New PromptSelectionResult(PromptStatus.Cancel, Nothing)
            Dim ents As IEnumerable(Of Entity)
            If String.Equals(a, "ALL", StringComparison.OrdinalIgnoreCase) Then
                ents = SpaceEntities()
            Else
                ents = a.Split({" "c, ","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(t) TryCast(ByHandle(t).Obj, Entity)).Where(Function(e) e IsNot Nothing)
            End If
            Dim ids = ents.Where(Function(e) filter Is Nothing OrElse filter.Accepts(e)).Select(Function(e) e.ObjectId).Distinct().ToList()
            If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
            Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
        End Function
        ''' <summary>Every entity of the current space that passes the filter.</summary>
        Public Function SelectAll(Optional filter As SelectionFilter = Nothing) As PromptSelectionResult
            Dim ids = SpaceEntities().Where(Function(e) filter Is Nothing OrElse filter.Accepts(e)).Select(Function(e) e.ObjectId).ToList()
            If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
            Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
        End Function
        ''' <summary>Selects the objects and shows their grips (the grip overrules give them).</summary>
        Public Sub SetImpliedSelection(selectedObjects As ObjectId())
            implied = If(selectedObjects, New ObjectId() {}).ToList()
            Grips.Clear()
            For Each id In implied
                Dim e = TryCast(id.Obj, Entity)
                If e Is Nothing Then Continue For
                Dim g As New GripDataCollection()
                Dim ovs = Runtime.Overrule.Applying(Of GripOverrule)(e)
                If ovs.Count > 0 Then
                    ovs(0).GetGripPoints(e, g, 1, 5, Vector3d.ZAxis, GetGripPointsFlags.GripPointsOnly)
                Else
                    For Each p In e.Bounds().Take(64)
                        g.Add(New GripData() With {.GripPoint = p})
                    Next
                End If
                Grips(id) = g
            Next
        End Sub
        ''' <summary>The modes of a shown grip, from the multi-mode grip extension of the entity's class (empty if none).</summary>
        Public Function GetGripModes(id As ObjectId, gripIndex As Integer, ByRef curMode As UInteger) As GripModeCollection
            Dim modes As New GripModeCollection()
            Dim e = TryCast(id.Obj, Entity)
            Dim pe = MultiModes(e)
            If pe IsNot Nothing Then pe.GetGripModes(e, Grips(id)(gripIndex), modes, curMode)
            Return modes
        End Function
        Private Shared Function MultiModes(e As Entity) As MultiModesGripPE
            If e Is Nothing Then Return Nothing
            Dim c = Runtime.RXObject.GetClass(e.GetType())
            While c IsNot Nothing
                Dim pe = c.xs.Values.OfType(Of MultiModesGripPE)().FirstOrDefault()
                If pe IsNot Nothing Then Return pe
                c = If(c.Type.BaseType Is Nothing, Nothing, Runtime.RXObject.GetClass(c.Type.BaseType))
            End While
            Return Nothing
        End Function
        ''' <summary>Chooses a mode of a grip: a command mode sends its command string to the command line.</summary>
        Public Sub RunGripMode(id As ObjectId, gripIndex As Integer, modeIndex As Integer)
            Dim e = TryCast(id.Obj, Entity)
            Dim cur As UInteger
            Dim modes = GetGripModes(id, gripIndex, cur)
            Dim pe = MultiModes(e)
            pe?.SetCurrentMode(e, Grips(id)(gripIndex), CUInt(modeIndex))
            Dim m = modes(modeIndex)
            If m.Action = GripMode.ActionType.Command Then doc.SendStringToExecute(m.CommandString, True, False, True)
        End Sub
        ''' <summary>Drags a shown grip by an offset (the grip overrule moves it) and commits the change.</summary>
        Public Sub MoveGrip(id As ObjectId, gripIndex As Integer, offset As Vector3d)
            Using tr = doc.Database.TransactionManager.StartTransaction()
                Dim e = DirectCast(tr.GetObject(id, OpenMode.ForWrite), Entity)
                Dim moved As New GripDataCollection() From {Grips(id)(gripIndex)}
                Dim ovs = Runtime.Overrule.Applying(Of GripOverrule)(e)
                If ovs.Count > 0 Then
                    ovs(0).MoveGripPointsAt(e, moved, offset, CType(0, MoveGripPointsFlags))
                Else
                    e.TransformBy(Matrix3d.Displacement(offset))
                End If
                tr.Commit()
            End Using
            SetImpliedSelection(implied.ToArray())
        End Sub
        Public Sub SetImpliedSelection(ss As SelectionSet)
            SetImpliedSelection(If(ss Is Nothing, Nothing, ss.GetObjectIds()))
        End Sub

        Public Function GetString(message As String) As PromptResult
            Return GetString(New PromptStringOptions(message))
        End Function
        Public Function GetString(options As PromptStringOptions) As PromptResult
            Dim a = Ask(options.FullMessage())
            If a Is Nothing Then Return New PromptResult(PromptStatus.Cancel, "")
            Return New PromptResult(PromptStatus.OK, a)
        End Function

        Public Function GetKeywords(message As String, ParamArray globalKeywords As String()) As PromptResult
            Dim o As New PromptKeywordOptions(message)
            For Each k In globalKeywords : o.Keywords.Add(k) : Next
            Return GetKeywords(o)
        End Function
        Public Function GetKeywords(options As PromptKeywordOptions) As PromptResult
            Dim a = Ask(options.FullMessage())
            If a = "" AndAlso a IsNot Nothing AndAlso options.Keywords.Default IsNot Nothing Then a = options.Keywords.Default
            If String.IsNullOrEmpty(a) Then Return New PromptResult(If(options.AllowNone AndAlso a IsNot Nothing, PromptStatus.None, PromptStatus.Cancel), "")
            Dim kw = options.Keywords.Match(a)
            ' An answer that matches no keyword gives Error at once here, where the host reports
            ' an invalid keyword and asks again.
            Return If(kw Is Nothing, New PromptResult(PromptStatus.Error, a), New PromptResult(PromptStatus.OK, kw))
        End Function

        Public Function GetDouble(message As String) As PromptDoubleResult
            Return GetDouble(New PromptDoubleOptions(message))
        End Function
        Public Function GetDouble(options As PromptDoubleOptions) As PromptDoubleResult
            Dim a = Ask(options.FullMessage())
            If String.IsNullOrEmpty(a) Then Return New PromptDoubleResult(If(options.AllowNone AndAlso a IsNot Nothing, PromptStatus.None, PromptStatus.Cancel), "", 0)
            Dim kw = options.Keywords.Match(a)
            If kw IsNot Nothing Then Return New PromptDoubleResult(PromptStatus.Keyword, kw, 0)
            Dim v As Double
            ' A non-numeric answer gives Error at once here, where the host asks again until it
            ' gets a number, a keyword or a cancel.
            Return If(Num(a, v), New PromptDoubleResult(PromptStatus.OK, a, v), New PromptDoubleResult(PromptStatus.Error, a, 0))
        End Function

        ''' <summary>Runs a jig: its sampler reads one answer; unless it cancels, Update reshapes the entity.</summary>
        Public Function Drag(jig As Jig) As PromptResult
            Dim prompts As New JigPrompts(Me)
            ' The sampler runs only once, on a single answer. The host keeps sampling and updating
            ' as the cursor moves, until the user picks a point or cancels.
            If jig.RunSampler(prompts) = SamplerStatus.Cancel Then Return New PromptResult(PromptStatus.Cancel, "")
            Dim ej = TryCast(jig, EntityJig)
            If ej IsNot Nothing Then ej.RunUpdate()
            Return New PromptResult(PromptStatus.OK, "")
        End Function

        ''' <summary>Draws every entity of the current space again through the drawable overrules.</summary>
        Public Sub Regen()
            For Each e In SpaceEntities().ToList()
                GraphicsInterface.Display.DrawEntity(e, CurrentViewportObjectId)
            Next
        End Sub
    End Class

End Namespace
