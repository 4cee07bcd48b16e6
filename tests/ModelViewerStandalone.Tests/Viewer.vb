Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports modelViewerSuite
Imports ModelViewerStandalone

''' <summary>
''' Drives the viewer as a user does: a model as part 001 writes it, the main window opened on it,
''' ribbon items pressed, mouse and keys on the viewport.
''' </summary>
Friend Module Viewer
    Private Const Flags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' A sloping black surface (Z 10 at X 0 up to 20 at X 100) with a half-transparent material and a
    ''' string, each tagged with its MVSBase, written as part 001 writes a review (MVSFileSerializer, length prefix).
    ''' </summary>
    Function ModelFile() As String
        Dim doc As New Document()
        Dim surface As New Mesh({New Point3D(0, 0, 10), New Point3D(100, 0, 20), New Point3D(100, 100, 20), New Point3D(0, 100, 10)},
                                {New IndexTriangle(0, 1, 2), New IndexTriangle(0, 2, 3)})
        surface.EntityData = New MVSBase("Surface 1", "", MVSType.DesignSurface, "Design", "")
        surface.ColorMethod = colorMethodType.byEntity
        surface.Color = Color.Black
        surface.MaterialName = "Glass"
        Dim road As New LinearPath({New Point3D(0, 0, 10), New Point3D(100, 100, 20)})
        road.EntityData = New MVSBase("String 1", "", MVSType.LanterixString, "Design", "")
        doc.Entities.Add(surface)
        doc.Entities.Add(road)
        doc.Materials.Add(New Material("Glass") With {.Diffuse = Color.FromArgb(128, 0, 0, 255)})
        Dim path = TempFile(".mvr")
        Call New WriteFile(New WriteFileParams(doc, devDept.Serialization.contentType.GeometryAndTessellation, devDept.Serialization.serializationType.WithLengthPrefix), path, New MVSFileSerializer()).DoWork()
        Return path
    End Function

    Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "mvs-" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ''' <summary>The main window as the program opens it with a file on its command line.</summary>
    Function Open(Optional path As String = Nothing) As Form1
        Settings.LoadFromIni(Nothing)
        Dim f = If(path Is Nothing, New Form1(), New Form1(path))
        f.Show()
        ' The window manager may size the window after Show: wait until the view's size settles, so that
        ' the screen points a test computes stay where the view draws them.
        Dim size = Drawing.Size.Empty, settled = Diagnostics.Stopwatch.StartNew(), limit = Diagnostics.Stopwatch.StartNew()
        Do While settled.ElapsedMilliseconds < 300 AndAlso limit.ElapsedMilliseconds < 5000
            Application.DoEvents()
            If f.MainDesign.ClientSize <> size Then size = f.MainDesign.ClientSize : settled.Restart()
            Threading.Thread.Sleep(10)
        Loop
        Return f
    End Function

    ''' <summary>A member of the window by name (ribbon items are private WithEvents properties).</summary>
    Function Item(f As Form1, name As String) As Object
        Dim p = GetType(Form1).GetProperty(name, Flags)
        Return If(p IsNot Nothing, p.GetValue(f), GetType(Form1).GetField(name, Flags).GetValue(f))
    End Function

    Sub Press(f As Form1, name As String)
        CallByName(Item(f, name), "PerformClick", CallType.Method)
        Application.DoEvents()
    End Sub

    ''' <summary>Picks the combo box item with this caption from its drop-down.</summary>
    Sub Pick(f As Form1, combo As String, caption As String)
        Dim box = Item(f, combo)
        Dim chosen = CType(box.DropDownItems, IEnumerable).Cast(Of Object).First(Function(i) i.Text = caption)
        box.GetType().GetMethod("Pick", Flags).Invoke(box, {chosen})
        Application.DoEvents()
    End Sub

    ''' <summary>The client point of the viewport where a (true height) world point is drawn.</summary>
    Function ScreenOf(f As Form1, p As Point3D) As Drawing.Point
        Dim s = f.MainDesign.WorldToScreen(New Point3D(p.X, p.Y, p.Z * f.zExaggeration))
        Return New Drawing.Point(CInt(s.X), CInt(f.MainDesign.ClientSize.Height - s.Y))
    End Function

    ''' <summary>Raises a left-button mouse event (OnMouseDown, OnMouseMove, OnMouseUp, OnMouseClick, OnMouseDoubleClick) on the viewport.</summary>
    Sub Mouse(f As Form1, what As String, pt As Drawing.Point)
        GetType(Control).GetMethod(what, Flags).Invoke(f.MainDesign, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
        Application.DoEvents()
    End Sub

    Sub Click(f As Form1, p As Point3D)
        Dim pt = ScreenOf(f, p)
        Mouse(f, "OnMouseDown", pt)
        Mouse(f, "OnMouseUp", pt)
        Mouse(f, "OnMouseClick", pt)
    End Sub

    Sub Key(f As Form1, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(f, {New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    Function SurfaceOf(f As Form1) As Mesh
        Return f.MainDesign.Entities.OfType(Of Mesh).Single()
    End Function
End Module
