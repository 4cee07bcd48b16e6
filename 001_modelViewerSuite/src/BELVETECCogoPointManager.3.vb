' Loads and saves the class's shared list of survey points as a text file with one value per line,
' linked to objects in the drawing that is active when the code runs. Each reader handles one file
' layout: a version line, a point count, then a fixed run of lines for each point. Helpers share
' the same StreamReader to parse the style's property list and the two dynamic positions, and each
' consumes its own lines. Stored drawing handles are parsed as hexadecimal and resolved to
' ObjectIds in the active document's database. The readers fill pointList and report problems in
' errorList, and writePoints emits a v7.00 layout from pointList or from a caller's list.
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

Imports ardLibraries.modStandardRoutines
Imports ardLibraries.BELVETECGeom
Imports modelViewerSuite.BELVETECCogoPointTypes

Partial Public Class BELVETECCogoPointManager

    ''' <summary>
    ''' Reads the layout that has an isCivil3D line after the point number, and fills either the
    ''' caller's list or the shared pointList. Points are gathered in a local list and swapped in
    ''' only after the loop, so an AutoCAD runtime exception that escapes leaves the target list as
    ''' it was. pointsToRead is only touched when usePointsToReadList is True, and in that case it
    ''' must not be Nothing.
    ''' </summary>
    Public Shared Sub readPointsV4(filePath As String, Optional ByRef pointsToRead As List(Of BELVETECCogoPoint) = Nothing, Optional usePointsToReadList As Boolean = False)
        Dim points As New List(Of BELVETECCogoPoint)
        Dim handleString As String
        Try
            ' A missing file does nothing at all: no error is logged and the target list is not
            ' cleared.
            If File.Exists(filePath) Then
                Dim doc As Document = acadApp.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database
                Dim reader As StreamReader
                reader = New StreamReader(filePath)
                Dim versionString As String
                ' The version text is read only to move past it and is never checked, so the
                ' caller must already know the file matches this layout.
                versionString = reader.ReadLine 'read the version
                Dim totalPointNumber As Integer
                ' The count drives the loop. A count of 0 runs no records and ends with an empty
                ' target list. A non-numeric line makes CType throw, which is not an AutoCAD
                ' exception and so leaves the method.
                totalPointNumber = CType(reader.ReadLine, Integer) 'read the total number of points

                For i = 0 To totalPointNumber - 1
                    Dim pointCreated As Boolean
                    ' Stays True unless the point has neither a drawing handle nor the Civil 3D
                    ' flag; only in that case is the record read but not kept.
                    pointCreated = True

                    Dim cogoPoint As New BELVETECCogoPoint
                    ' Per-record guard: any failure in the record logs the point number with the
                    ' message and skips adding this point, and the loop then reads on from
                    ' wherever the reader stopped.
                    Try
                        cogoPoint.pointNumber = reader.ReadLine
                        cogoPoint.isCivil3D = Convert.ToBoolean(reader.ReadLine)
                        cogoPoint.scale = reader.ReadLine
                        cogoPoint.rotation = reader.ReadLine
                        cogoPoint.currentRotation = reader.ReadLine
                        cogoPoint.codeString = reader.ReadLine
                        cogoPoint.stringNumber = reader.ReadLine
                        cogoPoint.overrideLayer = Convert.ToBoolean(reader.ReadLine)
                        cogoPoint.overrideLayerName = reader.ReadLine
                        cogoPoint.firstCode = reader.ReadLine
                        ' The parameter is looked up from the code read on the line before, so
                        ' these two steps must stay in this order; the same holds for the second
                        ' code below.
                        cogoPoint.pointParameter1 = pointParameters.returnPointParameterFromCode(cogoPoint.firstCode)
                        cogoPoint.secondCode = reader.ReadLine
                        cogoPoint.pointParameter2 = pointParameters.returnPointParameterFromCode(cogoPoint.secondCode)
                        cogoPoint.secondCodeStringNumber = reader.ReadLine
                        cogoPoint.GUID = reader.ReadLine

                        ' The style line is a key for the style manager. An unknown key falls back
                        ' to the default style, and the result is cloned so that later edits to
                        ' this point's style do not change the shared style.
                        Dim styleGUID As String = reader.ReadLine
                        Dim propertyList As New List(Of pointProperty)
                        Dim propertyListName As String
                        Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(styleGUID)
                        If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                        If style IsNot Nothing Then cogoPoint.style = style.clone()
                        ' The property list is read even when no style exists, because its lines
                        ' sit in the middle of the record and skipping them would shift every
                        ' field after it.
                        BELVETECCogoPointUtilities.loadPointPropertyList(reader, propertyList, propertyListName)
                        ' The clone's properties are replaced by copies of the ones stored for
                        ' this point, so each point owns its own property objects and its own list
                        ' name.
                        If style IsNot Nothing Then
                            cogoPoint.style.propertyList.Clear()
                            For Each oldProperty In propertyList
                                Dim newProperty As New pointProperty
                                newProperty = oldProperty.clone
                                cogoPoint.style.propertyList.Add(newProperty)
                            Next
                            cogoPoint.style.propertyListName = propertyListName
                        End If

                        cogoPoint.lineNumber = reader.ReadLine
                        Try
                            handleString = reader.ReadLine
                            ' A handle of "0" or an empty line means no block reference was saved.
                            ' Civil 3D points are still kept, and any other point is read to the
                            ' end but not added.
                            If handleString = "0" Or handleString = "" Then 'identify if the point does not have a CAD reference
                                If Not cogoPoint.isCivil3D Then
                                    pointCreated = False
                                End If
                            Else
                                ' Handles are stored as hexadecimal text: for example "1A3" gives
                                ' 1*256 + 10*16 + 3 = 419, which becomes the Handle value looked
                                ' up below.
                                Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                                Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                                Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                                ' TryGetObjectId writes the id straight into objectIDBlock. When
                                ' the handle is not in the active database, a non-Civil 3D point
                                ' is flagged and logged but, unlike the empty-handle case, it is
                                ' still added to the list.
                                If Not db.TryGetObjectId(handleValue, cogoPoint.objectIDBlock) Then
                                    'Point reference object is missing - cannot create point
                                    If Not cogoPoint.isCivil3D Then
                                        cogoPoint.pointFound = False
                                        errorList.Add("Error loading COGO Point: " & cogoPoint.pointNumber & vbCrLf &
                                                      "Block reference handle not found.")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Reached when, for example, the handle text is not valid hexadecimal.
                            ' The message and the raw handle text are logged only for non-Civil 3D
                            ' points, and pointCreated stays True, so the point is still added.
                            If Not cogoPoint.isCivil3D Then
                                cogoPoint.pointFound = False
                                errorList.Add("Error loading COGO Point: " & cogoPoint.pointNumber & vbCrLf &
                                               ex.Message & vbCrLf &
                                               handleString)
                            End If
                        End Try

                        Try
                            ' This line is read before any check, so it is consumed even when the
                            ' point has no style or its style draws no point entity.
                            handleString = reader.ReadLine
                            If cogoPoint.style IsNot Nothing Then
                                ' Only styles that create a drawing point need this id. Any
                                ' exception from parsing or lookup is ignored, and objectIDPoint
                                ' keeps whatever value it had.
                                If cogoPoint.style.createCADPoint Then
                                    Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                                    Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                                    Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                                    cogoPoint.objectIDPoint = db.GetObjectId(False, handleValue, 0)
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                        Dim xValue As Double
                        ' The coordinate lines are converted implicitly from text to Double. Text
                        ' that does not convert throws, and the outer per-record catch then drops
                        ' the whole point.
                        xValue = reader.ReadLine
                        Dim yValue As Double
                        yValue = reader.ReadLine
                        Dim elevationValue As Double
                        elevationValue = reader.ReadLine
                        Dim code As String
                        code = reader.ReadLine
                        ' The raw code line is kept with the coordinates in the geometry point,
                        ' separate from the firstCode and secondCode fields read earlier.
                        cogoPoint.pointDetails = New BELVETECGeom.point(xValue, yValue, elevationValue, code)
                        cogoPoint.useDynamicPosition = Convert.ToBoolean(reader.ReadLine)
                        ' Each dynamic position reads its own lines from the same reader, so its
                        ' flag line must come right before it in the file.
                        cogoPoint.dynamicPosition.read(reader)
                        cogoPoint.useDynamicPositionSecondElevation = Convert.ToBoolean(reader.ReadLine)
                        cogoPoint.dynamicPositionSecondElevation.read(reader)

                        ' The last line of the record is a file-format GUID, which is resolved to
                        ' a format object; handleString is only reused here as a scratch variable.
                        handleString = reader.ReadLine
                        cogoPoint.codeFormat = BELVETECPointFileFormatManager.returnFileFormatGUID(handleString)
                        If pointCreated Then
                            points.Add(cogoPoint)
                        End If
                    Catch ex As Exception
                        ' Setting pointFound here does not affect any list, because a point that
                        ' reaches this catch is never added.
                        cogoPoint.pointFound = False '2015.09.24
                        errorList.Add("Error loading COGO Point: " & cogoPoint.pointNumber & vbCrLf & ex.Message)
                    End Try
                Next

                reader.Close()

                ' The swap happens only after the whole file is read. With usePointsToReadList,
                ' the caller's list object is cleared and refilled in place; otherwise the shared
                ' pointList is cleared and refilled.
                If usePointsToReadList Then
                    pointsToRead.Clear()
                    pointsToRead.AddRange(points)
                Else
                    pointList.Clear()
                    pointList.AddRange(points)
                End If
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            errorList.Add("Error loading COGO Point Database: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the layout that has no isCivil3D line, and always targets the shared pointList. A
    ''' point is kept only if its block handle resolves and nothing later in its record fails.
    ''' </summary>
    Public Shared Sub readPointsV3(filePath As String)
        Dim handleString As String
        Try
            If File.Exists(filePath) Then
                Dim doc As Document = acadApp.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database
                ' Cleared before the file is opened, so the points already in memory are lost even
                ' if reading stops part way; the list then holds only the points read so far.
                pointList.Clear()
                Dim reader As StreamReader
                reader = New StreamReader(filePath)
                Dim versionString As String
                versionString = reader.ReadLine 'read the version
                Dim totalPointNumber As Integer
                totalPointNumber = CType(reader.ReadLine, Integer) 'read the total number of points

                For i = 0 To totalPointNumber - 1
                    Dim cogoPoint As New BELVETECCogoPoint
                    Try
                        cogoPoint.pointNumber = reader.ReadLine
                        ' From here the record follows the same order as in readPointsV4, except
                        ' that there is no isCivil3D line after the point number.
                        cogoPoint.scale = reader.ReadLine
                        cogoPoint.rotation = reader.ReadLine
                        cogoPoint.currentRotation = reader.ReadLine
                        cogoPoint.codeString = reader.ReadLine
                        cogoPoint.stringNumber = reader.ReadLine
                        cogoPoint.overrideLayer = Convert.ToBoolean(reader.ReadLine)
                        cogoPoint.overrideLayerName = reader.ReadLine
                        cogoPoint.firstCode = reader.ReadLine
                        cogoPoint.pointParameter1 = pointParameters.returnPointParameterFromCode(cogoPoint.firstCode)
                        cogoPoint.secondCode = reader.ReadLine
                        cogoPoint.pointParameter2 = pointParameters.returnPointParameterFromCode(cogoPoint.secondCode)
                        cogoPoint.secondCodeStringNumber = reader.ReadLine
                        cogoPoint.GUID = reader.ReadLine

                        Dim styleGUID As String
                        styleGUID = reader.ReadLine
                        Dim propertyList As New List(Of pointProperty)
                        Dim propertyListName As String
                        ' Style fallback, cloning and the unconditional reading of the property
                        ' list follow the same rules as in readPointsV4.
                        Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(styleGUID)
                        If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                        If style IsNot Nothing Then cogoPoint.style = style.clone()
                        BELVETECCogoPointUtilities.loadPointPropertyList(reader, propertyList, propertyListName)
                        If style IsNot Nothing Then
                            cogoPoint.style.propertyList.Clear()
                            For Each oldProperty In propertyList
                                Dim newProperty As New pointProperty
                                newProperty = oldProperty.clone
                                cogoPoint.style.propertyList.Add(newProperty)
                            Next
                            cogoPoint.style.propertyListName = propertyListName
                        End If

                        cogoPoint.lineNumber = reader.ReadLine
                        Try
                            handleString = reader.ReadLine
                            ' In this layout an empty or "0" handle, a handle missing from the
                            ' database, or text that cannot be parsed all mark the point not
                            ' found, without any errorList entry.
                            If handleString = "0" Or handleString = "" Then 'identify if the point does not have a CAD reference
                                cogoPoint.pointFound = False
                            Else
                                Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                                Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                                Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                                If Not db.TryGetObjectId(handleValue, cogoPoint.objectIDBlock) Then
                                    'Point reference object is missing - cannot create point
                                    cogoPoint.pointFound = False
                                End If
                            End If
                        Catch ex As Exception
                            cogoPoint.pointFound = False
                        End Try

                        Try
                            handleString = reader.ReadLine
                            If cogoPoint.style IsNot Nothing Then
                                ' Optional point-object id: any failure is swallowed, and the line
                                ' has already been consumed above.
                                If cogoPoint.style.createCADPoint Then
                                    Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                                    Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                                    Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                                    cogoPoint.objectIDPoint = db.GetObjectId(False, handleValue, 0)
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                        Dim xValue As Double
                        xValue = reader.ReadLine
                        Dim yValue As Double
                        yValue = reader.ReadLine
                        Dim elevationValue As Double
                        elevationValue = reader.ReadLine
                        Dim code As String
                        code = reader.ReadLine
                        cogoPoint.pointDetails = New BELVETECGeom.point(xValue, yValue, elevationValue, code)
                        cogoPoint.useDynamicPosition = Convert.ToBoolean(reader.ReadLine)
                        cogoPoint.dynamicPosition.read(reader)
                        cogoPoint.useDynamicPositionSecondElevation = Convert.ToBoolean(reader.ReadLine)
                        cogoPoint.dynamicPositionSecondElevation.read(reader)

                        handleString = reader.ReadLine
                        cogoPoint.codeFormat = BELVETECPointFileFormatManager.returnFileFormatGUID(handleString)
                        ' This is the only check before a point is added: pointFound must still be
                        ' True after the handle steps above.
                        If cogoPoint.pointFound Then
                            pointList.Add(cogoPoint)
                        End If
                    Catch ex As Exception
                        ' A record that fails is dropped without any errorList entry.
                        cogoPoint.pointFound = False '2015.09.24
                    End Try
                Next

                reader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions become an errorList entry; any other exception type
            ' leaves the method.
            errorList.Add("Error loading COGO Point Database: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the older layout that has neither the isCivil3D line nor a firstCode line. There is no
    ''' per-record guard: every point that is read is added, whether or not its block handle
    ''' resolved, and an exception that is not an AutoCAD runtime exception stops the whole read.
    ''' </summary>
    Public Shared Sub readPointsV2(filePath As String)
        Dim handleString As String
        Try
            If File.Exists(filePath) Then
                Dim doc As Document = acadApp.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database
                ' Existing points are discarded before the file is opened.
                pointList.Clear()
                Dim reader As StreamReader
                reader = New StreamReader(filePath)
                Dim versionString As String
                versionString = reader.ReadLine 'read the version
                Dim totalPointNumber As Integer
                totalPointNumber = CType(reader.ReadLine, Integer) 'read the total number of points

                For i = 0 To totalPointNumber - 1
                    Dim cogoPoint As New BELVETECCogoPoint
                    cogoPoint.pointNumber = reader.ReadLine
                    cogoPoint.scale = reader.ReadLine
                    cogoPoint.rotation = reader.ReadLine
                    cogoPoint.currentRotation = reader.ReadLine
                    cogoPoint.codeString = reader.ReadLine
                    cogoPoint.stringNumber = reader.ReadLine
                    cogoPoint.overrideLayer = Convert.ToBoolean(reader.ReadLine)
                    cogoPoint.overrideLayerName = reader.ReadLine
                    ' The second code comes straight after the layer name, and neither point
                    ' parameter is derived from the codes in this layout.
                    cogoPoint.secondCode = reader.ReadLine
                    cogoPoint.secondCodeStringNumber = reader.ReadLine
                    cogoPoint.GUID = reader.ReadLine

                    Dim styleGUID As String
                    styleGUID = reader.ReadLine
                    Dim propertyList As New List(Of pointProperty)
                    Dim propertyListName As String
                    Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(styleGUID)
                    If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                    If style IsNot Nothing Then cogoPoint.style = style.clone()
                    ' The property lines are consumed whether or not a style was found, so the
                    ' fields after them stay in place.
                    BELVETECCogoPointUtilities.loadPointPropertyList(reader, propertyList, propertyListName)
                    If style IsNot Nothing Then
                        cogoPoint.style.propertyList.Clear()
                        For Each oldProperty In propertyList
                            Dim newProperty As New pointProperty
                            newProperty = oldProperty.clone
                            cogoPoint.style.propertyList.Add(newProperty)
                        Next
                        cogoPoint.style.propertyListName = propertyListName
                    End If

                    cogoPoint.lineNumber = reader.ReadLine
                    ' There is no empty-handle check here. An empty line makes Convert.ToInt64
                    ' raise a .NET exception, which this catch does not handle. Only an AutoCAD
                    ' runtime exception marks the point not found and logs it.
                    Try
                        handleString = reader.ReadLine
                        Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                        Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                        cogoPoint.objectIDBlock = db.GetObjectId(False, handleValue, 0)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        cogoPoint.pointFound = False
                        errorList.Add("Error loading COGO Point: " & cogoPoint.pointNumber & ex.Message)
                    End Try

                    Try
                        ' Read before the style checks, so the line is always consumed. Only
                        ' AutoCAD runtime exceptions from the lookup are ignored.
                        handleString = reader.ReadLine
                        If cogoPoint.style IsNot Nothing Then
                            If cogoPoint.style.createCADPoint Then
                                Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                                Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                                Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                                cogoPoint.objectIDPoint = db.GetObjectId(False, handleValue, 0)
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                    Dim xValue As Double
                    xValue = reader.ReadLine
                    Dim yValue As Double
                    yValue = reader.ReadLine
                    Dim elevationValue As Double
                    elevationValue = reader.ReadLine
                    Dim code As String
                    code = reader.ReadLine
                    cogoPoint.pointDetails = New BELVETECGeom.point(xValue, yValue, elevationValue, code)
                    cogoPoint.useDynamicPosition = Convert.ToBoolean(reader.ReadLine)
                    cogoPoint.dynamicPosition.read(reader)
                    cogoPoint.useDynamicPositionSecondElevation = Convert.ToBoolean(reader.ReadLine)
                    cogoPoint.dynamicPositionSecondElevation.read(reader)

                    ' Records in this layout end with the file-format GUID line.
                    handleString = reader.ReadLine
                    cogoPoint.codeFormat = BELVETECPointFileFormatManager.returnFileFormatGUID(handleString)
                    ' Added with no check, so the list can hold points whose pointFound is False.
                    pointList.Add(cogoPoint)
                Next

                reader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            errorList.Add("Error loading COGO Point Database: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as readPointsV2, except that each record ends after the second dynamic position with no
    ''' file-format line, so codeFormat is never set here.
    ''' </summary>
    Public Shared Sub readPointsV1(filePath As String)
        Dim handleString As String
        Try
            If File.Exists(filePath) Then
                Dim doc As Document = acadApp.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database
                pointList.Clear()
                Dim reader As StreamReader
                reader = New StreamReader(filePath)
                Dim versionString As String
                versionString = reader.ReadLine 'read the version
                Dim totalPointNumber As Integer
                totalPointNumber = CType(reader.ReadLine, Integer) 'read the total number of points

                For i = 0 To totalPointNumber - 1
                    Dim cogoPoint As New BELVETECCogoPoint
                    cogoPoint.pointNumber = reader.ReadLine
                    cogoPoint.scale = reader.ReadLine
                    cogoPoint.rotation = reader.ReadLine
                    cogoPoint.currentRotation = reader.ReadLine
                    cogoPoint.codeString = reader.ReadLine
                    cogoPoint.stringNumber = reader.ReadLine
                    cogoPoint.overrideLayer = Convert.ToBoolean(reader.ReadLine)
                    cogoPoint.overrideLayerName = reader.ReadLine
                    cogoPoint.secondCode = reader.ReadLine
                    cogoPoint.secondCodeStringNumber = reader.ReadLine
                    cogoPoint.GUID = reader.ReadLine

                    Dim styleGUID As String
                    styleGUID = reader.ReadLine
                    Dim propertyList As New List(Of pointProperty)
                    Dim propertyListName As String
                    Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(styleGUID)
                    If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                    If style IsNot Nothing Then cogoPoint.style = style.clone()
                    BELVETECCogoPointUtilities.loadPointPropertyList(reader, propertyList, propertyListName)
                    If style IsNot Nothing Then
                        cogoPoint.style.propertyList.Clear()
                        For Each oldProperty In propertyList
                            Dim newProperty As New pointProperty
                            newProperty = oldProperty.clone
                            cogoPoint.style.propertyList.Add(newProperty)
                        Next
                        cogoPoint.style.propertyListName = propertyListName
                    End If

                    cogoPoint.lineNumber = reader.ReadLine
                    ' Same handle rules as readPointsV2: the block handle must parse and resolve,
                    ' and only AutoCAD runtime exceptions are caught and logged.
                    Try
                        handleString = reader.ReadLine
                        Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                        Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                        Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                        cogoPoint.objectIDBlock = db.GetObjectId(False, handleValue, 0)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        cogoPoint.pointFound = False
                        errorList.Add("Error loading COGO Point: " & cogoPoint.pointNumber & ex.Message)
                    End Try


                    Try
                        handleString = reader.ReadLine
                        If cogoPoint.style IsNot Nothing Then
                            If cogoPoint.style.createCADPoint Then
                                Dim i64 As Int64 = Convert.ToInt64(handleString, 16)
                                Dim handleValue As New Autodesk.AutoCAD.DatabaseServices.Handle(i64)
                                Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor
                                cogoPoint.objectIDPoint = db.GetObjectId(False, handleValue, 0)
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception

                    End Try
                    Dim xValue As Double
                    xValue = reader.ReadLine
                    Dim yValue As Double
                    yValue = reader.ReadLine
                    Dim elevationValue As Double
                    elevationValue = reader.ReadLine
                    Dim code As String
                    code = reader.ReadLine
                    cogoPoint.pointDetails = New BELVETECGeom.point(xValue, yValue, elevationValue, code)
                    cogoPoint.useDynamicPosition = Convert.ToBoolean(reader.ReadLine)
                    cogoPoint.dynamicPosition.read(reader)
                    cogoPoint.useDynamicPositionSecondElevation = Convert.ToBoolean(reader.ReadLine)
                    cogoPoint.dynamicPositionSecondElevation.read(reader)

                    ' Every point read is added, including those marked not found.
                    pointList.Add(cogoPoint)
                Next

                reader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            errorList.Add("Error loading COGO Point Database: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the v7.00 layout, one value per line. It writes from pointsToSave when
    ''' writePointsToSaveList is True and pointsToSave is given; otherwise it writes from the shared
    ''' pointList. References are first copied into a local list, so later changes to either source
    ''' list do not affect the loop, but the point objects themselves are shared.
    ''' </summary>
    Public Shared Sub writePoints(filePath As String, Optional ByRef pointsToSave As List(Of BELVETECCogoPoint) = Nothing, Optional writePointsToSaveList As Boolean = False)
        Dim pointsToProcess As New List(Of BELVETECCogoPoint)
        If writePointsToSaveList AndAlso pointsToSave IsNot Nothing Then
            pointsToProcess.AddRange(pointsToSave)
        Else
            pointsToProcess.AddRange(pointList)
        End If

        Try
            ' The Using block flushes and closes the file even when a write fails, and an existing
            ' file at the path is overwritten.
            Using writer As StreamWriter = New StreamWriter(filePath)
                ' The header is a version tag and then the count, matching the two lines every
                ' reader above reads before its loop.
                writer.WriteLine("v7.00")
                writer.WriteLine(pointsToProcess.Count)
                For Each cogoPoint As BELVETECCogoPoint In pointsToProcess
                    ' Record order: number, name, Civil 3D flag, scale and both rotations, code
                    ' string and string number, layer override and layer name, then the first to
                    ' fourth codes with their string numbers, and the GUID. A reader of this
                    ' layout must take the lines in the same order.
                    writer.WriteLine(cogoPoint.pointNumber)
                    writer.WriteLine(cogoPoint.name)
                    writer.WriteLine(cogoPoint.isCivil3D)
                    writer.WriteLine(cogoPoint.scale)
                    writer.WriteLine(cogoPoint.rotation)
                    writer.WriteLine(cogoPoint.currentRotation)
                    writer.WriteLine(cogoPoint.codeString)
                    writer.WriteLine(cogoPoint.stringNumber)
                    writer.WriteLine(cogoPoint.overrideLayer)
                    writer.WriteLine(cogoPoint.overrideLayerName)
                    writer.WriteLine(cogoPoint.firstCode)
                    writer.WriteLine(cogoPoint.secondCode)
                    writer.WriteLine(cogoPoint.secondCodeStringNumber) '2015.02.05
                    writer.WriteLine(cogoPoint.thirdCode)
                    writer.WriteLine(cogoPoint.thirdCodeStringNumber)
                    writer.WriteLine(cogoPoint.fourthCode)
                    writer.WriteLine(cogoPoint.fourthCodeStringNumber)
                    writer.WriteLine(cogoPoint.GUID)
                    ' The style is written by its name, and an empty line is written when the
                    ' point has no style.
                    writer.WriteLine(If(cogoPoint.style Is Nothing, "", cogoPoint.style.styleName))
                    ' The property list and its name are written between the style line and the
                    ' line number.
                    BELVETECCogoPointUtilities.savePointPropertyList(writer, cogoPoint.style.propertyList, cogoPoint.style.propertyListName)
                    writer.WriteLine(cogoPoint.lineNumber)

                    Dim handleString As String = ""
                    Dim handleStringPoint As String = ""

                    ' Any exception while getting either handle is swallowed, leaving an empty
                    ' line. readPointsV3 and readPointsV4 treat an empty line as a point with no
                    ' block reference.
                    Try
                        handleString = cogoPoint.objectIDBlock.Handle.ToString
                    Catch

                    End Try
                    Try
                        handleStringPoint = cogoPoint.objectIDPoint.Handle.ToString

                    Catch

                    End Try

                    ' The handle text is written here, and the readers above parse these lines
                    ' back as base-16 numbers.
                    writer.WriteLine(handleString)
                    writer.WriteLine(handleStringPoint)
                    ' Coordinates use default number formatting, and the readers convert them back
                    ' to Double implicitly.
                    writer.WriteLine(cogoPoint.pointDetails.X)
                    writer.WriteLine(cogoPoint.pointDetails.Y)
                    writer.WriteLine(cogoPoint.pointDetails.Z)
                    writer.WriteLine(cogoPoint.pointDetails.code)
                    writer.WriteLine(cogoPoint.useDynamicPosition)
                    ' Each dynamic position writes its own lines after its flag line, in the same
                    ' order the readers call read on the matching objects.
                    cogoPoint.dynamicPosition.write(writer)
                    writer.WriteLine(cogoPoint.useDynamicPositionSecondElevation)
                    cogoPoint.dynamicPositionSecondElevation.write(writer)

                    ' A missing code format still takes a line, so every record keeps the same
                    ' number of lines before the multi-symbol block.
                    If cogoPoint.codeFormat Is Nothing Then
                        writer.WriteLine("")
                    Else
                        writer.WriteLine(cogoPoint.codeFormat.GUID)
                    End If

                    ' The multi-symbol data ends the record: the symbol name (empty when Nothing),
                    ' a count line, then one line per handle, with any Nothing handle written as
                    ' an empty line.
                    writer.WriteLine(If(cogoPoint.multiSymbolName, ""))
                    Dim [handles] As List(Of String) = cogoPoint.multiSymbolHandles
                    writer.WriteLine([handles].Count)
                    For Each handle In [handles]
                        writer.WriteLine(If(handle, ""))
                    Next
                Next
            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are passed to debugPrintException; other errors,
            ' such as file access failures, reach the caller.
            debugPrintException(ex)
        End Try

    End Sub

End Class
