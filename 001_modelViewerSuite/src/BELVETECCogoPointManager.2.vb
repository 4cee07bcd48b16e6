' Loads COGO point records from a line-oriented text file, either into the shared pointList or
' into a list the caller supplies, with one reader per file layout version. Each reader discards
' the first line, reads a record count, then reads a fixed sequence of lines per point. Along the
' way it resolves the style and property list, turns hex handles into object ids in the active
' drawing's database, and parses coordinates and dynamic positions. Problems are added to the
' shared errorList instead of being thrown, and a point whose record fails is left out. The target
' list is cleared and refilled only after the loop has finished.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.IO
Imports ardLibraries

Partial Public Class BELVETECCogoPointManager


    ''' <summary>
    ''' Reads the version 7 layout. When usePointsToReadList is True the result goes into
    ''' pointsToRead; because that parameter is ByRef, a Nothing argument is replaced by a new list
    ''' the caller can see. Otherwise the result replaces the contents of pointList.
    ''' </summary>
    Public Shared Sub readPointsV7(filePath As String, Optional ByRef pointsToRead As List(Of BELVETECCogoPoint) = Nothing, Optional usePointsToReadList As Boolean = False)

        ' Points are gathered here first, so an AutoCAD runtime exception during reading leaves
        ' the target list as it was.
        Dim newPointList As New List(Of BELVETECCogoPoint)
        ' Scratch text reused for several different lines of each record: the style name, the
        ' block handle, the CAD point handle and the code format identifier.
        Dim cogoString As String


        Try
            ' When the file does not exist, the method does nothing: no list is touched and no
            ' error is recorded.
            If System.IO.File.Exists(filePath) Then

                ' Handles read from the file are looked up in this database, so the file has to
                ' belong to the drawing that is active when the method is called.
                Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database

                Using sr As StreamReader = New StreamReader(filePath)
                    ' The version line is read only to move past it. This method assumes the
                    ' version 7 layout and does not check the value.
                    Dim versionLine As String = sr.ReadLine

                    ' The second line holds the number of records. If it is 0 the loop never runs
                    ' and the target list ends up empty. CInt throws on text that is not numeric,
                    ' and that exception is not an AutoCAD runtime exception, so the outer Catch
                    ' does not handle it.
                    Dim pointCount As Integer = CInt(sr.ReadLine)

                    ' Each pass consumes one record, in exactly the line order the file was
                    ' written with. Any field added or removed shifts every later read.
                    For i = 0 To pointCount - 1
                        ' Cleared only when a point that is not a Civil 3D point has no block
                        ' handle. Such a point is read to the end, so the stream stays in step,
                        ' but it is not kept.
                        Dim loadPoint As Boolean = True

                        Dim point As New BELVETECCogoPoint

                        ' A failure anywhere in the record is handled by the outer Catch for this
                        ' point. The error is logged, the point is not added, and the loop
                        ' continues with the next iteration.
                        Try

                            point.pointNumber = CLng(sr.ReadLine())
                            point.name = sr.ReadLine()
                            ' Convert.ToBoolean accepts "True" or "False" in any letter case. Any
                            ' other text throws, which lands in the per-point Catch.
                            point.isCivil3D = Convert.ToBoolean(sr.ReadLine())
                            point.scale = sr.ReadLine()
                            point.rotation = sr.ReadLine()
                            point.currentRotation = sr.ReadLine()
                            point.codeString = sr.ReadLine()
                            point.stringNumber = sr.ReadLine()
                            point.overrideLayer = Convert.ToBoolean(sr.ReadLine())
                            point.overrideLayerName = sr.ReadLine
                            point.firstCode = sr.ReadLine()
                            ' Each code line is followed straight away by a lookup of its point
                            ' parameter. The second, third and fourth codes each also carry their
                            ' own string number line.
                            point.pointParameter1 = pointParameters.returnPointParameterFromCode(point.firstCode)
                            point.secondCode = sr.ReadLine()
                            point.pointParameter2 = pointParameters.returnPointParameterFromCode(point.secondCode)
                            point.secondCodeStringNumber = sr.ReadLine()
                            point.thirdCode = sr.ReadLine()
                            point.pointParameter3 = pointParameters.returnPointParameterFromCode(point.thirdCode)
                            point.thirdCodeStringNumber = sr.ReadLine()
                            point.fourthCode = sr.ReadLine()
                            point.pointParameter4 = pointParameters.returnPointParameterFromCode(point.fourthCode)
                            point.fourthCodeStringNumber = sr.ReadLine()
                            point.GUID = sr.ReadLine()
                            ' This line is the style name. Because of the fallback below, a name
                            ' that is unknown still yields the default style when one exists.
                            cogoString = sr.ReadLine()

                            Dim newPointPropertyList As New List(Of BELVETECCogoPointTypes.pointProperty)
                            Dim propertyListName As String = ""
                            Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cogoString)
                            If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                            ' If neither lookup finds a style, point.style stays as the new point
                            ' set it and the property-list block below is not applied.
                            If style IsNot Nothing Then point.style = style.clone
                            ' The property list is read from the stream whether or not a style was
                            ' found, so the line position stays correct for the rest of the
                            ' record.
                            BELVETECCogoPointUtilities.loadPointPropertyList(sr, newPointPropertyList, propertyListName)

                            If style IsNot Nothing Then
                                ' The saved properties replace the style's list completely, and
                                ' each entry is cloned before it is added. The style's
                                ' propertyListName is then set from the file.
                                point.style.propertyList.Clear()

                                For Each pointProperty In newPointPropertyList
                                    Dim newPointProperty As BELVETECCogoPointTypes.pointProperty = pointProperty.clone
                                    point.style.propertyList.Add(newPointProperty)
                                Next

                                point.style.propertyListName = propertyListName
                            End If

                            point.lineNumber = sr.ReadLine()

                            Try
                                ' A block handle of "0" or an empty line means there is no block.
                                ' A point that is not Civil 3D is then dropped, while a Civil 3D
                                ' point is still kept.
                                cogoString = sr.ReadLine()
                                If cogoString = "0" Or cogoString = "" Then
                                    If point.isCivil3D = False Then
                                        loadPoint = False
                                    End If
                                Else
                                    ' Handles are stored as hexadecimal text. For example, "2A3"
                                    ' becomes 2*256 + 10*16 + 3 = 675.
                                    Dim num As Int64 = Convert.ToInt64(cogoString, 16)
                                    Dim handle As Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(num)
                                    ' TryGetObjectId fills objectIDBlock when the handle exists.
                                    ' If it is missing, a point that is not Civil 3D is still
                                    ' kept, but it is marked as not found and logged.
                                    If Not db.TryGetObjectId(handle, point.objectIDBlock) Then
                                        If point.isCivil3D = False Then
                                            point.pointFound = False
                                            errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                          "Block reference handle not found.")
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' Text that is not valid hex is treated like a missing handle. The
                                ' raw line is added to the message so the bad value can be seen.
                                If point.isCivil3D = False Then
                                    point.pointFound = False
                                    errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                  ex.Message & vbCrLf &
                                                  cogoString)
                                End If
                            End Try

                            Try
                                ' The CAD point handle line is always read, to keep the stream
                                ' aligned. It is only resolved when the style asks for a CAD
                                ' point, and any failure is ignored, so objectIDPoint keeps its
                                ' earlier value.
                                cogoString = sr.ReadLine()
                                If point.style IsNot Nothing AndAlso point.style.createCADPoint Then
                                    Dim num As Int64 = Convert.ToInt64(cogoString, 16)
                                    Dim handle As Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(num)
                                    ' The createIfNotFound argument is False, so no id is made for
                                    ' a handle the database does not know.
                                    point.objectIDPoint = db.GetObjectId(False, handle, 0)
                                End If
                            Catch ex As Exception

                            End Try

                            ' The X, Y and Z coordinates come next, followed by the description
                            ' text.
                            Dim xx As String = sr.ReadLine()
                            Dim yy As String = sr.ReadLine()
                            Dim zz As String = sr.ReadLine()
                            Dim desc As String = sr.ReadLine()

                            ' CDbl parses using the current culture, so the decimal separator in
                            ' the file has to match the one in effect when it is read.
                            point.pointDetails = New BELVETECGeom.point(CDbl(xx), CDbl(yy), CDbl(zz), desc)

                            ' The flag is read first. The dynamic position block after it is read
                            ' whatever the flag says, which keeps the line count fixed.
                            point.useDynamicPosition = Convert.ToBoolean(sr.ReadLine())

                            ' The dynamic position reads its own lines from the same reader, so
                            ' where the stream stands afterwards depends on that method.
                            point.dynamicPosition.read(sr)

                            point.useDynamicPositionSecondElevation = Convert.ToBoolean(sr.ReadLine())

                            point.dynamicPositionSecondElevation.read(sr)

                            cogoString = sr.ReadLine()
                            ' The last fixed line is a code format identifier, which is turned
                            ' into a file format reference.
                            point.codeFormat = BELVETECPointFileFormatManager.returnFileFormatGUID(cogoString)

                            Try
                                ' The multi-symbol name is optional at the end of a record. At end
                                ' of stream it becomes empty, so files that stop here still load.
                                If sr.Peek <> -1 Then
                                    point.multiSymbolName = sr.ReadLine
                                Else
                                    point.multiSymbolName = ""
                                End If
                            Catch
                                point.multiSymbolName = ""
                            End Try

                            Try
                                If sr.Peek <> -1 Then
                                    ' A count of handle lines follows, then up to that many lines,
                                    ' stopping early at end of stream. Blank lines are consumed
                                    ' but not stored. For example, a count of 3 followed by "1F",
                                    ' "" and "20" gives the list "1F" and "20".
                                    Dim handleCount As Integer = sr.ReadLine
                                    If point.multiSymbolHandles Is Nothing Then point.multiSymbolHandles = New List(Of String)
                                    point.multiSymbolHandles.Clear()

                                    For x = 0 To handleCount - 1
                                        If sr.Peek = -1 Then Exit For

                                        Dim handle As String = sr.ReadLine
                                        If Not String.IsNullOrWhiteSpace(handle) Then

                                            point.multiSymbolHandles.Add(handle)

                                        End If

                                    Next
                                Else
                                    ' The handle list is reset on every path, including end of
                                    ' stream and parse errors, so handles from the point's
                                    ' previous state never remain.
                                    If point.multiSymbolHandles Is Nothing Then point.multiSymbolHandles = New List(Of String)
                                    point.multiSymbolHandles.Clear()
                                End If
                            Catch ex As Exception
                                If point.multiSymbolHandles Is Nothing Then point.multiSymbolHandles = New List(Of String)
                                point.multiSymbolHandles.Clear()
                            End Try

                            If loadPoint Then
                                newPointList.Add(point)
                            End If

                        Catch ex As Exception
                            ' The error message uses pointNumber. If the very first line failed to
                            ' parse, it shows 0, the default value for a Long.
                            point.pointFound = False
                            errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                          ex.Message)
                        End Try

                    Next

                End Using


                ' The caller's list is cleared and refilled only after every record has been read.
                If usePointsToReadList Then
                    If pointsToRead Is Nothing Then pointsToRead = New List(Of BELVETECCogoPoint)
                    pointsToRead.Clear()
                    pointsToRead.AddRange(newPointList)
                Else
                    pointList.Clear()
                    pointList.AddRange(newPointList)
                End If

            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are caught here, and they are logged with their
            ' stack trace. Other exceptions that escape the per-point handler reach the caller.
            errorList.Add("Error loading COGO Point Database: " & ex.Message & vbCrLf &
                          ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the version 6 layout. It is the same record as version 7 without the trailing
    ''' multi-symbol name and handle lines. The reader is closed explicitly after the loop rather
    ''' than through a Using block.
    ''' </summary>
    Public Shared Sub readPointsV6(filePath As String, Optional ByRef pointsToRead As List(Of BELVETECCogoPoint) = Nothing, Optional usePointsToReadList As Boolean = False)

        Dim newPointList As New List(Of BELVETECCogoPoint)
        Dim cogoString As String


        Try
            If System.IO.File.Exists(filePath) Then

                Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database

                ' Opened without Using. The Close call below is reached only when the loop ends
                ' normally.
                Dim sr As StreamReader = New StreamReader(filePath)

                Dim versionLine As String = sr.ReadLine

                Dim pointCount As Integer = CInt(sr.ReadLine)

                For i = 0 To pointCount - 1
                    Dim loadPoint As Boolean = True

                    Dim point As New BELVETECCogoPoint

                    Try

                        point.pointNumber = CLng(sr.ReadLine())
                        point.name = sr.ReadLine()
                        ' The same field order as version 7: number, name, Civil 3D flag, then
                        ' scale, rotations, codes and GUID.
                        point.isCivil3D = Convert.ToBoolean(sr.ReadLine())
                        point.scale = sr.ReadLine()
                        point.rotation = sr.ReadLine()
                        point.currentRotation = sr.ReadLine()
                        point.codeString = sr.ReadLine()
                        point.stringNumber = sr.ReadLine()
                        point.overrideLayer = Convert.ToBoolean(sr.ReadLine())
                        point.overrideLayerName = sr.ReadLine
                        point.firstCode = sr.ReadLine()
                        point.pointParameter1 = pointParameters.returnPointParameterFromCode(point.firstCode)
                        point.secondCode = sr.ReadLine()
                        point.pointParameter2 = pointParameters.returnPointParameterFromCode(point.secondCode)
                        point.secondCodeStringNumber = sr.ReadLine()
                        point.thirdCode = sr.ReadLine()
                        point.pointParameter3 = pointParameters.returnPointParameterFromCode(point.thirdCode)
                        point.thirdCodeStringNumber = sr.ReadLine()
                        point.fourthCode = sr.ReadLine()
                        point.pointParameter4 = pointParameters.returnPointParameterFromCode(point.fourthCode)
                        point.fourthCodeStringNumber = sr.ReadLine()
                        point.GUID = sr.ReadLine()
                        cogoString = sr.ReadLine()

                        Dim newPointPropertyList As New List(Of BELVETECCogoPointTypes.pointProperty)
                        Dim propertyListName As String
                        Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cogoString)
                        If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                        If style IsNot Nothing Then point.style = style.clone
                        ' The property list is read even when no style was found, which keeps the
                        ' following lines in step.
                        BELVETECCogoPointUtilities.loadPointPropertyList(sr, newPointPropertyList, propertyListName)

                        If style IsNot Nothing Then
                            point.style.propertyList.Clear()

                            For Each pointProperty In newPointPropertyList
                                Dim newPointProperty As New BELVETECCogoPointTypes.pointProperty
                                newPointProperty = pointProperty.clone
                                point.style.propertyList.Add(newPointProperty)
                            Next

                            point.style.propertyListName = propertyListName
                        End If

                        point.lineNumber = sr.ReadLine()

                        Try
                            cogoString = sr.ReadLine()
                            ' An empty handle or "0" drops a point that is not Civil 3D, exactly
                            ' as in version 7.
                            If cogoString = "0" Or cogoString = "" Then
                                If point.isCivil3D = False Then
                                    loadPoint = False
                                End If
                            Else
                                Dim num As Int64 = Convert.ToInt64(cogoString, 16)
                                Dim handle As Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(num)
                                If Not db.TryGetObjectId(handle, point.objectIDBlock) Then
                                    If point.isCivil3D = False Then
                                        point.pointFound = False
                                        errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                      "Block reference handle not found.")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            If point.isCivil3D = False Then
                                point.pointFound = False
                                errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                              ex.Message & vbCrLf &
                                              cogoString)
                            End If
                        End Try

                        Try
                            cogoString = sr.ReadLine()
                            ' The CAD point handle is resolved only when a style exists and
                            ' requests a CAD point. Errors are ignored.
                            If point.style IsNot Nothing Then
                                If point.style.createCADPoint Then
                                    Dim num As Int64 = Convert.ToInt64(cogoString, 16)
                                    Dim handle As Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(num)
                                    point.objectIDPoint = db.GetObjectId(False, handle, 0)
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                        Dim xx As String = sr.ReadLine()
                        Dim yy As String = sr.ReadLine()
                        Dim zz As String = sr.ReadLine()
                        Dim desc As String = sr.ReadLine()

                        ' Coordinates are parsed with CDbl under the current culture.
                        point.pointDetails = New BELVETECGeom.point(CDbl(xx), CDbl(yy), CDbl(zz), desc)

                        point.useDynamicPosition = Convert.ToBoolean(sr.ReadLine())

                        point.dynamicPosition.read(sr)

                        point.useDynamicPositionSecondElevation = Convert.ToBoolean(sr.ReadLine())

                        point.dynamicPositionSecondElevation.read(sr)

                        cogoString = sr.ReadLine()
                        ' The code format is the last line of a version 6 record. The next record
                        ' starts right after it.
                        point.codeFormat = BELVETECPointFileFormatManager.returnFileFormatGUID(cogoString)

                        If loadPoint Then
                            newPointList.Add(point)
                        End If

                    Catch ex As Exception
                        point.pointFound = False
                        errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                      ex.Message)
                    End Try

                Next

                ' Closing here releases the file before the target list is replaced.
                sr.Close()


                If usePointsToReadList Then
                    ' Unlike version 7, pointsToRead is used as it was passed, so callers that set
                    ' usePointsToReadList have to supply an existing list.
                    pointsToRead.Clear()
                    pointsToRead.AddRange(newPointList)
                Else
                    pointList.Clear()
                    pointList.AddRange(newPointList)
                End If


            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Reports AutoCAD runtime failures for the whole file. Points read before the failure
            ' are not applied to either list.
            errorList.Add("Error loading COGO Point Database: " & ex.Message & vbCrLf &
                          ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the version 5 layout. It matches version 6 except that the record has no name line
    ''' after the point number, so the name keeps whatever default a new point has.
    ''' </summary>
    Public Shared Sub readPointsV5(filePath As String, Optional ByRef pointsToRead As List(Of BELVETECCogoPoint) = Nothing, Optional usePointsToReadList As Boolean = False)

        Dim newPointList As New List(Of BELVETECCogoPoint)
        Dim cogoString As String


        Try
            If System.IO.File.Exists(filePath) Then

                Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database

                ' Opened without Using, and closed only after the loop completes.
                Dim sr As StreamReader = New StreamReader(filePath)

                Dim versionLine As String = sr.ReadLine

                Dim pointCount As Integer = CInt(sr.ReadLine)

                For i = 0 To pointCount - 1
                    Dim loadPoint As Boolean = True

                    Dim point As New BELVETECCogoPoint

                    Try

                        ' In version 5 the Civil 3D flag comes directly after the point number.
                        point.pointNumber = CLng(sr.ReadLine())
                        point.isCivil3D = Convert.ToBoolean(sr.ReadLine())
                        point.scale = sr.ReadLine()
                        point.rotation = sr.ReadLine()
                        point.currentRotation = sr.ReadLine()
                        point.codeString = sr.ReadLine()
                        point.stringNumber = sr.ReadLine()
                        point.overrideLayer = Convert.ToBoolean(sr.ReadLine())
                        point.overrideLayerName = sr.ReadLine
                        point.firstCode = sr.ReadLine()
                        point.pointParameter1 = pointParameters.returnPointParameterFromCode(point.firstCode)
                        point.secondCode = sr.ReadLine()
                        point.pointParameter2 = pointParameters.returnPointParameterFromCode(point.secondCode)
                        point.secondCodeStringNumber = sr.ReadLine()
                        point.thirdCode = sr.ReadLine()
                        point.pointParameter3 = pointParameters.returnPointParameterFromCode(point.thirdCode)
                        point.thirdCodeStringNumber = sr.ReadLine()
                        point.fourthCode = sr.ReadLine()
                        point.pointParameter4 = pointParameters.returnPointParameterFromCode(point.fourthCode)
                        point.fourthCodeStringNumber = sr.ReadLine()
                        point.GUID = sr.ReadLine()
                        ' The style name is read just before the property list, at the same place
                        ' as in the later layouts.
                        cogoString = sr.ReadLine()

                        Dim newPointPropertyList As New List(Of BELVETECCogoPointTypes.pointProperty)
                        Dim propertyListName As String
                        Dim style As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cogoString)
                        If style Is Nothing Then style = BELVETECCogoPointStyleManager.returnDefaultPointStyle()
                        If style IsNot Nothing Then point.style = style.clone
                        ' The property list is consumed even when no style is available.
                        BELVETECCogoPointUtilities.loadPointPropertyList(sr, newPointPropertyList, propertyListName)

                        If style IsNot Nothing Then
                            point.style.propertyList.Clear()

                            For Each pointProperty In newPointPropertyList
                                Dim newPointProperty As New BELVETECCogoPointTypes.pointProperty
                                newPointProperty = pointProperty.clone
                                point.style.propertyList.Add(newPointProperty)
                            Next

                            point.style.propertyListName = propertyListName
                        End If

                        point.lineNumber = sr.ReadLine()

                        Try
                            cogoString = sr.ReadLine()
                            ' A missing block handle excludes a point that is not Civil 3D, while
                            ' a Civil 3D point is still loaded.
                            If cogoString = "0" Or cogoString = "" Then
                                If point.isCivil3D = False Then
                                    loadPoint = False
                                End If
                            Else
                                Dim num As Int64 = Convert.ToInt64(cogoString, 16)
                                Dim handle As Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(num)
                                ' An unknown handle keeps the point but marks it not found, and
                                ' only for points that are not Civil 3D.
                                If Not db.TryGetObjectId(handle, point.objectIDBlock) Then
                                    If point.isCivil3D = False Then
                                        point.pointFound = False
                                        errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                      "Block reference handle not found.")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            If point.isCivil3D = False Then
                                point.pointFound = False
                                errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                              ex.Message & vbCrLf &
                                              cogoString)
                            End If
                        End Try

                        Try
                            ' This line is always consumed, and only resolved when the style
                            ' creates a CAD point. Errors are ignored.
                            cogoString = sr.ReadLine()
                            If point.style IsNot Nothing Then
                                If point.style.createCADPoint Then
                                    Dim num As Int64 = Convert.ToInt64(cogoString, 16)
                                    Dim handle As Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(num)
                                    point.objectIDPoint = db.GetObjectId(False, handle, 0)
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                        Dim xx As String = sr.ReadLine()
                        Dim yy As String = sr.ReadLine()
                        Dim zz As String = sr.ReadLine()
                        Dim desc As String = sr.ReadLine()

                        ' The point geometry is built from the three coordinates and the
                        ' description.
                        point.pointDetails = New BELVETECGeom.point(CDbl(xx), CDbl(yy), CDbl(zz), desc)

                        point.useDynamicPosition = Convert.ToBoolean(sr.ReadLine())

                        point.dynamicPosition.read(sr)

                        point.useDynamicPositionSecondElevation = Convert.ToBoolean(sr.ReadLine())

                        point.dynamicPositionSecondElevation.read(sr)

                        cogoString = sr.ReadLine()
                        ' The code format is the final line of a version 5 record.
                        point.codeFormat = BELVETECPointFileFormatManager.returnFileFormatGUID(cogoString)

                        If loadPoint Then
                            newPointList.Add(point)
                        End If

                    Catch ex As Exception
                        point.pointFound = False
                        ' The failed point is logged and skipped, and the loop goes on to the next
                        ' iteration.
                        errorList.Add("Error loading COGO Point: " & point.pointNumber & vbCrLf &
                                                      ex.Message)
                    End Try


                Next

                sr.Close()

                ' As in version 6, pointsToRead must already exist when usePointsToReadList is
                ' True.
                If usePointsToReadList Then
                    pointsToRead.Clear()
                    pointsToRead.AddRange(newPointList)
                Else
                    pointList.Clear()
                    pointList.AddRange(newPointList)
                End If


            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Logs AutoCAD runtime failures for the whole file, and neither list is changed.
            errorList.Add("Error loading COGO Point Database: " & ex.Message & vbCrLf &
                          ex.StackTrace)
        End Try

    End Sub
    


End Class
