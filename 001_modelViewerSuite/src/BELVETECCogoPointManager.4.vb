' Persists two kinds of shared class state as text files with one value per line: the code set
' tables in codeSetTableList and the point groups in pointGroupList. Each write method emits
' values in a fixed order, and the matching reader consumes lines in exactly that order, so a
' field added on one side must be added at the same position on the other. Code set files start
' with a prefix header whose number decides whether a trailing symbol-name line is read; a file
' without that header is read as the older layout. Point group files start with a version string,
' and readPointGroups uses it to choose the readPointGroupsV* routine for that layout. Those
' routines resolve code sets, string set tables, styles and points by name or GUID through lookups
' held elsewhere in the class.
Imports System.Globalization
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports ardLibraries

Partial Public Class BELVETECCogoPointManager

#Region "Code Sets"
    ''' <summary>
    ''' Writes codeSetTableList as text. The file holds a header made of CODESET_HEADER_PREFIX
    ''' followed by 2, then the table count, then each table's name, GUID and code count, then seven
    ''' lines for each code. readCodeList reads the same order back, and the 2 in the header is what
    ''' tells it to expect the seventh line, the multi-symbol name.
    ''' </summary>
    Public Shared Sub writeCodeList(filePath As String)
        Try
            Using writer As New IO.StreamWriter(filePath)
                writer.WriteLine($"{CODESET_HEADER_PREFIX}{2}")
                ' The count comes first so the reader knows how many table blocks follow.
                writer.WriteLine(codeSetTableList.Count)
                For Each table As BELVETECCodeSetTable In codeSetTableList
                    writer.WriteLine(table.name)
                    writer.WriteLine(table.GUID)
                    ' The code count lets the reader stop at the right line, just before the next
                    ' table's name.
                    writer.WriteLine(table.codeList.Count)
                    For Each code As BELVETECPointCodeSetEntry In table.codeList
                        writer.WriteLine(code.code)
                        ' WriteLine writes Booleans as True or False, which SafeBool accepts
                        ' through Boolean.TryParse when the file is read back.
                        writer.WriteLine(code.overrideLayer)
                        writer.WriteLine(code.layer)
                        writer.WriteLine(code.pointStyle)
                        writer.WriteLine(code.codeFormat)
                        writer.WriteLine(code.allowDualCoding)
                        ' A Nothing symbol name is written as an empty line, so each code always
                        ' takes seven lines. On reading, it comes back as an empty string, not
                        ' Nothing.
                        writer.WriteLine(If(code.multiSymbolName, ""))
                    Next
                Next
            End Using

        Catch ex As Autodesk.AutoCAD.Runtime.Exception

            ' Only AutoCAD runtime exceptions are caught here; exceptions of other types from the
            ' StreamWriter reach the caller.
            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces codeSetTableList with the tables stored in filePath, or in cogoCodeSets.dat in the
    ''' common folder when filePath is absent. The list is cleared only after a file is found, so
    ''' when neither file exists the tables already loaded stay in place. Missing or unparsable
    ''' lines become 0, False or an empty string through the Safe helpers instead of throwing.
    ''' </summary>
    Public Shared Sub readCodeList(filePath As String)

        Try
            'load from common folder if a file isnt found.
            If Not IO.File.Exists(filePath) Then filePath = zdat.filePaths.commonFolder & "cogoCodeSets.dat"

            'if still not there then setup blank data.
            If Not IO.File.Exists(filePath) Then
                ' Returning before the Clear below leaves codeSetTableList exactly as it was.
                Exit Sub
            End If

            codeSetTableList.Clear()

            Using reader As New IO.StreamReader(filePath)

                ' This line is either the versioned header or, in files without one, already the
                ' table count.
                Dim firstLine As String = reader.ReadLine()

                Dim formatVersion As Integer = 1

                Dim countLine As String

                ' Header detection ignores letter case. Example: a file written by writeCodeList
                ' starts with the prefix followed by 2, so the suffix is 2, formatVersion becomes
                ' 2 and the count is taken from the next line. A file whose first line is just 3
                ' has no prefix, so it is read as format 1 and that 3 is the table count.
                If firstLine IsNot Nothing AndAlso firstLine.StartsWith(CODESET_HEADER_PREFIX, StringComparison.OrdinalIgnoreCase) Then
                    Dim suffix As String = firstLine.Substring(CODESET_HEADER_PREFIX.Length).Trim()

                    ' A header whose suffix is not a number is still read as format 2, the layout
                    ' that includes the symbol-name line.
                    If Not Integer.TryParse(suffix, formatVersion) Then
                        formatVersion = 2
                    End If

                    countLine = reader.ReadLine()

                Else
                    formatVersion = 1
                    countLine = firstLine
                End If


                ' SafeInt turns a missing or non-numeric count into 0, so an empty file gives an
                ' empty table list instead of an error.
                Dim tableCount As Integer = SafeInt(countLine)

                ' When the file ends early, ReadLine returns Nothing and the Safe helpers give
                ' empty or zero values. The loop then finishes with blank tables that have no
                ' codes instead of throwing.
                For index As Integer = 0 To tableCount - 1
                    Dim table As New BELVETECCodeSetTable
                    table.name = SafeString(reader.ReadLine())
                    table.GUID = SafeString(reader.ReadLine())

                    Dim numberOfCodes As Integer = SafeInt(reader.ReadLine())

                    For codeIndex As Integer = 0 To numberOfCodes - 1
                        Dim code As New BELVETECPointCodeSetEntry

                        ' Both formats share these six lines per code, in the same order
                        ' writeCodeList emits them.
                        code.code = SafeString(reader.ReadLine())
                        code.overrideLayer = SafeBool(reader.ReadLine())
                        code.layer = SafeString(reader.ReadLine())
                        code.pointStyle = SafeString(reader.ReadLine())
                        code.codeFormat = SafeString(reader.ReadLine())
                        code.allowDualCoding = SafeBool(reader.ReadLine())

                        ' Format 1 files have no symbol-name line. Reading one here would swallow
                        ' the first line of the next code, so the name is set to an empty string
                        ' instead.
                        If formatVersion >= 2 Then
                            code.multiSymbolName = SafeString(reader.ReadLine())
                        Else
                            code.multiSymbolName = ""
                        End If

                        table.codeList.Add(code)
                    Next

                    codeSetTableList.Add(table)
                Next


            End Using
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Only AutoCAD runtime exceptions are recorded in errorList. Tables added before the
            ' failure remain in codeSetTableList.
            errorList.Add("Error loading Code Set Tables: " & ex.Message)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Parses with the current culture. Nothing, empty or non-integer text all give 0; for example,
    ''' "12" gives 12 and "12.5" gives 0.
    ''' </summary>
    Private Shared Function SafeInt(s As String) As Integer
        Dim value As Integer
        If Integer.TryParse(s, value) Then Return value
        Return 0
    End Function

    ''' <summary>
    ''' Accepts whatever Boolean.TryParse accepts (True or False in any letter case), plus the
    ''' trimmed values 1 and 0. Anything else, including Nothing, gives False; for example, " 1 " is
    ''' True after trimming, while "yes" is False.
    ''' </summary>
    Private Shared Function SafeBool(s As String) As Boolean
        If s Is Nothing Then Return False

        Dim value As Boolean

        ' Try true boolean parsing first
        If Boolean.TryParse(s, value) Then
            Return value
        End If

        ' Handle numeric 1/0 values
        If s.Trim() = "1" Then Return True
        If s.Trim() = "0" Then Return False

        ' Default fallback
        Return False
    End Function
    ''' <summary>
    ''' When parsing fails, TryParse leaves value at 0, so Nothing or bad text returns 0.
    ''' </summary>
    Private Shared Function SafeLong(s As String) As Long
        Dim value As Long
        Long.TryParse(SafeString(s), value)
        Return value
    End Function

    ''' <summary>
    ''' Tries the invariant culture first, where the dot is the decimal separator and
    ''' NumberStyles.Float does not accept a comma. Only a result of 0 leads to a second parse in
    ''' the current culture. Example: "1,5" fails the first parse and leaves 0, and in a culture
    ''' with a comma decimal separator the second parse gives 1.5. "2.5" gives 2.5 on the first
    ''' parse and skips the second.
    ''' </summary>
    Private Shared Function SafeDouble(s As String) As Double
        Dim value As Double
        ' Try invariant culture first (for decimal points)
        Double.TryParse(SafeString(s), NumberStyles.Float, CultureInfo.InvariantCulture, value)
        If value = 0 Then Double.TryParse(SafeString(s), value)
        Return value
    End Function

    ''' <summary>
    ''' ReadLine returns Nothing past the end of a file; this turns that into an empty string so
    ''' callers never store Nothing.
    ''' </summary>
    Private Shared Function SafeString(s As String) As String
        Return If(s Is Nothing, "", s)
    End Function


#End Region

#Region "Point Group Loading/Saving"
    ''' <summary>
    ''' Writes pointGroupList in the v6.00 layout, one of the versions readPointGroups dispatches
    ''' on. For each group, the order is GUID, name, surface settings, display and Civil 3D flags,
    ''' code set name, stringing and breakline flags, the property list, the include and exclude
    ''' filters, the string set table GUID, and finally the survey strings with their point GUIDs.
    ''' When asGlobal is True, the survey string count is written as 0 and no string data follows.
    ''' </summary>
    Public Shared Sub writePointGroups(filePath As String, Optional asGlobal As Boolean = False)
        Dim objWriter As IO.StreamWriter
        Try
            objWriter = New IO.StreamWriter(filePath)

            'write out format version (this is really to not break forward compatibility when you make any major updates but needs to be done in step with the update loading function.
            objWriter.WriteLine("v6.00")

            'write the count of the points
            objWriter.WriteLine(pointGroupList.Count)

            'writes the points
            For Each item As BELVETECCogoPointGroup In pointGroupList
                objWriter.WriteLine(item.GUID)
                objWriter.WriteLine(item.name)
                objWriter.WriteLine(item.surfaceName)
                objWriter.WriteLine(item.createSurface)
                objWriter.WriteLine(item.includeAllPoints)
                objWriter.WriteLine(item.usePropertyList) 'added for v2 version
                objWriter.WriteLine(item.showPoints) 'added for v3 version
                objWriter.WriteLine(item.symbolOnly) 'added for v3 version
                objWriter.WriteLine(item.isCivil3D)   'addedfor v4 version
                objWriter.WriteLine(item.useC3DCogoPointNameAsPN) 'added v6
                ' A group without a code set is stored as the literal text nothing, which the v4
                ' and v5 readers compare against. A code set that is really named nothing
                ' therefore reads back as unassigned.
                If item.assignedCodeSet Is Nothing Then
                    objWriter.WriteLine("nothing")  'added for v4 version
                Else
                    objWriter.WriteLine(item.assignedCodeSet.name)  'added for v4 version
                End If
                objWriter.WriteLine(item.isUsedForCivil3DStringing)
                objWriter.WriteLine(item.useBreaklineFile)     'added for v4 version
                ' The property list sits between the flags and the filters, and the readers call
                ' loadPointPropertyList at the same position. Whatever this writes must therefore
                ' be read back in full before the filter count line.
                BELVETECCogoPointUtilities.savePointPropertyList(objWriter, item.propertyList, item.name)

                'filters added in v2
                writeFilterData(objWriter, item.includeFilters)
                writeFilterData(objWriter, item.excludeFilters)

                'string set table added for v3.
                If item.stringSurveyTable IsNot Nothing Then
                    ' The table is stored by GUID and resolved on load through
                    ' returnStringSetUsingGUID. The NOSURVEYLINETABLE placeholder keeps this line
                    ' present when no table is assigned.
                    objWriter.WriteLine(item.stringSurveyTable.GUID)
                Else
                    objWriter.WriteLine("NOSURVEYLINETABLE")
                End If

                If asGlobal Then
                    objWriter.WriteLine(0)
                Else
                    ' Each survey string is a fixed block: code, offset flag, offset distance,
                    ' parent GUID, its own GUID and style GUID. Then come the two polyline
                    ' handles, the two sample rates, the tangent flag, a point count and one GUID
                    ' per point.
                    objWriter.WriteLine(item.surveyStringsList.Count)
                    For Each surveyString As BELVETECSurveyString In item.surveyStringsList
                        objWriter.WriteLine(surveyString.Code)
                        objWriter.WriteLine(surveyString.IsOffsetString)        'added for v4 version
                        ' Doubles are written with the current culture, and the readers convert
                        ' them with CDbl or implicit conversion, which also use the current
                        ' culture. The decimal separator in the file therefore follows the culture
                        ' active when it was written.
                        objWriter.WriteLine(surveyString.OffsetDistance)         'added for v4 version
                        objWriter.WriteLine(surveyString.ParentGUID)        'added for v4 version
                        objWriter.WriteLine(surveyString.GUID)
                        If surveyString.SurveyStringStyle IsNot Nothing Then
                            objWriter.WriteLine(surveyString.SurveyStringStyle.GUID)        'added for v5 version
                        Else
                            ' The placeholder keeps the style line present, so a string without a
                            ' style still takes the same number of lines.
                            objWriter.WriteLine("NOSTRINGSTYLE")        'added for v5 version

                        End If

                        objWriter.WriteLine(surveyString.Poly2dHandle)  'added for v2 version
                        objWriter.WriteLine(surveyString.Poly3dHandle)  'added for v2 version
                        objWriter.WriteLine(surveyString.ArcSampleRate)  'added for v2 version
                        objWriter.WriteLine(surveyString.TangentSampleRate)  'added for v2 version
                        objWriter.WriteLine(surveyString.UseTangentSampleRate)  'added for v2 version

                        ' The count goes before the GUIDs so a reader knows how many of the
                        ' following lines belong to this string.
                        objWriter.WriteLine(surveyString.PointList.Count)  'simply re-writing this stream to be safe
                        For Each point As BELVETECCogoPoint In surveyString.PointList
                            ' A Nothing entry is written as NOGUID rather than skipped, which
                            ' keeps the count written above equal to the number of GUID lines.
                            If point IsNot Nothing Then
                                objWriter.WriteLine(point.GUID)
                            Else
                                objWriter.WriteLine("NOGUID")
                            End If

                        Next
                    Next
                End If

            Next

            objWriter.Close()

        Catch ex As Autodesk.AutoCAD.Runtime.Exception

            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a filter as its entry count, then four lines per entry in the order readFilterData
    ''' expects: property name, type, first value and second value.
    ''' </summary>
    Private Shared Sub writeFilterData(ByRef objWriter As IO.StreamWriter, data As BELVETECPointFilter)
        objWriter.WriteLine(data.entries.Count)
        For Each entry As BELVETECPointFilterEntry In data.entries
            objWriter.WriteLine(entry.propertyName)
            objWriter.WriteLine(entry.type)
            objWriter.WriteLine(entry.value1)
            objWriter.WriteLine(entry.value2)
        Next

    End Sub

    ''' <summary>
    ''' Reads a filter block written by writeFilterData into data, replacing the entries it already
    ''' has. The count line is converted to Integer implicitly, so a non-numeric line raises
    ''' InvalidCastException instead of giving 0. A count of 0 or less leaves the filter empty.
    ''' </summary>
    Private Shared Sub readFilterData(ByVal objReader As IO.StreamReader, ByRef data As BELVETECPointFilter)

        Dim entryCount As Integer = objReader.ReadLine()
        ' Clearing first makes the filter hold only what the file lists, even if the group object
        ' already had entries.
        data.entries.Clear()
        For i As Integer = 0 To entryCount - 1
            Dim entry As New BELVETECPointFilterEntry
            entry.propertyName = objReader.ReadLine()
            entry.type = objReader.ReadLine()
            entry.value1 = objReader.ReadLine()
            entry.value2 = objReader.ReadLine()

            data.entries.Add(entry)
        Next

    End Sub



    ''' <summary>
    ''' Picks the reader whose layout matches the version string from
    ''' returnFileFormatVersionPointGroup. Each readPointGroupsV* routine consumes exactly the
    ''' layout of its own version, so a file routed to another routine would be read out of step. An
    ''' unrecognised version falls through Case Else and loads nothing, leaving pointGroupList
    ''' unchanged.
    ''' </summary>
    Public Shared Sub readPointGroups(filePath As String, Optional addToPointGroupManager As Boolean = True)
        Dim versionNumber As String = returnFileFormatVersionPointGroup(filePath)

        Select Case versionNumber
            Case "v1.00"
                readPointGroupsV1(filePath, addToPointGroupManager)            'loads a v1.00 version file
            Case "v2.00"
                readPointGroupsV2(filePath, addToPointGroupManager)            'loads a v2.00 version file
            Case "v3.00"
                readPointGroupsV3(filePath, addToPointGroupManager)            'loads a v3.00 version file
            Case "v4.00"
                readPointGroupsV4(filePath, addToPointGroupManager)            'loads a v4.00 version file
            Case "v5.00"
                readPointGroupsV5(filePath, addToPointGroupManager)            'loads a v5.00 version file
            Case "v6.00"
                ' v6.00 is the version string writePointGroups puts at the head of the file.
                readPointGroupsV6(filePath, addToPointGroupManager)
            Case Else

        End Select
    End Sub


    ''' <summary>
    ''' read in an v2.00 version file for cogo points
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <param name="addToPointGroupManager"></param>
    Public Shared Sub readPointGroupsV2(filePath As String, addToPointGroupManager As Boolean)
        ' Reads a v2.00 layout. For each group, it reads the GUID, name, surface name, three
        ' Boolean flags, the property list, both filters, the string set table GUID and the survey
        ' strings. Each survey string here is only its code, style GUID, two handles, two sample
        ' rates and tangent flag, followed by its point GUIDs, with no offset or parent fields.
        Try
            'load from common folder if a file isnt found.
            If Not IO.File.Exists(filePath) Then filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"

            'if still not there then setup blank data.
            If IO.File.Exists(filePath) Then
                ' The list is cleared only after a file is known to exist and only when results
                ' are stored. With addToPointGroupManager False, pointGroupList is left untouched,
                ' although the file is still parsed in full.
                If addToPointGroupManager = True Then   'still global
                    pointGroupList.Clear()
                End If

                Dim objReader As New IO.StreamReader(filePath)
                ' This line is read only to move past the version line; readPointGroups already
                ' chose this routine from it.
                Dim versionString As String = objReader.ReadLine()
                'get list of point check boxes to display
                Dim pointGroupListCount As Integer = objReader.ReadLine
                ' Counts are converted implicitly and flags with Convert.ToBoolean. A line that is
                ' not a number, or not True or False, therefore throws instead of falling back to
                ' a default as the Safe helpers do for code sets.
                For I As Integer = 0 To pointGroupListCount - 1
                    Dim pointGroupItem As New BELVETECCogoPointGroup
                    'BELVETECCogoPointGroup
                    pointGroupItem.GUID = objReader.ReadLine
                    pointGroupItem.name = objReader.ReadLine
                    pointGroupItem.surfaceName = objReader.ReadLine
                    pointGroupItem.createSurface = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.includeAllPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.usePropertyList = Convert.ToBoolean(objReader.ReadLine) 'only getting reset with v2. isnt something worth adding a version statement to filter out unnecessary loading.
                    Dim unusedString As String
                    BELVETECCogoPointUtilities.loadPointPropertyList(objReader, pointGroupItem.propertyList, unusedString)       'loads in variables for a point (unused here to rather we add to the pointGroupManager or not)

                    readFilterData(objReader, pointGroupItem.includeFilters)
                    readFilterData(objReader, pointGroupItem.excludeFilters)

                    'string GUID added into v3 version
                    Dim stringSurveyTableGUID As String = objReader.ReadLine
                    ' Each survey string's style is looked up inside this table, so the table is
                    ' resolved before any strings are read.
                    pointGroupItem.stringSurveyTable = modelViewerSuite.BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(stringSurveyTableGUID)

                    Dim surveyStringCount As Integer = objReader.ReadLine
                    For index As Integer = 0 To surveyStringCount - 1
                        Dim itemCode As String = objReader.ReadLine
                        Dim itemStringStyleGUID As String = objReader.ReadLine
                        Dim itemPoly2dHandle As String = objReader.ReadLine
                        Dim itemPoly3dHandle As String = objReader.ReadLine
                        Dim itemArcSampleRate As Double = objReader.ReadLine
                        Dim itemTangentSampleRate As Double = objReader.ReadLine
                        Dim itemUseTangentSampleRate As Boolean = Convert.ToBoolean(objReader.ReadLine)
                        Dim tempStringStyle As modelViewerSuite.BELVETECSurveyStringStyle = pointGroupItem.stringSurveyTable.returnStyle(itemStringStyleGUID)
                        Dim item As New BELVETECSurveyString(itemCode, pointGroupItem.stringSurveyTable, tempStringStyle)
                        item.Poly2dHandle = itemPoly2dHandle
                        item.Poly3dHandle = itemPoly3dHandle
                        item.ArcSampleRate = itemArcSampleRate
                        item.TangentSampleRate = itemTangentSampleRate
                        item.UseTangentSampleRate = itemUseTangentSampleRate

                        Dim pointListCount As Integer = objReader.ReadLine
                        For pointIndex As Integer = 0 To pointListCount - 1
                            Dim pointGUID As String = objReader.ReadLine
                            ' Points are resolved by GUID through returnPointGUID, and its result
                            ' is added as returned. Each string therefore keeps one entry per
                            ' stored GUID, in file order.
                            Dim tempPoint As BELVETECCogoPoint = returnPointGUID(pointGUID)
                            item.PointList.Add(tempPoint)
                        Next

                        pointGroupItem.surveyStringsList.Add(item)

                    Next

                    If addToPointGroupManager = True Then
                        pointGroupList.Add(pointGroupItem)
                    End If
                Next
                objReader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Errors go both to the debug output and to errorList. Groups appended before the
            ' failure stay in pointGroupList.
            debugPrintException(ex)
            errorList.Add("Error loading Point Groups: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' read in an v3.00 version file for cogo points
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <param name="addToPointGroupManager"></param>
    Public Shared Sub readPointGroupsV3(filePath As String, addToPointGroupManager As Boolean)
        ' Reads a v3.00 layout, which is the v2.00 layout with the showPoints and symbolOnly flags
        ' added after usePropertyList. The survey string block is the same as in v2.00.
        Try
            'load from common folder if a file isnt found.
            If Not IO.File.Exists(filePath) Then filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"

            'if still not there then setup blank data.
            If IO.File.Exists(filePath) Then
                If addToPointGroupManager = True Then   'still global
                    pointGroupList.Clear()
                End If

                Dim objReader As New IO.StreamReader(filePath)
                Dim versionString As String = objReader.ReadLine()
                'get list of point check boxes to display
                Dim pointGroupListCount As Integer = objReader.ReadLine
                For I As Integer = 0 To pointGroupListCount - 1
                    Dim pointGroupItem As New BELVETECCogoPointGroup
                    'BELVETECCogoPointGroup
                    pointGroupItem.GUID = objReader.ReadLine
                    pointGroupItem.name = objReader.ReadLine
                    pointGroupItem.surfaceName = objReader.ReadLine
                    pointGroupItem.createSurface = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.includeAllPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.usePropertyList = Convert.ToBoolean(objReader.ReadLine) 'only getting reset with v2. isnt something worth adding a version statement to filter out unnecessary loading.
                    ' These two flags sit where writePointGroups places them, directly after
                    ' usePropertyList.
                    pointGroupItem.showPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.symbolOnly = Convert.ToBoolean(objReader.ReadLine)

                    Dim unusedString As String
                    BELVETECCogoPointUtilities.loadPointPropertyList(objReader, pointGroupItem.propertyList, unusedString)       'loads in variables for a point (unused here to rather we add to the pointGroupManager or not)

                    readFilterData(objReader, pointGroupItem.includeFilters)
                    readFilterData(objReader, pointGroupItem.excludeFilters)

                    'string GUID added into v3 version
                    Dim stringSurveyTableGUID As String = objReader.ReadLine
                    pointGroupItem.stringSurveyTable = modelViewerSuite.BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(stringSurveyTableGUID)

                    Dim surveyStringCount As Integer = objReader.ReadLine
                    For index As Integer = 0 To surveyStringCount - 1
                        Dim itemCode As String = objReader.ReadLine
                        Dim itemStringStyleGUID As String = objReader.ReadLine
                        Dim itemPoly2dHandle As String = objReader.ReadLine
                        Dim itemPoly3dHandle As String = objReader.ReadLine
                        Dim itemArcSampleRate As Double = objReader.ReadLine
                        Dim itemTangentSampleRate As Double = objReader.ReadLine
                        Dim itemUseTangentSampleRate As Boolean = Convert.ToBoolean(objReader.ReadLine)
                        Dim tempStringStyle As modelViewerSuite.BELVETECSurveyStringStyle = pointGroupItem.stringSurveyTable.returnStyle(itemStringStyleGUID)
                        Dim item As New BELVETECSurveyString(itemCode, pointGroupItem.stringSurveyTable, tempStringStyle)
                        item.Poly2dHandle = itemPoly2dHandle
                        item.Poly3dHandle = itemPoly3dHandle
                        item.ArcSampleRate = itemArcSampleRate
                        item.TangentSampleRate = itemTangentSampleRate
                        item.UseTangentSampleRate = itemUseTangentSampleRate

                        Dim pointListCount As Integer = objReader.ReadLine
                        For pointIndex As Integer = 0 To pointListCount - 1
                            Dim pointGUID As String = objReader.ReadLine
                            Dim tempPoint As BELVETECCogoPoint = returnPointGUID(pointGUID)
                            item.PointList.Add(tempPoint)
                        Next

                        pointGroupItem.surveyStringsList.Add(item)

                    Next

                    If addToPointGroupManager = True Then
                        pointGroupList.Add(pointGroupItem)
                    End If
                Next
                objReader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            debugPrintException(ex)
            errorList.Add("Error loading Point Groups: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads a v4.00 layout. After the v3 flags come isCivil3D, the code set name, the Civil 3D
    ''' stringing flag and the breakline flag. Each survey string gains an offset flag, offset
    ''' distance and parent GUID ahead of the style GUID. There is no useC3DCogoPointNameAsPN line,
    ''' so that property stays as the new group object sets it.
    ''' </summary>
    Public Shared Sub readPointGroupsV4(filePath As String, addToPointGroupManager As Boolean)
        Try
            'load from common folder if a file isnt found.
            If Not IO.File.Exists(filePath) Then filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"

            'if still not there then setup blank data.
            If IO.File.Exists(filePath) Then
                If addToPointGroupManager = True Then   'still global
                    pointGroupList.Clear()
                End If
                Dim objReader As New IO.StreamReader(filePath)
                Dim versionString As String = objReader.ReadLine()
                'get list of point check boxes to display
                Dim pointGroupListCount As Integer = objReader.ReadLine
                For I As Integer = 0 To pointGroupListCount - 1
                    Dim pointGroupItem As New BELVETECCogoPointGroup
                    'BELVETECCogoPointGroup
                    pointGroupItem.GUID = objReader.ReadLine
                    pointGroupItem.name = objReader.ReadLine
                    pointGroupItem.surfaceName = objReader.ReadLine
                    pointGroupItem.createSurface = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.includeAllPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.usePropertyList = Convert.ToBoolean(objReader.ReadLine) 'only getting reset with v2. isnt something worth adding a version statement to filter out unnecessary loading.
                    pointGroupItem.showPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.symbolOnly = Convert.ToBoolean(objReader.ReadLine)

                    pointGroupItem.isCivil3D = Convert.ToBoolean(objReader.ReadLine)
                    Dim pointGroupCodeSet As String = objReader.ReadLine
                    ' Any text other than the literal nothing is looked up by name with
                    ' returnCodeSet. Otherwise assignedCodeSet is left as the new group object
                    ' sets it.
                    If pointGroupCodeSet <> "nothing" Then
                        pointGroupItem.assignedCodeSet = returnCodeSet(pointGroupCodeSet)
                    End If
                    pointGroupItem.isUsedForCivil3DStringing = Convert.ToBoolean(objReader.ReadLine)

                    pointGroupItem.useBreaklineFile = Convert.ToBoolean(objReader.ReadLine)

                    Dim unusedString As String
                    BELVETECCogoPointUtilities.loadPointPropertyList(objReader, pointGroupItem.propertyList, unusedString)       'loads in variables for a point (unused here to rather we add to the pointGroupManager or not)

                    readFilterData(objReader, pointGroupItem.includeFilters)
                    readFilterData(objReader, pointGroupItem.excludeFilters)

                    'string GUID added into v3 version
                    Dim stringSurveyTableGUID As String = objReader.ReadLine
                    pointGroupItem.stringSurveyTable = modelViewerSuite.BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(stringSurveyTableGUID)

                    Dim surveyStringCount As Integer = objReader.ReadLine
                    For index As Integer = 0 To surveyStringCount - 1
                        Dim itemCode As String = objReader.ReadLine
                        ' The offset flag, distance and parent GUID follow the code directly,
                        ' before the style GUID.
                        Dim itemIsOffsetString = Convert.ToBoolean(objReader.ReadLine)
                        Dim itemOffsetDistance = CDbl(objReader.ReadLine)
                        Dim itemParentGUID As String = objReader.ReadLine
                        Dim itemStringStyleGUID As String = objReader.ReadLine
                        Dim itemPoly2dHandle As String = objReader.ReadLine
                        Dim itemPoly3dHandle As String = objReader.ReadLine
                        Dim itemArcSampleRate As Double = objReader.ReadLine
                        Dim itemTangentSampleRate As Double = objReader.ReadLine
                        Dim itemUseTangentSampleRate As Boolean = Convert.ToBoolean(objReader.ReadLine)
                        ' A survey string is built, and its point lines read, only when the
                        ' group's string set table resolved from its GUID.
                        If pointGroupItem.stringSurveyTable IsNot Nothing Then
                            Dim tempStringStyle As modelViewerSuite.BELVETECSurveyStringStyle = pointGroupItem.stringSurveyTable.returnStyle(itemStringStyleGUID)
                            Dim item As New BELVETECSurveyString(itemCode, pointGroupItem.stringSurveyTable, tempStringStyle)

                            item.IsOffsetString = itemIsOffsetString
                            item.OffsetDistance = itemOffsetDistance
                            item.ParentGUID = itemParentGUID

                            item.Poly2dHandle = itemPoly2dHandle
                            item.Poly3dHandle = itemPoly3dHandle
                            item.ArcSampleRate = itemArcSampleRate
                            item.TangentSampleRate = itemTangentSampleRate
                            item.UseTangentSampleRate = itemUseTangentSampleRate

                            Dim pointListCount As Integer = objReader.ReadLine
                            For pointIndex As Integer = 0 To pointListCount - 1
                                Dim pointGUID As String = objReader.ReadLine
                                Dim tempPoint As BELVETECCogoPoint = returnPointGUID(pointGUID)
                                item.PointList.Add(tempPoint)
                            Next

                            pointGroupItem.surveyStringsList.Add(item)
                        End If

                    Next

                    If addToPointGroupManager = True Then
                        pointGroupList.Add(pointGroupItem)
                    End If
                Next
                objReader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            debugPrintException(ex)
            errorList.Add("Error loading Point Groups: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads a v5.00 layout: the v4.00 layout plus a useC3DCogoPointNameAsPN line right after
    ''' isCivil3D. Compared with the v6 layout from writePointGroups, each survey string here has no
    ''' line for its own GUID between the parent GUID and the style GUID.
    ''' </summary>
    Public Shared Sub readPointGroupsV5(filePath As String, addToPointGroupManager As Boolean)
        Try
            'load from common folder if a file isnt found.
            If Not IO.File.Exists(filePath) Then filePath = zdat.filePaths.commonFolder & "cogoPointGroups.dat"

            'if still not there then setup blank data.
            If IO.File.Exists(filePath) Then
                If addToPointGroupManager = True Then   'still global
                    pointGroupList.Clear()
                End If
                Dim objReader As New IO.StreamReader(filePath)
                Dim versionString As String = objReader.ReadLine()
                'get list of point check boxes to display
                Dim pointGroupListCount As Integer = objReader.ReadLine
                For I As Integer = 0 To pointGroupListCount - 1
                    Dim pointGroupItem As New BELVETECCogoPointGroup
                    'BELVETECCogoPointGroup
                    pointGroupItem.GUID = objReader.ReadLine
                    pointGroupItem.name = objReader.ReadLine
                    pointGroupItem.surfaceName = objReader.ReadLine
                    pointGroupItem.createSurface = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.includeAllPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.usePropertyList = Convert.ToBoolean(objReader.ReadLine) 'only getting reset with v2. isnt something worth adding a version statement to filter out unnecessary loading.
                    pointGroupItem.showPoints = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.symbolOnly = Convert.ToBoolean(objReader.ReadLine)

                    pointGroupItem.isCivil3D = Convert.ToBoolean(objReader.ReadLine)
                    pointGroupItem.useC3DCogoPointNameAsPN = Convert.ToBoolean(objReader.ReadLine)
                    Dim pointGroupCodeSet As String = objReader.ReadLine
                    If pointGroupCodeSet <> "nothing" Then
                        pointGroupItem.assignedCodeSet = returnCodeSet(pointGroupCodeSet)
                    End If
                    pointGroupItem.isUsedForCivil3DStringing = Convert.ToBoolean(objReader.ReadLine)

                    pointGroupItem.useBreaklineFile = Convert.ToBoolean(objReader.ReadLine)

                    Dim unusedString As String
                    BELVETECCogoPointUtilities.loadPointPropertyList(objReader, pointGroupItem.propertyList, unusedString)       'loads in variables for a point (unused here to rather we add to the pointGroupManager or not)

                    readFilterData(objReader, pointGroupItem.includeFilters)
                    readFilterData(objReader, pointGroupItem.excludeFilters)

                    'string GUID added into v3 version
                    Dim stringSurveyTableGUID As String = objReader.ReadLine
                    pointGroupItem.stringSurveyTable = modelViewerSuite.BELVETECSurveyStringSetTableManager.returnStringSetUsingGUID(stringSurveyTableGUID)

                    Dim surveyStringCount As Integer = objReader.ReadLine
                    For index As Integer = 0 To surveyStringCount - 1
                        Dim itemCode As String = objReader.ReadLine
                        Dim itemIsOffsetString = Convert.ToBoolean(objReader.ReadLine)
                        Dim itemOffsetDistance = CDbl(objReader.ReadLine)
                        Dim itemParentGUID As String = objReader.ReadLine
                        Dim itemStringStyleGUID As String = objReader.ReadLine
                        Dim itemPoly2dHandle As String = objReader.ReadLine
                        Dim itemPoly3dHandle As String = objReader.ReadLine
                        Dim itemArcSampleRate As Double = objReader.ReadLine
                        Dim itemTangentSampleRate As Double = objReader.ReadLine
                        Dim itemUseTangentSampleRate As Boolean = Convert.ToBoolean(objReader.ReadLine)
                        ' item stays Nothing when the string set table did not resolve. The lines
                        ' for that string are still consumed below.
                        Dim item As BELVETECSurveyString = Nothing
                        If pointGroupItem.stringSurveyTable IsNot Nothing Then
                            Dim tempStringStyle As modelViewerSuite.BELVETECSurveyStringStyle = pointGroupItem.stringSurveyTable.returnStyle(itemStringStyleGUID)
                            item = New BELVETECSurveyString(itemCode, pointGroupItem.stringSurveyTable, tempStringStyle)

                            item.IsOffsetString = itemIsOffsetString
                            item.OffsetDistance = itemOffsetDistance
                            item.ParentGUID = itemParentGUID

                            item.Poly2dHandle = itemPoly2dHandle
                            item.Poly3dHandle = itemPoly3dHandle
                            item.ArcSampleRate = itemArcSampleRate
                            item.TangentSampleRate = itemTangentSampleRate
                            item.UseTangentSampleRate = itemUseTangentSampleRate

                        End If
                        ' The point count and every point GUID are read even without an item,
                        ' which keeps the reader aligned on the next survey string. In that case
                        ' the points are not stored.
                        Dim pointListCount As Integer = objReader.ReadLine
                        For pointIndex As Integer = 0 To pointListCount - 1
                            Dim pointGUID As String = objReader.ReadLine
                            Dim tempPoint As BELVETECCogoPoint = returnPointGUID(pointGUID)
                            If item IsNot Nothing Then
                                item.PointList.Add(tempPoint)
                            End If

                        Next
                        ' Strings without a resolved table are left out of the group rather than
                        ' added as Nothing.
                        If item IsNot Nothing Then
                            pointGroupItem.surveyStringsList.Add(item)
                        End If

                    Next

                    ' In add mode, each group is appended in file order once all of its survey
                    ' strings have been read.
                    If addToPointGroupManager = True Then
                        pointGroupList.Add(pointGroupItem)
                    End If
                Next
                objReader.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            debugPrintException(ex)
            errorList.Add("Error loading Point Groups: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
