' Builds terrain meshes for the Eyeshot viewport in the visualisation form and adds them to the
' shared allMesh list. The constructor picks hardware acceleration, antialiasing and the OpenGL or
' native renderer from stored settings, and Init links the form to BELVETECVisualisation before
' the first load. Design surfaces go through the B helper, while Civil3D surfaces follow either a
' katoSurface path or a B-based path, chosen by BELVETECVisLocalMVSettings.useKatoSurface. Load
' failures never propagate: each loader sets errorsFound and adds a timestamped line to
' refreshLog.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
imports devDept.Eyeshot.Entities
Imports Label = System.Windows.Forms.Label
Imports ardLibraries
Imports VB = Microsoft.VisualBasic
Imports System.IO.Compression
Imports System.Drawing.Imaging
Imports SharpAvi
Imports SharpAvi.Codecs
Imports SharpAvi.Output
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports TriangleNet
Imports ARDLibraries.BELVETECGeneticAlghorithm
Imports TriangleNet.Geometry
Imports devDept.Graphics
Imports LANTERIX.BIM
Imports ARDLibraries.BELVETECGeom
Imports devDept.CommonControls
Imports devDept.Geometry
Imports LANTERIXApi
Imports LANTERIX.GeometricDesign
Imports LANTERIX.Visualisation
Imports LANTERIXCommon
Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    Public WithEvents Ribbon1 As Ribbon

    Public Sub New()
        Try
            InitializeComponent()
            ' Viewport rendering options must be set after InitializeComponent has created
            ' eyeVisualisation and before the control first draws.
            eyeVisualisation.AskForHardwareAcceleration = iniHandler.usehardware()
            eyeVisualisation.AntiAliasing = iniHandler.useAntialiasing()
            If AJEBDPIScaling.IsHighDPI() Then
            End If
            ' LoadSettings must run before the OpenGL flag is read, so the renderer choice
            ' reflects the stored settings.
            BELVETECVisSettings.LoadSettings()
            If BELVETECVisSettings.OpenGL Then
                eyeVisualisation.Renderer = rendererType.OpenGL
            Else
                eyeVisualisation.Renderer = rendererType.Native
            End If
        Catch ex As Exception
            ' Any failure during setup closes the form, and a failure while closing is also
            ' swallowed so the constructor itself never throws.
            Try
                Me.Close()
            Catch ex2 As Exception
            End Try
        End Try
    End Sub


    Public Sub Init()
        ' Registers this form with BELVETECVisualisation, which the helper uses to reach the form,
        ' so Init should run before any surface is loaded.
        BELVETECVisualisation.visform = Me
        BELVETECVisualisation.RefreshFilePath = zdat.filePaths.datafolder & "modelViewer.dat"
        ' Marks the next load as the first one for this form instance.
        FirstTimeLoad = True
    End Sub


    ''' <summary>
    ''' Shared helper that builds geometry and meshes for both loaders, so the setup calls on it
    ''' must come before the matching mesh calls.
    ''' </summary>
    Private B As New BELVETECVisualisation
