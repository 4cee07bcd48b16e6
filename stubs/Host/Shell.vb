' Plain stand-in of the CAD host: the short example that does the host's part for part 001. It opens the drawing
' (CAD stand-in) and the project (host platform stand-in), points the plug-in's data folder beside them, maps typed
' commands to the plug-in's entry points (bound by name on the modelViewerSuite assembly), answers the editor's
' prompts from the same command line, and saves the drawing and the project back on exit.
Imports System.Globalization
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports CadApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

Namespace Host

    Public Class Shell
        ''' <summary>The host commands that the plug-in's code sends or names, with what the host runs for each.</summary>
        Public Shared ReadOnly HostCommands As String() = {"arduv7AJEBCOGOPointGroups", "arduv7BELVETECEditCOGOPointSelect",
            "arduv7BELVETECUpdateCOGOPoints", "arduv7BELVETECUpdateCOGOPointGroups", "arduv7BELVETECUpdatePointAttributes", "arduv7AJEBInitOverrules"}
        ''' <summary>The forms that only the host opens (JOBS.md "Top-level"/"Host" and the helper dialogs).</summary>
        Public Shared ReadOnly Forms As String() = ("AJEBfrmVisualisation AJEBfrmSubgradeEditor AJEBfrmCogoPointCreate AJEBfrmCogoGridPoints " &
            "AJEBfrmCogoPointsInterval AJEBfrmCogoPointsFromPoly AJEBfrmLineArcCalculator AJEBfrmQuadrantBearing AJEBfrmCADToCogoPoint " &
            "AJEBfrmTraverseEditor AJEBfrmTransformations AJEBfrmCogoPointInquiryTool AJEBfrmQuickPointEdit AJEBfrmPointPropertyDisplay " &
            "AJEBfrmPolyPointsVerticalReference AJEBfrmRecoverPoints AJEBfrmMultiPointSymbol AJEBfrmPGTableManager AJEBfrmC3DToCSDPGManager " &
            "AJEBfrmExportPointGroup AJEBfrmPointFileImport frmXMLCogoPointImporter AJEBfrmSignsFromFile AJEBfrmSectionalStringVolumes " &
            "AJEBfrmSectionalVolumes AJEBfrmSurfaceSectionalVolumes AJEBfrmConvertC3DToCSDSurface AJEBfrmSimplifySurface AJEBfrmWaterDrop " &
            "AJEBfrmConformanceReport frmStringerAttributesTableViewer frmMLCollectData MIROVANBfrmVisDesignDataEdit frmStandardsCheck " &
            "AJEBfrmCodeStringDefaults AJEBfrmSelectSections AJEBfrmSectionalVolumesGridSettings AJEBfrmSubSelectSubModel " &
            "AJEBfrmVisFrameIntervalCalculate AJEBfrmVIsLMSightDist AJEBfrmVisSurfaceSimplify").Split(" "c)
        ''' <summary>Host-called Public Shared methods: "Class.*" = every one of the class, else one method.</summary>
        Public Shared ReadOnly Methods As String() = ("BELVETECStringTheoryLoader.* BELVETECStringTheoryCommands.* BELVETECViewerSession.* " &
            "StringerAttributeManager.* formManager.* BELVETECUtilities.exportLANTERIXModelToKML BELVETECUtilities.HecRasOutput " &
            "BELVETECUtilities.rebuildBELVETECSurfaceFromFile BELVETECUtilities.convertC3DSurfaceToLANTERIX " &
            "waterDropManager.createNewWaterDropCAD waterDropManager.updateFinalWaterDrop " &
            "BELVETECCogoPointUtilities.redrawPoints BELVETECCogoPointUtilities.deleteCOGOPointsObjects " &
            "BELVETECCogoPointUtilities.deleteOrphanedCOGOPoints cogoPointDrawManager.updateAllPoints " &
            "BELVETECCogoPointManager.initialiseCOGOPoints BELVETECCogoPointManager.removeCogoPointHandlers").Split(" "c)

        ''' <summary>Where the host's text goes (the window's output pane); the console when unset.</summary>
        Public Property Output As Action(Of String)
        Private ReadOnly console0 As TextWriter = Console.Out
        ''' <summary>Reads the next typed line after showing the prompt (the window's command line, or a test's answers).</summary>
        Public Property ReadLine As Func(Of String, String)
        Public ReadOnly Property DrawingPath As String
        Public ReadOnly Property ProjectPath As String
        Private ReadOnly plugin As Assembly = Assembly.Load("modelViewerSuite")
        Private ReadOnly queue As New Queue(Of String)
        Private busy As Boolean

        Public Sub Write(text As String)
            If Output Is Nothing Then console0.Write(text) Else Output.Invoke(text)
        End Sub

        Public Sub Say(text As String)
            Write(text & Environment.NewLine)
        End Sub

        ''' <summary>Opens the drawing (a new one when the file is missing) and the project, with the data folder beside them.</summary>
        Public Sub Open(drawing As String, project As String)
            _DrawingPath = Path.GetFullPath(drawing)
            _ProjectPath = If(String.IsNullOrEmpty(project), Nothing, Path.GetFullPath(project))
            ardLibraries.modPublics.zdat.filePaths.datafolder = Path.Combine(Path.GetDirectoryName(_DrawingPath), "data")
            ' As an install does, the plug-in's shipped common folder fills in what the data folder's Common lacks.
            Dim shipped = Path.Combine(Path.GetDirectoryName(plugin.Location), "Common")
            For Each f In Directory.GetFiles(shipped, "*", SearchOption.AllDirectories)
                Dim target = ardLibraries.modPublics.zdat.filePaths.commonFolder & f.Substring(shipped.Length + 1)
                If Not File.Exists(target) Then Directory.CreateDirectory(Path.GetDirectoryName(target)) : File.Copy(f, target)
            Next
            Console.SetOut(New PaneWriter(Me))
            Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer = Function(m) ReadLine?.Invoke(m)
            AddHandler CadApp.CommandSent, AddressOf OnCommandSent
            If File.Exists(_DrawingPath) Then CadApp.OpenDrawing(_DrawingPath)
            Say("Drawing: " & _DrawingPath & If(File.Exists(_DrawingPath), "", " (new)"))
            Say("Data folder: " & ardLibraries.modPublics.zdat.filePaths.datafolder)
            If _ProjectPath IsNot Nothing Then
                LANTERIXApi.LanterixProject.Load(_ProjectPath)
                Say("Project: " & _ProjectPath)
            End If
            LoadPointData()
        End Sub

        ''' <summary>With the drawing, the host has the plug-in load its COGO data from the data folder (its own
        ''' checkDataFolder: formats, styles, parameters, string sets, codes, points, groups, then the points bound to their
        ''' blocks and the groups and their survey strings brought up to date) and sets its overrules.</summary>
        Private Sub LoadPointData()
            Dim manager = FindType("BELVETECCogoPointManager")
            If manager Is Nothing Then Say("COGO data not loaded (not in the build): BELVETECCogoPointManager") : Return
            Try
                manager.GetMethod("checkDataFolder").Invoke(Nothing, {True})
            Catch ex As System.Exception
                Say("BELVETECCogoPointManager.checkDataFolder failed: " & If(ex.InnerException, ex).Message)
            End Try
            Run("arduv7AJEBInitOverrules")
        End Sub

        ''' <summary>Saves the drawing and the project back to their files.</summary>
        Public Sub Save()
            CadApp.SaveDrawing(_DrawingPath)
            If _ProjectPath IsNot Nothing Then LANTERIXApi.LanterixProject.Save(_ProjectPath)
        End Sub

        ''' <summary>A command string that the plug-in sends (SendStringToExecute) runs after the command that sent it.</summary>
        Private Sub OnCommandSent(sender As Object, e As CommandEventArgs)
            queue.Enqueue(e.GlobalCommandName)
            If busy Then Return
            Dim w = Autodesk.AutoCAD.Windows.Window.Host
            If w IsNot Nothing AndAlso w.IsHandleCreated Then w.BeginInvoke(New Action(AddressOf Drain)) Else Drain()
        End Sub

        Private Sub Drain()
            While Not busy AndAlso queue.Count > 0
                Run(queue.Dequeue())
            End While
        End Sub

        ''' <summary>Runs one typed line; False when it is no entry point (the list of commands is shown then).</summary>
        Public Function Run(line As String) As Boolean
            Dim words = Split(line)
            If words.Count = 0 Then Return True
            Dim name = words(0), args = words.Skip(1).ToArray()
            busy = True
            Try
                If name.Equals("help", StringComparison.OrdinalIgnoreCase) Then Say(CommandList()) : Return True
                If Dispatch(name, args) Then Return True
                Say("Unknown command " & name & ". Commands:")
                Say(CommandList())
                Return False
            Catch ex As TargetInvocationException
                Report(name, ex.InnerException)
                Return True
            Catch ex As System.Exception
                Say(name & " failed: " & ex.Message)
                Return True
            Finally
                busy = False
                Drain()
            End Try
        End Function

        ''' <summary>Writes a failure to the output pane: its type, message and the first lines of its stack.</summary>
        Public Sub Report(what As String, ex As System.Exception)
            Say(what & " failed: " & ex.GetType().Name & ": " & ex.Message & vbLf & String.Join(vbLf, If(ex.StackTrace, "").Split({vbLf(0)}).Take(6)))
        End Sub

        Private Function Dispatch(name As String, args As String()) As Boolean
            Dim cmd = HostCommands.FirstOrDefault(Function(c) c.Equals(name, StringComparison.OrdinalIgnoreCase))
            If cmd IsNot Nothing Then Return RunHostCommand(cmd, args)
            Dim form = Forms.FirstOrDefault(Function(f) f.Equals(name, StringComparison.OrdinalIgnoreCase))
            If form IsNot Nothing Then Return ShowForm(NeedType(form), args)
            Dim dot = name.IndexOf("."c)
            If dot < 0 Then Return False
            Dim cls = name.Substring(0, dot), meth = name.Substring(dot + 1)
            If Not Methods.Any(Function(m) m.Equals(cls & ".*", StringComparison.OrdinalIgnoreCase) OrElse m.Equals(name, StringComparison.OrdinalIgnoreCase)) Then Return False
            Dim found = SharedMethods(NeedType(cls)).Where(Function(m) m.Name.Equals(meth, StringComparison.OrdinalIgnoreCase)).ToList()
            If found.Count = 0 Then Return False
            Dim r = Invoke(found, Nothing, args)
            If r IsNot Nothing Then Say(Convert.ToString(r, CultureInfo.InvariantCulture))
            Return True
        End Function

        ''' <summary>What the host runs for the commands that the plug-in sends (JOBS.md 001-16, 001-33, 001-41).</summary>
        Private Function RunHostCommand(cmd As String, args As String()) As Boolean
            Dim manager = FindType("BELVETECCogoPointManager")
            Select Case cmd
                Case "arduv7AJEBCOGOPointGroups"
                    Return ShowForm(NeedType("AJEBfrmCogoPointGroups"), args)
                Case "arduv7BELVETECEditCOGOPointSelect"
                    Return ShowForm(NeedType("AJEBfrmQuickPointEdit"), args)
                Case "arduv7BELVETECUpdateCOGOPoints"
                    If manager Is Nothing Then NeedType("BELVETECCogoPointManager")
                    Dim points = manager.GetField("pointList").GetValue(Nothing)
                    Dim copy = Activator.CreateInstance(points.GetType(), points)
                    Invoke(SharedMethods(NeedType("BELVETECCogoPointUtilities")).Where(Function(m) m.Name = "redrawPoints").ToList(), Nothing, {copy})
                Case "arduv7BELVETECUpdateCOGOPointGroups"
                    If manager Is Nothing Then NeedType("BELVETECCogoPointManager")
                    For Each g In DirectCast(manager.GetField("pointGroupList").GetValue(Nothing), IEnumerable).Cast(Of Object).ToList()
                        g.GetType().GetMethod("update").Invoke(g, {Nothing, True})
                    Next
                Case "arduv7BELVETECUpdatePointAttributes"
                    If manager Is Nothing Then NeedType("BELVETECCogoPointManager")
                    manager.GetMethod("updatePointAttributes", Type.EmptyTypes).Invoke(Nothing, Nothing)
                Case "arduv7AJEBInitOverrules"
                    ' The point blocks carry the XData of "AJEBCSDCOGOPOINT": the draw and grip overrules act on those.
                    For Each o In {"BELVETECCogoPointOverule", "BELVETECCogoPointGripOverrule"}
                        Dim ov = DirectCast(Activator.CreateInstance(NeedType(o), True), Overrule)
                        ov.SetXDataFilter("AJEBCSDCOGOPOINT")
                        Overrule.AddOverrule(RXObject.GetClass(GetType(BlockReference)), ov, False)
                    Next
                    Overrule.Overruling = True
                    CadApp.UpdateScreen()
            End Select
            Return True
        End Function

        ''' <summary>Opens a form the way the host does: modeless through the CAD stand-in; the model viewer with Init.</summary>
        Private Function ShowForm(t As Type, args As String()) As Boolean
            Dim session = t.Name = "AJEBfrmSubgradeEditor"
            If t.Name = "MIROVANBfrmVisDesignDataEdit" Then
                ' The platform opens the design data editor on a road, through its openDesignDataForm.
                Dim road = If(args.FirstOrDefault(), ReadLine?.Invoke("road (String):"))
                If String.IsNullOrEmpty(road) Then Say("*Cancel*") : Return True
                LANTERIXApi.OpenLANTERIXCommand.openDesignDataForm(road)
                Say(t.Name & " opened.")
                Return True
            End If
            Dim f = DirectCast(Invoke(t.GetConstructors().Cast(Of MethodBase)().ToList(), Nothing, If(session, {}, args)), Form)
            If f Is Nothing Then Return True
            If t.Name = "AJEBfrmVisualisation" Then
                t.GetMethod("Init", Type.EmptyTypes).Invoke(f, Nothing)
                f.Show()
            Else
                ' The subgrade editor gets its viewer session first (on the LANTERIX model typed, if any).
                If session Then Invoke(SharedMethods(NeedType("BELVETECViewerSession")).Where(Function(m) m.Name = "CreateSession").ToList(), Nothing, {CObj(f)}.Concat(args).ToArray())
                CadApp.ShowModelessDialog(f)
            End If
            Say(t.Name & " opened.")
            Return True
        End Function

        ''' <summary>Calls the overload whose parameters take the typed arguments (missing optional ones keep their
        ''' default); when none does, the one with fewest parameters asks for its missing ones at the command line.</summary>
        Private Function Invoke(candidates As List(Of MethodBase), target As Object, args As Object()) As Object
            Dim lastError As System.Exception = Nothing
            Dim ordered = candidates.OrderBy(Function(c) c.GetParameters().Length).ToList()
            For pass = 0 To 1
                For Each m In ordered
                    Dim ps = m.GetParameters(), needed = ps.Count(Function(p) Not p.IsOptional)
                    If args.Length > ps.Length OrElse (pass = 0 AndAlso args.Length < needed) Then Continue For
                    Dim values(ps.Length - 1) As Object
                    Try
                        For i = 0 To ps.Length - 1
                            If i < args.Length Then
                                values(i) = ConvertArg(args(i), ps(i).ParameterType)
                            ElseIf ps(i).IsOptional Then
                                values(i) = Type.Missing
                            Else
                                Dim typed = ReadLine?.Invoke(ps(i).Name & " (" & Describe(ps(i).ParameterType) & "):")
                                If String.IsNullOrEmpty(typed) Then Say("*Cancel*") : Return Nothing
                                values(i) = ConvertArg(typed, ps(i).ParameterType)
                            End If
                        Next
                    Catch ex As System.Exception When Not TypeOf ex Is TargetInvocationException
                        lastError = ex : Continue For
                    End Try
                    If TypeOf m Is ConstructorInfo Then Return DirectCast(m, ConstructorInfo).Invoke(values)
                    Return m.Invoke(target, BindingFlags.OptionalParamBinding Or BindingFlags.InvokeMethod, Nothing, values, CultureInfo.InvariantCulture)
                Next
                If lastError IsNot Nothing Then Exit For
            Next
            Throw If(lastError, New ArgumentException("takes: " & String.Join("; ", candidates.Select(AddressOf Signature))))
        End Function

        Private Shared Function Describe(t As Type) As String
            If t.IsByRef Then t = t.GetElementType()
            Return t.Name & If(t.IsEnum, ": " & String.Join("|", [Enum].GetNames(t)), "")
        End Function

        ''' <summary>A typed argument as the parameter's type: text, numbers, booleans, enums, points "x,y[,z]",
        ''' a COGO point by number or GUID, a point group by name; for a list (which the call fills or reads), any
        ''' word gives a new empty list, as the platform passes its own.</summary>
        Private Function ConvertArg(a As Object, t As Type) As Object
            If t.IsByRef Then t = t.GetElementType()
            Dim s = TryCast(a, String)
            If s Is Nothing OrElse t Is GetType(Object) OrElse t Is GetType(String) Then Return a
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then Return Activator.CreateInstance(t)
            If s.Equals("nothing", StringComparison.OrdinalIgnoreCase) AndAlso Not t.IsValueType Then Return Nothing
            If t.IsEnum Then Return [Enum].Parse(t, s, True)
            Dim manager = FindType("BELVETECCogoPointManager")
            If t.Name = "BELVETECCogoPoint" Then
                Dim n As Long, points = DirectCast(manager.GetField("pointList").GetValue(Nothing), IEnumerable).Cast(Of Object)()
                Dim p = If(Long.TryParse(s, n), points.FirstOrDefault(Function(x) CLng(CallByName(x, "pointNumber", CallType.Get)) = n), manager.GetMethod("returnPointGUID").Invoke(Nothing, {s}))
                If p Is Nothing Then Throw New ArgumentException("No COGO point " & s)
                Return p
            End If
            If t.Name = "BELVETECCogoPointGroup" Then
                Dim g = manager.GetMethod("returnPointGroup").Invoke(Nothing, {s})
                If g Is Nothing Then Throw New ArgumentException("No point group " & s)
                Return g
            End If
            If s.Contains(",") Then
                ' A point type built from its coordinates (the CAD's Point3d, the maker's library's point, ...).
                Dim c = s.Split(","c).Select(Function(x) CObj(Double.Parse(x, CultureInfo.InvariantCulture))).ToList()
                If c.Count = 2 Then c.Add(0.0)
                Return Activator.CreateInstance(t, c.ToArray())
            End If
            Return Convert.ChangeType(s, t, CultureInfo.InvariantCulture)
        End Function

        Private Function FindType(name As String) As Type
            Dim t = plugin.GetType("modelViewerSuite." & name, False, True)
            If t IsNot Nothing Then Return t
            Try
                Return plugin.GetTypes().FirstOrDefault(Function(x) x.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
            Catch ex As ReflectionTypeLoadException
                Return ex.Types.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
            End Try
        End Function

        Private Function NeedType(name As String) As Type
            Dim t = FindType(name)
            If t Is Nothing Then Throw New InvalidOperationException(name & " is not in the build of modelViewerSuite yet")
            Return t
        End Function

        Private Shared Function SharedMethods(t As Type) As List(Of MethodBase)
            Return t.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly).Where(Function(m) Not m.IsSpecialName).Cast(Of MethodBase).ToList()
        End Function

        Private Shared Function Signature(m As MethodBase) As String
            Return m.Name & "(" & String.Join(", ", m.GetParameters().Select(Function(p) If(p.IsOptional, "[", "") & p.Name & " As " & p.ParameterType.Name.TrimEnd("&"c) & If(p.IsOptional, "]", ""))) & ")"
        End Function

        ''' <summary>The commands: host commands, forms and Class.Method entry points; "(not in the build)" where part 001 lacks the class.</summary>
        Public Function CommandList() As String
            Dim sb As New Text.StringBuilder()
            Dim mark = Function(cls As String) If(FindType(cls) Is Nothing, "   (not in the build)", "")
            sb.AppendLine("Host commands:")
            For Each c In HostCommands : sb.AppendLine("  " & c & If(c.EndsWith("Select"), " <point number or GUID>", "")) : Next
            sb.AppendLine("Forms (opened as the host opens them; constructor arguments follow the name):")
            For Each f In Forms
                sb.AppendLine("  " & f & If(f = "AJEBfrmSubgradeEditor", " [LANTERIX model]", "") & mark(f))
            Next
            sb.AppendLine("Class.Method [arguments] (text, numbers, True/False, enum names, x,y,z points, COGO point numbers, point group names, Nothing, any word for a list (a new empty one); missing ones are asked for):")
            For Each m In Methods
                Dim cls = m.Substring(0, m.IndexOf("."c)), t = FindType(cls)
                If t Is Nothing Then sb.AppendLine("  " & m & mark(cls)) : Continue For
                For Each mi In SharedMethods(t).Where(Function(x) m.EndsWith(".*") OrElse m.EndsWith("." & x.Name))
                    sb.AppendLine("  " & cls & "." & Signature(mi))
                Next
            Next
            sb.Append("help (this list), exit (saves the drawing and the project, then closes)")
            Return sb.ToString()
        End Function

        ''' <summary>The words of a typed line; "double quotes" keep blanks inside one argument.</summary>
        Public Shared Function Split(line As String) As List(Of String)
            Dim words As New List(Of String), cur As New Text.StringBuilder(), quoted = False, has = False
            For Each ch In If(line, "")
                If ch = """"c Then
                    quoted = Not quoted : has = True
                ElseIf Char.IsWhiteSpace(ch) AndAlso Not quoted Then
                    If has Then words.Add(cur.ToString()) : cur.Clear() : has = False
                Else
                    cur.Append(ch) : has = True
                End If
            Next
            If has Then words.Add(cur.ToString())
            Return words
        End Function

        ''' <summary>Console output (the editor's messages) goes to the host's output pane.</summary>
        Private Class PaneWriter
            Inherits StringWriter
            Private ReadOnly shell As Shell
            Public Sub New(s As Shell)
                shell = s
            End Sub
            Public Overrides Sub Write(value As Char)
                shell.Write(value.ToString())
            End Sub
            Public Overrides Sub Write(value As String)
                shell.Write(value)
            End Sub
        End Class
    End Class

End Namespace
