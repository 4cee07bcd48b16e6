' Keeps the shared list of point styles and the working-folder settings, saves them to
' cogoPointStyles.dat in the common folder as one value per line, and loads them back. read checks
' the first line through getVersion and hands off to readV3, readV2 or readV1. Each reader clears
' the list and parses styles in the field order that write emits, then can insert each style's
' block into the drawing, resolving its file through returnActualBlockPath. write always produces
' the v3.00 layout, so older files are upgraded on their next save. setUniqueName,
' returnPointStyle and returnDefaultPointStyle are lookups over the same shared list.
Imports System.IO, System.IO.StringReader
Imports ardLibraries

Public Class BELVETECCogoPointStyleManager
    ''' <summary>
    ''' These shared settings are global to every style: setFromForm on a style overwrites them and
    ''' setToForm shows them, and the readers and write store them once near the top of the file.
    ''' </summary>
    Public Shared useWorkingFolder As Boolean = True
    Public Shared workingFolderPath As String

    ''' <summary>
    ''' The list of point styles
    ''' </summary>
    Public Shared cogoPointStyles As New List(Of BELVETECCogoPointStyle)


    ''' <summary>
    ''' If the blockFileName is to be correctly defined. If working folder is different from the 
    '''     working folder, the block path is one in the working folder. 
    '''     No point adding the block from local to working folder, chagnes are made directly on the working folder
    ''' </summary>
    Public Shared Function returnActualBlockPath(ByVal blockFileName As String) As String
        ' Only when the working folder is switched on and exists is the stored directory thrown
        ' away; the file name is then placed under the working folder. For example,
        ' "C:\Blocks\Tree.dwg" with workingFolderPath "D:\Work" gives "D:\Work\Tree.dwg". In every
        ' other case the stored path comes back unchanged.
        If useWorkingFolder Then
            If Directory.Exists(workingFolderPath) Then
                Dim justFileName As String = GetFileName(blockFileName)
                Return workingFolderPath & "\" & justFileName
            Else
                Return blockFileName
            End If
        Else
            Return blockFileName
        End If
    End Function


    ''' <summary>
    ''' Extracts the file name from a full path.
    ''' Returns the filename portion of a file path.
    ''' </summary>
    ''' <param name="path">The full or relative file path.</param>
    ''' <returns>
    ''' The file name (with extension) if present; otherwise, an empty string.
    ''' </returns>
    Private Shared Function GetFileName(ByVal path As String) As String
        ' Path.GetFileName keeps what follows the last directory separator, so
        ' "C:\Blocks\Tree.dwg" gives "Tree.dwg" and a path ending in a separator gives an empty
        ' string.
        Dim fileName As String = System.IO.Path.GetFileName(path)
        Return fileName
    End Function

    Shared Function getVersion() As String
        ' Only the first line is read. If the file is absent, no value is assigned and the result
        ' is Nothing. read then falls to readV1, which also finds no file and leaves the list
        ' untouched. A read error gives an empty string.
        Try
            Dim sourceFile As String = zdat.filePaths.commonFolder & "cogoPointStyles.dat"

            If System.IO.File.Exists(sourceFile) Then
                Dim sw As New System.IO.StreamReader(sourceFile)

                Dim version As String = sw.ReadLine
                sw.Close()
                Return version
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Sub read(Optional ByVal addBlocksToDrawing As Boolean = False)
        Dim versionNo As String = getVersion()

        ' Only the exact strings "v3.00" and "v2.00" are recognised. Any other first line is taken
        ' as the V1 layout, which has no version line and starts directly with the
        ' useWorkingFolder flag.
        If versionNo = "v3.00" Then
            readV3(addBlocksToDrawing)
        ElseIf versionNo = "v2.00" Then
            readV2(addBlocksToDrawing)
        Else
            readV1(addBlocksToDrawing)
        End If

    End Sub

    ''' <summary>
    ''' Reads version V2
    ''' </summary>
    Public Shared Sub readV2(Optional ByVal addBlocksToDrawing As Boolean = False)

        Dim sourceFile As String = zdat.filePaths.commonFolder & "cogoPointStyles.dat"

        ' The list is cleared only once the file is known to exist, so a missing file keeps the
        ' styles already in memory.
        If System.IO.File.Exists(sourceFile) Then
            cogoPointStyles.Clear()

            Try
                Dim sw As New System.IO.StreamReader(sourceFile)

                Dim version As String = sw.ReadLine
                ' Convert.ToBoolean accepts the "True"/"False" text that WriteLine produces for a
                ' Boolean in write.
                useWorkingFolder = Convert.ToBoolean(sw.ReadLine)
                workingFolderPath = sw.ReadLine

                ' The text line is converted to Integer implicitly. A non-numeric or missing line
                ' throws, and the catch below logs it; any styles already added before the failure
                ' stay in the list.
                Dim propListCount As Integer = sw.ReadLine
                Dim x As Integer
                For x = 0 To propListCount - 1

                    Dim newPF As New BELVETECCogoPointStyle

                    newPF.styleName = sw.ReadLine
                    newPF.blockFileName = sw.ReadLine
                    newPF.blockName = sw.ReadLine
                    newPF.createBlock = sw.ReadLine
                    newPF.createCADPoint = sw.ReadLine
                    ' The stored GUID replaces the one the constructor generated, so a style keeps
                    ' its identity across save and load. setUniqueName relies on that identity to
                    ' ignore the style being renamed.
                    newPF.GUID = sw.ReadLine
                    newPF.layerName = sw.ReadLine
                    newPF.propertyListName = sw.ReadLine
                    ' The V2 layout stops after fixedSize, so viewportRotate and viewportScale
                    ' keep their field defaults of True.
                    newPF.fixedSize = Convert.ToBoolean(sw.ReadLine)

                    Dim numToRead As Integer = sw.ReadLine
                    Dim n As Integer


                    ' Each mapping is stored as two lines, attribute name first and property name
                    ' second, in the order write emits them.
                    For n = 0 To numToRead - 1
                        Dim xName As String = sw.ReadLine
                        Dim yName As String = sw.ReadLine

                        newPF.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty(xName, yName))
                    Next


                    Dim propertyCount As Integer = sw.ReadLine
                    Dim y As Integer
                    For y = 0 To propertyCount - 1

                        ' The 13 property lines come in write's order, which differs from the
                        ' constructor's parameter order. The f1 to f13 indices in the constructor
                        ' call below carry that mapping and must change together with write.
                        Dim f1 As String = sw.ReadLine 'applyUpperCase
                        Dim f2 As String = sw.ReadLine 'defaultValue
                        Dim f3 As String = sw.ReadLine 'precision
                        Dim f4 As String = sw.ReadLine 'propertyAddition
                        Dim f5 As String = sw.ReadLine 'propertyMultiplification
                        Dim f6 As String = sw.ReadLine 'propertyName
                        Dim f7 As String = sw.ReadLine 'propertyPrefix
                        Dim f8 As String = sw.ReadLine 'propertySubtraction
                        Dim f9 As String = sw.ReadLine 'propertySuffix
                        Dim f10 As String = sw.ReadLine 'scaleFactor
                        Dim f11 As String = sw.ReadLine 'posSign
                        Dim f12 As String = sw.ReadLine 'negSign
                        Dim f13 As String = sw.ReadLine 'displayName

                        Dim newProp As New BELVETECCogoPointTypes.pointProperty(f6, f2, f3, Convert.ToBoolean(f1), CDbl(f10), f4, f8, f5, f7, f9, f11, f12, f13)

                        newPF.propertyList.Add(newProp)
                    Next
                    cogoPointStyles.Add(newPF)
                Next
                sw.Close()

            Catch ex As Exception
                ' Load errors are collected in BELVETECCogoPointManager.errorList instead of being
                ' thrown, so callers must check that list.
                BELVETECCogoPointManager.errorList.Add("Error loading Point Styles: " & ex.Message)

            End Try

            ' Adds the Block to the Drawing.
            If addBlocksToDrawing Then
                Try

                    ' Every loaded style gets its block inserted under the name styleName &
                    ' "_cogoPoint", the same name setFromForm gives external blocks. Each insert
                    ' has its own Try, so one missing block file does not stop the others.
                    For Each curCogoPointStyle In cogoPointStyles
                        Try
                            AJEBCADUtilities.addBlocktoDrawing(returnActualBlockPath(curCogoPointStyle.blockFileName), curCogoPointStyle.styleName & "_cogoPoint")
                        Catch ex As Exception

                        End Try
                    Next

                Catch ex As Exception
                    BELVETECCogoPointManager.errorList.Add("Error adding Blocks to drawing: " & ex.Message)

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads version V3
    ''' </summary>
    Public Shared Sub readV3(Optional ByVal addBlocksToDrawing As Boolean = False)

        Dim sourceFile As String = zdat.filePaths.commonFolder & "cogoPointStyles.dat"

        If System.IO.File.Exists(sourceFile) Then
            ' The V3 reader matches readV2 except for the two viewport flags read after fixedSize.
            cogoPointStyles.Clear()

            Try
                Dim sw As New System.IO.StreamReader(sourceFile)

                Dim version As String = sw.ReadLine
                useWorkingFolder = Convert.ToBoolean(sw.ReadLine)
                workingFolderPath = sw.ReadLine

                Dim propListCount As Integer = sw.ReadLine
                Dim x As Integer
                For x = 0 To propListCount - 1

                    Dim newPF As New BELVETECCogoPointStyle

                    newPF.styleName = sw.ReadLine
                    newPF.blockFileName = sw.ReadLine
                    newPF.blockName = sw.ReadLine
                    newPF.createBlock = sw.ReadLine
                    newPF.createCADPoint = sw.ReadLine
                    newPF.GUID = sw.ReadLine
                    newPF.layerName = sw.ReadLine
                    newPF.propertyListName = sw.ReadLine
                    newPF.fixedSize = Convert.ToBoolean(sw.ReadLine)
                    ' These two lines exist only from V3 onward and sit exactly where write puts
                    ' them, right after fixedSize.
                    newPF.viewportRotate = Convert.ToBoolean(sw.ReadLine)
                    newPF.viewportScale = Convert.ToBoolean(sw.ReadLine)

                    Dim numToRead As Integer = sw.ReadLine
                    Dim n As Integer


                    For n = 0 To numToRead - 1
                        Dim xName As String = sw.ReadLine
                        Dim yName As String = sw.ReadLine

                        newPF.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty(xName, yName))
                    Next

                    Dim propertyCount As Integer = sw.ReadLine
                    Dim y As Integer
                    For y = 0 To propertyCount - 1

                        Dim f1 As String = sw.ReadLine 'applyUpperCase
                        Dim f2 As String = sw.ReadLine 'defaultValue
                        Dim f3 As String = sw.ReadLine 'precision
                        Dim f4 As String = sw.ReadLine 'propertyAddition
                        Dim f5 As String = sw.ReadLine 'propertyMultiplification
                        Dim f6 As String = sw.ReadLine 'propertyName
                        Dim f7 As String = sw.ReadLine 'propertyPrefix
                        Dim f8 As String = sw.ReadLine 'propertySubtraction
                        Dim f9 As String = sw.ReadLine 'propertySuffix
                        Dim f10 As String = sw.ReadLine 'scaleFactor
                        Dim f11 As String = sw.ReadLine 'posSign
                        Dim f12 As String = sw.ReadLine 'negSign
                        Dim f13 As String = sw.ReadLine 'displayName

                        Dim newProp As New BELVETECCogoPointTypes.pointProperty(f6, f2, f3, Convert.ToBoolean(f1), CDbl(f10), f4, f8, f5, f7, f9, f11, f12, f13)

                        newPF.propertyList.Add(newProp)
                    Next
                    cogoPointStyles.Add(newPF)
                Next
                sw.Close()

            Catch ex As Exception
                BELVETECCogoPointManager.errorList.Add("Error loading Point Styles: " & ex.Message)

            End Try

            ' Adds the Block to the Drawing.
            If addBlocksToDrawing Then
                Try

                    ' The block path goes through returnActualBlockPath, so with the working
                    ' folder enabled the copy in that folder is inserted, not the stored location.
                    For Each curCogoPointStyle In cogoPointStyles
                        Try
                            AJEBCADUtilities.addBlocktoDrawing(returnActualBlockPath(curCogoPointStyle.blockFileName), curCogoPointStyle.styleName & "_cogoPoint")
                        Catch ex As Exception

                        End Try
                    Next

                Catch ex As Exception
                    BELVETECCogoPointManager.errorList.Add("Error adding Blocks to drawing: " & ex.Message)

                End Try
            End If
        End If

    End Sub

    Public Shared Sub readV1(Optional ByVal addBlocksToDrawing As Boolean = False)
        Dim sourceFile As String = zdat.filePaths.commonFolder & "cogoPointStyles.dat"

        ' The V1 layout has no version line and stores neither fixedSize nor the viewport flags.
        ' Those keep their defaults: False, True and True.
        If System.IO.File.Exists(sourceFile) Then
            cogoPointStyles.Clear()

            Try
                Dim sw As New System.IO.StreamReader(sourceFile)


                ' The first line of a V1 file is the useWorkingFolder flag, which is why read
                ' sends every unrecognised first line here.
                useWorkingFolder = Convert.ToBoolean(sw.ReadLine)
                workingFolderPath = sw.ReadLine

                Dim propListCount As Integer = sw.ReadLine
                Dim x As Integer
                For x = 0 To propListCount - 1

                    Dim newPF As New BELVETECCogoPointStyle

                    newPF.styleName = sw.ReadLine
                    newPF.blockFileName = sw.ReadLine
                    newPF.blockName = sw.ReadLine
                    newPF.createBlock = sw.ReadLine
                    newPF.createCADPoint = sw.ReadLine
                    newPF.GUID = sw.ReadLine
                    newPF.layerName = sw.ReadLine
                    newPF.propertyListName = sw.ReadLine

                    Dim numToRead As Integer = sw.ReadLine
                    Dim n As Integer

                    For n = 0 To numToRead - 1
                        Dim xName As String = sw.ReadLine
                        Dim yName As String = sw.ReadLine

                        newPF.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty(xName, yName))
                    Next

                    Dim propertyCount As Integer = sw.ReadLine
                    Dim y As Integer
                    For y = 0 To propertyCount - 1

                        Dim f1 As String = sw.ReadLine 'applyUpperCase
                        Dim f2 As String = sw.ReadLine 'defaultValue
                        Dim f3 As String = sw.ReadLine 'precision
                        Dim f4 As String = sw.ReadLine 'propertyAddition
                        Dim f5 As String = sw.ReadLine 'propertyMultiplification
                        Dim f6 As String = sw.ReadLine 'propertyName
                        Dim f7 As String = sw.ReadLine 'propertyPrefix
                        Dim f8 As String = sw.ReadLine 'propertySubtraction
                        Dim f9 As String = sw.ReadLine 'propertySuffix
                        Dim f10 As String = sw.ReadLine 'scaleFactor
                        Dim f11 As String = sw.ReadLine 'posSign
                        Dim f12 As String = sw.ReadLine 'negSign
                        Dim f13 As String = sw.ReadLine 'displayName

                        Dim newProp As New BELVETECCogoPointTypes.pointProperty(f6, f2, f3, Convert.ToBoolean(f1), CDbl(f10), f4, f8, f5, f7, f9, f11, f12, f13)

                        newPF.propertyList.Add(newProp)
                    Next
                    cogoPointStyles.Add(newPF)
                Next
                sw.Close()

            Catch ex As Exception
                BELVETECCogoPointManager.errorList.Add("Error loading Point Styles: " & ex.Message)

            End Try

            ' Adds the Block to the Drawing.
            If addBlocksToDrawing Then
                Try

                    For Each curCogoPointStyle In cogoPointStyles
                        Try
                            AJEBCADUtilities.addBlocktoDrawing(returnActualBlockPath(curCogoPointStyle.blockFileName), curCogoPointStyle.styleName & "_cogoPoint")
                        Catch ex As Exception

                        End Try
                    Next

                Catch ex As Exception
                    BELVETECCogoPointManager.errorList.Add("Error adding Blocks to drawing: " & ex.Message)

                End Try
            End If


        End If

    End Sub


    ''' <summary>
    ''' Saves the point styles
    ''' </summary>
    Public Shared Sub write()

        ' The StreamWriter creates or truncates the file, so the whole style list is rewritten on
        ' every save.
        Dim sourceFile As String = zdat.filePaths.commonFolder & "cogoPointStyles.dat"

        Try
            Dim sw As New System.IO.StreamWriter(sourceFile)

            ' The version tag must match the string read compares against, or the next load falls
            ' back to the V1 parser.
            sw.WriteLine("v3.00") ' version.

            sw.WriteLine(useWorkingFolder)
            sw.WriteLine(workingFolderPath)

            ' The count written here must equal the number of style blocks written below, because
            ' the readers loop exactly this many times.
            sw.WriteLine(cogoPointStyles.Count)

            For Each curPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles
                ' An empty name is replaced on the live object as well, so the in-memory style is
                ' renamed too, not just the saved copy.
                If curPointStyle.styleName = "" Then curPointStyle.styleName = "Unnamed Style"
                sw.WriteLine(curPointStyle.styleName)
                sw.WriteLine(curPointStyle.blockFileName)
                sw.WriteLine(curPointStyle.blockName)
                sw.WriteLine(curPointStyle.createBlock)
                sw.WriteLine(curPointStyle.createCADPoint)
                sw.WriteLine(curPointStyle.GUID)
                sw.WriteLine(curPointStyle.layerName)
                sw.WriteLine(curPointStyle.propertyListName)
                sw.WriteLine(curPointStyle.fixedSize)

                ' version 3
                sw.WriteLine(curPointStyle.viewportRotate)
                sw.WriteLine(curPointStyle.viewportScale)

                sw.WriteLine(curPointStyle.blockAttributesMatch.Count)
                For Each blockAttributes In curPointStyle.blockAttributesMatch
                    sw.WriteLine(blockAttributes.attributeName)
                    sw.WriteLine(blockAttributes.propertyName)
                Next

                sw.WriteLine(curPointStyle.propertyList.Count)
                For Each curProp In curPointStyle.propertyList


                    ' These 13 lines must keep this order, because the readers take them back
                    ' positionally as f1 to f13.
                    sw.WriteLine(curProp.applyUpperCase)
                    sw.WriteLine(curProp.defaultValue)
                    sw.WriteLine(curProp.precision)
                    sw.WriteLine(curProp.propertyAddition)
                    sw.WriteLine(curProp.propertyMultiplification)
                    sw.WriteLine(curProp.propertyName)
                    sw.WriteLine(curProp.propertyPrefix)
                    sw.WriteLine(curProp.propertySubtraction)
                    sw.WriteLine(curProp.propertySuffix)
                    sw.WriteLine(curProp.scaleFactor)
                    sw.WriteLine(curProp.posSign)
                    sw.WriteLine(curProp.negSign)
                    sw.WriteLine(curProp.displayName)
                Next
            Next
            sw.Close()
        Catch ex As Exception
            ' Save errors are only printed through debugPrintException. The caller is not told,
            ' and a partly written file can remain.
            debugPrintException(ex)
        End Try


    End Sub

    ''' <summary>
    ''' A clash is a style with the same name but a different GUID, so a style keeping its own name
    ''' is not counted. Each clash tries the next suffix and restarts the scan from the first style;
    ''' x is set to -1 and Next raises it to 0. For example, "Tree" with "Tree" and "Tree (1)"
    ''' already present becomes "Tree (1)", then after the rescan "Tree (2)". The comparison is
    ''' case-sensitive.
    ''' </summary>
    Public Shared Function setUniqueName(ByVal name As String, ByVal guid As String) As String

        ' Loop through the list of all the property lists to see if there are any name clashes.

        Dim origName As String = name
        Dim isNotUniqueName As Boolean = False
        Dim nameIndex As Integer = 0
        Dim x As Integer
        For x = 0 To cogoPointStyles.Count - 1
            If cogoPointStyles(x).styleName = name And cogoPointStyles(x).GUID <> guid Then
                isNotUniqueName = True
                nameIndex += 1
                name = origName & " (" & nameIndex & ")"
                x = -1
            End If
        Next
        Return name
    End Function

    ''' <summary>
    ''' Matching ignores case and skips Nothing entries. When no style matches, the function ends
    ''' without assigning a value and returns Nothing, so callers must check for it.
    ''' </summary>
    Public Shared Function returnPointStyle(ByVal name As String) As BELVETECCogoPointStyle
        For Each curPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles
            If Not curPointStyle Is Nothing Then
                If curPointStyle.styleName.ToUpper = name.ToUpper Then Return curPointStyle
            End If
        Next
    End Function

    ''' <summary>
    ''' "Default" is matched exactly and with case. Without such a style the first style in the list
    ''' is returned, and an empty list makes the index throw ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function returnDefaultPointStyle() As BELVETECCogoPointStyle
        For Each curPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles
            If curPointStyle.styleName = "Default" Then Return curPointStyle
        Next

        Return cogoPointStyles(0)

    End Function
End Class
