' Exports one named terrain surface to PDF, DWG, LandXML, TIFF, DEM, OBJ, STL, point file or 12da
' text. The constructor converts the surface into a katoSurface whose eyeShotMesh is held in
' SurfaceOBJ and shown in an Eyeshot Design viewport by AddToPreview. The PDF, DWG, OBJ and STL
' exports write whatever entities the viewport holds at that moment and run in the background
' through StartWork. TIFF and DEM convert the surface again on their own, LandXML hands off to
' zdat.mysurface.writeXML, and 12da writes SurfaceOBJ's mesh directly. FileName must be set before
' any export, and most exports disable the calling form first.
Imports System.IO
Imports System.Text
Imports Autodesk.AutoCAD.ApplicationServices
Imports LANTERIXCommonClasses
Imports LANTERIXCommonClasses.LANTERIXEnums
Imports ardLibraries
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

Public Class BELVETECSurfaceExport
    Dim mSurfaceName As String
    ''' <summary>
    ''' Output path for every export; LandXML skips writing when it is empty, while the other
    ''' exports use it as given.
    ''' </summary>
    Public FileName As String
    Dim previewLayerName As String
    ''' <summary>
    ''' Mesh holder for preview, the viewport exports and 12da; AddToEyeshotWithNoTranslation
    ''' replaces it, so anything exported after ExportDWG on the same instance uses the re-converted
    ''' surface.
    ''' </summary>
    Dim SurfaceOBJ As katoSurface
    Public Sub New(ByVal surfaceName As String)
        mSurfaceName = surfaceName
        ' The Civil 3D and LANTERIX conversions take the same flags; here the last one is True,
        ' whereas every later re-conversion in this class passes False.
        If LANTERIXApi.Surfaces.IsCivil3DSurface(surfaceName) Then
            SurfaceOBJ = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(surfaceName, False, False, False, True)
        Else
            SurfaceOBJ = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(surfaceName, False, False, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Stores the layer name before substituting "0", so ExportOBJ and ExportSTL reuse the caller's
    ''' raw name. In VB an unset (Nothing) string also equals "", so that too maps to layer "0".
    ''' </summary>
    Public Sub AddToPreview(ByRef Viewport As Design, LayerName As String, Optional explode As Boolean = True)
        previewLayerName = LayerName
        If LayerName = "" Then
            LayerName = "0"
        End If
        ' Clearing first means the viewport-based writers export only this surface. If the mesh is
        ' Nothing, the viewport is left empty but is still regenerated and zoomed.
        Viewport.Entities.Clear()
        If SurfaceOBJ.eyeShotMesh IsNot Nothing Then
            Viewport.Layers.AddOrReplace(New devDept.Eyeshot.Layer(LayerName))
            SurfaceOBJ.eyeShotMesh.ColorMethod = colorMethodType.byEntity
            SurfaceOBJ.eyeShotMesh.Color = Color.White
            ' When exploding, one selectable Triangle entity is made per mesh face; OBJ and STL
            ' pass False so the writer gets the single Mesh entity.
            If explode Then
                Viewport.Entities.AddRange(ExplodeMesh(SurfaceOBJ.eyeShotMesh, LayerName))
            Else
                Viewport.Entities.Add(SurfaceOBJ.eyeShotMesh)
            End If

        End If

        Viewport.Entities.Regen()


        Viewport.ActiveViewport.SetView(viewType.Isometric)
        Viewport.ActiveViewport.ZoomFit()
        Viewport.Invalidate()
    End Sub
    ''' <summary>
    ''' Builds one Triangle per IndexTriangle by looking up its three vertex indices, so a 100-face
    ''' mesh yields 100 entities, and vertices shared by faces are repeated in each triangle.
    ''' </summary>
    Public Function ExplodeMesh(curMesh As Mesh, LayerName As String) As List(Of Entities.Entity)
        Dim out As New List(Of Entities.Entity)
        For Each vTriangle As IndexTriangle In curMesh.Triangles
            Dim V1 As Point3D = curMesh.Vertices(vTriangle.V1)
            Dim v2 As Point3D = curMesh.Vertices(vTriangle.V2)
            Dim v3 As Point3D = curMesh.Vertices(vTriangle.V3)
            Dim tri = New Entities.Triangle(V1, v2, v3)
            tri.LayerName = LayerName
            tri.ColorMethod = colorMethodType.byEntity
            tri.Color = Color.White
            tri.Selectable = True
            out.Add(tri)
        Next
        Return out
    End Function
    ''' <summary>
    ''' Writes the current viewport contents (normally the exploded preview) in metres; StartWork
    ''' returns at once and the write continues in the background.
    ''' </summary>
    Public Sub ExportPDF(ByRef Viewport As Design, ByRef curForm As AJEBfrmSurfaceExport)
        DisableForm(curForm)


        ' Export the viewport to a Write3DPDF object
        Dim writePdf As WriteFileAsync = Nothing
        writePdf = New Write3DPDF(New Write3DPdfParams(Viewport.Entities, Viewport.Layers, Viewport.Blocks, Viewport.Materials, Nothing, Nothing, linearUnitsType.Meters, Nothing, Nothing), FileName)
        ' Perform the file's exporting asynchronously:
        Viewport.StartWork(writePdf)
    End Sub
    ''' <summary>
    ''' Re-converts the surface with the last flag False and rebuilds the exploded preview on the
    ''' layer typed in the form.
    ''' </summary>
    Private Sub AddToEyeshotWithNoTranslation(ByRef Viewport As Design, ByRef curForm As AJEBfrmSurfaceExport)
        Viewport.Entities.Clear()
        If LANTERIXApi.Surfaces.IsCivil3DSurface(mSurfaceName) Then
            SurfaceOBJ = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(mSurfaceName, False, False, False, False)
        Else
            SurfaceOBJ = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(mSurfaceName, False, False, False, False)
        End If
        AddToPreview(Viewport, curForm.txtLayerName.Text)
    End Sub
    ''' <summary>
    ''' Blocks the calling thread for two seconds after rebuilding the viewport, then writes its
    ''' entities and layers in millimetres with WriteAutodesk.
    ''' </summary>
    Public Sub ExportDWG(ByRef Viewport As Design, ByRef curForm As AJEBfrmSurfaceExport)
        DisableForm(curForm)
        AddToEyeshotWithNoTranslation(Viewport, curForm)
        Threading.Thread.Sleep(2000)

        ' Export the viewport to a DXF file
        Dim writeDxf As WriteFileAsync = Nothing
        writeDxf = New WriteAutodesk(New WriteAutodeskParams(Viewport.Entities, Viewport.Layers, Nothing, Nothing, Nothing, Nothing, linearUnitsType.Millimeters, Nothing, Nothing, Nothing, 1, Nothing), FileName)
        ' Perform the file's exporting asynchronously:
        Viewport.StartWork(writeDxf)
    End Sub
    ''' <summary>
    ''' Walks stored surfaces 1 to count and writes LandXML for each non-Civil 3D entry whose name
    ''' matches. A name starting "GR-" is replaced by its grading GUID, and the replacement is
    ''' stored in mSurfaceName, so later exports on this instance also see the GUID name.
    ''' </summary>
    Public Sub ExportLandXML(ByRef curForm As AJEBfrmSurfaceExport)
        DisableForm(curForm)
        Dim originalName As String = mSurfaceName
        Dim fut As New clsUSFootConversion
        fut = setUpUSFUUT()
        Dim i As Integer
        Dim c As Integer = zdat.mysurface.count
        For i = 1 To c
            If mSurfaceName.Length > 3 Then
                If Mid(mSurfaceName, 1, 3) = "GR-" Then
                    mSurfaceName = roadBridge.GUIDForGradingName(mSurfaceName)
                End If
            End If
            If mSurfaceName = zdat.mysurface.name(i) Then
                If zdat.mysurface.iscivil3d(mSurfaceName) = False Then
                    Dim list = New List(Of String)
                    list.Add(mSurfaceName)
                    ' An entry matching more than once is written again to the same FileName.
                    If FileName <> "" Then
                        zdat.mysurface.writeXML(list, FileName, fut, False, False)
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' InputBox returns text; converting it to Double throws on non-numeric input or on Cancel
    ''' (empty text), and either case falls back to a cell spacing of 1, e.g. "abc" gives 1 and
    ''' "2.5" gives 2.5.
    ''' </summary>
    Public Sub ExportTIFF(ByRef curForm As AJEBfrmSurfaceExport)
        'get the scale 
        Dim cellSpacing As Double
        Try
            cellSpacing = InputBox("Enter cell spacing", "TIFF Export", "5")
        Catch ex As Exception
            cellSpacing = 1
        End Try
        Dim kSurface As katoSurface
        If LANTERIXApi.Surfaces.IsCivil3DSurface(mSurfaceName) Then
            kSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(mSurfaceName, False, False, False, False)
        Else
            kSurface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(mSurfaceName, False, False, False, False)
        End If
        ' The DEM surface is built before the form is disabled, so the form stays enabled while
        ' the prompt and conversion run.
        Dim AJEBDEMSUrface1 = New AJEBDEMSurface(mSurfaceName, kSurface, cellSpacing)
        DisableForm(curForm)
        AJEBDEMSUrface1.CreateTiff(FileName)
    End Sub
    Public Sub ExportDEM(ByRef curForm As AJEBfrmSurfaceExport)
        'get the scale 
        Dim cellSpacing As Integer = InputBox("Enter cell spacing", "DEM Export", "5")
        Dim kSurface As katoSurface
        If LANTERIXApi.Surfaces.IsCivil3DSurface(mSurfaceName) Then
            kSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(mSurfaceName, False, False, False, False)
        Else
            kSurface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(mSurfaceName, False, False, False, False)
        End If
        Dim AJEBDEMSUrface1 = New AJEBDEMSurface(mSurfaceName, kSurface, cellSpacing)
        DisableForm(curForm)
        AJEBDEMSUrface1.CreateDEM(FileName)
    End Sub
    Public Sub ExportIFC(ByRef curForm As AJEBfrmSurfaceExport)

    End Sub
    ''' <summary>
    ''' Rebuilds the preview unexploded on the last preview layer so the OBJ writer receives one
    ''' Mesh rather than thousands of triangles.
    ''' </summary>
    Public Sub ExportOBJ(ByRef Viewport As Design, ByRef curForm As AJEBfrmSurfaceExport)
        AddToPreview(Viewport, previewLayerName, False)

        ' Export the viewport to an OBJ file
        Dim writeObj As WriteFileAsync = Nothing
        Dim writeparams As WriteParams = New WriteParamsWithMaterials(Viewport, False, False)
        writeObj = New WriteOBJ(writeparams, FileName)

        ' Perform the file's exporting asynchronously:
        DisableForm(curForm)
        Viewport.StartWork(writeObj)
    End Sub
    ''' <summary>
    ''' Same unexploded rebuild as ExportOBJ, then writes STL from the viewport.
    ''' </summary>
    Public Sub ExportSTL(ByRef Viewport As Design, ByRef curForm As AJEBfrmSurfaceExport)
        AddToPreview(Viewport, previewLayerName, False)
        Dim writeStl As WriteFileAsync = Nothing
        Dim stlpa As WriteParams = New WriteParams(Viewport, False, False)
        writeStl = New WriteSTL(stlpa, FileName, False)
        ' Perform the file's exporting asynchronously:
        DisableForm(curForm)
        Viewport.StartWork(writeStl)
    End Sub

    Public Sub ExportPointFile(ByRef curForm As AJEBfrmSurfaceExport)
        Dim frm = New frmSurfaceToPointFile(mSurfaceName)
        DisableForm(curForm)
        ' Shows the point-file dialog modally through the AutoCAD application, so this call
        ' returns only when that dialog closes.
        Application.ShowModalDialog(frm)
    End Sub

    ''' <summary>
    ''' Writes a 12da TIN as UTF-16 text, overwriting any existing file. Vertices are shifted by the
    ''' X/Y transforms and written in F8 format or as hex floats. Vertices with |Z| at or below 1e-8
    ''' are left out, and so is any triangle that uses one of them.
    ''' </summary>
    Public Sub Export12da(Optional ByVal useHex As Boolean = False)
        Dim OrigSurfaceName = mSurfaceName
        Using writer As New StreamWriter(FileName, False, Encoding.Unicode)
            ' Write the header information
            writer.WriteLine("null -999")
            writer.WriteLine("// ---------------------------------------------------------------------------")
            writer.WriteLine("// ")
            writer.WriteLine("// manufacturer             : Northwind Software")
            writer.WriteLine("// manufacturer_url         : www.northwind.example")
            writer.WriteLine("// ")
            writer.WriteLine("// archive_version ""15.00.00.473""")

            writer.WriteLine("// decimal_places 8")
            writer.WriteLine("// null -999")
            writer.WriteLine("// do_null true")
            writer.WriteLine("// output_times true")
            writer.WriteLine("// output_ids false")
            writer.WriteLine("// output_point_ids true")
            writer.WriteLine("// output_attribute_ids true")
            writer.WriteLine("// output_super_string_uids true")
            writer.WriteLine("// output_sa_parts true")
            writer.WriteLine("// output_drawables true")
            writer.WriteLine("// output_new_pipes true")
            writer.WriteLine("// dereference false")
            writer.WriteLine("// project false")
            writer.WriteLine("// output_project_description false")
            writer.WriteLine("// output_compact_clouds true")
            writer.WriteLine("// output_full_tin false")
            writer.WriteLine("// output_model_paths false")
            writer.WriteLine("// output_hex_floats false")
            writer.WriteLine("// output_tin_hex_floats true")
            writer.WriteLine("// model_attributes_mode 0")
            writer.WriteLine("// ---------------------------------------------------------------------------")
            writer.WriteLine($"model ""{OrigSurfaceName}""")
            writer.WriteLine("tin {")
            writer.WriteLine($"name ""{OrigSurfaceName}""")
            writer.WriteLine("attributes {")
            writer.WriteLine($"text ""Style"" ""default_style""")
            writer.WriteLine($"integer ""Faces"" 0")
            writer.WriteLine($"}} // end of attributes block")
            ' Creation and update times use the same invariant-culture format, e.g. "05-Mar-2024
            ' 14:07:09".
            writer.WriteLine($"time_created ""{DateTime.Now.ToString("dd-MMM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)}""")
            writer.WriteLine($"time_updated ""{DateTime.Now.ToString("dd-MMM-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)}""")

            ' Keep track of the points that should be dropped
            Dim pointsToDrop As New HashSet(Of Integer)

            ' Write the points section
            writer.WriteLine("points {")
            Dim index As Integer = 0
            For Each point In SurfaceOBJ.eyeShotMesh.Vertices
                point.X += BELVETECVisLocalMVSettings.XTransform
                point.Y += BELVETECVisLocalMVSettings.YTransform
                ' Example: Z = 0.000000005 is dropped and its index recorded; Z = 0.5 is written
                ' as 0.50000000.
                If Math.Abs(point.Z) > 0.00000001 Then
                    If useHex Then
                        writer.WriteLine($"{ConvertToHexDouble(point.X)} {ConvertToHexDouble(point.Y)} {ConvertToHexDouble(point.Z)}")
                    Else
                        writer.WriteLine($"{point.X.ToString("F8")} {point.Y.ToString("F8")} {point.Z.ToString("F8")}")
                    End If
                Else
                    pointsToDrop.Add(index)
                End If
                index += 1
            Next
            writer.WriteLine("} // end of points block")

            ' Write the triangles section
            writer.WriteLine("triangles {")
            For Each triangle In SurfaceOBJ.eyeShotMesh.Triangles
                If Not pointsToDrop.Contains(triangle.V1) AndAlso
                   Not pointsToDrop.Contains(triangle.V2) AndAlso
                   Not pointsToDrop.Contains(triangle.V3) Then

                    ' Triangle indices are converted from zero-based to one-based by adding one.
                    writer.WriteLine($"{triangle.V1 + 1} {triangle.V2 + 1} {triangle.V3 + 1}")
                End If
            Next
            writer.WriteLine("} // end of triangles block")

            ' Write the footer information
            writer.WriteLine("} // end of tin definition")
        End Using
    End Sub
    ''' <summary>
    ''' Formats a double as a hex float, "0x1.&lt;13 hex digits&gt;p&lt;exponent&gt;". For example
    ''' 1.0 has exponent field 1023 and mantissa 0, giving "0x1.0000000000000p+0", and 0.5 gives
    ''' "0x1.0000000000000p-1".
    ''' </summary>
    Public Function ConvertToHexDouble(ByVal number As Double) As String
        Dim bits As Long = BitConverter.DoubleToInt64Bits(number)
        ' The sign bit is the top bit of the Int64, so a negative double has negative bits.
        Dim sign As Long = If(bits < 0, -1L, 1L)
        Dim exponent As Long = (bits >> 52) And &H7FF
        Dim mantissa As Long = bits And &HFFFFFFFFFFFFFL

        ' Exponent field 0 covers zero and subnormals; both return "0x0.0p0", with no sign and no
        ' subnormal value.
        If exponent = 0 Then
            Return "0x0.0p0"
        ElseIf exponent = &H7FF Then
            Return If(mantissa = 0, "Infinity", "NaN")
        End If

        Dim sb As New StringBuilder()

        If sign < 0 Then
            sb.Append("-")
        End If

        sb.Append("0x1.")
        ' Thirteen hex digits hold exactly the 52 mantissa bits.
        sb.AppendFormat("{0:x13}", mantissa)

        ' Removes the IEEE bias of 1023; -2.0 has field 1024, giving exponent 1 and
        ' "-0x1.0000000000000p+1".
        exponent -= 1023L

        If exponent >= 0 Then
            sb.AppendFormat("p+{0}", exponent)
        Else
            sb.AppendFormat("p{0}", exponent)
        End If

        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Disables the whole form plus its group box, export button and viewport, and sets the caption
    ''' to "Processing..."; nothing in this class turns them back on.
    ''' </summary>
    Private Sub DisableForm(ByRef curForm As AJEBfrmSurfaceExport)
        curForm.Enabled = False
        curForm.GroupBox1.Enabled = False
        curForm.Text = "Processing..."
        curForm.btnExport.Enabled = False
        curForm.Model1.Enabled = False
    End Sub
End Class
