''' <summary>
''' Maps COGO point codes and types to either a 3D model file or a cut-out image, and keeps the
''' viewer's point-linked objects in step with point groups. The shared pointToObjectList holds the
''' mapping rules: read loads it, setToForm and setFromForm move it to and from the table dialog,
''' write saves it, and getPointToObject searches it. addUpdateObjects walks a point group, gives
''' existing point-linked trees new coordinates, builds new trees straight away and queues new model
''' objects in objectsToCreate. addObjectsFromPointGroup later turns that queue into block
''' references and empties it, while removeAllObjects drops every point-linked object and tree so
''' the next update rebuilds them from the current rules. BELVETECPointToObjectMV is one rule row,
''' and BELVETECQuadrantBearing turns a quadrant bearing into an azimuth and sets out a new COGO
''' point from a reference point.
''' </summary>
Public Class BELVETECPointToObjectMVManager

    ''' <summary>
    ''' Mapping rules shared by all callers; list order is the order getPointToObject scans them,
    ''' which decides which exact match wins.
    ''' </summary>
    Public Shared pointToObjectList As New List(Of BELVETECPointToObjectMV)
    ''' <summary>
    ''' Model objects found by addUpdateObjects but not yet drawn; addObjectsFromPointGroup consumes
    ''' this queue and clears it.
    ''' </summary>
    Public Shared objectsToCreate As New List(Of SolmeFenObject)

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Collects first and removes afterwards, because removing items from ObjectList or TreeList
    ''' while a For Each is enumerating them would throw.
    ''' </summary>
    Public Shared Sub removeAllObjects(ByRef myVP As devDept.Eyeshot.Control.Design)
        Dim objectsToRemove As New List(Of devDept.Eyeshot.Entities.Entity)
        Dim objectsToRemoveFromList As New List(Of SolmeFenObject)
        Dim treesToRemoveFromList As New List(Of BELVETECVisTree)
        For Each rallavioObj As SolmeFenObject In AJEBclsVisObjects.ObjectList
            If rallavioObj.referencesCogoPoint Then
                ' returnBlock may give Nothing; the list entry is still queued for removal even
                ' when no drawn block exists.
                Dim curBlock As devDept.Eyeshot.Entities.Entity = AJEBclsVisObjects.returnBlock(rallavioObj.ID, myVP)
                If curBlock IsNot Nothing Then
                    objectsToRemove.Add(curBlock)
                End If
                objectsToRemoveFromList.Add(rallavioObj)
            End If
        Next
        For Each tree As BELVETECVisTree In AJEBclsVisTrees.TreeList
            If tree.referencesCogoPoint Then
                Dim curPicture As devDept.Eyeshot.Entities.Entity = Nothing
                treesToRemoveFromList.Add(tree)
                ' Pictures are matched to the tree by position: stored coordinate plus the local
                ' transform, formatted to three decimals, must equal the tree's X and Y. Example:
                ' coord.X 10.0004 with XTransform 500 gives "510.000", which matches a tree at
                ' 510.0002.
                For Each pic As devDept.Eyeshot.Entities.Picture In AJEBclsVisTrees.TreeEntities
                    Dim coord As AJEBclsVisTrees.TreeCoords = pic.EntityData
                    If FormatNumber(coord.X + BELVETECVisLocalMVSettings.XTransform, 3) = FormatNumber(tree.X, 3) And
                       FormatNumber(coord.Y + BELVETECVisLocalMVSettings.YTransform, 3) = FormatNumber(tree.Y, 3) Then
                        objectsToRemove.Add(pic)
                        ' Every matching picture goes onto the viewport removal list, but only the
                        ' last match found is taken out of TreeEntities.
                        curPicture = pic
                    End If
                Next
                If curPicture IsNot Nothing Then
                    AJEBclsVisTrees.TreeEntities.Remove(curPicture)
                End If

            End If
        Next
        For Each ent As devDept.Eyeshot.Entities.Entity In objectsToRemove
            myVP.Entities.Remove(ent)
        Next

        For Each curtree As BELVETECVisTree In treesToRemoveFromList
            AJEBclsVisTrees.TreeList.Remove(curtree)
        Next

        For Each curvisObj As SolmeFenObject In objectsToRemoveFromList
            AJEBclsVisObjects.ObjectList.Remove(curvisObj)

            ' List.Remove does nothing when the object is not queued, so pending creations for
            ' these points are dropped only where they exist.
            Try
                objectsToCreate.Remove(curvisObj)
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' A GUID equal to an object's or tree's ID marks an already-linked point. Existing trees only
    ''' get new coordinates, and unlinked points are matched to a rule by code and their "Type"
    ''' property.
    ''' </summary>
    Public Shared Sub addUpdateObjects(ByRef myVP As devDept.Eyeshot.Control.Design, curPointGroup As BELVETECCogoPointGroup)
        Try
            AJEBclsVisTrees.setCurrentPlane(myVP, True, False)
            Dim treesToUpdate As New List(Of BELVETECVisTree)
            For Each point As BELVETECCogoPoint In curPointGroup.pointList
                ' A failure on one point is swallowed so the remaining points in the group are
                ' still processed.
                Try
                    Dim exists As Boolean = False
                    For Each rallavioObj As SolmeFenObject In AJEBclsVisObjects.ObjectList
                        If rallavioObj.ID = point.GUID Then
                            exists = True
                        End If
                    Next
                    Dim curTree As BELVETECVisTree = Nothing
                    For Each tree As BELVETECVisTree In AJEBclsVisTrees.TreeList
                        If tree.ID = point.GUID Then
                            curTree = tree
                            exists = True
                        End If
                    Next
                    ' New coordinates are only stored in newX/newY/newZ here; updateTreePositions
                    ' after the loop applies them.
                    If curTree IsNot Nothing Then
                        curTree.newX = point.pointDetails.X
                        curTree.newY = point.pointDetails.Y
                        curTree.newZ = point.pointDetails.Z
                        treesToUpdate.Add(curTree)
                    End If

                    ' A point that already has a linked model object is neither re-created nor
                    ' moved by this method.
                    If Not exists Then
                        Dim typeProperty As String = ""
                        Dim pointProperty As BELVETECCogoPointTypes.pointProperty
                        If point.doesPropertyExists("Type", pointProperty) Then
                            typeProperty = pointProperty.value
                        End If
                        ' firstCode takes priority; the raw point code is the fallback when it is
                        ' empty.
                        Dim curCode As String = point.firstCode
                        If curCode = "" Then curCode = point.pointDetails.code
                        Dim pointObject As BELVETECPointToObjectMV = getPointToObject(curCode, typeProperty)
                        If pointObject IsNot Nothing Then
                            ' The model and cut-out branches are independent, so one rule can
                            ' produce a model, a tree, or both.
                            If pointObject.Model3dFileName <> "" Then
                                Dim newObj As New SolmeFenObject
                                newObj.ID = point.GUID
                                newObj.referencesCogoPoint = True
                                newObj.position = New BELVETECPosition()

                                newObj.position.horizontal = New BELVETECHorizontalReference(point.GUID, True, 0)
                                newObj.position.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromCOGOPoint, 0, point.GUID, "", 0)
                                Dim userScale As Double = 1
                                Dim userScaleProperty As BELVETECCogoPointTypes.pointProperty
                                If point.doesPropertyExists("User Scale", userScaleProperty) Then
                                    If IsNumeric(userScaleProperty.value) Then
                                        userScale = CDbl(userScaleProperty.value)
                                    End If
                                End If
                                ' A zero or non-numeric "User Scale" falls back to 1. Example:
                                ' rule ScaleX 2 with User Scale 1.5 gives an object ScaleX of 3.
                                If userScale = 0 Then userScale = 1
                                newObj.ScaleX = pointObject.ScaleX * userScale
                                newObj.ScaleY = pointObject.ScaleY * userScale
                                newObj.ScaleZ = pointObject.ScaleZ * userScale
                                newObj.Filename = pointObject.Model3dFileName
                                ' Joining GUID and file name gives each point its own block name
                                ' even when many points share one model file.
                                newObj.BlockName = point.GUID & "_" & pointObject.Model3dFileName
                                ' Only queued here; nothing is drawn until
                                ' addObjectsFromPointGroup runs.
                                objectsToCreate.Add(newObj)
                            End If
                            If pointObject.CutOutFileName <> "" Then
                                Dim userScaleProperty As BELVETECCogoPointTypes.pointProperty
                                Dim userScale As Double = 1
                                If point.doesPropertyExists("User Scale", userScaleProperty) Then
                                    If IsNumeric(userScaleProperty.value) Then
                                        userScale = CDbl(userScaleProperty.value)
                                    End If
                                End If
                                If userScale = 0 Then userScale = 1
                                ' Size comes from the rule unless the point carries its own
                                ' numeric "Width"/"Height"; either source is multiplied by User
                                ' Scale and rounded by CInt. Example: Width property 3.4 with User
                                ' Scale 2 gives 6.8, rounded to 7.
                                Dim wdth As Integer = CInt(pointObject.Width * userScale)
                                Dim hght As Integer = CInt(pointObject.Height * userScale)
                                Dim wdthProp As BELVETECCogoPointTypes.pointProperty
                                If point.doesPropertyExists("Width", wdthProp) Then
                                    If IsNumeric(wdthProp.value) Then
                                        wdth = CInt(CDbl(wdthProp.value) * userScale)
                                    End If
                                End If
                                Dim hghtProp As BELVETECCogoPointTypes.pointProperty
                                If point.doesPropertyExists("Height", hghtProp) Then
                                    If IsNumeric(hghtProp.value) Then
                                        hght = CInt(CDbl(hghtProp.value) * userScale)
                                    End If
                                End If
                                ' Both dimensions are held at a minimum of 1.
                                If wdth <= 1 Then wdth = 1
                                If hght < 1 Then hght = 1
                                Dim newTree As BELVETECVisTree = New BELVETECVisTree(pointObject.CutOutFileName,
                                                                             wdth,
                                                                             hght,
                                                                             point.pointDetails.X,
                                                                             point.pointDetails.Y, "CogoPoint", 0, False)
                                ' The constructor takes only X and Y, so elevation is set
                                ' separately through newZ.
                                newTree.newZ = point.pointDetails.Z
                                newTree.ID = point.GUID
                                newTree.referencesCogoPoint = True
                                AJEBclsVisTrees.DisplayTree(AJEBclsVisTrees.TreeList(AJEBclsVisTrees.TreeList.Count - 1))
                                ' Adding the new tree here lets the same position pass place it as
                                ' well as the moved trees.
                                treesToUpdate.Add(newTree)
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Positions are applied, trees regenerated and the list saved once for the whole
            ' group, in that order, rather than per point.
            AJEBclsVisTrees.updateTreePositions(myVP, treesToUpdate)
            AJEBclsVisTrees.RegenTrees(myVP, True)
            AJEBclsVisTrees.SaveList()
        Catch ex As System.Exception
            ' Failures outside the per-point handler are written to refreshLog with a short time
            ' stamp instead of being raised to the caller.
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": " & "Error updating objects from Point Groups. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' massBlockAdd is added to the viewport in one AddRange after the loop and then cleared, so
    ''' the next call starts from an empty buffer.
    ''' </summary>
    Public Shared Sub addObjectsFromPointGroup(ByRef myVP As devDept.Eyeshot.Control.Design)
        If BELVETECVisLocalMVSettings.ShowObjects And objectsToCreate.Count > 0 Then
            For Each newObj As SolmeFenObject In objectsToCreate
                AJEBclsVisObjects.CreateBlockReference(newObj, myVP, False, False, False, False, True)
            Next
            myVP.Entities.AddRange(AJEBclsVisObjects.massBlockAdd)
            AJEBclsVisObjects.massBlockAdd.Clear()
            AJEBclsVisObjects.SaveObjects()
        End If
        ' The queue is cleared even when ShowObjects is off, so queued objects are discarded
        ' rather than kept for a later call.
        objectsToCreate.Clear()
    End Sub
    ''' <summary>
    ''' Does nothing when the visualisation form is not open. After the modal dialog closes, every
    ''' point-linked object is removed and the form refreshed, so rule edits take effect through a
    ''' rebuild.
    ''' </summary>
    Public Shared Sub showPointToObjectForm()
        If BELVETECVisualisation.visform Is Nothing Then
            Exit Sub
        End If
        Dim newform As New AJEBfrmPointGroupObjectTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newform)
        removeAllObjects(BELVETECVisualisation.visform.eyeVisualisation)

        BELVETECVisualisation.visform.Refresh(False)
    End Sub
    ''' <summary>
    ''' Replaces every rule with one per grid row, in row order.
    ''' </summary>
    Public Shared Sub setFromForm(curTable As DataGridView)
        pointToObjectList.Clear()
        For Each row As DataGridViewRow In curTable.Rows
            pointToObjectList.Add(New BELVETECPointToObjectMV(row))
        Next
    End Sub
    ''' <summary>
    ''' Columns 3 and 8 hold the "..." browse captions, not data. Column indices must match the
    ''' BELVETECPointToObjectMV row constructor.
    ''' </summary>
    Public Shared Sub setToForm(ByRef curTable As DataGridView)
        curTable.Rows.Clear()
        For Each pointToObject As BELVETECPointToObjectMV In pointToObjectList
            ' A row is added with a placeholder value and then fetched as the last row so each
            ' cell can be set by index.
            curTable.Rows.Add("Blank")
            Dim row As DataGridViewRow = curTable.Rows(curTable.RowCount - 1)

            row.Cells(0).Value = pointToObject.Code
            row.Cells(1).Value = pointToObject.Type


            row.Cells(2).Value = pointToObject.Model3dFileName
            row.Cells(3).Value = "..."

            row.Cells(4).Value = pointToObject.ScaleX
            row.Cells(5).Value = pointToObject.ScaleY
            row.Cells(6).Value = pointToObject.ScaleZ
            row.Cells(7).Value = pointToObject.CutOutFileName
            row.Cells(8).Value = "..."

            row.Cells(9).Value = pointToObject.Width
            row.Cells(10).Value = pointToObject.Height

        Next
    End Sub
    ''' <summary>
    ''' The data folder copy takes precedence over the common Visualisation folder; when neither
    ''' file exists the current rules stay unchanged.
    ''' </summary>
    Public Shared Sub read()
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "pointsToObjects.dat"
        If Not System.IO.File.Exists(filePath) Then
            filePath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\pointsToObjects.dat"
        End If
        If System.IO.File.Exists(filePath) Then
            pointToObjectList.Clear()
            Dim curstream As New System.IO.StreamReader(filePath)
            ' Layout is a count line followed by nine lines per rule: Code, Type, CutOutFileName,
            ' Height, Model3dFileName, ScaleX, ScaleY, ScaleZ, Width. This order must match write.
            Dim numempty As Integer = CInt(curstream.ReadLine)

            For i As Integer = 0 To numempty - 1
                Dim pointToObject As New BELVETECPointToObjectMV
                pointToObject.Code = curstream.ReadLine
                pointToObject.Type = curstream.ReadLine
                pointToObject.CutOutFileName = curstream.ReadLine
                pointToObject.Height = CDbl(curstream.ReadLine)
                pointToObject.Model3dFileName = curstream.ReadLine
                pointToObject.ScaleX = CDbl(curstream.ReadLine)
                pointToObject.ScaleY = CDbl(curstream.ReadLine)
                pointToObject.ScaleZ = CDbl(curstream.ReadLine)
                pointToObject.Width = CDbl(curstream.ReadLine)
                pointToObjectList.Add(pointToObject)
            Next
            curstream.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes the same layout that read expects; exceptions are swallowed, so a failed save gives
    ''' the caller no signal.
    ''' </summary>
    Public Shared Sub write(filePath As String)
        Try
            Dim curstream As New System.IO.StreamWriter(filePath)
            curstream.WriteLine(pointToObjectList.Count)
            For Each eol As BELVETECPointToObjectMV In pointToObjectList
                curstream.WriteLine(eol.Code)
                curstream.WriteLine(eol.Type)
                curstream.WriteLine(eol.CutOutFileName)
                curstream.WriteLine(eol.Height)
                curstream.WriteLine(eol.Model3dFileName)
                curstream.WriteLine(eol.ScaleX)
                curstream.WriteLine(eol.ScaleY)
                curstream.WriteLine(eol.ScaleZ)
                curstream.WriteLine(eol.Width)
            Next
            curstream.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rules whose code ends in "*" match any point code starting with the text before the star,
    ''' and the Type must also match. Among such prefix matches the longest rule code wins. A rule
    ''' without "*" must match exactly and is returned as soon as it is reached, even if a prefix
    ''' match was found earlier. Returns Nothing when no rule matches.
    ''' </summary>
    Public Shared Function getPointToObject(code As String, type As String) As BELVETECPointToObjectMV
        Dim exists As Boolean = False
        Dim pointObject As BELVETECPointToObjectMV = Nothing
        For Each tOBJ As BELVETECPointToObjectMV In pointToObjectList
            Dim findCode As String = tOBJ.Code
            ' Numeric rule codes always become prefix rules. Example: rule "12" becomes "12*", so
            ' point codes "12" and "123" both match it.
            If IsNumeric(tOBJ.Code) Then
                findCode = tOBJ.Code.Replace("*", "")
                findCode = tOBJ.Code & "*"
            End If
            ' Example: rule "TR*" against point code "TREE" compares "TR" with "TR" and matches;
            ' against "T" it fails the length check and is skipped.
            If findCode.Last = "*" Then
                Dim checkCode As String = findCode.Remove(findCode.Length - 1)
                Dim curCode As String = code
                Try
                    If curCode <> "" Then
                        If curCode.Length >= checkCode.Length Then
                            curCode = curCode.Substring(0, checkCode.Length)
                            If checkCode = curCode And type = tOBJ.Type Then
                                If pointObject Is Nothing Then
                                    pointObject = tOBJ
                                    exists = True
                                Else
                                    ' A longer rule code is a more specific prefix. Example:
                                    ' "TRE*" (4 characters) replaces "TR*" (3) for the point code
                                    ' "TREE".
                                    If tOBJ.Code.Length > pointObject.Code.Length Then
                                        pointObject = tOBJ
                                        exists = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Else
                If tOBJ.Code = code And type = tOBJ.Type Then
                    exists = True
                    Return tOBJ
                End If
            End If

        Next
        Return pointObject
    End Function
End Class
''' <summary>
''' One mapping rule. Scales and sizes default to 1 and file names to empty, and addUpdateObjects
''' creates nothing for an empty file name.
''' </summary>
Public Class BELVETECPointToObjectMV
    Private _code As String = ""
    Private _type As String = ""
    Private _model3dFileName As String = ""
    Private _scaleX As Double = 1
    Private _scaleY As Double = 1
    Private _scaleZ As Double = 1
    Private _cutOutFileName As String = ""
    Private _width As Double = 1
    Private _height As Double = 1
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Reads the grid by column index, skipping the "..." columns 3 and 8; text that cannot be
    ''' converted in a numeric column makes CDbl throw.
    ''' </summary>
    Public Sub New(curRow As DataGridViewRow)
        _code = CStr(curRow.Cells(0).Value)
        _type = CStr(curRow.Cells(1).Value)
        _model3dFileName = CStr(curRow.Cells(2).Value)
        _scaleX = CDbl(curRow.Cells(4).Value)
        _scaleY = CDbl(curRow.Cells(5).Value)
        _scaleZ = CDbl(curRow.Cells(6).Value)
        _cutOutFileName = CStr(curRow.Cells(7).Value)
        _width = CDbl(curRow.Cells(9).Value)
        _height = CDbl(curRow.Cells(10).Value)

    End Sub
    Public Property Code As String
        Get
            Return _code
        End Get
        Set(value As String)
            _code = value
        End Set
    End Property
    Public Property Model3dFileName As String
        Get
            Return _model3dFileName
        End Get
        Set(value As String)
            _model3dFileName = value
        End Set
    End Property
    Public Property ScaleX As Double
        Get
            Return _scaleX
        End Get
        Set(value As Double)
            _scaleX = value
        End Set
    End Property
    Public Property ScaleY As Double
        Get
            Return _scaleY
        End Get
        Set(value As Double)
            _scaleY = value
        End Set
    End Property
    Public Property ScaleZ As Double
        Get
            Return _scaleZ
        End Get
        Set(value As Double)
            _scaleZ = value
        End Set
    End Property
    Public Property CutOutFileName As String
        Get
            Return _cutOutFileName
        End Get
        Set(value As String)
            _cutOutFileName = value
        End Set
    End Property
    Public Property Width As Double
        Get
            Return _width
        End Get
        Set(value As Double)
            _width = value
        End Set
    End Property
    Public Property Height As Double
        Get
            Return _height
        End Get
        Set(value As Double)
            _height = value
        End Set
    End Property
    Public Property Type As String
        Get
            Return _type
        End Get
        Set(value As String)
            _type = value
        End Set
    End Property
End Class
''' <summary>
''' Converts quadrant bearings to azimuths and sets out a new COGO point by azimuth and distance
''' from a reference point.
''' </summary>
Friend Class BELVETECQuadrantBearing


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Example: quadrant 2 with 30.3000 (30°30') gives 180 - 30.5 = 149.5. Any quadrant other than
    ''' 1 to 4 throws.
    ''' </summary>
    Public Function QuadrantBearingToAzimuth(quadrant As Integer, decimalDMS As Double) As Double
        ' Convert decimal DMS (ddd.mmss) to decimal degrees
        Dim decimalDegrees As Double = ConvertDecimalDMSToDegrees(decimalDMS)

        ' Determine the azimuth based on the quadrant
        Select Case quadrant
            Case 1 ' NE Quadrant: 0° - 90°
                Return decimalDegrees ' Azimuth is the same as the angle

            Case 2 ' SE Quadrant: 90° - 180°
                Return 180 - decimalDegrees ' Azimuth = 180 - angle

            Case 3 ' SW Quadrant: 180° - 270°
                Return 180 + decimalDegrees ' Azimuth = 180 + angle

            Case 4 ' NW Quadrant: 270° - 360°
                Return 360 - decimalDegrees ' Azimuth = 360 - angle

            Case Else
                Throw New ArgumentException("Invalid quadrant number.")
        End Select
    End Function
    Public Function ConvertDecimalDMSToDegrees(decimalDMS As Double) As Double
        ' Extract degrees, minutes, and seconds from the decimal DMS format (ddd.mmss)
        Dim degrees As Integer = CInt(Math.Floor(decimalDMS))
        ' Rounding to six places before Floor stops binary error from turning .30 into 29.999…
        ' minutes. Example: 45.3015 gives 45 degrees, 30 minutes and about 15 seconds, so 45 + 0.5
        ' + 0.004167 = 45.504167.
        Dim minutes As Integer = CInt(Math.Floor(Math.Round((decimalDMS - degrees) * 100, 6)))
        ' Seconds are not rounded, so they may carry a tiny floating-point remainder.
        Dim seconds As Double = ((decimalDMS - degrees) * 100 - minutes) * 100

        ' Convert to decimal degrees
        Return degrees + (minutes / 60) + (seconds / 3600)
    End Function

    Public Function CreateNewPoint(refEasting As Double, refNorthing As Double, defaultStyle As BELVETECCogoPointStyle, codeSet As BELVETECCodeSetTable, azimuth As Double, distance As Double, code As String, elevation As Double) As BELVETECCogoPoint

        ' Convert azimuth from degrees to radians
        Dim angleRadians As Double = azimuth * (Math.PI / 180.0)

        ' Calculate the change in easting (dx) and northing (dy)
        Dim deltaEasting As Double = Math.Sin(angleRadians) * distance
        ' Azimuth runs clockwise from north, so sine gives the easting change and cosine the
        ' northing change. Example: azimuth 90 with distance 10 moves 10 east and about 0 north.
        Dim deltaNorthing As Double = Math.Cos(angleRadians) * distance

        ' Calculate the new easting and northing coordinates
        Dim newEasting As Double = refEasting + deltaEasting
        Dim newNorthing As Double = refNorthing + deltaNorthing
        Dim newPoint As New BELVETECCogoPoint()
        newPoint.pointDetails = New ardLibraries.BELVETECGeom.point(newEasting, newNorthing, elevation)
        ' The code is stored both on the point and on its geometry.
        newPoint.codeString = code
        newPoint.pointDetails.code = code

        ' Without a style, createStaticCOGOPoint is skipped, but drawing, group updates and the
        ' save still run.
        If defaultStyle IsNot Nothing Then
            BELVETECCogoPointUtilities.createStaticCOGOPoint(newPoint, defaultStyle, codeSet, "", Nothing)
        End If
        BELVETECCogoPointManager.drawCOGOPoints()
        ' Every point group is updated before saving so group contents reflect the new point.
        For Each pointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            pointGroup.update(Nothing, True)
        Next

        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat"
        ' Each call rewrites the whole points file in the data folder.
        BELVETECCogoPointManager.writePoints(filePath, Nothing, False)
        Return newPoint
    End Function

End Class
