' Reads layer, block and polyline data from the active AutoCAD drawing, opening a transaction
' wherever it reads the drawing. Layer helpers scan the layer table by exact name, either to
' return a layer's index colour as a System.Drawing.Color or to report which names are missing.
' Block helpers list block definitions, test for one by name ignoring case, and insert block files
' needed by cogo point styles. Two boundary routines turn a lightweight, 2D or 3D polyline into a
' closed devDept Polygon2D, shift every vertex by XTransform and YTransform, and flag open
' polylines as not valid.
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports CADApp = Autodesk.AutoCAD.ApplicationServices.Application


Imports devDept.Geometry

Partial Public Class AJEBCADUtilities
    ''' <summary>
    ''' Walks the layer table and converts the colour of the first record whose name matches. If no
    ''' layer matches, the loop ends without a Return, so the caller gets the default Color value.
    ''' </summary>
    Public Shared Function returnLayerColour(LayerName As String) As System.Drawing.Color


        Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument

        ' Database object database information of active drawing   

        Dim acadDB As Database =
  HostApplicationServices.WorkingDatabase

        ' Editor object provides interactive capability(functional  support ) to   
        ' the active document.  
        Dim ed As Editor = CADApp.DocumentManager.MdiActiveDocument.Editor

        Using trans As Transaction = acadDB.TransactionManager.StartTransaction()
            ' open current drawing for read  
            Dim layerTable As LayerTable =
                       trans.GetObject(acadDB.LayerTableId, OpenMode.ForRead)

            ' ObjectId object is an reference to a database object.   
            Dim layerId As ObjectId

            ' open each layer record for read  
            For Each layerId In layerTable
                Dim layerRecord As LayerTableRecord =
                  trans.GetObject(layerId, OpenMode.ForRead)


                ' Names are compared as they stand, without the upper-casing used by the block
                ' lookups below.
                If LayerName = layerRecord.Name Then

                    ' The result is assigned to the function name and then returned at once, which
                    ' stops the scan at the first match.
                    returnLayerColour = AcadColorAciToDrawingColor(layerRecord)

                    Return returnLayerColour

                End If


            Next

        End Using
    End Function
    ''' <summary>
    ''' Rebuilds the boundary of an existing BELVETECBoundary from the entity its ObjectID points
    ''' to. The three casts are separate If blocks, but a database object can be only one of these
    ''' types, so at most one branch fills pointlist. If none matches, the polygon is built from an
    ''' empty list.
    ''' </summary>
    Public Shared Sub setupPolylineBoundary(ByRef curBoundary As BELVETECBoundary)
        Dim pointlist As New List(Of devDept.Geometry.Point2D)
        Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument
        Dim ed As Editor = CADApp.DocumentManager.MdiActiveDocument.Editor
        Dim acadDB As Database = acadDoc.Database
        Dim DLock As DocumentLock = acadDoc.LockDocument()

        Using trans As Transaction = acadDB.TransactionManager.StartTransaction()

            Dim pobj As DBObject = trans.GetObject(curBoundary.ObjectID, OpenMode.ForRead)

            Dim p As Polyline = TryCast(pobj, Polyline)

            If p IsNot Nothing Then
                ' notValid is only ever set to True here, so a flag already set on curBoundary is
                ' kept even if the polyline is now closed.
                If p.Closed = False Then
                    curBoundary.notValid = True
                End If
                Dim numberOfVertices As Integer
                numberOfVertices = p.NumberOfVertices
                Dim i As Integer = 0
                Dim startpt As Autodesk.AutoCAD.Geometry.Point2d
                Dim first As Boolean = True

                For i = 0 To numberOfVertices - 1
                    Dim pt As Autodesk.AutoCAD.Geometry.Point2d

                    pt = p.GetPoint2dAt(i)
                    ' Each vertex is shifted by the shared offsets; for example, (1000, 2000) with
                    ' XTransform 1000 and YTransform 500 becomes (0, 1500).
                    pointlist.Add(New Point2D(pt.X - XTransform, pt.Y - YTransform))

                    If first = True Then
                        first = False
                        startpt = pt
                    End If
                Next
                ' Repeats the first vertex so that the ring is explicitly closed, e.g. a
                ' four-vertex square yields five points.
                pointlist.Add(New Point2D(startpt.X - XTransform, startpt.Y - YTransform))
            End If
            Dim p2d As Polyline2d = TryCast(pobj, Polyline2d)
            If p2d IsNot Nothing Then
                If p2d.Closed = False Then
                    curBoundary.notValid = True
                End If
                Dim first As Boolean = True
                Dim startpt As Autodesk.AutoCAD.DatabaseServices.Vertex2d


                ' Enumerating a Polyline2d yields vertex ObjectIds, so each vertex must be opened
                ' through the transaction to read its position.
                For Each id As ObjectId In p2d
                    Dim vert As Vertex2d

                    vert = trans.GetObject(id, OpenMode.ForRead)


                    pointlist.Add(New Point2D(vert.Position.X - XTransform, vert.Position.Y - YTransform))
                    If first = True Then
                        first = False
                        startpt = vert
                    End If
                Next
                pointlist.Add(New Point2D(startpt.Position.X - XTransform, startpt.Position.Y - YTransform))

            End If

            ' Only X and Y of each 3D vertex are used, so the boundary is the polyline's
            ' projection onto the XY plane.
            Dim p3d As Polyline3d = TryCast(pobj, Polyline3d)
            If p3d IsNot Nothing Then
                If p3d.Closed = False Then
                    curBoundary.notValid = True
                End If
                Dim first As Boolean = True
                Dim startpt As PolylineVertex3d


                For Each id As ObjectId In p3d
                    Dim vert As PolylineVertex3d

                    vert = trans.GetObject(id, OpenMode.ForRead)


                    pointlist.Add(New Point2D(vert.Position.X - XTransform, vert.Position.Y - YTransform))
                    If first = True Then
                        first = False
                        startpt = vert
                    End If
                Next
                pointlist.Add(New Point2D(startpt.Position.X - XTransform, startpt.Position.Y - YTransform))

            End If
            curBoundary.boundary = New Polygon2D(pointlist)
            ' The bounding rectangle is refreshed after the polygon is replaced.
            curBoundary.boundary.UpdateBoundingRect()
            trans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Asks the user to pick an entity and builds a new boundary from it using the same vertex
    ''' shifting and closing rules as setupPolylineBoundary. If the pick is not OK, an empty
    ''' BELVETECBoundary is returned without opening a transaction. Unlike setupPolylineBoundary,
    ''' this method tests the types as an If/Else chain.
    ''' </summary>
    Public Shared Function returnPolylineBoundary(prompt As String) As BELVETECBoundary
        Dim pointlist As New List(Of devDept.Geometry.Point2D)
        Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument
        Dim ed As Editor = CADApp.DocumentManager.MdiActiveDocument.Editor
        Dim acadDB As Database = acadDoc.Database
        Dim boundaryObj As New BELVETECBoundary
        Dim objId As PromptEntityResult = ed.GetEntity(prompt)
        If objId.Status = PromptStatus.OK Then
            Dim DLock As DocumentLock = acadDoc.LockDocument()

            Using trans As Transaction = acadDB.TransactionManager.StartTransaction()

            Dim pobj As DBObject = trans.GetObject(objId.ObjectId, OpenMode.ForRead)
            Dim p As Polyline = TryCast(pobj, Polyline)

            If p IsNot Nothing Then
                ' Stores the entity id, which setupPolylineBoundary later reads back through
                ' curBoundary.ObjectID.
                boundaryObj.ObjectID = p.ObjectId
                If p.Closed = False Then
                    boundaryObj.notValid = True
                End If
                Dim numberOfVertices As Integer
                numberOfVertices = p.NumberOfVertices
                Dim i As Integer = 0
                    For i = 0 To numberOfVertices - 1
                        Dim pt As Autodesk.AutoCAD.Geometry.Point2d

                        pt = p.GetPoint2dAt(i)
                        pointlist.Add(New Point2D(pt.X - XTransform, pt.Y - YTransform))

                    Next
                    ' AutoCAD runtime errors from reading vertex 0 are caught, so on failure the
                    ' list is kept without its closing point.
                    Try
                        pointlist.Add(New Point2D(p.GetPoint2dAt(0).X - XTransform, p.GetPoint2dAt(0).Y - YTransform))
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                Else
                Dim p2d As Polyline2d = TryCast(pobj, Polyline2d)
                If p2d IsNot Nothing Then
                    If p2d.Closed = False Then
                        boundaryObj.notValid = True
                    End If
                    boundaryObj.ObjectID = p2d.ObjectId
                    Dim first As Boolean = True
                    Dim startpt As Autodesk.AutoCAD.DatabaseServices.Vertex2d


                    For Each id As ObjectId In p2d
                        Dim vert As Vertex2d

                        vert = trans.GetObject(id, OpenMode.ForRead)
                        If first = True Then
                            first = False
                            startpt = vert
                        End If

                        pointlist.Add(New Point2D(vert.Position.X - XTransform, vert.Position.Y - YTransform))

                    Next
                    ' Only AutoCAD runtime exceptions are caught around the closing point.
                    Try
                        pointlist.Add(New Point2D(startpt.Position.X - XTransform, startpt.Position.Y - YTransform))
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                Else
                    Dim p3d As Polyline3d = TryCast(pobj, Polyline3d)
                    If p3d IsNot Nothing Then
                        If p3d.Closed = False Then
                            boundaryObj.notValid = True
                        End If
                        boundaryObj.ObjectID = p3d.ObjectId
                        Dim first As Boolean = True
                        Dim startpt As PolylineVertex3d


                        For Each id As ObjectId In p3d
                            Dim vert As PolylineVertex3d

                            vert = trans.GetObject(id, OpenMode.ForRead)
                            If first = True Then
                                first = False
                                startpt = vert
                            End If

                            pointlist.Add(New Point2D(vert.Position.X - XTransform, vert.Position.Y - YTransform))

                        Next
                        ' The closing point is added only when at least one vertex was read.
                        If startpt IsNot Nothing Then
                            Try
                                pointlist.Add(New Point2D(startpt.Position.X - XTransform, startpt.Position.Y - YTransform))
                            Catch ex As Autodesk.AutoCAD.Runtime.Exception

                            End Try
                        End If
                    End If
                End If
                End If
                ' Runs for any picked entity, so a non-polyline pick still gets a polygon, built
                ' from an empty list.
                boundaryObj.boundary = New Polygon2D(pointlist)
                boundaryObj.boundary.UpdateBoundingRect()
                trans.Commit()
            End Using
        End If


        Return boundaryObj
    End Function
    ''' <summary>
    ''' Converts the layer's colour index to RGB through EntityColor.LookUpRgb. Convert.ToByte
    ''' throws OverflowException for an index above 255.
    ''' </summary>
    Private Shared Function AcadColorAciToDrawingColor(ByVal layer As LayerTableRecord) As System.Drawing.Color
        Dim colorIndex As Byte = Convert.ToByte(layer.Color.ColorIndex)
        Dim argbInt As Integer = EntityColor.LookUpRgb(colorIndex)
        ' Normalises the packed value to little-endian byte order, so byte 0 is blue, byte 1 green
        ' and byte 2 red; for example, 0x00FF8000 gives red 255, green 128, blue 0.
        Dim argbBytes As Byte() = BitConverter.GetBytes(argbInt)
        If Not BitConverter.IsLittleEndian Then
            Array.Reverse(argbBytes)
        End If
        Dim red As Integer = argbBytes(2)
        Dim green As Integer = argbBytes(1)
        Dim blue As Integer = argbBytes(0)
        ' FromArgb with three arguments produces a fully opaque colour, whatever the top byte
        ' held.
        Return System.Drawing.Color.FromArgb(red, green, blue)
    End Function
    ''' <summary>
    ''' Returns the requested names that match no layer, in input order. Each name is checked
    ''' against the whole layer table, so the work grows with names times layers, and a missing name
    ''' listed twice is reported twice.
    ''' </summary>
    Public Shared Function GetlayersThatDontExist(LayerList As List(Of String)) As List(Of String)
        Dim nonexistantList As New List(Of String)
        Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument

        ' Database object database information of active drawing   

        Dim acadDB As Database =
  HostApplicationServices.WorkingDatabase

        ' Editor object provides interactive capability(functional  support ) to   
        ' the active document.  
        Dim ed As Editor = CADApp.DocumentManager.MdiActiveDocument.Editor

        Using trans As Transaction = acadDB.TransactionManager.StartTransaction()

            For Each layerName In LayerList
                ' open current drawing for read  
                Dim layerTable As LayerTable =
                           trans.GetObject(acadDB.LayerTableId, OpenMode.ForRead)

                ' ObjectId object is an reference to a database object.   
                Dim layerId As ObjectId
                ' Reset for every requested name; the inner loop does not stop at a match, so the
                ' whole table is always scanned.
                Dim exists As Boolean = False
                ' open each layer record for read  
                For Each layerId In layerTable
                    Dim layerRecord As LayerTableRecord =
                      trans.GetObject(layerId, OpenMode.ForRead)

                    If layerName = layerRecord.Name Then
                        exists = True
                    End If

                Next
                If exists = False Then
                    nonexistantList.Add(layerName)
                End If
            Next
        End Using
        Return nonexistantList
    End Function
    ''' <summary>
    ''' Stops at the first layer with the same name. Leaving the Using block disposes the read-only
    ''' transaction without committing it.
    ''' </summary>
    Public Shared Function layerExist(LayerName As String) As Boolean

        Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument
        Dim acadDB As Database =
  HostApplicationServices.WorkingDatabase

        ' Editor object provides interactive capability(functional  support ) to   
        ' the active document.  
        Dim ed As Editor = CADApp.DocumentManager.MdiActiveDocument.Editor

        ' start transaction  
        Using trans As Transaction = acadDB.TransactionManager.StartTransaction()
            ' open current drawing for read  
            Dim layerTable As LayerTable =
                       trans.GetObject(acadDB.LayerTableId, OpenMode.ForRead)

            ' ObjectId object is an reference to a database object.   
            Dim layerId As ObjectId

            ' open each layer record for read  
            For Each layerId In layerTable
                Dim layerRecord As LayerTableRecord =
                  trans.GetObject(layerId, OpenMode.ForRead)


                If LayerName = layerRecord.Name Then

                    Return True

                End If


            Next
        End Using
        Return False
    End Function
    ''' <summary>
    ''' Adds block definitions that the given cogo point styles need and the drawing lacks, loading
    ''' each from the file resolved by returnActualBlockPath. blocksAdded prevents a block name from
    ''' being loaded twice in one call. Errors for a single style are swallowed so the remaining
    ''' styles are still processed, and blocksChecked is set afterwards even if the whole attempt
    ''' failed.
    ''' </summary>
    Public Shared Sub EnsureBlocksAddedToDrawing(styleList As List(Of BELVETECCogoPointStyle))
        Dim blocksAdded As New List(Of String)
        Try
            Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument
            Dim acadDB As Database = HostApplicationServices.WorkingDatabase
            Using doclock As DocumentLock = acadDoc.LockDocument
                Using trans As Transaction = acadDB.TransactionManager.StartTransaction()

                    Dim blkTbl As BlockTable = trans.GetObject(acadDB.BlockTableId, OpenMode.ForRead)
                    For Each style As BELVETECCogoPointStyle In styleList
                        Try
                            ' List.Contains matches case-sensitively, while the block table check
                            ' below ignores case.
                            If blocksAdded.Contains(style.blockName) = False Then


                                Dim exists As Boolean = False
                                ' open each block record for read  
                                For Each blockid In blkTbl
                                    Dim blockTblRcd As BlockTableRecord =
                                  trans.GetObject(blockid, OpenMode.ForRead)

                                    ' Upper-casing both names makes the existence test
                                    ' case-insensitive.
                                    If style.blockName.ToUpper = blockTblRcd.Name.ToUpper Then
                                        exists = True
                                    End If

                                Next
                                If exists = False Then
                                    Dim Blockpath As String = BELVETECCogoPointStyleManager.returnActualBlockPath(style.blockFileName)
                                    ' A style whose block file cannot be found is skipped silently
                                    ' and is not counted as added.
                                    If System.IO.File.Exists(Blockpath) Then
                                        addBlocktoDrawing(Blockpath, style.blockName)
                                        blocksAdded.Add(style.blockName)
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                    trans.Commit()
                End Using
            End Using
        Catch ex As Exception

        End Try
        ' The recommendation is shown only when more than 50 blocks were added in this call.
        If blocksAdded.Count > 50 Then
            Dim result As String = MessageBox.Show(blocksAdded.Count & " block(s) have been added to the drawing for Cogo Point creation. It is recommended that these blocks are added to your drawing template.", "Cogo Points", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
        BELVETECCogoPointManager.blocksChecked = True

    End Sub
    ''' <summary>
    ''' Returns block definition names from the working database. If an AutoCAD runtime exception
    ''' occurs part-way, the names gathered so far are still returned.
    ''' </summary>
    Public Shared Function returnBlocks() As List(Of String)
        Dim blocks As New List(Of String)
        Try


            Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument

            ' Database object database information of active drawing   

            Dim acadDB As Database =
  HostApplicationServices.WorkingDatabase


            ' start transaction  
            Using trans As Transaction = acadDB.TransactionManager.StartTransaction()
                ' open current drawing for read  
                Dim blkTbl As BlockTable =
                           trans.GetObject(acadDB.BlockTableId, OpenMode.ForRead)


                For Each blockid In blkTbl
                    Dim blockTblRcd As BlockTableRecord =
                      trans.GetObject(blockid, OpenMode.ForRead)

                    ' Skipping names containing an asterisk leaves out *Model_Space, *Paper_Space
                    ' and anonymous blocks.
                    If blockTblRcd.Name.Contains("*") = False Then
                        blocks.Add(blockTblRcd.Name)
                    End If

                Next

                trans.Commit()

            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
        Return blocks
    End Function

    ''' <summary>
    ''' Reports whether a block definition with this name exists, ignoring case. An empty name
    ''' returns False before any transaction is started, and any exception also gives False.
    ''' </summary>
    Public Shared Function blockExists(BlockName As String) As Boolean
        If BlockName = "" Then
            Return False
        End If
        Try


            Dim acadDoc As Document = CADApp.DocumentManager.MdiActiveDocument
            Dim acadDB As Database = HostApplicationServices.WorkingDatabase


            ' start transaction  
            Using trans As Transaction = acadDB.TransactionManager.StartTransaction()
                ' open current drawing for read  
                Dim blkTbl As BlockTable =
                           trans.GetObject(acadDB.BlockTableId, OpenMode.ForRead)


                ' open each Block record for read  
                For Each blockid In blkTbl
                    Dim blockTblRcd As BlockTableRecord =
                      trans.GetObject(blockid, OpenMode.ForRead)

                    ' Returning from inside the Using block still disposes the transaction.
                    If BlockName.ToUpper = blockTblRcd.Name.ToUpper Then
                        Return True
                    End If

                Next

                trans.Commit()

            End Using
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
