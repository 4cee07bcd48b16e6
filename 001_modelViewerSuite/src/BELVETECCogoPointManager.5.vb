Imports System.IO
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports ardLibraries.modStandardRoutines
Imports ardLibraries.modPublics
Imports Autodesk.AutoCAD.Colors

Partial Public Class BELVETECCogoPointManager
    ''' <summary>
    ''' Reads the V6 point group file, which is line-oriented with one value per line. Every
    ''' ReadLine below must stay in the same order as the writer, because an extra or missing read
    ''' shifts every later field. If the given path does not exist, the common folder copy is used
    ''' instead, and nothing is loaded when neither exists. Only AutoCAD runtime exceptions are
    ''' caught here, so parse errors from CInt or Convert.ToBoolean reach the caller.
    ''' </summary>
    Public Shared Sub readPointGroupsV6(ByVal filePath As String, ByVal addToPointGroupManager As Boolean)
        Try
            If File.Exists(filePath) = False Then
                filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"
            End If

            If File.Exists(filePath) Then
                If addToPointGroupManager = True Then
                    ' The existing groups are cleared only when the results go into the manager.
                    ' Otherwise the file is still read through, but every group is dropped.
                    pointGroupList.Clear()
                End If
                'Deserialize the object from the data file
                Dim sr As New StreamReader(filePath)

                ' The first line is a file type marker. It is read only to move past it, and its
                ' value is not checked.
                Dim fileType As String = sr.ReadLine
                Dim totalGroups As Integer = CInt(sr.ReadLine)

                For gg = 0 To totalGroups - 1
                    Dim pointGroup As New BELVETECCogoPointGroup
                    pointGroup.GUID = sr.ReadLine
                    pointGroup.name = sr.ReadLine
                    pointGroup.surfaceName = sr.ReadLine
                    pointGroup.createSurface = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.includeAllPoints = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.usePropertyList = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.showPoints = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.symbolOnly = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.isCivil3D = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.useC3DCogoPointNameAsPN = CBool(Convert.ToBoolean(sr.ReadLine))
                    Dim lanterixGUID As String = sr.ReadLine
                    ' The literal "nothing" means no code set is assigned. Any other value is
                    ' passed to returnCodeSet, which compares it against code set names and
                    ' returns Nothing when none match.
                    If (lanterixGUID <> "nothing") Then
                        pointGroup.assignedCodeSet = returnCodeSet(lanterixGUID)
                    End If

                    pointGroup.isUsedForCivil3DStringing = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.useBreaklineFile = CBool(Convert.ToBoolean(sr.ReadLine))

                    Dim result As String
                    BELVETECCogoPointUtilities.loadPointPropertyList(sr, pointGroup.propertyList, result)
                    readFilterData(sr, pointGroup.includeFilters)
                    readFilterData(sr, pointGroup.excludeFilters)
                    Dim stringGUID As String = sr.ReadLine
                    ' If this returns Nothing, the survey strings below are still read field by
                    ' field so the reader stays aligned with the file, but they are discarded.
                    pointGroup.stringSurveyTable = BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(stringGUID)

                    Dim totalStrings As Integer = CInt(sr.ReadLine)
                    For ss = 0 To totalStrings - 1
                        Dim strName As String = sr.ReadLine
                        Dim isOffsetString As Boolean = CBool(Convert.ToBoolean(sr.ReadLine))
                        Dim offsetDistance As Double = CDbl(sr.ReadLine)
                        Dim parentGuid As String = sr.ReadLine
                        Dim guidSS As String = sr.ReadLine
                        Dim strStyle As String = sr.ReadLine
                        Dim poly2dHandle As String = sr.ReadLine
                        Dim poly3dHandle As String = sr.ReadLine
                        Dim arc3dSampleRate As Double = CDbl(sr.ReadLine)
                        Dim tanSampleRate As Double = CDbl(sr.ReadLine)
                        Dim useTanSample As Boolean = CBool(Convert.ToBoolean(sr.ReadLine))

                        Dim newSS As BELVETECSurveyString = Nothing
                        If pointGroup.stringSurveyTable IsNot Nothing Then
                            Dim style As BELVETECSurveyStringStyle = pointGroup.stringSurveyTable.returnStyle(strStyle)
                            newSS = New BELVETECSurveyString(strName, pointGroup.stringSurveyTable, style)
                            newSS.IsOffsetString = isOffsetString
                            newSS.OffsetDistance = offsetDistance
                            newSS.ParentGUID = parentGuid
                            newSS.GUID = guidSS
                            newSS.Poly2dHandle = poly2dHandle
                            newSS.Poly3dHandle = poly3dHandle
                            newSS.ArcSampleRate = arc3dSampleRate
                            newSS.TangentSampleRate = tanSampleRate
                            newSS.UseTangentSampleRate = useTanSample
                        End If
                        Dim totalPoints As Integer = CInt(sr.ReadLine)

                        ' The point GUIDs are always consumed, even when newSS is Nothing, so the
                        ' next string or group starts on the right line.
                        For nn = 0 To totalPoints - 1
                            Dim ptGUID As String = sr.ReadLine
                            Dim pt As BELVETECCogoPoint = returnPointGUID(ptGUID)
                            If newSS IsNot Nothing Then
                                newSS.PointList.Add(pt)
                            End If
                        Next
                        If newSS IsNot Nothing Then
                            pointGroup.surveyStringsList.Add(newSS)
                        End If

                    Next
                    If addToPointGroupManager = True Then
                        pointGroupList.Add(pointGroup)
                    End If
                Next
                sr.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            debugPrintException(ex)
            errorList.Add("Error loading Point Groups: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the older V1 layout. It has no file type line, only three flags, and no code set,
    ''' survey string table or survey strings. The path fallback and the clearing rule are the same
    ''' as in V6.
    ''' </summary>
    Public Shared Sub readPointGroupsV1(ByVal filePath As String, ByVal addToPointGroupManager As Boolean)
        Try
            If File.Exists(filePath) = False Then
                filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"
            End If

            If File.Exists(filePath) Then
                If addToPointGroupManager = True Then
                    pointGroupList.Clear()
                End If
                'Deserialize the object from the data file
                Dim sr As New StreamReader(filePath)
                Dim totalGroups As Integer = CInt(sr.ReadLine)

                For gg = 0 To totalGroups - 1
                    Dim pointGroup As New BELVETECCogoPointGroup
                    pointGroup.GUID = sr.ReadLine
                    pointGroup.name = sr.ReadLine
                    pointGroup.surfaceName = sr.ReadLine
                    pointGroup.createSurface = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.includeAllPoints = CBool(Convert.ToBoolean(sr.ReadLine))
                    pointGroup.usePropertyList = CBool(Convert.ToBoolean(sr.ReadLine))

                    Dim result As String
                    BELVETECCogoPointUtilities.loadPointPropertyList(sr, pointGroup.propertyList, result)
                    readFilterData(sr, pointGroup.includeFilters)
                    readFilterData(sr, pointGroup.excludeFilters)
                    If addToPointGroupManager = True Then
                        pointGroupList.Add(pointGroup)
                    End If
                Next
                sr.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            errorList.Add("Error loading Point Groups: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the first table whose name matches. When nothing matches, the function falls off the
    ''' end and returns Nothing.
    ''' </summary>
    Public Shared Function returnCodeSet(ByVal name As String) As BELVETECCodeSetTable
        For Each cTable In codeSetTableList
            If cTable.name = name Then
                Return cTable
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the first group with this GUID, or Nothing if no group has it.
    ''' </summary>
    Public Shared Function returnPointGroupGUID(ByVal guid As String) As BELVETECCogoPointGroup
        For Each group In pointGroupList
            If group.GUID = guid Then
                Return group
            End If
        Next
    End Function
    ''' <summary>
    ''' Matches by name, so with duplicate names the earliest group in the list wins. Returns
    ''' Nothing when no group matches.
    ''' </summary>
    Public Shared Function returnPointGroup(ByVal name As String) As BELVETECCogoPointGroup
        For Each group In pointGroupList
            If group.name = name Then
                Return group
            End If
        Next
    End Function
    ''' <summary>
    ''' A clash counts only when another code set has the same name and a different GUID, so an item
    ''' keeping its own name is not renamed. The suffix is always built from the original name. For
    ''' example, "Road" with "Road" and "Road (1)" already used by others becomes "Road (1)" and
    ''' then "Road (2)". An empty list returns the name unchanged.
    ''' </summary>
    Public Shared Function setUniqueNameCodeSet(ByVal name As String, ByVal guid As String) As String

        Dim origName As String = name
        Dim duplicate As Boolean = False
        Dim count As Integer = 0
        For zzz = 0 To codeSetTableList.Count - 1
            If codeSetTableList.Item(zzz).name = name And codeSetTableList.Item(zzz).GUID <> guid Then
                duplicate = True
                count = count + 1
                name = origName & " (" & count & ")"
                ' Setting the counter to -1 makes Next bring it to 0, so the whole list is scanned
                ' again with the new candidate. Without this, a clash earlier in the list could be
                ' missed.
                zzz = -1
            End If
        Next
        Return name
    End Function
    ''' <summary>
    ''' Uses the same rule as setUniqueNameCodeSet but checks pointGroupList. The result is unique
    ''' only against the current contents of the list.
    ''' </summary>
    Public Shared Function setUniqueNamePointGroup(ByVal name As String, ByVal guid As String) As String

        Dim origName As String = name
        Dim duplicate As Boolean = False
        Dim count As Integer = 0
        For zzz = 0 To pointGroupList.Count - 1
            If pointGroupList.Item(zzz).name = name And pointGroupList.Item(zzz).GUID <> guid Then
                duplicate = True
                count = count + 1
                name = origName & " (" & count & ")"
                ' Restarts the scan from index 0 so each new suffix is checked against every
                ' group.
                zzz = -1
            End If
        Next
        Return name
    End Function
    ''' <summary>
    ''' Draws every point in pointsToBeCreated in a single transaction, then empties that list. A
    ''' point that fails records its step trail in errorList and is skipped, and the others are
    ''' still committed. If an exception escapes the loop, the transaction is disposed without
    ''' Commit, so AutoCAD aborts it and none of the points from this call are kept.
    ''' </summary>
    Public Shared Sub drawCOGOPoints()

        Try
            'Here we reload pointsToBeCreated to the Point List.  We do this instead of directly adding them so we can
            'End for project offsets that may have been adding when the points were loaded from data.  When they were
            'initially created, we added to the point list and relying on AutoCADs drawing event to trigger the draw code.
            pointList.AddRange(pointsToBeCreated)
            'Test whether to recalculate the point groups if this is a coord file being read in

            For Each group In pointGroupList
                ' Groups are updated after the new points have been added to pointList, so their
                ' membership includes the points about to be drawn.
                group.update(Nothing, True)

            Next

            ' loading stays True while entities are created and is reset on both the success path
            ' and the error path.
            loading = True

            'We are going to store the point data in the drawing
            If layersChecked = False Then
                BELVETECCogoPointUtilities.checkLayersExist(False)
            End If
            Dim symbolData As Boolean = Nothing

            'This will check to see if the block defintions for the symbolstyle names are in the drawing file.  If
            'the symbol is in the model space, but the block is not defined - the erase command can remove the block
            'definition from the drawing if the symbol is place, saved, closed and then reopened. If the blocks are not
            'defined, if the project file has symbolstyles defined, we will search the project files for the block 
            'definitions. This routine will not be run more than one time per drawing. If it runs, it will work for
            'any project load thereafter.
            If Not BELVETECCogoPointStyleManager.cogoPointStyles Is Nothing Then
                If BELVETECCogoPointStyleManager.cogoPointStyles.Count > 0 And blocksChecked = False Then
                    AJEBCADUtilities.EnsureBlocksAddedToDrawing(BELVETECCogoPointStyleManager.cogoPointStyles)
                End If
            End If

            ' Cannoscale.Scale is paper units over drawing units. For an annotation scale of 1:50
            ' it is 0.02, which gives a scaleFactor of 50.
            Dim scaleFactor As Double = 1.0 / Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database.Cannoscale.Scale

            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim msg As New List(Of String)
            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database

            ' The document lock is needed when this runs from a modeless form or an event rather
            ' than from a command.
            Using acDocLock As DocumentLock = doc.LockDocument()
                'Process all the points in the point array that have yet to be created.  This routine can be called
                'from creating  the COGO Points from a file load or creating a layer from the COGO Tree Point Display 
                'and the code reacts based on the blockCreated property.
                Using myT As Transaction = db.TransactionManager.StartTransaction()
                    'Now start creating the point blocks and optionally, the CAD Points (DBPoint associated with the cogo point)
                    For Each pt In pointsToBeCreated
                        Try
                            ' Civil 3D points are skipped entirely, so no block or CAD point is
                            ' created for them.
                            If pt.isCivil3D = False Then
                                ' The trail is cleared for each point, so an error report lists
                                ' only the steps of the point that failed.
                                msg.Clear()
                                msg.Add("Init")
                                'Let's create the block for each point if the block is not already generated. Note that point blocks
                                'can be drawn in multiple places at once
                                If pt.style.createBlock = True Then
                                    msg.Add("Create Block: " & pt.style.blockName)
                                    'We have to add the new blocks to a model space Block Table Record. 'Start by getting the
                                    'Block Table Object for the current drawing
                                    Dim bt As BlockTable = CType(myT.GetObject(db.BlockTableId, OpenMode.ForWrite), BlockTable)
                                    ' Non-numeric coordinates place the symbol at 0,0,0 instead of
                                    ' failing.
                                    If IsNumeric(pt.pointDetails.X) = False Or IsNumeric(pt.pointDetails.Y) = False Or IsNumeric(pt.pointDetails.Z) = False Then
                                        pt.pointDetails.X = 0.0
                                        pt.pointDetails.Y = 0.0
                                        pt.pointDetails.Z = 0.0
                                    End If
                                    Dim locatePoint As New Point3d(pt.pointDetails.X, pt.pointDetails.Y, pt.pointDetails.Z)
                                    ' The block table indexer throws when the block name is not
                                    ' defined. The per-point catch then records the error and
                                    ' moves on to the next point.
                                    Dim blkRef As New BlockReference(locatePoint, bt(pt.style.blockName))

                                    blkRef.Visible = BELVETECCogoPointUtilities.isPointVisible(pt.GUID)
                                    ' A numeric Nothing is 0, so an unset scale is treated as 1.
                                    If pt.scale = Nothing Then
                                        pt.scale = 1
                                    End If
                                    'Check to see if the style is set for Fixed sizing. 
                                    If pt.style.fixedSize = True Then
                                        Dim scaleProperty As BELVETECCogoPointTypes.pointProperty = Nothing
                                        ' For fixed size styles, only a non-zero "User Scale"
                                        ' resizes the symbol, and the drawing scaleFactor is not
                                        ' applied to it. For example, a User Scale of 3 gives a
                                        ' symbol three times the block size.
                                        If pt.doesPropertyExists("User Scale", scaleProperty) Then
                                            If CDbl(scaleProperty.value) <> 0 Then
                                                blkRef.TransformBy(Matrix3d.Scaling(CDbl(scaleProperty.value), locatePoint))
                                            End If
                                        End If
                                    End If

                                    'If the point adjust scale is not equal to zero or 1, then adjust the scale of the point.  The point could have a 
                                    'scaled value even through the point style is set to fixed if the user scale property is set.
                                    If pt.scale <> 0 And pt.scale <> 1 And pt.style.fixedSize = False Then
                                        Try
                                            blkRef.TransformBy(Matrix3d.Scaling(pt.scale, locatePoint))
                                        Catch ex2 As System.Exception
                                        End Try
                                    End If

                                    'If the point is not fixed scale, apply the drawing scale factor, if any, to resize the point.
                                    If pt.style.fixedSize = False Then
                                        Try
                                            blkRef.TransformBy(Matrix3d.Scaling(scaleFactor, locatePoint))
                                        Catch ex2 As System.Exception
                                        End Try
                                    End If
                                    ' The Scale property records the drawing factor, not the
                                    ' combined factor applied to the symbol.
                                    pt.setPropertyValue("Scale", CStr(scaleFactor))

                                    'Check if the user wants to override the Layer defined by the point style
                                    If pt.overrideLayer = True Then
                                        blkRef.Layer = pt.overrideLayerName
                                        msg.Add("Setting Layer: " & pt.overrideLayerName)
                                    Else
                                        blkRef.Layer = pt.style.layerName
                                        msg.Add("Setting Layer: " & pt.style.layerName)
                                    End If
                                    'Check the reg app for the application name
                                    Dim acRegAppTbl As RegAppTable
                                    acRegAppTbl = CType(myT.GetObject(db.RegAppTableId, OpenMode.ForRead), RegAppTable)

                                    ' The application name must be registered before XData using
                                    ' it is assigned, or AutoCAD rejects the XData.
                                    If acRegAppTbl.Has("AJEBCSDCOGOPOINT") = False Then
                                        acRegAppTbl.UpgradeOpen()

                                        ' Append a new registered application table record
                                        Dim acRegAppTblRec As New RegAppTableRecord

                                        acRegAppTblRec.Name = "AJEBCSDCOGOPOINT"

                                        acRegAppTbl.Add(acRegAppTblRec)

                                        myT.AddNewlyCreatedDBObject(acRegAppTblRec, True)
                                    End If

                                    blkRef.XData = New ResultBuffer(New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "AJEBCSDCOGOPOINT"), New TypedValue(CInt(DxfCode.ExtendedDataInteger16), 100))
                                    Dim rotateBlock As Boolean = False
                                    Dim rotateAngle As Double = 0.0#
                                    If pt.rotation <> 0 Then
                                        ' Degrees are converted to radians, so 90 becomes about
                                        ' 1.5708. Only this branch sets rotateBlock, so text is
                                        ' counter-rotated only for an explicit rotation.
                                        rotateAngle = pt.rotation * (Math.PI / 180.0#)
                                        msg.Add("Rotating: " & CStr(rotateAngle))
                                        blkRef.Rotation = rotateAngle
                                        pt.currentRotation = blkRef.Rotation
                                        rotateAngle = blkRef.Rotation
                                        rotateBlock = True
                                    Else
                                        If pt.useDynamicPosition = True Then
                                            msg.Add("Rotating: " & CStr((pt.dynamicPosition.horizontal.Rotation * 0.0174533)))
                                            ' 0.0174533 is approximately pi/180. Text is not
                                            ' counter-rotated in this branch, so the labels turn
                                            ' with the symbol.
                                            blkRef.Rotation = (pt.dynamicPosition.horizontal.Rotation * 0.0174533)
                                            rotateAngle = blkRef.Rotation
                                        End If
                                    End If
                                    ' The rotation must be final before the attributes are built,
                                    ' because each attribute takes blkRef.BlockTransform, which
                                    ' includes both rotation and scaling.
                                    pt.currentRotation = blkRef.Rotation

                                    'Open the Model Space Block Table record for Write
                                    Dim btr As BlockTableRecord = CType(myT.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                                    'Now a blockReference to the modelSpace record
                                    btr.AppendEntity(blkRef)

                                    'add text object for attributes
                                    Dim btr2 As BlockTableRecord = (TryCast(myT.GetObject(bt(pt.style.blockName), OpenMode.ForRead), BlockTableRecord))
                                    ' The block reference is appended to model space before its
                                    ' attributes are appended to it.
                                    If btr2.HasAttributeDefinitions Then
                                        Dim isSymbolOnly As Boolean = BELVETECCogoPointUtilities.isSymbolOnly(pt.GUID)
                                        ' Add Attribute entities to the block and block reference
                                        For Each aid2 As ObjectId In btr2
                                            Dim obj As Autodesk.AutoCAD.DatabaseServices.DBObject = myT.GetObject(aid2, OpenMode.ForRead)

                                            If TypeOf obj Is Autodesk.AutoCAD.DatabaseServices.AttributeDefinition Then

                                                Dim atd As Autodesk.AutoCAD.DatabaseServices.AttributeDefinition = CType(obj, Autodesk.AutoCAD.DatabaseServices.AttributeDefinition)
                                                ' Constant attributes are shown from the block
                                                ' definition itself, so they get no reference.
                                                If Not atd.Constant Then
                                                    Using ar As New AttributeReference()

                                                        msg.Add("Setting up attribute: " & ar.Tag)

                                                        ar.SetAttributeFromBlock(atd, blkRef.BlockTransform)
                                                        ar.Position = atd.Position.TransformBy(blkRef.BlockTransform)

                                                        Dim tString As String = pt.style.returnFormattedString(ar.Tag, False)
                                                        ' An empty formatted value keeps the default text
                                                        ' from the attribute definition.
                                                        If tString <> "" Then
                                                            ar.TextString = tString
                                                        End If

                                                        If rotateBlock And pt.rotateText = False Then
                                                            Dim userCS As Matrix3d = doc.Editor.CurrentUserCoordinateSystem
                                                            Dim coordinateSystem As CoordinateSystem3d = userCS.CoordinateSystem3d
                                                            ' Turning by the negative block rotation about the
                                                            ' UCS Z axis at the insertion point brings the label
                                                            ' back to unrotated.
                                                            ar.TransformBy(Matrix3d.Rotation(-pt.currentRotation, coordinateSystem.Zaxis, locatePoint))
                                                        End If

                                                        'Check to see if a manual scale factor is present.  This is transformed into the scaleValue variable.
                                                        'If the style fixedSize is False, then the value is used to reduce the size of the text (the text is
                                                        'also scaled to minimize the appearance of larger gaps between the symbol and text).  If fixedSize =
                                                        'True, the value in scaleValue is ignored.
                                                        If pt.scale <> 0 And pt.scale <> 1 And pt.style.fixedSize = False Then
                                                            ' Dividing by pt.scale cancels the user multiplier
                                                            ' that the text inherited from the block transform.
                                                            ' With a pt.scale of 2 and a scaleFactor of 50, the
                                                            ' text ends at 100 / 2 = 50, the plain drawing
                                                            ' scale.
                                                            ar.TransformBy(Matrix3d.Scaling(1 / pt.scale, locatePoint))
                                                        End If

                                                        'If fixedSize is True in the style definition, check to see if there is a userScale property.  If so,
                                                        'use this value to scale the text to equal gaps between the symbol and text.  If userscale is not present,
                                                        'check to see if the text is less than the defaultFixedTextSize and if so, set the size to this value.
                                                        If pt.style.fixedSize = True Then
                                                            Dim scaleProperty As BELVETECCogoPointTypes.pointProperty = Nothing
                                                            If pt.doesPropertyExists("User Scale", scaleProperty) Then
                                                                If CDbl(scaleProperty.value) <> 0 Then
                                                                    ' This cancels the User Scale that the text
                                                                    ' inherited from the symbol. With a User Scale of 3,
                                                                    ' the text returns to factor 1 before the drawing
                                                                    ' scale is applied below.
                                                                    ar.TransformBy(Matrix3d.Scaling(1 / CDbl(scaleProperty.value), locatePoint))
                                                                End If
                                                            End If
                                                        End If

                                                        'If the style uses fixed size, then a user scale is needed in additional to the user scale if
                                                        'present to ensure the point style is drawn at the correct scale for the drawing (scaleFactor). If
                                                        'the user Scale is present, it was applied to the symbol, but not the text. This lines ensures point
                                                        'is at the appropriate scale by applying the scaleFactor for the drawing.
                                                        If pt.style.fixedSize = True Then
                                                            Try
                                                                ' With the User Scale cancelled, fixed size text
                                                                ' ends at scaleFactor. A User Scale of 3 and a
                                                                ' scaleFactor of 50 give a symbol at 3 and text at
                                                                ' 50.
                                                                ar.TransformBy(Matrix3d.Scaling(scaleFactor, locatePoint))
                                                            Catch ex2 As System.Exception
                                                            End Try
                                                        End If

                                                        ' Symbol-only points keep their attributes but hide
                                                        ' all of them, whatever the property display
                                                        ' settings are.
                                                        If isSymbolOnly = True Then
                                                            ar.Visible = False
                                                        Else
                                                            Dim psName As String = pt.style.returnPropertyName(ar.Tag)
                                                            'Here we check the user toggle to see if the property is displayed or hidden.
                                                            ar.Visible = BELVETECPropertyDisplayManager.isPropertyVisible(psName)
                                                        End If

                                                        blkRef.AttributeCollection.AppendAttribute(ar)
                                                        myT.AddNewlyCreatedDBObject(ar, True)
                                                    End Using
                                                End If
                                            End If
                                        Next
                                    End If

                                    ' The library holds the in-memory reference. Its ObjectId
                                    ' becomes valid once the transaction commits.
                                    blockReferenceLibrary.Add(blkRef)
                                    myT.AddNewlyCreatedDBObject(blkRef, True)

                                    Try

                                        Dim extDictID As ObjectId = blkRef.ExtensionDictionary

                                        If extDictID = ObjectId.Null Then
                                            blkRef.CreateExtensionDictionary()
                                            extDictID = blkRef.ExtensionDictionary
                                        End If
                                        ' Open the extension dictionary
                                        Dim extDict As DBDictionary = CType(myT.GetObject(extDictID, OpenMode.ForWrite), DBDictionary)

                                        ' The Xrecord is only a presence marker under the
                                        ' application name. Errors in this block are swallowed, so
                                        ' a point can be drawn without the marker.
                                        If extDict.Contains("AJEBCSDCOGOPOINT") = False Then
                                            Dim xrec As New Xrecord()
                                            Dim xdata As New ResultBuffer()
                                            xdata.Add(New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), "NULL"))

                                            xrec.Data = xdata
                                            extDict.SetAt("AJEBCSDCOGOPOINT", xrec)

                                            myT.AddNewlyCreatedDBObject(xrec, True)
                                        End If
                                    Catch ex As System.Exception
                                    End Try
                                    ' From here on pt.scale holds the drawing scale factor, not
                                    ' the multiplier that was applied above.
                                    pt.scale = scaleFactor

                                    ' The handler is attached only to references created in this
                                    ' call.
                                    AddHandler blkRef.Modified, AddressOf blockModified
                                    AddHandler blkRef.Erased, AddressOf blockErased

                                    'Assign the objectID to the point structure
                                    pt.objectIDBlock = blkRef.ObjectId
                                End If
                                'This code same as above but will create CAD point
                                If pt.style.createCADPoint = True Then
                                    msg.Add("Creating CAD Point.")
                                    ' The CAD point is independent of the block. A style can
                                    ' create either one, both, or neither.
                                    Dim bt As BlockTable = CType(myT.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                                    Dim btr As BlockTableRecord = CType(myT.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                                    Using dbPoint As New DBPoint(New Point3d(pt.pointDetails.X, pt.pointDetails.Y, pt.pointDetails.Z))

                                        'Check the reg app for the application name
                                        Dim acRegAppTbl As RegAppTable
                                        acRegAppTbl = CType(myT.GetObject(db.RegAppTableId, OpenMode.ForRead), RegAppTable)

                                        If acRegAppTbl.Has("AJEBCSDCOGOPOINT") = False Then
                                            acRegAppTbl.UpgradeOpen()

                                            ' Append a new registered application table record
                                            Dim acRegAppTblRec As New RegAppTableRecord

                                            acRegAppTblRec.Name = "AJEBCSDCOGOPOINT"

                                            acRegAppTbl.Add(acRegAppTblRec)

                                            myT.AddNewlyCreatedDBObject(acRegAppTblRec, True)
                                        End If

                                        'Check if the user wants to override the Layer defined by the point style
                                        If pt.overrideLayer = True Then
                                            dbPoint.Layer = pt.overrideLayerName
                                            msg.Add("Setting CAD Point Layer: " & pt.overrideLayerName)
                                        Else
                                            ' An override layer is used as given, but the style
                                            ' layer is checked first and falls back to "0" when it
                                            ' is missing.
                                            If AJEBCADUtilities.layerExist(pt.style.layerName) = True Then
                                                dbPoint.Layer = pt.style.layerName
                                            Else
                                                'This will prevent the point from being draw with a layer that has been removed from the drawing because the
                                                'layer does not contain any objects.  If this occur before the storeInfo routine, the point would not be drawn
                                                'and the points may not all be created.
                                                dbPoint.Layer = "0"
                                            End If
                                        End If
                                        dbPoint.XData = New ResultBuffer(New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "AJEBCSDCOGOPOINT"), New TypedValue(CInt(DxfCode.ExtendedDataInteger16), 100))

                                        'Now a blockReference to the modelSpace record
                                        btr.AppendEntity(dbPoint)
                                        myT.AddNewlyCreatedDBObject(dbPoint, True)
                                        pt.objectIDPoint = dbPoint.ObjectId
                                    End Using
                                End If
                            End If
                        Catch exE As System.Exception
                            errorList.Add("---------------------------------------------")
                            errorList.Add("Error creating COGO Point: " & pt.pointNumber & ": " & exE.Message & vbNewLine)
                            For Each ss In msg
                                errorList.Add(ss)
                            Next
                            errorList.Add("---------------------------------------------")
                        End Try
                    Next

                    ' The queue is cleared before the commit, so failed points are not retried on
                    ' the next call. Their errors remain in errorList.
                    pointsToBeCreated.Clear()
                    myT.Commit()
                End Using
            End Using


        Catch ex As System.Exception
            loading = False
            errorList.Add("Error creating COGO Points: " & ex.Message)
        End Try
        loading = False
        ' Errors gathered from loading and drawing are shown once, after the transaction has
        ' closed.
        displayErrors()
    End Sub

End Class
