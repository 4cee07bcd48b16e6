' Holds the shared in-memory list of point file formats and loads and saves it as a text file with
' one value per line, pointFileFormats.dat, in the common folder. read looks at the file's first
' line through returnVersion and hands off to one of three readers. v1 files have no header line,
' v2 adds a header and the file extension, and v3 also adds the description-type flag. write
' always emits the v3 layout, so loading an older file and saving it upgrades it. The lookup
' methods and setUniqueName work on whatever the list holds after the last load or edit.
Imports ardLibraries


Public Class BELVETECPointFileFormatManager

    ''' <summary>
    ''' Shared by every method here; the readers clear and refill it in place, so outside code
    ''' holding this list object sees the reloaded contents.
    ''' </summary>
    Public Shared fileFormats As New List(Of BELVETECPointFileFormat)

    ''' <summary>
    ''' Returns the first format whose pointDescriptionType is True, or Nothing when none is flagged
    ''' or the list is empty.
    ''' </summary>
    Public Shared Function returnDefaultDescriptionFormat() As BELVETECPointFileFormat

        For Each format As BELVETECPointFileFormat In fileFormats

            If format.pointDescriptionType Then

                Return format

            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' returnVersion reopens the file for each comparison. Any first line other than "v2" or "v3"
    ''' falls to readV1, including a v1 file's leading count such as "3", and Nothing when the file
    ''' is missing, in which case readV1 does nothing.
    ''' </summary>
    Public Shared Sub read()


        If returnVersion() = "v2" Then

            readV2()

        ElseIf returnVersion() = "v3" Then

            readV3()

        Else

            readV1()

        End If


    End Sub

    ''' <summary>
    ''' Reads the v3 layout: header, format count, then per format ten scalar lines, a column block
    ''' and a property block, each block prefixed by its count.
    ''' </summary>
    Public Shared Sub readV3()

        ' Plain concatenation adds no separator, so commonFolder has to end with one for the file
        ' to be found.
        Dim path As String = zdat.filePaths.commonFolder & "pointFileFormats.dat"

        Try

            If System.IO.File.Exists(path) Then

                ' The list is cleared only when the file exists. If parsing fails partway, the
                ' formats completed before the failure stay in the list and the one being read is
                ' dropped, because Add runs only after a whole format is parsed.
                fileFormats.Clear()

                Dim sr As New System.IO.StreamReader(path)

                ' The version line was already checked by read and is only consumed here to
                ' advance the reader.
                Dim ver As String = sr.ReadLine()


                Dim count As Integer = CInt(sr.ReadLine())

                For fmt = 0 To count - 1

                    Dim pf As New BELVETECPointFileFormat

                    ' Convert.ToBoolean accepts "True"/"False" in any case, which matches what
                    ' WriteLine writes for a Boolean.
                    pf.delimitedBy = Convert.ToBoolean(sr.ReadLine)
                    pf.delimitedByChar = sr.ReadLine
                    pf.delimitedByTab = Convert.ToBoolean(sr.ReadLine)
                    pf.GUID = sr.ReadLine
                    pf.name = sr.ReadLine
                    pf.properyListName = sr.ReadLine
                    pf.readNoMoreThan = CInt(sr.ReadLine)
                    pf.skipEvery = CInt(sr.ReadLine)

                    pf.fileExtension = sr.ReadLine

                    ' Present only in v3 files; it is what returnDefaultDescriptionFormat later
                    ' searches on.
                    pf.pointDescriptionType = Convert.ToBoolean(sr.ReadLine)


                    Dim colCount As Integer = CInt(sr.ReadLine)

                    ' ColumnList gets a fresh list. propertyList below is appended to as the new
                    ' instance provides it.
                    pf.ColumnList = New List(Of BELVETECCogoPointTypes.fileColumnProperty)

                    For i = 0 To colCount - 1

                        Dim cname As String = sr.ReadLine
                        Dim pname As String = sr.ReadLine

                        pf.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty(cname, pname))

                    Next

                    ' Each property occupies exactly 13 lines, matching the 13 WriteLine calls per
                    ' property in write. The mapping is purely positional, so adding, removing or
                    ' reordering a line on either side shifts every later value of the file.
                    Dim propCount As Integer = CInt(sr.ReadLine)

                    For idx = 0 To propCount - 1

                        Dim uc As String = sr.ReadLine
                        Dim pn As String = sr.ReadLine
                        Dim pp As String = sr.ReadLine
                        Dim zeroes As String = sr.ReadLine
                        Dim suf As String = sr.ReadLine
                        Dim ps As String = sr.ReadLine
                        Dim pm As String = sr.ReadLine
                        Dim psub As String = sr.ReadLine
                        Dim padd As String = sr.ReadLine
                        Dim sf As String = sr.ReadLine
                        Dim prec As String = sr.ReadLine
                        Dim ns As String = sr.ReadLine
                        Dim nss As String = sr.ReadLine

                        ' The string lines go to the pointProperty constructor in its own argument
                        ' order. CDbl parses with the current culture, as WriteLine formatted it,
                        ' so a scale factor like 0.5 written as "0,5" under one culture will not
                        ' parse under another.
                        Dim pp1 As New BELVETECCogoPointTypes.pointProperty(ps, pn, pp, Convert.ToBoolean(uc), CDbl(sf), zeroes, psub, suf, pm, padd, prec, ns, nss)
                        pf.propertyList.Add(pp1)

                    Next

                    fileFormats.Add(pf)

                Next

                sr.Close()

            End If

        Catch ex As Exception

            ' Load failures are reported only through this shared error list; read itself returns
            ' nothing.
            BELVETECCogoPointManager.errorList.Add("Error loading Formats: " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Same as readV3 except that no pointDescriptionType line follows the file extension.
    ''' </summary>
    Public Shared Sub readV2()

        Dim path As String = zdat.filePaths.commonFolder & "pointFileFormats.dat"

        Try

            If System.IO.File.Exists(path) Then

                fileFormats.Clear()

                Dim sr As New System.IO.StreamReader(path)

                Dim ver As String = sr.ReadLine()


                Dim count As Integer = CInt(sr.ReadLine())

                For fmt = 0 To count - 1

                    Dim pf As New BELVETECPointFileFormat

                    pf.delimitedBy = Convert.ToBoolean(sr.ReadLine)
                    pf.delimitedByChar = sr.ReadLine
                    pf.delimitedByTab = Convert.ToBoolean(sr.ReadLine)
                    pf.GUID = sr.ReadLine
                    pf.name = sr.ReadLine
                    pf.properyListName = sr.ReadLine
                    pf.readNoMoreThan = CInt(sr.ReadLine)
                    pf.skipEvery = CInt(sr.ReadLine)

                    ' The last format-level field in v2; the column count follows directly.
                    pf.fileExtension = sr.ReadLine

                    Dim colCount As Integer = CInt(sr.ReadLine)

                    pf.ColumnList = New List(Of BELVETECCogoPointTypes.fileColumnProperty)

                    For i = 0 To colCount - 1

                        Dim cname As String = sr.ReadLine
                        Dim pname As String = sr.ReadLine

                        pf.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty(cname, pname))

                    Next

                    Dim propCount As Integer = CInt(sr.ReadLine)

                    For idx = 0 To propCount - 1

                        Dim uc As String = sr.ReadLine
                        Dim pn As String = sr.ReadLine
                        Dim pp As String = sr.ReadLine
                        Dim zeroes As String = sr.ReadLine
                        Dim suf As String = sr.ReadLine
                        Dim ps As String = sr.ReadLine
                        Dim pm As String = sr.ReadLine
                        Dim psub As String = sr.ReadLine
                        Dim padd As String = sr.ReadLine
                        Dim sf As String = sr.ReadLine
                        Dim prec As String = sr.ReadLine
                        Dim ns As String = sr.ReadLine
                        Dim nss As String = sr.ReadLine

                        Dim pp1 As New BELVETECCogoPointTypes.pointProperty(ps, pn, pp, Convert.ToBoolean(uc), CDbl(sf), zeroes, psub, suf, pm, padd, prec, ns, nss)
                        pf.propertyList.Add(pp1)

                    Next

                    fileFormats.Add(pf)

                Next

                sr.Close()

            End If

        Catch ex As Exception

            BELVETECCogoPointManager.errorList.Add("Error loading Formats: " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' The oldest layout has no header line and no file extension line.
    ''' </summary>
    Public Shared Sub readV1()

        Dim path As String = zdat.filePaths.commonFolder & "pointFileFormats.dat"

        Try

            If System.IO.File.Exists(path) Then

                fileFormats.Clear()

                Dim sr As New System.IO.StreamReader(path)

                ' In v1 the very first line is the format count, which is why read routes
                ' unrecognised headers here.
                Dim count As Integer = CInt(sr.ReadLine())

                For fmt = 0 To count - 1

                    Dim pf As New BELVETECPointFileFormat

                    pf.delimitedBy = Convert.ToBoolean(sr.ReadLine)
                    pf.delimitedByChar = sr.ReadLine
                    pf.delimitedByTab = Convert.ToBoolean(sr.ReadLine)
                    pf.GUID = sr.ReadLine
                    pf.name = sr.ReadLine
                    pf.properyListName = sr.ReadLine
                    pf.readNoMoreThan = CInt(sr.ReadLine)
                    pf.skipEvery = CInt(sr.ReadLine)

                    Dim colCount As Integer = CInt(sr.ReadLine)

                    pf.ColumnList = New List(Of BELVETECCogoPointTypes.fileColumnProperty)

                    For i = 0 To colCount - 1

                        Dim cname As String = sr.ReadLine
                        Dim pname As String = sr.ReadLine

                        pf.ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty(cname, pname))

                    Next

                    Dim propCount As Integer = CInt(sr.ReadLine)

                    For idx = 0 To propCount - 1

                        Dim uc As String = sr.ReadLine
                        Dim pn As String = sr.ReadLine
                        Dim pp As String = sr.ReadLine
                        Dim zeroes As String = sr.ReadLine
                        Dim suf As String = sr.ReadLine
                        Dim ps As String = sr.ReadLine
                        Dim pm As String = sr.ReadLine
                        Dim psub As String = sr.ReadLine
                        Dim padd As String = sr.ReadLine
                        Dim sf As String = sr.ReadLine
                        Dim prec As String = sr.ReadLine
                        Dim ns As String = sr.ReadLine
                        Dim nss As String = sr.ReadLine

                        Dim pp1 As New BELVETECCogoPointTypes.pointProperty(ps, pn, pp, Convert.ToBoolean(uc), CDbl(sf), zeroes, psub, suf, pm, padd, prec, ns, nss)
                        pf.propertyList.Add(pp1)

                    Next

                    fileFormats.Add(pf)

                Next

                sr.Close()

            End If

        Catch ex As Exception

            BELVETECCogoPointManager.errorList.Add("Error loading Formats: " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the first line of the file, or Nothing when the file is missing or cannot be read,
    ''' since exceptions are swallowed.
    ''' </summary>
    Public Shared Function returnVersion() As String

        Dim path As String = zdat.filePaths.commonFolder & "pointFileFormats.dat"
        Dim ver As String

        Try

            If System.IO.File.Exists(path) Then

                Dim sr As New System.IO.StreamReader(path)

                ver = sr.ReadLine()

                sr.Close()

            End If

        Catch ex As Exception


        End Try

        Return ver

    End Function

    ''' <summary>
    ''' Overwrites the file with the current list in v3 layout. Any exception is swallowed with no
    ''' entry in the error list.
    ''' </summary>
    Public Shared Sub write()

        Dim path As String = zdat.filePaths.commonFolder & "pointFileFormats.dat"

        Try
            Dim sw As New System.IO.StreamWriter(path)

            ' Must stay "v3" for read to pick readV3 when the file is loaded again.
            sw.WriteLine("v3")

            sw.WriteLine(fileFormats.Count)

            For Each pf In fileFormats

                sw.WriteLine(pf.delimitedBy)
                sw.WriteLine(pf.delimitedByChar)
                sw.WriteLine(pf.delimitedByTab)
                sw.WriteLine(pf.GUID)
                sw.WriteLine(pf.name)
                sw.WriteLine(pf.properyListName)
                sw.WriteLine(pf.readNoMoreThan)
                sw.WriteLine(pf.skipEvery)
                sw.WriteLine(pf.fileExtension)
                sw.WriteLine(pf.pointDescriptionType)

                ' Counts precede each block so the readers know how many lines to consume before
                ' the next field.
                sw.WriteLine(pf.ColumnList.Count)

                For Each colp In pf.ColumnList

                    sw.WriteLine(colp.columnName)
                    sw.WriteLine(colp.propertyName)

                Next

                sw.WriteLine(pf.propertyList.Count)

                For Each prop In pf.propertyList

                    ' These 13 lines must stay in the same order the readers consume them as uc,
                    ' pn, pp and so on.
                    sw.WriteLine(prop.applyUpperCase)
                    sw.WriteLine(prop.defaultValue)
                    sw.WriteLine(prop.precision)
                    sw.WriteLine(prop.propertyAddition)
                    sw.WriteLine(prop.propertyMultiplification)
                    sw.WriteLine(prop.propertyName)
                    sw.WriteLine(prop.propertyPrefix)
                    sw.WriteLine(prop.propertySubtraction)
                    sw.WriteLine(prop.propertySuffix)
                    sw.WriteLine(prop.scaleFactor)
                    sw.WriteLine(prop.posSign)
                    sw.WriteLine(prop.negSign)
                    sw.WriteLine(prop.displayName)

                Next

            Next

            sw.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Linear search returning the first format whose GUID equals the argument, or Nothing if none
    ''' does.
    ''' </summary>
    Public Shared Function returnFileFormatGUID(guid As String) As BELVETECPointFileFormat

        For Each format As BELVETECPointFileFormat In fileFormats

            If Not format.GUID = guid Then Continue For

            Return format

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' First match by name. Duplicate names are possible unless callers pass names through
    ''' setUniqueName.
    ''' </summary>
    Public Shared Function returnFileFormat(name As String) As BELVETECPointFileFormat

        For Each format As BELVETECPointFileFormat In fileFormats

            If Not format.name = name Then Continue For

            Return format

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a name no other format uses, appending " (n)" for the smallest counter that frees it.
    ''' A format with the given GUID is ignored, so a format keeps its own current name.
    ''' </summary>
    Public Shared Function setUniqueName(name As String, guid As String) As String

        Dim orig As String = name

        Dim isNotUnique As Boolean = False

        Dim uniqueCtr As Integer = 0

        For i = 0 To fileFormats.Count - 1

            If fileFormats(i).name = name And Not fileFormats(i).GUID = guid Then

                isNotUnique = True

                uniqueCtr = uniqueCtr + 1

                name = orig & " (" & uniqueCtr & ")"

                ' Setting i to -1 makes Next resume at 0, rescanning the whole list with the new
                ' candidate. Example: with "Survey" and "Survey (1)" owned by other GUIDs,
                ' "Survey" becomes "Survey (1)", the rescan hits that too, and "Survey (2)" is
                ' returned.
                i = -1

            End If

        Next

        Return name

    End Function

End Class
