' Stand-in of the CAD host's Autodesk.AutoCAD.ApplicationServices (and .Core), Windows and Interop: documents, dialogs, system variables, drawing files.
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.ApplicationServices.Core

    ''' <summary>The host application: its documents, dialogs and system variables.</summary>
    Public Class Application
        Private Shared ReadOnly docs As New DocumentCollection()
        ''' <summary>
        ''' Only these seven system variables exist in this stub, each starting at the value shown
        ''' and changed by nothing here; the real host knows many more and reports the drawing's
        ''' live state.
        ''' </summary>
        Private Shared ReadOnly sysvars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"VIEWDIR", New Point3d(0, 0, 1)}, {"CLAYER", "0"}, {"PDMODE", 0}, {"PDSIZE", 0.0}, {"CVPORT", 2}, {"TILEMODE", 1}, {"DWGNAME", "Drawing1.dwg"}}
        Protected Sub New()
        End Sub
        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return docs
            End Get
        End Property
        Public Shared Function GetSystemVariable(name As String) As Object
            Dim v As Object = Nothing
            If sysvars.TryGetValue(name, v) Then Return v
            Throw New ArgumentException("Unknown system variable " & name)
        End Function
        ''' <summary>Redraws: every entity of the current space is drawn again through the overrules.</summary>
        Public Shared Sub UpdateScreen()
            DocumentManager.MdiActiveDocument?.Editor.Regen()
        End Sub

        ''' <summary>Opens a drawing file (written by SaveDrawing) as the active document.</summary>
        Public Shared Function OpenDrawing(path As String) As Document
            Dim db As New Database(False, False)
            db.ReadDwgFile(path, IO.FileShare.Read, True, "")
            Dim d As New Document(db)
            docs.Add(d)
            docs.MdiActiveDocument = d
            Return d
        End Function
        ''' <summary>Saves the active document's drawing to a text file (one object a line).</summary>
        Public Shared Sub SaveDrawing(path As String)
            docs.MdiActiveDocument.Database.SaveAs(path)
        End Sub

        ''' <summary>Shows the form modally, owned by the host window when there is one.</summary>
        Public Shared Function ShowModalDialog(form As Form) As DialogResult
            Return ShowModalDialog(Windows.Window.Host, form, True)
        End Function
        Public Shared Function ShowModalDialog(owner As IWin32Window, form As Form) As DialogResult
            Return ShowModalDialog(owner, form, True)
        End Function
        ''' <summary>
        ''' persistSizeAndPosition is ignored in this stub, so the form opens wherever WinForms
        ''' places it; the host stores and restores a dialog's size and position when it is True.
        ''' </summary>
        Public Shared Function ShowModalDialog(owner As IWin32Window, form As Form, persistSizeAndPosition As Boolean) As DialogResult
            Return If(owner Is Nothing, form.ShowDialog(), form.ShowDialog(owner))
        End Function
        Public Shared Sub ShowModelessDialog(form As Form)
            ShowModelessDialog(Windows.Window.Host, form, True)
        End Sub
        Public Shared Sub ShowModelessDialog(owner As IWin32Window, form As Form)
            ShowModelessDialog(owner, form, True)
        End Sub
        ''' <summary>
        ''' As with the modal overload, persistSizeAndPosition has no effect in this stub.
        ''' </summary>
        Public Shared Sub ShowModelessDialog(owner As IWin32Window, form As Form, persistSizeAndPosition As Boolean)
            If owner Is Nothing Then form.Show() Else form.Show(owner)
        End Sub
        ''' <summary>The host's main window (its title can be set).</summary>
        Public Shared ReadOnly Property MainWindow As Windows.Window
            Get
                Return Windows.Window.Main
            End Get
        End Property
        ''' <summary>The automation object of the host: it gives the active document.</summary>
        Public Shared ReadOnly Property AcadApplication As Object
            Get
                Return New Interop.AcadApplication()
            End Get
        End Property
        ''' <summary>Raised when a document sends a command string to run (the host's command line runs it).</summary>
        Public Shared Event CommandSent As EventHandler(Of CommandEventArgs)
        Friend Shared Sub RaiseCommand(d As Document, text As String)
            RaiseEvent CommandSent(d, New CommandEventArgs(text))
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    ''' <summary>The host application (same as Core.Application).</summary>
    Public Class Application
        Inherits Core.Application
    End Class

    Public Class CommandEventArgs
        Inherits EventArgs
        Public ReadOnly Property GlobalCommandName As String
        Public Sub New(name As String)
            _GlobalCommandName = name
        End Sub
    End Class

    Public Class DocumentCollection
        Implements IEnumerable
        Private ReadOnly list As New List(Of Document)
        Private active As Document
        ''' <summary>The active document; an empty drawing is opened when there is none.</summary>
        Public Property MdiActiveDocument As Document
            Get
                ' In the host, MdiActiveDocument is Nothing when no drawing is open; this getter
                ' never returns Nothing, because it makes and registers a new empty drawing
                ' instead.
                If active Is Nothing Then
                    active = New Document(New Database(True, False))
                    list.Add(active)
                End If
                Return active
            End Get
            Set(value As Document)
                If value IsNot Nothing AndAlso Not list.Contains(value) Then list.Add(value)
                active = value
            End Set
        End Property
        Friend Sub Add(d As Document)
            list.Add(d)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class DocumentLock
        Implements IDisposable
        Private ReadOnly doc As Document
        Friend Sub New(d As Document)
            doc = d
            ' A lock here is only a counter and blocks nothing, whereas the host's document lock
            ' keeps other callers out of the document until it is disposed.
            doc.locks += 1
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            If doc.locks > 0 Then doc.locks -= 1
        End Sub
    End Class


    ''' <summary>An open drawing with its editor.</summary>
    Public Class Document
        Public ReadOnly Property Database As Database
        Public ReadOnly Property Editor As EditorInput.Editor
        Friend locks As Integer
        Public Sub New(db As Database)
            _Database = db
            _Editor = New EditorInput.Editor(Me)
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return If(String.IsNullOrEmpty(Database.Filename), "Drawing1.dwg", Database.Filename)
            End Get
        End Property
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return Database.TransactionManager
            End Get
        End Property
        Public Function LockDocument() As DocumentLock
            Return New DocumentLock(Me)
        End Function
        ''' <summary>Hands the text to the host's command line (Application.CommandSent).</summary>
        Public Sub SendStringToExecute(command As String, activate As Boolean, wrapUpInactiveDoc As Boolean, echoCommand As Boolean)
            If echoCommand Then Console.WriteLine(command.TrimEnd())
            ' CommandSent handlers run at once, inside this call, and activate and
            ' wrapUpInactiveDoc are ignored; the host instead queues the string and runs it after
            ' the current command returns.
            Core.Application.RaiseCommand(Me, command)
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Windows

    ''' <summary>A host window; Host is the form that owns the plug-in's dialogs (set by the host).</summary>
    Public Class Window
        Implements IWin32Window
        Public Shared Property Host As Form
        Friend Shared ReadOnly Main As New Window()
        Private title As String = "CAD"
        Public Property Text As String
            Get
                Return If(Host Is Nothing, title, Host.Text)
            End Get
            Set(value As String)
                title = value
                If Host IsNot Nothing Then Host.Text = value
            End Set
        End Property
        Public ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
            Get
                Return If(Host Is Nothing, IntPtr.Zero, Host.Handle)
            End Get
        End Property
    End Class

    ''' <summary>The host's colour picker: a colour dialog whose choice becomes a drawing colour.</summary>
    Public Class ColorDialog
        Public Property Color As Colors.Color = Colors.Color.FromColorIndex(Colors.ColorMethod.ByLayer, 256)
        Public Function ShowDialog() As DialogResult
            Using d As New System.Windows.Forms.ColorDialog()
                d.Color = Color.ColorValue
                Dim r = d.ShowDialog()
                ' The choice always comes back as an index colour (ByAci), never as a true colour,
                ' which the host's own colour dialog can also return.
                If r = DialogResult.OK Then Color = Colors.Color.FromColorIndex(Colors.ColorMethod.ByAci, Colors.Color.FromColor(d.Color).ColorIndex)
                Return r
            End Using
        End Function
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Interop

    Public Class AcadApplication
        Public ReadOnly Property ActiveDocument As AcadDocument
            Get
                Return New AcadDocument(ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument)
            End Get
        End Property
    End Class

    ''' <summary>The automation view of a document: its dictionaries by name.</summary>
    Public Class AcadDocument
        Private ReadOnly doc As ApplicationServices.Document
        Public Sub New(d As ApplicationServices.Document)
            doc = d
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return doc.Name
            End Get
        End Property
        Public ReadOnly Property Dictionaries As Common.AcadDictionaries
            Get
                Return New Common.AcadDictionaries(doc.Database, doc.Database.NamedObjectsDictionaryId)
            End Get
        End Property
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Interop.Common

    Public Class AcadObject
        Friend ReadOnly db As Database, id As ObjectId
        Friend Sub New(db As Database, id As ObjectId)
            Me.db = db : Me.id = id
        End Sub
        Public ReadOnly Property Name As String
            Get
                Dim o = id.Obj
                Return If(TypeOf o Is SymbolTableRecord, DirectCast(o, SymbolTableRecord).Name, If(o?.dictKey, ""))
            End Get
        End Property
    End Class

    Public Class AcadTableStyle
        Inherits AcadObject
        Friend Sub New(db As Database, id As ObjectId)
            MyBase.New(db, id)
        End Sub
    End Class

    ''' <summary>A dictionary of the drawing; its entries come as automation objects.</summary>
    Public Class AcadDictionary
        Inherits AcadObject
        Implements IEnumerable
        Friend Sub New(db As Database, id As ObjectId)
            MyBase.New(db, id)
        End Sub
        Public Function Item(name As String) As Object
            Dim d = TryCast(id.Obj, DBDictionary)
            Dim e = d.GetAt(name)
            Return Wrap(e)
        End Function
        Private Function Wrap(e As ObjectId) As Object
            If TypeOf e.Obj Is DBDictionary Then Return New AcadDictionary(db, e)
            If String.Equals(Name, "ACAD_TABLESTYLE", StringComparison.OrdinalIgnoreCase) Then Return New AcadTableStyle(db, e)
            Return New AcadObject(db, e)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return DirectCast(id.Obj, DBDictionary).Cast(Of DBDictionaryEntry)().Select(Function(e) Wrap(e.Value)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>The named objects dictionary; a standard dictionary that is missing is made on first use.</summary>
    Public Class AcadDictionaries
        Inherits AcadDictionary
        Friend Sub New(db As Database, id As ObjectId)
            MyBase.New(db, id)
        End Sub
        Public Overloads Function Item(name As String) As AcadDictionary
            Dim d = DirectCast(id.Obj, DBDictionary)
            If Not d.Contains(name) Then Throw New ArgumentException("No dictionary " & name)
            Return New AcadDictionary(db, d.GetAt(name))
        End Function
    End Class

End Namespace
