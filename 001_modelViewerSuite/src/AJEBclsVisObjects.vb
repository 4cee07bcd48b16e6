' Keeps the program's placed 3D objects in the shared ObjectList and mirrors each one as a
' BELVETECBlockReference in an Eyeshot Design viewport; the two are linked only by the reference's
' EntityData, which holds the object's ID string. CreateBlockReference reads a model file (IFC,
' STL or OBJ) into a block once per file name, records it in blockLibrary, creates a reference,
' places it, appends the object to ObjectList, saves and repositions. UpdateObjectPositions moves
' every reference to the point its position record gives, less the XTransform/YTransform offset of
' the viewport frame, and then rewrites VisBlocks3.txt. Loading picks the newest save file
' present, buffers references in massBlockAdd and adds them in one batch before the positions are
' updated. The delete, copy and select helpers find references by exact runtime type name and
' EntityData.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Geometry.Utility
Imports devDept.Eyeshot.Entities
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.BELVETECCivilGeom
Imports TriangleNet
Imports TriangleNet.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports System.Linq

Public Class AJEBclsVisObjects
    ''' <summary>
    ''' Shared object list; each entry's ID should equal the EntityData of one reference in the
    ''' viewport, and SaveObjects writes exactly these entries.
    ''' </summary>
    Public Shared ObjectList As New List(Of SolmeFenObject)
    Public Shared ObjectSelectEdit As Boolean = False
    Public Shared ObjectSelectEditBTN As Boolean = False


    ''' <summary>
    ''' Cache of source file path to block name; CreateBlockReference checks it so that a file
    ''' already made into a block is not read again.
    ''' </summary>
    Public Shared blockLibrary As New List(Of BELVETECVisBlockEntry)
    ''' <summary>
    ''' Buffer for references created with massAdd set; the load routines add its contents to the
    ''' viewport with one AddRange and then clear it.
    ''' </summary>
    Public Shared massBlockAdd As New List(Of BELVETECBlockReference)

    ''' <summary>
    ''' Builds the distinct file names, without folders, in first-seen order; two objects loaded
    ''' from different folders with the same file name give one entry.
    ''' </summary>
    Public Shared Function returnObjects() As List(Of String)
        Dim returnlist As New List(Of String)
        For Each obj In ObjectList
            ' GetFileName strips the folder, so "C:\a\tree.obj" and "D:\b\tree.obj" both become
            ' "tree.obj".
            Dim objName = System.IO.Path.GetFileName(obj.Filename)
            If Not returnlist.Contains(objName) Then
                returnlist.Add(objName)
            End If
        Next
        Return returnlist
    End Function

    ''' <summary>
    ''' Fills the grid with one row per distinct file name and the number of objects using it, by
    ''' scanning ObjectList once per name; for example a\tree.obj, b\tree.obj and car.stl give the
    ''' rows "tree, 2" and "car, 1".
    ''' </summary>
    Public Shared Sub ReportObjectCount(ByRef myDGV As DataGridView)
        Dim FilePaths As New List(Of String)
        FilePaths = AJEBclsVisObjects.returnObjects
        myDGV.Rows.Clear()
        For Each filePath In FilePaths
            Dim count As Integer = 0
            For Each obj In AJEBclsVisObjects.ObjectList
                If filePath = System.IO.Path.GetFileName(obj.Filename) Then
                    count += 1
                End If
            Next
            ' The row is added with placeholder text and then fetched as the last row so its cells
            ' can be set; the grid needs at least two columns.
            myDGV.Rows.Add("Blank")
            Dim myDataGV As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
            myDataGV.Cells(0).Value = System.IO.Path.GetFileNameWithoutExtension(filePath)
            myDataGV.Cells(1).Value = count
        Next
    End Sub

    ''' <summary>
    ''' Lists each object's file name with its chainage and offset along the named alignment,
    ''' rounded to two decimals by FormatNumber and converted back to Double.
    ''' </summary>
    Public Shared Sub ReportObjectChainageOffset(ByRef myDGV As DataGridView, AlignmentName As String)
        myDGV.Rows.Clear()
        For Each obj In AJEBclsVisObjects.ObjectList
            ' Insertion values are in the viewport's shifted frame, so the transforms are added to
            ' get world coordinates; with InsertionX 12.5 and XTransform 500000 the alignment is
            ' queried at 500012.5.
            Dim chainage As Double = FormatNumber(BELVETECUtilities.returnChainage(AlignmentName, obj.InsertionX + BELVETECVisLocalMVSettings.XTransform, obj.InsertionY + BELVETECVisLocalMVSettings.YTransform), 2)
            Dim offset As Double = FormatNumber(BELVETECUtilities.returnOffset(AlignmentName, obj.InsertionX + BELVETECVisLocalMVSettings.XTransform, obj.InsertionY + BELVETECVisLocalMVSettings.YTransform), 2)
            myDGV.Rows.Add("Blank")
            Dim myDataGV As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
            myDataGV.Cells(0).Value = System.IO.Path.GetFileName(obj.Filename)
            myDataGV.Cells(1).Value = chainage
            myDataGV.Cells(2).Value = offset
        Next
    End Sub

    ''' <summary>
    ''' Deselects every BELVETECBlockReference except those whose EntityData equals ExceptID;
    ''' entities of other types keep their selection state.
    ''' </summary>
    Public Shared Sub UnselectAll(ByVal myVP As Design, ExceptID As String)

        For Each ent As Entity In myVP.Entities
            ' Matching on the full runtime type name means only exact BELVETECBlockReference
            ' instances are handled, not subclasses.
            Select Case ent.GetType.ToString
                Case "modelViewerSuite.BELVETECBlockReference"
                    Dim myBlock As BELVETECBlockReference = ent
                    ' The excepted reference is left as it is; it is not forced to be selected.
                    If myBlock.EntityData = ExceptID Then

                    Else
                        ent.Selected = False
                    End If

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Reads the insertion point and transformation of a block reference from the block test file.
    ''' </summary>
    ''' <param name="myBlockref">Object to apply changes to.</param>
    Public Shared Sub LoadBlockReference(ByVal myBlockref As BELVETECBlockReference)
        ' Reads the file in the order SaveBlockReference writes it: insertion X, Y, Z, then the 16
        ' matrix values row by row, each line converted to Double.
        Dim Blockpath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "BlockTest.txt"
        Dim i As Integer
        Dim j As Integer
        ' Any failure, such as a missing file or a non-numeric line, ends the read silently and
        ' leaves the values already assigned in place.
        Try
            Dim myReader As New System.IO.StreamReader(Blockpath)
            myBlockref.InsertionPoint.X = myReader.ReadLine
            myBlockref.InsertionPoint.Y = myReader.ReadLine
            myBlockref.InsertionPoint.Z = myReader.ReadLine
            ' Row-major order: i is the row and j the column, matching SaveBlockReference.
            For i = 0 To 3
                For j = 0 To 3
                    myBlockref.Transformation(i, j) = myReader.ReadLine
                Next
            Next
            myReader.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes the insertion point and transformation of a block reference to the block test file.
    ''' </summary>
    ''' <param name="myBlockref">Object to save.</param>
    Public Shared Sub SaveBlockReference(ByVal myBlockref As BELVETECBlockReference)
        ' Writes the same layout LoadBlockReference reads, overwriting any earlier file at that
        ' path.
        Dim Blockpath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "BlockTest.txt"
        Dim i As Integer
        Dim j As Integer
        Try
            Dim myWriter As New System.IO.StreamWriter(Blockpath)
            myWriter.WriteLine(myBlockref.InsertionPoint.X)
            myWriter.WriteLine(myBlockref.InsertionPoint.Y)
            myWriter.WriteLine(myBlockref.InsertionPoint.Z)
            For i = 0 To 3
                For j = 0 To 3
                    myWriter.WriteLine(myBlockref.Transformation(i, j))
                Next
            Next
            myWriter.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the transformation of an object to a block reference.
    ''' </summary>
    ''' <param name="myObject">The object you want to apply the transformation of.</param>
    ''' <param name="myBlock">The object to apply the transformation to.</param>
    Public Shared Sub ApplyTransformation(ByVal myObject As SolmeFenObject, ByRef myBlock As BELVETECBlockReference)

        ' Copies all 16 matrix entries; the insertion point is not touched, and an exception
        ' leaves a partly copied matrix.
        Try
            For i = 0 To 3
                For j = 0 To 3
                    myBlock.Transformation(i, j) = myObject.Transformation(i, j)
                Next
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the reference's placement back into the object, the reverse of ApplyTransformation;
    ''' in grip edit mode it also updates the world-coordinate point of the position record.
    ''' </summary>
    Public Shared Sub writePosition(ByRef myObject As SolmeFenObject, ByVal myBlock As BELVETECBlockReference, Optional gripEditMode As Boolean = False)
        Dim i As Integer
        Dim j As Integer
        myObject.InsertionX = myBlock.InsertionPoint.X
        myObject.InsertionY = myBlock.InsertionPoint.Y
        myObject.InsertionZ = myBlock.InsertionPoint.Z

        If gripEditMode Then
            ' The stored point is changed when the object has no dynamic reference or is of the
            ' staticXY type, so a dynamically placed object of another type keeps its computed
            ' location; Or evaluates both sides.
            If Not myObject.position.horizontal.dynamicReference Or myObject.position.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY Then
                ' Insertion values are viewport-local, so adding the transforms gives the world
                ' coordinates the position record holds.
                myObject.position.horizontal.pointLocation.X = myObject.InsertionX + BELVETECVisLocalMVSettings.XTransform
                myObject.position.horizontal.pointLocation.Y = myObject.InsertionY + BELVETECVisLocalMVSettings.YTransform
            End If
        End If

        For i = 0 To 3
            For j = 0 To 3
                myObject.Transformation(i, j) = myBlock.Transformation(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes the reference's current placement into the object whose ID matches the reference's
    ''' EntityData; the loop does not stop at a match, so every object with that ID is updated.
    ''' </summary>
    Public Shared Sub lockPosition(ByVal myBlock As BELVETECBlockReference)
        Dim i As Integer
        Dim j As Integer
        For Each myObject In AJEBclsVisObjects.ObjectList
            Dim myID As String = myBlock.EntityData
            If myObject.ID = myID Then
                writePosition(myObject, myBlock, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the reference of the object with the selected ID.
    ''' </summary>
    ''' <param name="ID">The ID of the block reference you want to remove.</param>
    ''' <param name="myVP">The visulaisation control.</param>
    Public Shared Sub removeObjectfromViewer(ID As String, myVP As Design)
        ' Matches are collected first and removed afterwards, because removing from Entities while
        ' For Each is enumerating it would break the enumeration; ObjectList is left unchanged.
        Dim i, j As Integer
        Dim refFound As Boolean = False
        Dim removeItems As New List(Of Entity)
        Try
            For Each ent As Entity In myVP.Entities
                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.EntityData = ID Then
                            removeItems.Add(myBlock)

                        End If
                End Select
            Next
            For Each blockEnt In removeItems
                myVP.Entities.Remove(blockEnt)
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes every object with this block name from both the viewport and ObjectList, so a parent
    ''' and all its copies go together; the file is not saved here.
    ''' </summary>
    Public Shared Sub deleteAllBlockReferences(BlockName As String, myVP As Design)
        Dim i, j As Integer
        Dim removeItems As New List(Of SolmeFenObject)
        Try
            ' Objects are gathered into removeItems first so ObjectList is not changed while it is
            ' being enumerated.
            For Each objectVisual As SolmeFenObject In AJEBclsVisObjects.ObjectList
                If objectVisual.BlockName = BlockName Then
                    removeItems.Add(objectVisual)
                End If
            Next
            For Each removeitem In removeItems
                removeObjectfromViewer(removeitem.ID, myVP)
                AJEBclsVisObjects.ObjectList.Remove(removeitem)
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns a new random GUID as its hyphenated 36-character string, used both as object ID and
    ''' as the EntityData link key.
    ''' </summary>
    Private Shared Function GenerateGUID() As String
        Dim g As Guid
        g = Guid.NewGuid()
        Dim myGUID As String = g.ToString()
        Return myGUID
    End Function

    ''' <summary>
    ''' Deletes the object behind the selected reference after a Yes/No prompt; if several
    ''' references are selected, the last one in entity order is used because the scan does not
    ''' stop.
    ''' </summary>
    Public Shared Sub DeleteObject(ByVal myVP As Design)
        Dim myObject As SolmeFenObject
        Dim objFound As Boolean = False
        Try
            For Each ent As Entity In myVP.Entities

                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.Selected Then
                            myObject = returnObject(myBlock.EntityData)
                            objFound = True
                        End If
                End Select
            Next
            ' Both branches show the same message; on Yes only this object is removed, not other
            ' references sharing its block.
            If objFound Then
                Dim response As Integer
                If myObject.isCopy Then
                    response = MessageBox.Show("Are you sure you want to delete " & System.IO.Path.GetFileName(myObject.Filename) & "?", "Delete Object", MessageBoxButtons.YesNo)
                Else
                    response = MessageBox.Show("Are you sure you want to delete " & System.IO.Path.GetFileName(myObject.Filename) & "?", "Delete Object", MessageBoxButtons.YesNo)
                End If
                ' A Yes/No box returns DialogResult.Yes or No, whose integer values equal vbYes
                ' and vbNo, so only those two comparisons can match.
                If response = vbCancel Then
                ElseIf response = vbNo Then
                ElseIf response = vbYes Then
                    ' Order matters: the reference is removed while the ID is still known, the
                    ' list entry next, then the file is rewritten without the object before the
                    ' viewport is redrawn.
                    removeObjectfromViewer(myObject.ID, myVP)
                    AJEBclsVisObjects.ObjectList.Remove(myObject)
                    SaveObjects()
                    myVP.Entities.Regen()
                    myVP.Refresh()
                End If
            Else
                MsgBox("Please select an object to delete.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Delete Object")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes without asking; nothing happens if no reference is selected.
    ''' </summary>
    Public Shared Sub DeleteObject_NOPrompt(ByVal myVP As Design)
        Dim myObject As SolmeFenObject
        Dim objFound As Boolean = False
        Try
            For Each ent As Entity In myVP.Entities

                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.Selected Then
                            myObject = returnObject(myBlock.EntityData)
                            objFound = True
                        End If
                End Select
            Next
            If objFound Then
                ' A selected parent removes every object sharing its block name, copies included,
                ' while a selected copy removes only itself.
                If Not myObject.isCopy Then
                    deleteAllBlockReferences(myObject.BlockName, myVP)
                    SaveObjects()
                    myVP.Entities.Regen()
                    myVP.Refresh()
                Else
                    removeObjectfromViewer(myObject.ID, myVP)
                    AJEBclsVisObjects.ObjectList.Remove(myObject)
                    SaveObjects()
                    myVP.Entities.Regen()
                    myVP.Refresh()
                End If
            Else

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True if at least one BELVETECBlockReference is selected; the scan continues after
    ''' the first hit.
    ''' </summary>
    Public Shared Function anySelectedObjects(ByVal myVP As Design) As Boolean
        Dim objFound As Boolean = False
        Try
            For Each ent As Entity In myVP.Entities
                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.Selected Then
                            objFound = True
                        End If
                End Select
            Next
        Catch ex As Exception

        End Try
        Return objFound
    End Function

    ''' <summary>
    ''' Returns the object for the first selected reference in entity order; Found can be True while
    ''' the result is Nothing when no ObjectList entry has that ID.
    ''' </summary>
    Public Shared Function getSelectBlock(myVP As Design, ByRef Found As Boolean) As SolmeFenObject
        Found = False
        Dim selectedObject As SolmeFenObject
        Try
            For Each ent As Entity In myVP.Entities
                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.Selected Then
                            Dim thisObject As SolmeFenObject = returnObject(myBlock.EntityData)
                            Found = True
                            selectedObject = thisObject
                            Exit For
                        End If
                End Select
            Next

        Catch ex As Exception
        End Try
        Return selectedObject
    End Function

    ''' <summary>
    ''' Selects every reference with the given ID without clearing other selections; call
    ''' UnselectAll first when only this one should be selected.
    ''' </summary>
    Public Shared Sub SelectBlock(ByVal ID As String, ByVal myVP As Design)

        Try
            For Each ent As Entity In myVP.Entities
                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.EntityData = ID Then
                            myBlock.Selected = True
                        End If
                End Select
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a new parent object with a fresh ID that shares the source's block and file and gets
    ''' a copy of its position record; it is not added to the viewport or ObjectList.
    ''' </summary>
    Public Shared Function cloneVisObject(ByVal source As SolmeFenObject) As SolmeFenObject
        Dim returnObject As New SolmeFenObject
        returnObject.ID = GenerateGUID()
        returnObject.BlockName = source.BlockName
        returnObject.Filename = source.Filename
        returnObject.isCopy = False
        ' The transformation matrix and the insertion values are not copied from source; the Start
        ' fields below take the new object's Insertion values as they stand after construction.
        source.position.clone(returnObject.position)
        returnObject.StartX = returnObject.InsertionX
        returnObject.StartY = returnObject.InsertionY
        returnObject.StartZ = returnObject.InsertionZ
        returnObject.ScaleX = source.ScaleX
        returnObject.ScaleY = source.ScaleY
        returnObject.ScaleZ = source.ScaleZ

        Return returnObject
    End Function

    ''' <summary>
    ''' Copies the selected object as a new copy object one unit north-east of it, adds it to the
    ''' viewport, selects it and returns its ID through NewID.
    ''' </summary>
    Public Shared Sub CopyObject(ByVal myVP As Design, ByRef NewID As String)
        Dim myObject As SolmeFenObject
        Dim objFound As Boolean = False
        Try
            For Each ent As Entity In myVP.Entities
                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        If myBlock.Selected Then
                            myObject = returnObject(myBlock.EntityData)
                            objFound = True
                            ' Every selected reference is deselected during the scan, so after
                            ' SelectBlock only the new copy is selected.
                            myBlock.Selected = False
                        End If
                End Select
            Next
            If objFound Then
                Dim newObj As New SolmeFenObject()
                newObj.ID = GenerateGUID()
                newObj.BlockName = myObject.BlockName
                newObj.Filename = myObject.Filename
                newObj.isCopy = True
                myObject.position.clone(newObj.position)
                ' Clearing the group GUID and making the position staticXY detaches the copy from
                ' the source's group and keeps it at the fixed point set below.
                newObj.position.horizontal.referenceGroupGUID = ""
                newObj.position.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY
                ' The offset is in world units: a source point of (500100, 200050) gives the copy
                ' (500101, 200051).
                newObj.position.horizontal.pointLocation.X = myObject.position.horizontal.pointLocation.X + 1
                newObj.position.horizontal.pointLocation.Y = myObject.position.horizontal.pointLocation.Y + 1
                ' These world values are only a start; inside CreateBlockReference the reference's
                ' own insertion point overwrites them, and UpdateObjectPositions then moves the
                ' reference to the point minus the transforms.
                newObj.InsertionX = newObj.position.horizontal.pointLocation.X
                newObj.InsertionY = newObj.position.horizontal.pointLocation.Y
                newObj.InsertionZ = newObj.position.vertical.elevation
                newObj.StartX = newObj.InsertionX
                newObj.StartY = newObj.InsertionY
                newObj.StartZ = newObj.InsertionZ
                newObj.ScaleX = myObject.ScaleX
                newObj.ScaleY = myObject.ScaleY
                newObj.ScaleZ = myObject.ScaleZ
                ' Loading False makes CreateBlockReference assign the ID link, save the file and
                ' reposition all objects.
                CreateBlockReference(newObj, myVP, False, False, False, False)
                NewID = newObj.ID
                SelectBlock(newObj.ID, myVP)
                myVP.Entities.Regen()
                myVP.Refresh()
            Else
                MsgBox("Please select an object to copy.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Copy Object")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds to PointList, without clearing it, one point for each Interval step along the named
    ''' alignment whose chainage lies strictly between StartChainage and EndChainage, at the given
    ''' offset and with Z set to 0.
    ''' </summary>
    Public Shared Sub createObjectLocationsfromAlignment(Interval As Double, Offset As Double, AlignmentName As String, ByRef PointList As List(Of Point3D), StartChainage As Double, EndChainage As Double)
        Dim myList As New List(Of Point3D)
        ' The alignment list is rebuilt before it is searched.
        ardLibraries.modPublics.myalign.createAlignmentList()
        'each chainage interval, identify the location
        Dim j As Integer
        Try
            Dim myCount As Integer = ardLibraries.modPublics.myalign.count
            For i = 1 To myCount
                ' Names are compared case-insensitively, and every alignment with the name adds
                ' points.
                If ardLibraries.modPublics.myalign.name(i).ToUpper = AlignmentName.ToUpper Then
                    ' The step count comes from the ending station divided by Interval, with CInt
                    ' rounding to the nearest whole number; a zero Interval gives an infinite
                    ' quotient, CInt throws and the catch returns with no points added.
                    Dim NumberofIntervals As Integer = CInt((ardLibraries.modPublics.myalign.endingStation(i)) / Interval)
                    For j = 0 To NumberofIntervals - 1
                        Dim myChainage As Double
                        If j = 0 Then
                            myChainage = ardLibraries.modPublics.myalign.startIngStation(i)
                        Else
                            ' Example: starting station 0, ending station 100, Interval 20 gives
                            ' five steps at chainages 0, 20, 40, 60 and 80; with StartChainage 10
                            ' and EndChainage 70 only 20, 40 and 60 are kept.
                            myChainage = ardLibraries.modPublics.myalign.startIngStation(i) + (j * Interval)
                        End If

                        Dim myPoint As New Point3D
                        Dim myX, myY, myZ As Double
                        If myChainage > StartChainage And myChainage < EndChainage Then
                            myPoint = New Point3D
                            ardLibraries.modPublics.myalign.pointLocation(i, myChainage, Offset, myX, myY, myZ)
                            Dim myInterVal As Double = 0
                            myPoint.X = myX
                            myPoint.Y = myY
                            myPoint.Z = myInterVal
                            PointList.Add(myPoint)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary> 
    ''' Creates or adds block reference in visualization control. Adds object to object list. 
    ''' </summary>
    ''' <param name="myObject">The object to be referenced.</param>
    ''' <param name="myVP">The visualisation control you are applying the block reference to.</param>
    ''' <param name="Loading">True when the object is read from the save file.</param>
    ''' <param name="CopyEdit">Is the object a copy or parent object.</param>
    ''' <param name="ParentEdit">Applies the object's transformation to the new reference when not scaling.</param>
    ''' <param name="ScaleEdit">Is the object being scaled.</param>
    Public Shared Sub CreateBlockReference(ByVal myObject As SolmeFenObject, ByVal myVP As Design, ByVal Loading As Boolean, ByVal CopyEdit As Boolean, ByVal ParentEdit As Boolean, ByVal ScaleEdit As Boolean, Optional massAdd As Boolean = False)
        ' Runs in four stages: find the file in blockLibrary, read it into a block if it is not
        ' there, build and place a BELVETECBlockReference, then register the object and reposition
        ' it.
        Dim myIFC As ReadIFC

        ' Starts True and is set False when the file is already cached, so True here means the
        ' file still has to be read.
        Dim IsBlockPresent As Boolean = True
        Dim myBlockName As String = myObject.BlockName
        Dim IsDictionary As Boolean = False
        Dim IsStl As Boolean = False
        Dim IsIFC As Boolean = False
        Dim IsObj As Boolean = False


        ' Stays True for STL, OBJ and unrecognised extensions; the IFC path sets it False and
        ' builds no block.
        Dim outsideTransform As Boolean = True

        Dim myNetEntity() As Entity

        'find if block already created in visual library
        For Each blockEntry As BELVETECVisBlockEntry In AJEBclsVisObjects.blockLibrary
            Dim thisFileName As String = blockEntry.fileName
            If myObject.Filename = thisFileName Then
                IsBlockPresent = False
                myBlockName = blockEntry.blockName
            End If
        Next

        Dim myFilePath As String = myObject.Filename
        If IsBlockPresent = True Then
            ' In local mode the file is looked up under the data folder by its parent folder and
            ' file name: "D:\Models\Trees\oak.obj" becomes datafolder &
            ' "Visualisation\Objects\Trees\oak.obj".
            If BELVETECVisLocalMVSettings.RunLocally Then
                Dim objFileName = System.IO.Path.GetFileName(myObject.Filename)
                ' DirectoryInfo is built on the file path, so its Parent is the folder that holds
                ' the file.
                Dim localPath As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(myObject.Filename)
                Dim objFolderName As String = localPath.Parent.Name
                myFilePath = ardLibraries.modPublics.zdat.filePaths.datafolder & "Visualisation\Objects\" & objFolderName & "\" & objFileName
            End If

            Dim myMaterials As MaterialKeyedCollection = Nothing

            ' An extension matched by no case leaves myNetEntity as Nothing; UBound then throws,
            ' the inner catch logs it, and an empty block is still stored and cached.
            Dim myExtension As String = System.IO.Path.GetExtension(myFilePath)
            Select Case (myExtension.ToLower)
                Case ".ifc"
                    IsIFC = True
                    myIFC = New ReadIFC(myFilePath, 0)
                    Try
                        ' Errors while reading are logged and processing continues; the reader's
                        ' own log is appended either way.
                        myVP.DoWork(myIFC)
                    Catch ex As Exception
                        refreshLog.Add("Error adding IFC " & myObject.BlockName & ": " & ex.Message)
                    End Try
                    refreshLog.Add("IFC Import log: " & myIFC.Log)
                    ' When the insertion point lies within one unit of the transform offset on
                    ' both axes, the IFC entities are shifted by the negative offset into the
                    ' viewport frame; with XTransform 500000 an InsertionX of 500000.4 qualifies.
                    If Math.Abs(myObject.InsertionX - XTransform) < 1 And Math.Abs(myObject.InsertionY - YTransform) < 1 Then
                        For Each ent In myIFC.Entities
                            ent.Translate(-XTransform, -YTransform, 0)
                        Next
                    End If


                    myNetEntity = myIFC.Entities

                    For Each ent In myNetEntity
                        ' Every IFC entity is tagged with an MVSBase of type Ifc, and its layer
                        ' name is cleared.
                        ent.EntityData = New MVSBase("", "", MVSType.Ifc, "", "", "")
                        ent.LayerName = ""
                    Next
                    IsDictionary = True
                Case ".stl"
                    ' STL entities are taken as read; IsStl later applies the base surface colour
                    ' to the reference.
                    Dim myStlFile As New ReadSTL(myFilePath)
                    myStlFile.DoWork()
                    myNetEntity = myStlFile.Entities
                    IsStl = True
                Case ".obj"

                    Dim myObjFile As New ReadOBJ(myFilePath)
                    ' FillMaterials puts the OBJ's materials into the viewport so the entities'
                    ' material names can resolve there.
                    myObjFile.DoWork()
                    myNetEntity = myObjFile.Entities
                    myMaterials = myObjFile.Materials
                    myObjFile.FillMaterials(myVP)
                    IsDictionary = True
            End Select


            ' When AddTo succeeds, the method returns here. The IFC model then gets no
            ' BELVETECBlockReference, no ObjectList entry and no save. IFC files are never added
            ' to blockLibrary, so every call reads the file again.
            If IsIFC = True Then
                outsideTransform = False
                Try
                    myIFC.AddTo(myVP.Document)
                    Exit Sub
                Catch ex As Exception
                    refreshLog.Add("Error adding IFC to scene " & myObject.BlockName & ": " & ex.Message)
                End Try

            End If
            ' A failed IFC AddTo also reaches the reference step below, but with outsideTransform
            ' False it builds no block.
            If outsideTransform = True Then
                Dim myBlock As New Block(Point3D.Origin)
                Dim myBlockID As String
                Try


                    ' Only new objects, not loaded ones, have their Start point shifted from world
                    ' coordinates into the viewport frame, and only on the call that first reads
                    ' the file.
                    If Loading = False Then
                        myObject.StartX = myObject.StartX - XTransform
                        myObject.StartY = myObject.StartY - YTransform
                    End If


                    Try

                        Dim UB As Integer = UBound(myNetEntity)
                        For nA = 0 To UB
                            Try
                                ' OBJ entities are turned 90 degrees about Z, then X, then Y, each
                                ' about the origin, which is also the block's base point; the
                                ' order matters because rotations do not commute.
                                If myExtension.ToLower = ".obj" Then

                                    Dim rotTurb1 As Double = 90
                                    Dim axisTurb1 As Vector3D = Vector3D.AxisZ

                                    myNetEntity(nA).Rotate(DegToRad(rotTurb1), axisTurb1)

                                    myNetEntity(nA).Rotate(DegToRad(rotTurb1), Vector3D.AxisX)
                                    myNetEntity(nA).Rotate(DegToRad(rotTurb1), Vector3D.AxisY)

                                End If

                                ' A failure on one entity is logged and that entity skipped, while
                                ' the rest are still added.
                                myBlock.Entities.Add(myNetEntity(nA))
                            Catch ex As Exception
                                refreshLog.Add("Error adding entity from " & myObject.BlockName & ": " & ex.Message)
                            End Try

                        Next
                    Catch ex As Exception
                        errorsFound = True
                        refreshLog.Add("Error adding 3d object " & myObject.BlockName & ": " & ex.Message)
                    End Try


                    ' The block is keyed by this object's BlockName; later objects using the same
                    ' file reuse this name from the cache whatever their own BlockName is.
                    myVP.Blocks.Add(myObject.BlockName, myBlock)

                Catch ex As Exception
                    errorsFound = True
                    refreshLog.Add("Error adding 3d object " & myObject.BlockName & ": " & ex.Message)
                End Try
                ' The cache entry is recorded even after logged errors, so later calls for the
                ' same file skip reading it.
                AJEBclsVisObjects.blockLibrary.Add(New BELVETECVisBlockEntry(myObject.Filename, myObject.BlockName))
            End If
        End If
        Try
            Dim myBlockRef As BELVETECBlockReference
            If outsideTransform = False Then
                Dim myDeleteList As New List(Of Entity)
                For Each myEnt As Entity In myVP.Entities
                    Select Case myEnt.GetType.ToString
                        ' GetType.ToString gives the exact runtime type, so BELVETECBlockReference
                        ' entities do not match this case. Only plain Eyeshot references with this
                        ' block name are removed.
                        Case "devDept.Eyeshot.Entities.BlockReference"
                            Dim myBref As devDept.Eyeshot.Entities.BlockReference = myEnt
                            If myBref.BlockName = myBlockName Then
                                myDeleteList.Add(myEnt)
                            End If
                    End Select
                Next
                For Each ent As Entity In myDeleteList
                    myVP.Entities.Remove(ent)
                Next

                ' Both branches build the reference the same way: identity matrix, the block name,
                ' then a scale by ScaleX, ScaleY and ScaleZ.
                Dim myIdentity As New Identity

                myBlockRef = New BELVETECBlockReference(myIdentity, myBlockName)
                myBlockRef.Scale(myObject.ScaleX, myObject.ScaleY, myObject.ScaleZ)
            Else
                myBlockRef = New BELVETECBlockReference(New Identity, myBlockName)
                myBlockRef.Scale(myObject.ScaleX, myObject.ScaleY, myObject.ScaleZ)
            End If

            ' On load the saved matrix is applied only when the file was read in this call as IFC
            ' or OBJ; STL files and files already cached get only the insertion point on top of
            ' the scaled matrix.
            If Loading = True Then
                myBlockRef.EntityData = myObject.ID
                If IsDictionary = True Then
                    ApplyTransformation(myObject, myBlockRef)
                    myBlockRef.InsertionPoint = New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ)
                Else
                    myBlockRef.InsertionPoint = New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ)
                End If

            Else
                ' For new objects a parent edit that is not a scale edit first copies the object's
                ' matrix; writePosition then copies the reference's insertion and matrix back into
                ' the object, so the two agree.
                If ParentEdit = True And ScaleEdit = False Then
                    ApplyTransformation(myObject, myBlockRef)
                End If
                writePosition(myObject, myBlockRef)

                ' An existing ID is kept, so re-creating an object keeps its link; only an empty
                ' ID gets a new GUID.
                If myObject.ID = "" Then
                    myObject.ID = GenerateGUID()
                End If
                myBlockRef.EntityData = myObject.ID
                ' UseElevation sets an absolute height; otherwise LevelAdjustment is added to
                ' StartZ, so StartZ 10 with adjustment 2.5 gives 12.5, and each further call adds
                ' it again.
                If myObject.UseElevation Then
                    myObject.StartZ = myObject.SetElevation
                Else
                    myObject.StartZ = myObject.StartZ + myObject.LevelAdjustment
                End If

                ' The Start point becomes the insertion point; UpdateObjectPositions below then
                ' moves the reference to its position record.
                myBlockRef.InsertionPoint = New Point3D(myObject.StartX, myObject.StartY, myObject.StartZ)
                myObject.InsertionX = myObject.StartX
                myObject.InsertionY = myObject.StartY
                myObject.InsertionZ = myObject.StartZ
            End If
            ' STL references get the base surface's RGB colour and the byLayer colour method.
            If IsStl = True Then
                myBlockRef.ColorMethod = colorMethodType.byLayer
                myBlockRef.Color = Color.FromArgb(baseSurface.colourR, baseSurface.colourG, baseSurface.colourB)

            End If

            myBlockRef.Selectable = True
            ' Visibility comes from the object, which the load routines may already have set from
            ' its group.
            myBlockRef.Visible = myObject.visible
            ' With massAdd the reference is only buffered; the caller must add massBlockAdd to the
            ' viewport and clear it.
            If massAdd Then
                massBlockAdd.Add(myBlockRef)
            Else
                myVP.Entities.Add(myBlockRef)
            End If

            ' The object is appended on every call, so calling twice for one object lists it
            ' twice.
            ObjectList.Add(myObject)
            ' Loads skip the save; new objects are written to VisBlocks3.txt at once.
            If Not Loading Then
                SaveObjects()
            End If
            ' Buffered references are not in the viewport yet, so returnBlock could not find them;
            ' the load routines reposition once after their AddRange.
            If Not massAdd Then
                UpdateObjectPositions(myVP)
            End If

        Catch ex As Exception
            errorsFound = True
            refreshLog.Add("Error adding 3d object " & myObject.BlockName & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the animation flags on every BELVETECBlockReference in the visualisation form's own
    ''' viewport, not in a passed Design, and clears isAnimated on every object.
    ''' </summary>
    Public Shared Sub turnOffAnimationObjects()
        For Each ent As Entity In BELVETECVisualisation.visform.eyeVisualisation.Entities
            Select Case ent.GetType.ToString
                Case "modelViewerSuite.BELVETECBlockReference"
                    Dim ent2 As BELVETECBlockReference = ent
                    ent2.isAnimating = False
                    ent2.updateAnimatePos = False
                    ent2.firstOne = True
                    ent2.controlsCamera = False
            End Select
        Next
        For Each Obj In ObjectList
            Obj.isAnimated = False
        Next
    End Sub

    ''' <summary>
    ''' Linear search by ID; returns the first match, or Nothing when no object has the ID.
    ''' </summary>
    Public Shared Function returnObject(ID As String) As SolmeFenObject
        Dim returnAObject As SolmeFenObject

        For Each tempObj As SolmeFenObject In AJEBclsVisObjects.ObjectList
            If tempObj.ID = ID Then
                returnAObject = tempObj
                Exit For
            End If
        Next

        Return returnAObject
    End Function

    ''' <summary>
    ''' Linear search of viewport references by EntityData; returns Nothing when none matches, and
    ''' callers that use the result inside a Try skip that object.
    ''' </summary>
    Public Shared Function returnBlock(ID As String, myVP As Design) As BELVETECBlockReference
        Dim foundBlock As BELVETECBlockReference
        For Each ent As Entity In myVP.Entities
            Select Case ent.GetType.ToString
                Case "modelViewerSuite.BELVETECBlockReference"
                    Dim thisBock As BELVETECBlockReference = ent
                    If thisBock.EntityData = ID Then
                        foundBlock = thisBock
                        Exit For
                    End If
            End Select
        Next
        Return foundBlock
    End Function

    ''' <summary>
    ''' Repositions one object like UpdateObjectPositions, but for an animated object it also tilts
    ''' the reference by a grade angle found from a point a little further along its alignment.
    ''' </summary>
    Public Shared Sub updateObjectPosition(ByVal myVP As Design, ByRef myObject As SolmeFenObject)

        Dim myZ As Double
        Dim isElev As Boolean = False
        Dim vertExaggeration As Double
        Dim gradeAngle As Double
        Dim gradeRotationAxis As Vector3D

        ' Look-ahead distance and animation step; non-metric projects use three times these
        ' values, 15 and 3.
        Dim deltaChainage As Double = 5
        Dim animateDistanceInc As Double = 1


        If Not zdat.myDefaults.isMetric Then
            deltaChainage = 15
            animateDistanceInc = 3
        End If

        Try
            ' The position record is refreshed first so pointLocation and elevation reflect its
            ' current reference.
            myObject.position.updateReference()

            Dim myVisObject As BELVETECBlockReference = returnBlock(myObject.ID, myVP)
            Dim InsX As Double = myVisObject.InsertionPoint.X
            Dim InsY As Double = myVisObject.InsertionPoint.Y

            myZ = returnExaggeratedZ(myObject.position.vertical.elevation)
            isElev = True
            ' point1 is the target in the viewport frame and point2 the current insertion; with
            ' pointLocation (500010, 200020), transforms (500000, 200000) and a current insertion
            ' of (8, 20), the reference moves by (2, 0, 0) plus any Z difference.
            Dim point1 As New Point3D(myObject.position.horizontal.pointLocation.X - XTransform, myObject.position.horizontal.pointLocation.Y - YTransform, myZ)
            Dim point2 As New Point3D(InsX, InsY, myObject.InsertionZ)

            Dim translateVector = Vector3D.Subtract(point1, point2)
            myVisObject.Translate(translateVector)
            ' InsertionZ is recomputed from the elevation rather than read back from the
            ' reference.
            myObject.InsertionZ = returnExaggeratedZ(myObject.position.vertical.elevation)
            myObject.InsertionX = myVisObject.InsertionPoint.X
            myObject.InsertionY = myVisObject.InsertionPoint.Y

            ' currentRotation holds the degrees already applied, so the old turn is undone before
            ' the new one is applied: 30 stored and 45 wanted gives -30 then +45, a net 15 degrees
            ' about Z at the insertion point.
            Dim oldRot As Double = DegToRad(myObject.currentRotation)
            Dim newRot As Double = DegToRad(myObject.position.horizontal.rotation)

            myVisObject.Rotate(-oldRot, Vector3D.AxisZ, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))
            myVisObject.Rotate(newRot, Vector3D.AxisZ, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))
            myObject.currentRotation = myObject.position.horizontal.rotation


            If myObject.isAnimated Then
                Dim animPoint As New BELVETECGeom.point
                ' animPoint is filled with a point deltaChainage along the reference alignment
                ' from the object's chainage.
                LANTERIXApi.Alignments.returnPoint(myObject.position.horizontal.referenceAlignment, myObject.position.horizontal.chainage, deltaChainage, animPoint)

                ' The grade axis is horizontal, running from point1 toward the look-ahead point at
                ' point1's height.
                gradeRotationAxis = New Vector3D(point1, New Point3D(animPoint.X - XTransform, animPoint.Y - YTransform, point1.Z))
                Dim future As New BELVETECPosition
                myObject.position.clone(future)
                Dim AngleStart As Double
                If Not myObject.animateReverse Then
                    ' The future chainage is kept 0.01 inside the alignment end: end 100, chainage
                    ' 99.5 and step 1 give 99.99.
                    If future.horizontal.chainage + animateDistanceInc > LANTERIXApi.Alignments.returnEndChainage(myObject.position.horizontal.referenceAlignment) Then
                        future.horizontal.chainage = LANTERIXApi.Alignments.returnEndChainage(myObject.position.horizontal.referenceAlignment) - 0.01
                    Else
                        future.horizontal.chainage = future.horizontal.chainage + animateDistanceInc
                    End If

                    future.updateReference()
                    future.horizontal.pointLocation.X = future.horizontal.pointLocation.X - XTransform
                    future.horizontal.pointLocation.Y = future.horizontal.pointLocation.Y - YTransform
                    ' Only the Z difference between the current and future points sets the angle;
                    ' the reverse branch swaps the two points so the sign follows the direction of
                    ' travel.
                    AngleStart = getAngleRad(New BELVETECGeom.point(point1.X, point1.Y, point1.Z), New BELVETECGeom.point(future.horizontal.pointLocation.X, future.horizontal.pointLocation.Y, future.vertical.elevation))
                Else
                    If future.horizontal.chainage - animateDistanceInc < LANTERIXApi.Alignments.returnStartChainage(myObject.position.horizontal.referenceAlignment) Then
                        future.horizontal.chainage = LANTERIXApi.Alignments.returnStartChainage(myObject.position.horizontal.referenceAlignment) + 0.01
                    Else
                        future.horizontal.chainage = future.horizontal.chainage - animateDistanceInc
                    End If

                    future.updateReference()
                    future.horizontal.pointLocation.X = future.horizontal.pointLocation.X - XTransform
                    future.horizontal.pointLocation.Y = future.horizontal.pointLocation.Y - YTransform
                    AngleStart = getAngleRad(New BELVETECGeom.point(future.horizontal.pointLocation.X, future.horizontal.pointLocation.Y, future.vertical.elevation), New BELVETECGeom.point(point1.X, point1.Y, point1.Z))
                End If

                ' On the first animated update the stored axis is taken from the new one so the
                ' undo rotation below has an axis to use.
                If myObject.currentRotationAxisGrade Is Nothing Then
                    myObject.currentRotationAxisGrade = gradeRotationAxis
                End If
                ' The previous grade tilt is undone about its own stored axis before the new tilt
                ' is applied, then both angle and axis are stored for the next call.
                myVisObject.Rotate(-myObject.currentGradeRotation, myObject.currentRotationAxisGrade, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))

                myVisObject.Rotate(AngleStart, gradeRotationAxis, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))
                myObject.currentGradeRotation = AngleStart
                myObject.currentRotationAxisGrade = gradeRotationAxis
                myObject.gradeRotationApplied = True
            End If

            ' References below an elevation of -4000 are hidden and logged; otherwise they are
            ' shown only when the object is visible, and an invisible object's reference keeps its
            ' current state.
            If myZ < -4000 Then
                myVisObject.Visible = False

                refreshLog.Add(DateTime.Now.ToShortTimeString & ": Object with elevation of " & myZ & " not displayed.")
            Else
                If myObject.visible Then
                    myVisObject.Visible = True
                End If

            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses only the Z values: the run is fixed at one unit, so a rise of 0.05 gives Atan2(0.05,
    ''' 1), about 0.04996 radians, whatever the horizontal distance.
    ''' </summary>
    Private Shared Function getAngleRad(p1 As BELVETECGeom.point, p2 As BELVETECGeom.point)
        Return Math.Atan2((p2.Z - p1.Z), 1)
    End Function

    ''' <summary>
    ''' Moves and rotates every object's reference to match its position record and removes any
    ''' grade tilt left by updateObjectPosition; each object has its own Try, so one missing
    ''' reference skips only that object.
    ''' </summary>
    Public Shared Sub UpdateObjectPositions(ByVal myVP As Design)
        Dim myZ As Double
        Dim isElev As Boolean = False
        For Each myObject In ObjectList
            Try
                myObject.position.updateReference()
                Dim myVisObject As BELVETECBlockReference = returnBlock(myObject.ID, myVP)
                Dim InsX As Double = myVisObject.InsertionPoint.X
                Dim InsY As Double = myVisObject.InsertionPoint.Y

                myZ = returnExaggeratedZ(myObject.position.vertical.elevation)
                isElev = True
                Dim point1 As New Point3D(myObject.position.horizontal.pointLocation.X - XTransform, myObject.position.horizontal.pointLocation.Y - YTransform, myZ)
                Dim point2 As New Point3D(InsX, InsY, myObject.InsertionZ)

                Dim translateVector = Vector3D.Subtract(point1, point2)
                myVisObject.Translate(translateVector)
                myObject.InsertionZ = returnExaggeratedZ(myObject.position.vertical.elevation)
                myObject.InsertionX = myVisObject.InsertionPoint.X
                myObject.InsertionY = myVisObject.InsertionPoint.Y

                Dim oldRot As Double = DegToRad(myObject.currentRotation)
                Dim newRot As Double = DegToRad(myObject.position.horizontal.rotation)

                myVisObject.Rotate(-oldRot, Vector3D.AxisZ, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))
                myVisObject.Rotate(newRot, Vector3D.AxisZ, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))
                myObject.currentRotation = myObject.position.horizontal.rotation

                ' A non-zero grade rotation is undone about its stored axis and reset, so static
                ' placement never keeps an animation tilt.
                If Not myObject.currentGradeRotation = 0 Then
                    myVisObject.Rotate(-myObject.currentGradeRotation, myObject.currentRotationAxisGrade, New Point3D(myObject.InsertionX, myObject.InsertionY, myObject.InsertionZ))
                    myObject.currentGradeRotation = 0
                End If


                If myZ < -4000 Then
                    myVisObject.Visible = False

                    refreshLog.Add(DateTime.Now.ToShortTimeString & ": Object with elevation of " & myZ & " not displayed.")
                Else
                    If myObject.visible Then
                        myVisObject.Visible = True
                    End If

                End If
            Catch ex As Exception

            End Try
        Next
        ' isElev becomes True once any object reaches the elevation step, so an empty list or one
        ' where every object fails triggers no save or redraw.
        If isElev Then
            SaveObjects()
            Try
                myVP.Entities.Regen()
                myVP.Refresh()
                myVP.Update()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads only the newest format present: VisBlocks3.txt before VisBlocks2.txt before
    ''' VisBlocks.txt.
    ''' </summary>
    Public Shared Sub LoadObjects(ByVal myVP As Design)
        Dim loaded As Boolean = False
        Dim blockFile As String = zdat.filePaths.datafolder & "VisBlocks.txt"
        Dim blockFile2 As String = zdat.filePaths.datafolder & "VisBlocks2.txt"
        Dim blockFile3 As String = zdat.filePaths.datafolder & "VisBlocks3.txt"

        If System.IO.File.Exists(blockFile3) Then
            loaded = True
            loadVersion3(myVP)
        Else
            If loaded = False And System.IO.File.Exists(blockFile2) Then
                loaded = True
                loadVersion2(myVP)
            Else
                If loaded = False And System.IO.File.Exists(blockFile) Then
                    loaded = True
                    loadVersion1(myVP)
                Else


                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reads VisBlocks3.txt: the first line is the last index (count minus one), then per object
    ''' ID, BlockName, Filename, isCopy, the Insertion, Start and Scale triples,
    ''' referencesCogoPoint, 16 matrix values row by row, and the position record, the same order
    ''' saveIndividualObject writes.
    ''' </summary>
    Public Shared Sub loadVersion3(ByVal myVP As Design)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim blockFile As String = zdat.filePaths.datafolder & "VisBlocks3.txt"

        If System.IO.File.Exists(blockFile) Then
            ' ObjectList is cleared here, but references already in the viewport are not removed.
            ObjectList.Clear()
            Dim myReader As New System.IO.StreamReader(blockFile)
            Dim UB As Integer = myReader.ReadLine
            ' Three saved objects give a first line of 2 and loop indices 0 to 2.
            For i = 0 To UB
                Try
                    Dim myObject As New SolmeFenObject
                    myObject.ID = myReader.ReadLine
                    myObject.BlockName = myReader.ReadLine
                    myObject.Filename = myReader.ReadLine
                    ' The text "True" or "False" is converted to Boolean implicitly.
                    myObject.isCopy = myReader.ReadLine
                    myObject.InsertionX = myReader.ReadLine
                    myObject.InsertionY = myReader.ReadLine
                    myObject.InsertionZ = myReader.ReadLine
                    myObject.StartX = myReader.ReadLine
                    myObject.StartY = myReader.ReadLine
                    myObject.StartZ = myReader.ReadLine
                    myObject.ScaleX = myReader.ReadLine
                    myObject.ScaleY = myReader.ReadLine
                    myObject.ScaleZ = myReader.ReadLine
                    myObject.referencesCogoPoint = Convert.ToBoolean(myReader.ReadLine)


                    For j = 0 To 3
                        For k = 0 To 3
                            myObject.Transformation(j, k) = myReader.ReadLine
                        Next
                    Next

                    ' The new reference starts unrotated, so currentRotation is reset and
                    ' UpdateObjectPositions applies the full saved rotation.
                    myObject.currentRotation = 0
                    myObject.position.read(myReader)
                    ' An object in a group takes the group's displayed flag when the group exists.
                    If Not myObject.position.horizontal.referenceGroupGUID = "" Then
                        Dim thisGroup As BELVETECVisObjectGroup = BELVETECVisObjectGroupManager.returnObjectGroup(myObject.position.horizontal.referenceGroupGUID)
                        If thisGroup IsNot Nothing Then
                            myObject.visible = thisGroup.displayed
                        End If
                    End If

                    ' Records that reference a cogo point are still read in full, keeping the
                    ' stream aligned, but get no reference and no ObjectList entry here.
                    If Not myObject.referencesCogoPoint Then
                        CreateBlockReference(myObject, myVP, True, False, False, False, True)
                    End If

                Catch ex As Exception
                    errorsFound = True
                    refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading objects: " & ex.Message)
                End Try

            Next
            Try
                ' The buffered references go into the viewport in one call and the buffer is
                ' emptied; this has to precede UpdateObjectPositions, which finds references by
                ' searching the viewport.
                myVP.Entities.AddRange(massBlockAdd)
                massBlockAdd.Clear()
            Catch ex As Exception

            End Try

            UpdateObjectPositions(myVP)
            myReader.Close()
            Try
                myVP.Entities.Regen()
                myVP.Refresh()
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Same record layout as version 3 except that there is no referencesCogoPoint line, so every
    ''' record gets a reference.
    ''' </summary>
    Public Shared Sub loadVersion2(ByVal myVP As Design)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim blockFile2 As String = zdat.filePaths.datafolder & "VisBlocks2.txt"
        If System.IO.File.Exists(blockFile2) Then
            ObjectList.Clear()
            Dim myReader As New System.IO.StreamReader(blockFile2)
            Dim UB As Integer = myReader.ReadLine
            For i = 0 To UB
                Try
                    Dim myObject As New SolmeFenObject
                    myObject.ID = myReader.ReadLine
                    myObject.BlockName = myReader.ReadLine
                    myObject.Filename = myReader.ReadLine
                    myObject.isCopy = myReader.ReadLine
                    myObject.InsertionX = myReader.ReadLine
                    myObject.InsertionY = myReader.ReadLine
                    myObject.InsertionZ = myReader.ReadLine
                    myObject.StartX = myReader.ReadLine
                    myObject.StartY = myReader.ReadLine
                    myObject.StartZ = myReader.ReadLine
                    myObject.ScaleX = myReader.ReadLine
                    myObject.ScaleY = myReader.ReadLine
                    myObject.ScaleZ = myReader.ReadLine
                    For j = 0 To 3
                        For k = 0 To 3
                            myObject.Transformation(j, k) = myReader.ReadLine
                        Next
                    Next
                    myObject.currentRotation = 0
                    myObject.position.read(myReader)
                    If Not myObject.position.horizontal.referenceGroupGUID = "" Then
                        Dim thisGroup As BELVETECVisObjectGroup = BELVETECVisObjectGroupManager.returnObjectGroup(myObject.position.horizontal.referenceGroupGUID)
                        If thisGroup IsNot Nothing Then
                            myObject.visible = thisGroup.displayed
                        End If
                    End If

                    CreateBlockReference(myObject, myVP, True, False, False, False, True)
                Catch ex As Exception
                    errorsFound = True
                    refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading objects: " & ex.Message)
                End Try

            Next
            Try
                myVP.Entities.AddRange(massBlockAdd)
                massBlockAdd.Clear()
            Catch ex As Exception

            End Try
            UpdateObjectPositions(myVP)
            myReader.Close()
            Try
                myVP.Entities.Regen()
                myVP.Refresh()
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Version 1 has no position record: after the scales come Surface, SurfaceDrape,
    ''' LevelAdjustment, SetElevation and UseElevation, then the matrix; one Try covers the whole
    ''' file, so a bad record stops the rest.
    ''' </summary>
    Public Shared Sub loadVersion1(ByVal myVP As Design)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim blockFile As String = zdat.filePaths.datafolder & "VisBlocks.txt"
        If System.IO.File.Exists(blockFile) Then
            Try
                ObjectList.Clear()
                Dim myReader As New System.IO.StreamReader(blockFile)
                Dim UB As Integer = myReader.ReadLine
                For i = 0 To UB
                    Dim myObject As New SolmeFenObject
                    myObject.ID = myReader.ReadLine
                    myObject.BlockName = myReader.ReadLine
                    myObject.Filename = myReader.ReadLine
                    myObject.isCopy = myReader.ReadLine
                    myObject.InsertionX = myReader.ReadLine
                    myObject.InsertionY = myReader.ReadLine
                    myObject.InsertionZ = myReader.ReadLine
                    myObject.StartX = myReader.ReadLine
                    myObject.StartY = myReader.ReadLine
                    myObject.StartZ = myReader.ReadLine
                    myObject.ScaleX = myReader.ReadLine
                    myObject.ScaleY = myReader.ReadLine
                    myObject.ScaleZ = myReader.ReadLine
                    myObject.Surface = myReader.ReadLine
                    myObject.SurfaceDrape = myReader.ReadLine
                    myObject.LevelAdjustment = myReader.ReadLine
                    myObject.SetElevation = myReader.ReadLine
                    myObject.UseElevation = myReader.ReadLine

                    ' The position record is built as a static point at the insertion plus the
                    ' transforms, with a static elevation equal to InsertionZ.
                    myObject.position.horizontal.positionType = BELVETECEnums.positionReferenceType.staticXY
                    myObject.position.horizontal.pointLocation = New BELVETECGeom.point(myObject.InsertionX + XTransform, myObject.InsertionY + YTransform)
                    myObject.position.vertical.elevationType = BELVETECEnums.elevationReferenceType.staticZ
                    myObject.position.vertical.elevation = myObject.InsertionZ


                    For j = 0 To 3
                        For k = 0 To 3
                            myObject.Transformation(j, k) = myReader.ReadLine
                        Next
                    Next

                    ' Without massAdd each reference goes straight into the viewport and
                    ' UpdateObjectPositions runs per object; it also saves, writing
                    ' VisBlocks3.txt, which LoadObjects then prefers next time.
                    CreateBlockReference(myObject, myVP, True, False, False, False)
                Next
                UpdateObjectPositions(myVP)
                myReader.Close()
                myVP.Entities.Regen()
                myVP.Refresh()
            Catch ex As Exception
                errorsFound = True
                refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading objects: " & ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Writes an individual object to the save file.
    ''' </summary>
    ''' <param name="objWriter">The stream writer for object objects.</param>
    ''' <param name="myObject">The objects being written.</param>
    Public Shared Sub saveIndividualObject(ByVal objWriter As System.IO.StreamWriter, myObject As SolmeFenObject)
        objWriter.WriteLine(myObject.ID)
        objWriter.WriteLine(myObject.BlockName)
        objWriter.WriteLine(myObject.Filename)
        objWriter.WriteLine(myObject.isCopy)
        objWriter.WriteLine(myObject.InsertionX)
        objWriter.WriteLine(myObject.InsertionY)
        objWriter.WriteLine(myObject.InsertionZ)
        objWriter.WriteLine(myObject.StartX)
        objWriter.WriteLine(myObject.StartY)
        objWriter.WriteLine(myObject.StartZ)
        objWriter.WriteLine(myObject.ScaleX)
        objWriter.WriteLine(myObject.ScaleY)
        objWriter.WriteLine(myObject.ScaleZ)
        ' Booleans are written as "True" or "False", which Convert.ToBoolean reads back.
        objWriter.WriteLine(myObject.referencesCogoPoint)

        For i = 0 To 3
            For j = 0 To 3
                objWriter.WriteLine(myObject.Transformation(i, j))
            Next
        Next
        myObject.position.write(objWriter)
    End Sub

    ''' <summary>
    ''' Writes all objects to save file. 
    ''' </summary>
    Public Shared Sub SaveObjects()
        ' Order By isCopy puts False before True, so parents are written before copies; [copyA,
        ' parentB, copyC] is saved as [parentB, copyA, copyC].
        Dim copySortedObjects = (From Obj As SolmeFenObject In ObjectList
                       Order By Obj.isCopy).ToList
        Dim blockFile As String = zdat.filePaths.datafolder & "VisBlocks3.txt"
        Try
            Dim myWriter As New System.IO.StreamWriter(blockFile)
            ' The first line is the last index; an empty list writes -1, and a loop from 0 To -1
            ' reads no records.
            myWriter.WriteLine(ObjectList.Count - 1)
            For Each obj In copySortedObjects
                saveIndividualObject(myWriter, obj)
            Next

            myWriter.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the height at (X, Y) on the named surface, checking ordinary surfaces before Civil
    ''' 3D ones; returns 0 when no surface has that exact name.
    ''' </summary>
    Public Shared Function returnSurfaceElevation(Name As String, X As Double, Y As Double) As Double
        Dim myVal As Double
        Dim myDT As New clsDelaunay
        Dim count As Integer = zdat.mysurface.count
        For i = 1 To count
            Dim SurfName As String = zdat.mysurface.name(i)
            If Not Trim(SurfName) = "" Then
                If Not zdat.mysurface.iscivil3d(i) Then
                    If SurfName = Name Then
                        Dim myIndex As Integer = zdat.mysurface.findSurface(Name)
                        myDT = zdat.mysurface.getSurfaceByNo(myIndex)
                        Dim InPolygon As Boolean
                        ' The ordinary-surface branch returns at once; InPolygon is filled but not
                        ' used to reject points outside the surface.
                        Dim myResult As Double = myDT.FindElevationAtXY(X, Y, InPolygon)
                        myVal = myResult
                        Return myVal
                    End If
                End If
            End If

        Next
        count = zdat.mysurface.count
        For i = 1 To count
            Dim SurfName As String = zdat.mysurface.name(i)
            If Not Trim(SurfName) = "" Then
                If zdat.mysurface.iscivil3d(i) Then
                    If SurfName = Name Then
                        ' Civil 3D surfaces are queried by name through BELVETEC_getC3DHeight
                        ' instead of a triangulation.
                        Dim myResult As Double = zdat.mysurface.BELVETEC_getC3DHeight(Name, X, Y)
                        myVal = myResult
                        Exit For
                    End If
                End If
            End If
        Next
        Return myVal
    End Function

    ''' <summary>
    ''' Reads VisBlocks3.txt into the grid only, leaving ObjectList and the viewport untouched; the
    ''' grid needs six columns: file name, Copy or Parent, world X, world Y, Z and ID.
    ''' </summary>
    Public Shared Sub LoadObjectsList(ByVal myData As DataGridView)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim blockFile As String = zdat.filePaths.datafolder & "VisBlocks3.txt"

        If System.IO.File.Exists(blockFile) Then
            ' An error stops the read and keeps the rows already added.
            Try
                myData.Rows.Clear()
                Dim myReader As New System.IO.StreamReader(blockFile)
                Dim UB As Integer = myReader.ReadLine
                For i = 0 To UB
                    Dim myObject As New SolmeFenObject
                    myObject.ID = myReader.ReadLine
                    myObject.BlockName = myReader.ReadLine
                    myObject.Filename = myReader.ReadLine
                    myObject.isCopy = myReader.ReadLine
                    myObject.InsertionX = myReader.ReadLine
                    myObject.InsertionY = myReader.ReadLine
                    myObject.InsertionZ = myReader.ReadLine
                    myObject.StartX = myReader.ReadLine
                    myObject.StartY = myReader.ReadLine
                    myObject.StartZ = myReader.ReadLine
                    myObject.ScaleX = myReader.ReadLine
                    myObject.ScaleY = myReader.ReadLine
                    myObject.ScaleZ = myReader.ReadLine
                    myObject.referencesCogoPoint = Convert.ToBoolean(myReader.ReadLine)
                    For j = 0 To 3
                        For k = 0 To 3
                            myObject.Transformation(j, k) = myReader.ReadLine
                        Next
                    Next

                    myObject.currentRotation = 0
                    myObject.position.read(myReader)

                    myData.Rows.Add("Blank")
                    Dim ldrDataGV As DataGridViewRow = myData.Rows(myData.RowCount - 1)
                    ldrDataGV.Cells(0).Value = System.IO.Path.GetFileName(myObject.Filename)
                    If myObject.isCopy Then
                        ldrDataGV.Cells(1).Value = "Copy"
                    Else
                        ldrDataGV.Cells(1).Value = "Parent"
                    End If
                    ' Saved insertion values are in the viewport frame, so the transforms are
                    ' added to show world X and Y.
                    ldrDataGV.Cells(2).Value = myObject.InsertionX + BELVETECVisLocalMVSettings.XTransform
                    ldrDataGV.Cells(3).Value = myObject.InsertionY + BELVETECVisLocalMVSettings.YTransform
                    ldrDataGV.Cells(4).Value = myObject.InsertionZ
                    ldrDataGV.Cells(5).Value = myObject.ID
                Next
                myReader.Close()
            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Removes every BELVETECBlockReference from the viewport, collecting them first so Entities is
    ''' not changed while enumerated; ObjectList is not changed and no redraw is done.
    ''' </summary>
    Public Shared Sub removeALLObjectsfromViewer(ByVal myVP As Design)
        Dim i, j As Integer
        Dim refFound As Boolean = False
        Dim removeItems As New List(Of Entity)
        Try

            For Each ent As Entity In myVP.Entities
                Select Case ent.GetType.ToString
                    Case "modelViewerSuite.BELVETECBlockReference"
                        Dim myBlock As BELVETECBlockReference = ent
                        removeItems.Add(myBlock)
                End Select
            Next
            For Each blockEnt In removeItems
                myVP.Entities.Remove(blockEnt)
            Next

        Catch ex As Exception

        End Try
    End Sub

End Class
