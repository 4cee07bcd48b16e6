' Creates and removes the drawing objects and layers behind a list of CAD entity records, working
' through the AutoCAD .NET API. drawEntities and the two deleteEntities overloads filter the
' shared CADEntities list (or a list passed in) and hand each record to a per-entity create or
' delete routine. The layer routines each lock the active document, open one transaction, add only
' the layers the layer table lacks and then commit. createLayersFromFile parses a pipe-delimited
' file into AJEBCADLayer records and passes them to the typed createLayers overload. Nearly every
' step swallows its exceptions, so callers get no error signal.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Windows
Imports ardLibraries.modPublics
Partial Public Class AJEBCADUtilities
    ''' <summary>
    ''' Redraws entities from the shared CADEntities list. The two flags are combined with
    ''' non-short-circuit And, so each test is evaluated on every pass. With onlyNotCreated True, an
    ''' entity whose _Created is True is skipped. With typeFilter True, only entities whose _Type
    ''' equals type are drawn ("SightDistance" by default). With both flags False, every entity is
    ''' drawn.
    ''' </summary>
    Public Shared Sub drawEntities(ByVal onlyNotCreated As Boolean, ByVal typeFilter As Boolean, Optional ByVal type As String = "SightDistance")
        ' Cleared before drawing so that, after the loop, the list holds only the polyline handles
        ' added during this call.
        createdPolylineHandles.Clear()

        For Each cadEntity In CADEntities
            Dim blnDrawEntity As Boolean = True
            If onlyNotCreated And cadEntity._Created = True Then blnDrawEntity = False
            If typeFilter And cadEntity._Type <> type Then blnDrawEntity = False
            If blnDrawEntity Then createEntity(cadEntity)
        Next
    End Sub
    ''' <summary>
    ''' String-only overload: a missing layer is added with default properties, and an existing
    ''' layer is opened but left unchanged. A Nothing or empty list returns at once without locking
    ''' the document.
    ''' </summary>
    Public Shared Sub createLayers(ByVal layerList As List(Of String))
        ' adds layer to drawing if not found

        If layerList IsNot Nothing Then
            If layerList.Count > 0 Then
                ' code created with the aid of Autocad's DevTV
                Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
                Dim curDatabase As Database = HostApplicationServices.WorkingDatabase
                Dim layerTbl As LayerTable
                Try
                    ' The document lock and the transaction are released by Using in reverse
                    ' order. If anything throws before Commit, the transaction is disposed
                    ' uncommitted, which aborts every layer added so far in this call.
                    Using docLock As DocumentLock = activeDocument.LockDocument
                        Using newTransaction As Transaction = curDatabase.TransactionManager.StartTransaction
                            Try
                                For Each layerName As String In layerList
                                    ' The layer table is fetched again for each name. After
                                    ' UpgradeOpen in one pass, this returns the same table object
                                    ' from the transaction.
                                    layerTbl = newTransaction.GetObject(curDatabase.LayerTableId, OpenMode.ForRead)
                                    ' check if requested layer doesn't exist, create a new layer

                                    Dim tableRecord As LayerTableRecord = Nothing
                                    ' Duplicate names in the list are harmless: the first one adds
                                    ' the layer and Has is True for the rest.
                                    If layerTbl.Has(layerName) = False Then
                                        tableRecord = New LayerTableRecord()
                                        tableRecord.Name = layerName
                                        layerTbl.UpgradeOpen()

                                        layerTbl.Add(tableRecord)
                                        newTransaction.AddNewlyCreatedDBObject(tableRecord, True)
                                    Else
                                        tableRecord = newTransaction.GetObject(layerTbl(layerName), OpenMode.ForRead)
                                    End If
                                    Dim lineTypeTbl As LinetypeTable = newTransaction.GetObject(curDatabase.LinetypeTableId, OpenMode.ForRead)

                                    tableRecord.UpgradeOpen()
                                Next
                            Finally
                            End Try
                            ' commit changes
                            newTransaction.Commit()
                        End Using
                    End Using
                Catch ex As Exception
                End Try
                ' Kept in its own Try so that a table variable never assigned, because the lock or
                ' transaction failed first, does not throw out of the method.
                Try
                    layerTbl.Dispose()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the AutoCAD main window title. It uses the text of appHeading.txt in the common folder
    ''' when that file exists and otherwise asks the user through an input box. The file text is
    ''' used as-is, including any trailing newline.
    ''' </summary>
    Public Shared Sub setAutoCADHeading()
        Dim appHeadingFile As String = zdat.filePaths.commonFolder & "appHeading.txt"


        Dim appHeading As String

        If IO.File.Exists(appHeadingFile) Then
            appHeading = My.Computer.FileSystem.ReadAllText(appHeadingFile)
        Else
            appHeading = InputBox("Enter Application Title:")
        End If
        Application.MainWindow.Text = appHeading
    End Sub
    ''' <summary>
    ''' Shows AutoCAD's colour picker and returns the chosen ACI index, for example 1 when the user
    ''' picks ACI colour 1. Cancel returns 0. A ByLayer, ByBlock or true-colour choice runs to the
    ''' end of the function without a Return, and VB then yields the UShort default 0, the same as
    ''' Cancel.
    ''' </summary>
    Public Shared Function getAutoColorDialog() As UShort
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim activeEditor As Editor = activeDocument.Editor
        Dim ColorForm = New ColorDialog()
        If ColorForm.ShowDialog() = DialogResult.OK Then
            If Not ColorForm.Color.IsByAci Then
                If ColorForm.Color.IsByLayer Then

                ElseIf ColorForm.Color.IsByBlock Then

                End If
            Else
                ' ColorIndex is an Int16. It is narrowed through Int16 first and then converted to
                ' the function's unsigned return type.
                Dim ci As Int16 = ColorForm.Color.ColorIndex
                Return CType(ci, UInt16)
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Reads a pipe-delimited layer definition file, one layer per line, as name|colour
    ''' index|linetype|plot flag|transparency. For example, "Roads|3|CONTINUOUS|1|50" becomes layer
    ''' Roads with ACI 3, linetype CONTINUOUS, plottable, 50 percent transparency. A missing file
    ''' does nothing. After the file is read, all parsed layers are created in one transaction
    ''' through the typed createLayers overload.
    ''' </summary>
    Public Shared Sub createLayersFromFile(ByVal curFileName As String)
        Try
            If IO.File.Exists(curFileName) Then
                Dim layerList As New List(Of AJEBCADLayer)
                ' Create an instance of StreamReader to read from a file.
                Dim sr As New System.IO.StreamReader(curFileName)
                Dim curLine As String = sr.ReadLine()

                ' Read the lines from the file until the end 
                ' of the file is reached.
                Do While Not curLine Is Nothing
                    Try
                        Dim lineSplit As String() = curLine.Split("|")
                        ' At least four fields are required, so a line with three or fewer fields,
                        ' such as a blank line or a header, is skipped silently.
                        If lineSplit.Count > 3 Then
                            Dim autoPlot As Boolean = False
                            ' Only the exact text "1" makes a layer plottable. "true", "Y" or " 1"
                            ' give False.
                            If lineSplit(3) = "1" Then
                                autoPlot = True
                            Else
                                autoPlot = False
                            End If
                            Dim layerTransparency As Integer
                            Try
                                If lineSplit.Count < 4 Then
                                    layerTransparency = 0
                                Else
                                    ' When the fifth field is absent, indexing it throws, and the
                                    ' Catch below sets transparency to 0. Text that is not numeric
                                    ' also ends up at 0.
                                    layerTransparency = CInt(lineSplit(4))
                                End If
                            Catch ex As Exception
                                layerTransparency = 0
                            End Try
                            ' If the colour field is not an integer, CInt throws here and the
                            ' outer Catch drops only this line. Reading continues with the next
                            ' line.
                            Dim layerDetails As New AJEBCADLayer(lineSplit(0), CInt(lineSplit(1)), lineSplit(2), autoPlot, layerTransparency)
                            layerList.Add(layerDetails)
                        End If
                    Catch ex As Exception
                    End Try
                    curLine = sr.ReadLine()
                Loop

                sr.Close()
                createLayers(layerList)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Typed overload used by createLayersFromFile. Only layers missing from the drawing are added,
    ''' and they get their colour, linetype, plot flag and transparency from the record. A layer
    ''' that already exists is not touched, so changed settings in the file never reach it.
    ''' </summary>
    Public Shared Sub createLayers(layerList As List(Of AJEBCADLayer))
        ' adds layer to drawing if not found
        ' code created with the aid of Autocad's DevTV
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim curDatabase As Database = HostApplicationServices.WorkingDatabase
        Dim layerTbl As LayerTable
        Try
            Using docLock As DocumentLock = activeDocument.LockDocument
                Using newTransaction As Transaction = curDatabase.TransactionManager.StartTransaction
                    Try
                        For Each curLayer As AJEBCADLayer In layerList
                            layerTbl = newTransaction.GetObject(curDatabase.LayerTableId, OpenMode.ForRead)
                            If Not layerTbl Is Nothing Then
                                Dim layerName As String = curLayer.LayerName

                                ' check if requested layer doesn't exist, create a new layer
                                If layerTbl.Has(layerName) = False Then
                                    Dim tableRecord As LayerTableRecord = New LayerTableRecord()
                                    tableRecord.Name = layerName
                                    ' Sets the layer's colour from the record's ACI index.
                                    tableRecord.Color = Color.FromColorIndex(ColorMethod.ByLayer, curLayer.ColorIndex)

                                    Dim lineTypeTbl As LinetypeTable = newTransaction.GetObject(curDatabase.LinetypeTableId, OpenMode.ForRead)
                                    ' The linetype is assigned only if it is already loaded in the
                                    ' drawing. Otherwise the new layer keeps the default linetype;
                                    ' nothing is loaded here.
                                    If lineTypeTbl.Has(curLayer.LineType) Then
                                        Try
                                            tableRecord.LinetypeObjectId = lineTypeTbl(curLayer.LineType)
                                        Catch ex As Exception
                                        End Try
                                    End If
                                    If curLayer.Plot = True Then
                                        tableRecord.IsPlottable = True
                                    Else
                                        tableRecord.IsPlottable = False
                                    End If
                                    ' add the layer to the layer table
                                    layerTbl.UpgradeOpen()
                                    layerTbl.Add(tableRecord)
                                    ' The record must be added to the table and registered with
                                    ' the transaction before its Transparency is set below.
                                    newTransaction.AddNewlyCreatedDBObject(tableRecord, True)

                                    Dim lineTypeTable2 As LinetypeTable = newTransaction.GetObject(curDatabase.LinetypeTableId, OpenMode.ForRead)
                                    tableRecord.UpgradeOpen()
                                    ' A transparency of 0 means the property is not set, so the
                                    ' layer keeps its default opacity.
                                    If Not curLayer.Transparency = 0 Then
                                        Try
                                            ' Converts a percentage to an alpha byte. 50 gives
                                            ' 255*0.5+1 = 128.5, which CByte rounds to even,
                                            ' giving 128. 100 gives 1. 1 gives 253.45, which
                                            ' becomes 253. A negative value such as -1 gives
                                            ' 258.55, which overflows Byte, and the Catch leaves
                                            ' the layer without transparency.
                                            Dim intensity As Byte = CByte(255 * ((100 - curLayer.Transparency) / 100) + 1)
                                            Dim transparencyValue = New Transparency(intensity)
                                            tableRecord.Transparency = transparencyValue
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If
                            End If
                        Next
                    Finally
                    End Try
                    ' commit changes
                    newTransaction.Commit()
                End Using
            End Using
        Catch ex As Exception
        End Try
        Try
            layerTbl.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Ensures one named layer exists. The RGB colour in assignColour is applied only when
    ''' setColour is True, because the optional parameter's default gives no real colour. The colour
    ''' is used only for a newly created layer; an existing layer keeps its current colour.
    ''' </summary>
    Public Shared Sub createLayer(ByVal layerName As String, Optional ByVal assignColour As System.Drawing.Color = Nothing, Optional ByVal setColour As Boolean = False)
        ' code created with the aid of Autocad's DevTV
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim curDatabase As Database = HostApplicationServices.WorkingDatabase
        Dim layerTbl As LayerTable
        Try
            Using docLock As DocumentLock = activeDocument.LockDocument
                Using newTransaction As Transaction = curDatabase.TransactionManager.StartTransaction
                    layerTbl = newTransaction.GetObject(curDatabase.LayerTableId, OpenMode.ForRead)
                    ' check if requested layer doesn't exist, create a new layer
                    Dim tableRecord As LayerTableRecord = Nothing
                    If layerTbl.Has(layerName) = False Then
                        tableRecord = New LayerTableRecord()
                        tableRecord.Name = layerName
                        ' Only the R, G and B channels are used, so any alpha value in the
                        ' System.Drawing colour is ignored.
                        If setColour Then tableRecord.Color = Color.FromRgb(assignColour.R, assignColour.G, assignColour.B)
                        ' add the layer to the layer table
                        layerTbl.UpgradeOpen()
                        layerTbl.Add(tableRecord)
                        newTransaction.AddNewlyCreatedDBObject(tableRecord, True)
                    Else
                        tableRecord = newTransaction.GetObject(layerTbl(layerName), OpenMode.ForRead)
                    End If
                    Dim lineTypeTbl As LinetypeTable = newTransaction.GetObject(curDatabase.LinetypeTableId, OpenMode.ForRead)

                    tableRecord.UpgradeOpen()
                    ' commit changes
                    newTransaction.Commit()
                End Using
            End Using
        Catch ex As Exception
        End Try
        Try
            layerTbl.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Creates the two result layers, "_Visible" in pure green and "_Obstructed" in pure red, in
    ''' two separate lock-and-transaction blocks. Because each block commits on its own, a failure
    ''' while creating the second layer does not undo the first.
    ''' </summary>
    Public Shared Sub createSightDistanceLayers()
        ' create SD Visible Layer
        ' code created with the aid of Autocad's DevTV
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim curDatabase As Database = HostApplicationServices.WorkingDatabase
        Dim layerTbl As LayerTable
        Try
            Using docLock As DocumentLock = activeDocument.LockDocument
                Using newTransaction As Transaction = curDatabase.TransactionManager.StartTransaction
                    layerTbl = newTransaction.GetObject(curDatabase.LayerTableId, OpenMode.ForRead)
                    ' check if requested layer doesn't exist, create a new layer
                    Dim tableRecord As LayerTableRecord = Nothing
                    Dim strLayName As String = "_Visible"
                    ' An existing "_Visible" layer keeps whatever colour it already has; the green
                    ' applies only when the layer is created here.
                    If layerTbl.Has(strLayName) = False Then
                        tableRecord = New LayerTableRecord()
                        tableRecord.Color = Color.FromRgb(0, 255, 0)
                        tableRecord.Name = strLayName
                        ' add the layer to the layer table
                        layerTbl.UpgradeOpen()
                        layerTbl.Add(tableRecord)
                        newTransaction.AddNewlyCreatedDBObject(tableRecord, True)
                    Else
                        tableRecord = newTransaction.GetObject(layerTbl(strLayName), OpenMode.ForRead)
                    End If
                    Dim lineTypeTbl As LinetypeTable = newTransaction.GetObject(curDatabase.LinetypeTableId, OpenMode.ForRead)

                    tableRecord.UpgradeOpen()
                    ' commit changes
                    newTransaction.Commit()
                End Using
            End Using
        Catch ex As Exception
        End Try
        Try
            Using docLock As DocumentLock = activeDocument.LockDocument
                Using newTransaction As Transaction = curDatabase.TransactionManager.StartTransaction
                    layerTbl = newTransaction.GetObject(curDatabase.LayerTableId, OpenMode.ForRead)
                    ' check if requested layer doesn't exist, create a new layer
                    Dim tableRecord As LayerTableRecord = Nothing
                    Dim strLayName As String = "_Obstructed"
                    ' Same pattern as the first block. An existing "_Obstructed" layer keeps its
                    ' current colour.
                    If layerTbl.Has(strLayName) = False Then
                        tableRecord = New LayerTableRecord()
                        tableRecord.Color = Color.FromRgb(255, 0, 0)
                        tableRecord.Name = strLayName
                        ' add the layer to the layer table
                        layerTbl.UpgradeOpen()
                        layerTbl.Add(tableRecord)
                        newTransaction.AddNewlyCreatedDBObject(tableRecord, True)
                    Else
                        tableRecord = newTransaction.GetObject(layerTbl(strLayName), OpenMode.ForRead)
                    End If
                    Dim lineTypeTbl As LinetypeTable = newTransaction.GetObject(curDatabase.LinetypeTableId, OpenMode.ForRead)

                    tableRecord.UpgradeOpen()
                    ' commit changes
                    newTransaction.Commit()
                End Using
            End Using
        Catch ex As Exception
        End Try
        Try
            layerTbl.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every entity in the supplied list, with no filtering. Each call to deleteEntity
    ''' writes its found or not-found result back into the entity's _NotFound member.
    ''' </summary>
    Public Shared Sub deleteEntities(ByVal belvetecTMPCADEntities As List(Of AJEBCADEntity))
        For Each cadEntity In belvetecTMPCADEntities
            Dim blnDeleteEntity As Boolean = True
            If blnDeleteEntity Then
                deleteEntity(cadEntity, cadEntity._NotFound)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes entities from the shared CADEntities list. With typeFilter True, only entities whose
    ''' _Type matches type are deleted; with typeFilter False, every entity in the list is deleted.
    ''' </summary>
    Public Shared Sub deleteEntities(ByVal typeFilter As Boolean, Optional ByVal type As String = "SightDistance")
        For Each cadEntity In CADEntities
            Dim blnDeleteEntity As Boolean = True
            If typeFilter And cadEntity._Type <> type Then blnDeleteEntity = False
            If blnDeleteEntity Then
                deleteEntity(cadEntity, cadEntity._NotFound)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Erases a polyline given its handle as a hexadecimal string. For example, "2A3" parses to
    ''' 675, is wrapped in a Handle, and is resolved to an ObjectId in the working database. Bad
    ''' hex, an unknown handle or an object that is not a Polyline throws inside the Try. The
    ''' transaction is then committed with nothing changed.
    ''' </summary>
    Public Shared Sub removePolylineEntity(ByVal objectIDstr As String)

        ' code created with the aid of Autocad's DevTV
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim curDatabase As Database
        curDatabase = activeDocument.Database
        Dim autoCAD As Object
        autoCAD = Application.AcadApplication
        ' save current database
        Dim currentDatabase = HostApplicationServices.WorkingDatabase

        Using documentTransaction As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            Try
                ' Base-16 parsing matches the way AutoCAD shows handles. Any non-hex character
                ' throws a FormatException, which the Catch below absorbs.
                Dim l As Long = Convert.ToInt64(objectIDstr, 16)
                Dim h As New Handle(l)
                Dim objID As ObjectId = currentDatabase.GetObjectId(False, h, 0)
                Dim blkReference As Polyline = documentTransaction.GetObject(objID, OpenMode.ForWrite)
                blkReference.Erase()
            Catch ex As Exception
            End Try
            documentTransaction.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Moves the entity's block reference so that its insertion point lands on the first point of
    ''' _PointList. The move is a displacement, so rotation and scale are kept.
    ''' </summary>
    Private Shared Sub moveBlock(ByVal curEntity As AJEBCADEntity)
        ' code created with the aid of Autocad's DevTV
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim curDatabase As Database
        curDatabase = activeDocument.Database
        Dim autoCAD As Object
        autoCAD = Application.AcadApplication
        Using documentTransaction As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            Try
                Dim blkReference As BlockReference = documentTransaction.GetObject(curEntity._ObjectID, OpenMode.ForWrite)
                Dim pt1 = New Point3d(blkReference.Position.X, blkReference.Position.Y, 0)
                Dim pt2 = New Point3d(curEntity._PointList(0).X, curEntity._PointList(0).Y, 0)

                ' Both points have Z set to 0, so the vector has no Z part and the block keeps its
                ' elevation. For example, a block at position (10,5,3) with first point (12,8)
                ' gets vector (2,3,0) and ends at (12,8,3).
                Dim dispVector As Vector3d = pt1.GetVectorTo(pt2)
                Dim mat As Matrix3d = Matrix3d.Displacement(dispVector)
                blkReference.TransformBy(mat)
            Catch ex As Exception
            End Try
            documentTransaction.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Returns the block name of the entity's reference, or "" when the object cannot be opened as
    ''' a BlockReference. The transaction is never committed, so disposing it only ends the read.
    ''' </summary>
    Private Shared Function returnCurrentBlockName(ByVal curEntity As AJEBCADEntity) As String
        ' code created with the aid of Autocad's DevTV
        Dim curDatabase As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim locDoc As DocumentLock = activeDocument.LockDocument
        Dim blkName As String
        Try
            Using documentTransaction As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                Try
                    Dim blkReference As BlockReference = documentTransaction.GetObject(curEntity._ObjectID, OpenMode.ForWrite)
                    blkName = blkReference.BlockName
                Catch ex As Exception
                    ' block doesnt exists
                    blkName = ""
                End Try
                Return blkName
            End Using
        Catch ex As Exception
        End Try
        Return blkName
    End Function
    ''' <summary>
    ''' Reports through entityFound whether the entity's stored ObjectId can still be opened in the
    ''' active drawing. It gives True on success and False when GetObject throws, for example for an
    ''' erased or unknown id.
    ''' </summary>
    Private Shared Sub entityExists(ByVal curEntity As AJEBCADEntity, ByRef entityFound As Boolean)
        ' code created with the aid of Autocad's DevTV
        Dim curDatabase As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim locDoc As DocumentLock = activeDocument.LockDocument
        Dim dbEntity As DBObject
        Try
            Using documentTransaction As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                Try
                    dbEntity = documentTransaction.GetObject(curEntity._ObjectID, OpenMode.ForRead)
                    entityFound = True
                Catch ex As Exception
                    entityFound = False
                End Try
                documentTransaction.Commit()
            End Using
            Try
                dbEntity.Dispose()
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Erases the entity and, when _isHatched is set, its hatch as well, in one transaction. If the
    ''' main object cannot be opened, entityFound becomes False and the hatch is not attempted. If
    ''' the hatch fails after the main erase, entityFound also ends False, yet the commit still
    ''' keeps the main erase.
    ''' </summary>
    Private Shared Sub deleteEntity(ByVal curEntity As AJEBCADEntity, ByRef entityFound As Boolean)
        ' code created with the aid of Autocad's DevTV
        Dim curDatabase As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim activeDocument As Document = Application.DocumentManager.MdiActiveDocument
        Dim locDoc As DocumentLock = activeDocument.LockDocument
        Dim dbEntity As DBObject
        Dim dbEntity2 As DBObject
        Try
            Using documentTransaction As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                Try
                    dbEntity = documentTransaction.GetObject(curEntity._ObjectID, OpenMode.ForWrite)
                    entityFound = True
                    dbEntity.Erase()
                    If curEntity._isHatched Then
                        dbEntity2 = documentTransaction.GetObject(curEntity._ObjectIDHatch, OpenMode.ForWrite)
                        entityFound = True
                        dbEntity2.Erase()
                    End If
                Catch ex As Exception
                    entityFound = False
                End Try
                ' The commit runs on both the success and failure paths. Any erase that completed
                ' before an exception is kept.
                documentTransaction.Commit()
            End Using
            ' For an entity that is not hatched, dbEntity2 is Nothing, so the second Dispose
            ' throws. The outer Catch absorbs it, and the transaction has already committed by
            ' then.
            dbEntity.Dispose()
            dbEntity2.Dispose()
        Catch ex As Exception
        End Try
    End Sub
End Class