#Region "Load Designs"

    Private Sub Load_DesignSurface(Name As String, Style As String, TrimBase As Boolean)
        Try
            ' SetupARDSurface prepares the named design surface inside B, which
            ' CreateMesh_LANTERIXSurface then turns into a mesh added to allMesh.
            B.SetupARDSurface(Name, Style, TrimBase, True, False)


            Dim ImageDrape As Boolean = False

            Dim isSurfaceAnalysis As Boolean = False
            ' Only the exact style text "Surface Analysis" turns on analysis display; any other
            ' style is drawn with its normal material.
            If Style = "Surface Analysis" Then
                isSurfaceAnalysis = True
            End If
            B.CreateMesh_LANTERIXSurface(allMesh, ImageDrape, Style, TrimBase, Name, isSurfaceAnalysis)
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            ' The error is logged with the time and surface name, and loading continues with the
            ' remaining surfaces.
            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error loading design surface (" & Name & "): " & ex.Message)
        End Try

    End Sub

    Private Sub Load_Civil3DSurface(ByVal Name As String, ByVal Style As String, BaseSurface As Boolean, ByVal ImageDrape As Boolean, ByVal TrimBase As Boolean)
        Dim NSMesh2 As New devDept.Eyeshot.Entities.Mesh

        Try


            Dim TSBoundaries As New List(Of ardLibraries.BELVETECGeom.point)
            Dim TSIndices As New List(Of ardLibraries.BELVETECGeom.triangle)

            Dim isSurfaceAnalysis As Boolean = False
            Dim SAItem As BELVETECSurfaceAnalysisItem
            If Style = "Surface Analysis" Then
                SAItem = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(Name)
                isSurfaceAnalysis = True
                ' If no analysis item is registered under this name, the surface falls back to
                ' normal material display.
                If SAItem Is Nothing Then isSurfaceAnalysis = False
            End If

            If BaseSurface Then
                If BELVETECVisLocalMVSettings.useKatoSurface Then
                    Dim knum As Integer = zdat.mysurface.findSurface(Name)
                    ' While XTransform still holds "-9999", the Civil3D transformation is set up
                    ' before any triangles are read.
                    If BELVETECVisLocalMVSettings.XTransform = "-9999" Then
                        zdat.mysurface.BELVETEC_setupC3DTransformation(Name, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, BELVETECVisLocalMVSettings.ExaggerationBase)
                    End If

                    Dim TSBoundaries2 As New List(Of Point3D)
                    Dim TSIndices2 As New List(Of IndexTriangle)
                    ' Triangles are returned in library point and triangle types, then copied into
                    ' Eyeshot Point3D and IndexTriangle lists.
                    zdat.mysurface.BELVETEC_getC3DTriangles(Name, TSBoundaries, TSIndices, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, BELVETECVisLocalMVSettings.Exaggeration, BELVETECVisLocalMVSettings.ExaggerationBase)
                    For Each p In TSBoundaries
                        TSBoundaries2.Add(New Point3D(p.X, p.Y, p.Z))
                    Next
                    For Each tr In TSIndices
                        TSIndices2.Add(New IndexTriangle(tr.V1, tr.V2, tr.V3))
                    Next

                    Dim cleanedTriangles As IndexTriangle()
                    Dim cleanedVertices As Point3D()
                    ' The cleaned arrays replace the lists, so later steps only see
                    ' CleanTriangles' output.
                    devDept.Geometry.Utility.CleanTriangles(TSIndices2, TSBoundaries2, cleanedTriangles, cleanedVertices)
                    TSIndices2 = cleanedTriangles.ToList
                    TSBoundaries2 = cleanedVertices.ToList

                    If isSurfaceAnalysis Then
                        ' Analysis display must be set before compute, which builds the mesh that
                        ' is read back into NSMesh.
                        jalvotecSurfaceManager.baseSurface.surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis
                    End If
                    jalvotecSurfaceManager.baseSurface.isBaseSurface = True
                    jalvotecSurfaceManager.baseSurface.compute(TSBoundaries2, TSIndices2, Nothing)
                    NSMesh = jalvotecSurfaceManager.baseSurface.eyeShotMesh
                Else
                    ' Without katoSurface, the base geometry is kept in BaseSurface_Geometry and
                    ' meshed using the shared BoundarySegments and HolePoints.
                    BaseSurface_Geometry = B.SetupC3DBaseSurface(Name)
                    NSMesh = B.CreateMesh_BaseSurface(BaseSurface_Geometry, BELVETECVisualisation.BoundarySegments, BELVETECVisualisation.HolePoints, Name, isSurfaceAnalysis)
                End If

                ' Analysis meshes keep their own colouring, so neither a material nor a draped
                ' image is applied to them.
                If Not isSurfaceAnalysis Then
                    If ImageDrape = False Then
                        BELVETECVisualisation.ApplyMaterial(NSMesh, Style, True)
                    Else
                        BELVETECVisualisation.DrapeImage(NSMesh, eyeVisualisation, NSMesh)
                    End If
                End If

                ' UBound is the last index, so a mesh is added only if it has at least two
                ' vertices: a one-vertex array gives 0 and an empty one gives -1.
                If UBound(NSMesh.Vertices) > 0 Then
                    NSMesh.Selectable = False
                    allMesh.Add(NSMesh)
                End If
            Else
                ' Non-base surfaces fetch and clean triangles the same way as the base surface,
                ' but are meshed by a new katoSurface using TrimBase and the hide-boundaries
                ' setting.
                If BELVETECVisLocalMVSettings.useKatoSurface Then
                    Dim knum As Integer = zdat.mysurface.findSurface(Name)
                    If BELVETECVisLocalMVSettings.XTransform = "-9999" Then
                        zdat.mysurface.BELVETEC_setupC3DTransformation(Name, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, BELVETECVisLocalMVSettings.ExaggerationBase)
                    End If

                    Dim TSBoundaries2 As New List(Of Point3D)
                    Dim TSIndices2 As New List(Of IndexTriangle)
                    zdat.mysurface.BELVETEC_getC3DTriangles(Name, TSBoundaries, TSIndices, BELVETECVisLocalMVSettings.XTransform, BELVETECVisLocalMVSettings.YTransform, BELVETECVisLocalMVSettings.Exaggeration, BELVETECVisLocalMVSettings.ExaggerationBase)
                    For Each p In TSBoundaries
                        TSBoundaries2.Add(New Point3D(p.X, p.Y, p.Z))
                    Next
                    For Each tr In TSIndices
                        TSIndices2.Add(New IndexTriangle(tr.V1, tr.V2, tr.V3))
                    Next

                    Dim cleanedTriangles As IndexTriangle()
                    Dim cleanedVertices As Point3D()
                    devDept.Geometry.Utility.CleanTriangles(TSIndices2, TSBoundaries2, cleanedTriangles, cleanedVertices)
                    TSIndices2 = cleanedTriangles.ToList
                    TSBoundaries2 = cleanedVertices.ToList

                    Dim usePointMethod As Boolean = False

                    If BELVETECVisLocalMVSettings.usePointMethod Then
                        usePointMethod = False
                    Else
                        usePointMethod = True
                    End If

                    Dim SurfaceMesh As New katoSurface(Name, TSBoundaries2, TSIndices2, TrimBase, BELVETECVisLocalMVSettings.allBoundariesHide, usePointMethod, Nothing, isSurfaceAnalysis)
                    NSMesh2 = SurfaceMesh.eyeShotMesh
                Else
                    ' This path passes the shared HolePoints and BoundarySegments in the opposite
                    ' order from the base-surface call.
                    NSMesh2 = B.CreateMesh_C3DSurface(Name, BELVETECVisualisation.HolePoints, BELVETECVisualisation.BoundarySegments, TrimBase, Name, isSurfaceAnalysis)
                End If
                ' For a non-base surface, a material is applied only when neither image draping
                ' nor analysis is requested; this branch never drapes an image.
                If ImageDrape = False And isSurfaceAnalysis = False Then
                    BELVETECVisualisation.ApplyMaterial(NSMesh2, Style, False)

                End If
                ' NSMesh2 is made unselectable and added to allMesh under the same vertex-count
                ' rule as the base surface.
                If UBound(NSMesh2.Vertices) > 0 Then
                    NSMesh2.Selectable = False
                    allMesh.Add(NSMesh2)
                End If
            End If
        Catch ex As Exception
            ' A failure in either branch is logged with the surface name, and the surface is left
            ' out of allMesh.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error loading Civil3D surface (" & Name & "): " & ex.Message)
        End Try

    End Sub

#End Region
End Class
