' Exports the meshes visible in the Model Viewer to an IFC file. The Export button gathers the
' visible Mesh entities and passes them, with the viewer's X/Y transform, to WriteIFC, then shows
' the mesh count or the error in lblResult. WriteIFC writes numbered STEP entities in dependency
' order: shared placement, context, units, project and site first, then five entities per mesh,
' then one relation that places every element in the site. The header is put in front once all
' data lines exist, and the whole file is written in one call.
Imports devDept.Eyeshot.Entities

''' <summary>
''' Exports the meshes shown in the Model Viewer (surfaces, solids, objects) to an IFC4 file: one
''' IfcBuildingElementProxy with an IfcTriangulatedFaceSet per mesh, in real-world coordinates
''' (the viewer's X/Y transform added back), named after the mesh's layer.
''' </summary>
Public Class AJEBfrmIFCExport
    Inherits Form

    Friend txtFilePath As New TextBox
    Friend WithEvents btnBrowse As New Button With {.Text = "..."}
    Friend WithEvents btnExport As New Button With {.Text = "Export"}
    Friend lblResult As New Label With {.AutoSize = True}

    Public Sub New()
        Dim table = dialogTable(Me, "Export IFC")
        dialogRow(table, "IFC file", txtFilePath)
        table.Controls.Add(btnBrowse)
        table.Controls.Add(btnExport)
        table.Controls.Add(lblResult)
        ' Default target is ModelViewer.ifc in the data folder; Browse opens its dialog on this
        ' name.
        txtFilePath.Text = IO.Path.Combine(zdat.filePaths.datafolder, "ModelViewer.ifc")
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using dialog As New SaveFileDialog With {.Filter = "IFC files (*.ifc)|*.ifc", .FileName = txtFilePath.Text}
            If dialog.ShowDialog(Me) = DialogResult.OK Then txtFilePath.Text = dialog.FileName
        End Using
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim meshes As New List(Of Mesh)
        If BELVETECVisualisation.visform IsNot Nothing Then
            ' When the viewer is not open the list stays empty. WriteIFC then writes the project
            ' and site with no elements, and the label reports 0 meshes.
            meshes.AddRange(BELVETECVisualisation.visform.eyeVisualisation.Entities.OfType(Of Mesh)().Where(Function(m) m.Visible))
        End If
        Try
            ' Errors from building or writing the file are shown in the label instead of being
            ' raised.
            WriteIFC(txtFilePath.Text, meshes, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform)
            ' This counts the meshes collected. Meshes with no vertices or no triangles are
            ' skipped inside WriteIFC, so fewer elements can be written.
            lblResult.Text = meshes.Count & " meshes written."
        Catch ex As Exception
            lblResult.Text = "Export failed: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Writes the meshes as an IFC4 (STEP) file. xShift and yShift are added to every vertex.
    ''' </summary>
    Public Shared Sub WriteIFC(filePath As String, meshes As IEnumerable(Of Mesh), xShift As Double, yShift As Double)
        ' Invariant culture makes reals and the timestamp use '.' and fixed digits whatever the
        ' system locale.
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim lines As New List(Of String)
        Dim id As Integer = 0
        ' Numbers entities from 1 in the order they are added, writes "#n=ENTITY;" and returns n,
        ' so later entities can refer back to earlier ones.
        Dim add = Function(entity As String) As Integer
                      id += 1
                      lines.Add("#" & id & "=" & entity & ";")
                      Return id
                  End Function
        ' A hyphen-free GUID has 32 hex characters; it is cut to 22, the length of an IFC GlobalId
        ' string.
        Dim ifcGuid = Function() System.Guid.NewGuid.ToString("N").Substring(0, 22)
        ' The fixed entities take ids 1 to 9 in order: origin #1, placement #2 (refers to #1),
        ' context #3, unit #4, units #5, project #6, local placement #7, site #8, aggregation #9.
        Dim origin = add("IFCCARTESIANPOINT((0.,0.,0.))")
        Dim placement = add("IFCAXIS2PLACEMENT3D(#" & origin & ",$,$)")
        Dim context = add("IFCGEOMETRICREPRESENTATIONCONTEXT($,'Model',3,1.E-05,#" & placement & ",$)")
        Dim unit = add("IFCSIUNIT(*,.LENGTHUNIT.,$,.METRE.)")
        Dim units = add("IFCUNITASSIGNMENT((#" & unit & "))")
        Dim project = add("IFCPROJECT('" & ifcGuid() & "',$,'Model Viewer',$,$,$,$,(#" & context & "),#" & units & ")")
        Dim localPlacement = add("IFCLOCALPLACEMENT($,#" & placement & ")")
        Dim site = add("IFCSITE('" & ifcGuid() & "',$,'Site',$,$,#" & localPlacement & ",$,$,.ELEMENT.,$,$,$,$,$)")
        add("IFCRELAGGREGATES('" & ifcGuid() & "',$,$,$,#" & project & ",(#" & site & "))")
        Dim elements As New List(Of Integer)
        For Each curMesh In meshes
            ' Skipped so that no empty point list or face set is written.
            If curMesh.Vertices.Length = 0 OrElse curMesh.Triangles.Length = 0 Then Continue For
            ' The shift is added to X and Y only. "0.0###" keeps one to four decimals: 12.345678
            ' plus a shift of 1000 gives 1012.3457, and 5 gives 5.0.
            Dim points = String.Join(",", curMesh.Vertices.Select(Function(p) String.Format(inv, "({0:0.0###},{1:0.0###},{2:0.0###})", p.X + xShift, p.Y + yShift, p.Z)))
            Dim pointList = add("IFCCARTESIANPOINTLIST3D((" & points & "))")
            ' IFC point-list indices start at 1, so each 0-based triangle index gets 1 added;
            ' triangle (0,1,2) becomes (1,2,3).
            Dim faces = String.Join(",", curMesh.Triangles.Select(Function(t) "(" & (t.V1 + 1) & "," & (t.V2 + 1) & "," & (t.V3 + 1) & ")"))
            Dim faceSet = add("IFCTRIANGULATEDFACESET(#" & pointList & ",$,.T.,(" & faces & "),$)")
            Dim shape = add("IFCSHAPEREPRESENTATION(#" & context & ",'Body','Tessellation',(#" & faceSet & "))")
            Dim product = add("IFCPRODUCTDEFINITIONSHAPE($,$,(#" & shape & "))")
            ' A mesh with no layer name is called "Mesh". Single quotes are removed so the name
            ' cannot end the STEP string early.
            Dim name As String = If(curMesh.LayerName, "Mesh").Replace("'", "")
            ' Every element shares the site's local placement, so the shifted vertex coordinates
            ' are written as absolute positions.
            elements.Add(add("IFCBUILDINGELEMENTPROXY('" & ifcGuid() & "',$,'" & name & "',$,$,#" & localPlacement & ",#" & product & ",$,$)"))
        Next
        ' Written only when at least one element exists, because the relation lists the contained
        ' elements.
        If elements.Count > 0 Then add("IFCRELCONTAINEDINSPATIALSTRUCTURE('" & ifcGuid() & "',$,$,$,(" & String.Join(",", elements.Select(Function(e) "#" & e)) & "),#" & site & ")")
        ' FILE_NAME records the bare file name and the current local time.
        Dim header As String = "ISO-10303-21;" & vbLf & "HEADER;" & vbLf & "FILE_DESCRIPTION(('ViewDefinition [ReferenceView]'),'2;1');" & vbLf &
            "FILE_NAME('" & IO.Path.GetFileName(filePath) & "','" & Now.ToString("yyyy-MM-ddTHH:mm:ss", inv) & "',(''),(''),'','Model Viewer','');" & vbLf &
            "FILE_SCHEMA(('IFC4'));" & vbLf & "ENDSEC;" & vbLf & "DATA;" & vbLf
        ' Lines are joined with LF, and WriteAllText replaces any existing file at the path.
        IO.File.WriteAllText(filePath, header & String.Join(vbLf, lines) & vbLf & "ENDSEC;" & vbLf & "END-ISO-10303-21;" & vbLf)
    End Sub
End Class
